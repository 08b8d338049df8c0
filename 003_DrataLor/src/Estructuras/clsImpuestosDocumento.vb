' Tracks the taxes and withholdings of one document: it loads them from the database, spreads them
' over portions of the document and writes them back. The constructor reads the Documentos header
' row and the DocumentosImpuestos rows and stores each amount as a fraction of the document total.
' CalcularImpuestosSubDocumento multiplies those fractions by a portion's total to fill another
' instance. Taxes and withholdings live in two keyed collections, filled through AgregarImpuesto
' and AgregarRetencion, which merge entries with the same number and rounded percentage. Guardar
' writes the tax lines to DocumentosImpuestos, and ActualizarDocumento writes the summed totals
' and flags to the header row; both multiply amounts by TipoCambio.
Option Strict On
Option Explicit On
Imports System.Globalization

Namespace Estructuras
    Public Class clsImpuestosDocumento
        Implements IDisposable

        ''' <summary>
        ''' Tax lines as celImpuestoDocumento, keyed by number and rounded percentage. After the
        ''' constructor each Valor is a fraction of the document total. In a target filled by
        ''' CalcularImpuestosSubDocumento each Valor is an actual amount.
        ''' </summary>
        Public Impuestos As Collection
        ''' <summary>
        ''' Withholding lines, using the same key scheme as Impuestos, kept apart so that tax and
        ''' withholding totals and flags are summed separately.
        ''' </summary>
        Public Retenciones As Collection
        ''' <summary>
        ''' Holds PorcentajeIVA divided by TotalDocumento. CalcularImpuestosSubDocumento multiplies
        ''' it by a portion's total to give that portion's subtotal.
        ''' </summary>
        Private mvarPorcentajeIVA As Decimal = 0
        Private mvarTotalIVA As Decimal = 0
        ''' <summary>
        ''' General rates are kept as stored, not as fractions. They are copied unchanged to each
        ''' sub-document and written back to the header only when ActualizarDocumento is asked to.
        ''' </summary>
        Friend GeneralTaxRate1 As Decimal = 0
        Friend GeneralTaxRate2 As Decimal = 0
        Private mIsDisposed As Boolean = False
        Private cCon As DrataLor.clsConexion
        ''' <summary>
        ''' Document ID used by ActualizarDocumento. Guardar replaces it with the ID it receives, so
        ''' a later ActualizarDocumento targets that document.
        ''' </summary>
        Private intIndiceDocumento As Long = 0
        ''' <summary>
        ''' With an index of 0 or less nothing is read and both collections stay empty. That gives a
        ''' blank instance that can serve as a target for CalcularImpuestosSubDocumento.
        ''' </summary>
        Public Sub New(ByVal mConexion As DrataLor.clsConexion, ByVal mIndiceDocumento As Long)
            intIndiceDocumento = mIndiceDocumento
            cCon = mConexion
            Impuestos = New Collection
            Retenciones = New Collection
            Dim dr As DataRow = Nothing
            Dim ImpDoc As DataRow
            If mIndiceDocumento > 0 Then
                Dim TotalDocumento As Decimal = 0
                ' Only the header with an empty Serie is read. If none matches, no withholdings
                ' are added, the fractions stay 0 and TotalDocumento stays 0.
                Using dt As DataTable = cCon.Consultar("SELECT ImpuestoGeneral1,ImpuestoGeneral2,RetencionGeneral1,RetencionGeneral2,PorcentajeIVA,TotalIVA,ImporteImpuesto1,PorcentajeImpuesto1,ImporteImpuesto2,PorcentajeImpuesto2,TotalDocumento,TotalRetencionGeneral1,TotalRetencionGeneral2,PorcentajeRetencionGeneral1,PorcentajeRetencionGeneral2 FROM Documentos WHERE DocumentoID = " & mIndiceDocumento & " AND Serie = ''", True)
                    If dt.Rows.Count > 0 Then
                        dr = dt.Rows(0)
                        ' AgregarRetencion drops withholdings whose percentage is 0, so a header
                        ' without withholdings leaves Retenciones empty.
                        Me.AgregarRetencion(1, CDec(dr("PorcentajeRetencionGeneral1")), Proporcion(CDec(dr("TotalRetencionGeneral1")), CDec(dr("TotalDocumento"))))
                        Me.AgregarRetencion(2, CDec(dr("PorcentajeRetencionGeneral2")), Proporcion(CDec(dr("TotalRetencionGeneral2")), CDec(dr("TotalDocumento"))))
                        ' The VAT amount and VAT base are divided by TotalDocumento. For example, a
                        ' VAT amount of 160 on a total of 1160 is kept as about 0.1379.
                        mvarTotalIVA = Proporcion(CDec(dr("TotalIVA")), CDec(dr("TotalDocumento")))
                        mvarPorcentajeIVA = Proporcion(CDec(dr("PorcentajeIVA")), CDec(dr("TotalDocumento")))
                        ' Rates are copied as stored, unlike the amounts above, which become
                        ' fractions.
                        GeneralTaxRate1 = CDec(dr("PorcentajeImpuesto1"))
                        GeneralTaxRate2 = CDec(dr("PorcentajeImpuesto2"))
                        TotalDocumento = CDec(dr("TotalDocumento"))
                    End If
                End Using
                ' Each row goes through AgregarImpuesto, so rows with the same number and rounded
                ' percentage merge into one entry whose fractions are summed.
                Using dtDoc As DataTable = cCon.Consultar("SELECT * FROM DocumentosImpuestos WHERE DocumentoID = " & mIndiceDocumento, True)
                    For Each ImpDoc In dtDoc.Rows
                        ' The divisor is the total read above. If no header row was found it stays
                        ' 0, and the ratio is kept as 0.
                        Me.AgregarImpuesto(CInt(ImpDoc("NumeroImpuesto")), CDec(ImpDoc("PorcentajeImpuesto")), Proporcion(CDec(ImpDoc("ValorImpuesto")), TotalDocumento))
                    Next
                End Using
            End If
        End Sub
        ''' <summary>
        ''' Guards the division: a total of 0 returns 0 instead of raising an error, so a document
        ''' with a zero total loads with all fractions at 0.
        ''' </summary>
        Private Shared Function Proporcion(ByVal Importe As Decimal, ByVal Total As Decimal) As Decimal
            If Total = 0 Then Return 0
            Return Importe / Total
        End Function
        ''' <summary>
        ''' Any index other than 1 or 2 is ignored without error.
        ''' </summary>
        Default Public WriteOnly Property ActualizarPorcentajeImpuestoGeneral(ByVal Index As Integer) As Decimal
            Set(ByVal Value As Decimal)
                Select Case Index
                    Case 1
                        GeneralTaxRate1 = Value
                    Case 2
                        GeneralTaxRate2 = Value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Fills the given instance from this one. The target is cleared first, so its lines are
        ''' replaced, not added to. The portion's subtotal comes back through intSubTotal by
        ''' reference.
        ''' </summary>
        Public Sub CalcularImpuestosSubDocumento(ByVal intImpuestosDocumento As clsImpuestosDocumento, ByVal intTotal As Decimal, ByRef intSubTotal As Decimal, ByVal DirectoIVA As Boolean)
            intImpuestosDocumento.Reiniciar()
            Dim intFactorProporcional As Decimal
            Dim intImpuestoDoc As celImpuestoDocumento
            ' The back-calculation branch runs only when DirectoIVA is True, there is exactly one
            ' tax line and there are no withholdings. Every other case scales the stored
            ' fractions.
            If DirectoIVA = False Or Me.Impuestos.Count <> 1 Or Me.Retenciones.Count > 0 Then
                ' The stored amounts are ratios of the document total, so intTotal itself is the
                ' factor.
                intFactorProporcional = intTotal
                ' Example: an intTotal of 50 gives a factor of 50. A tax line of 0.1 then becomes 5.
                intSubTotal = Me.mvarPorcentajeIVA * intFactorProporcional
                ' The rates are copied in both branches because they are percentages, not amounts
                ' that depend on the portion.
                intImpuestosDocumento.GeneralTaxRate1 = Me.GeneralTaxRate1
                intImpuestosDocumento.GeneralTaxRate2 = Me.GeneralTaxRate2
                For Each intImpuestoDoc In Me.Impuestos
                    intImpuestosDocumento.AgregarImpuesto(intImpuestoDoc.NumeroImpuesto, intImpuestoDoc.Porcentaje, intImpuestoDoc.Valor * intFactorProporcional)
                Next
                ' Withholdings are scaled by the same factor as the taxes.
                For Each intImpuestoDoc In Me.Retenciones
                    intImpuestosDocumento.AgregarRetencion(intImpuestoDoc.NumeroImpuesto, intImpuestoDoc.Porcentaje, intImpuestoDoc.Valor * intFactorProporcional)
                Next
            Else
                intImpuestosDocumento.GeneralTaxRate1 = Me.GeneralTaxRate1
                intImpuestosDocumento.GeneralTaxRate2 = Me.GeneralTaxRate2
                For Each intImpuestoDoc In Me.Impuestos
                    ' Example: a total of 116 with a 16 percent tax gives a subtotal of 116 / 1.16
                    ' = 100 and a tax of 100 * 0.16 = 16. The loop runs once because Count is 1
                    ' here, and the stored fractions are not used in this branch.
                    intSubTotal = intTotal / (1 + (intImpuestoDoc.Porcentaje / 100))
                    intImpuestosDocumento.AgregarImpuesto(intImpuestoDoc.NumeroImpuesto, intImpuestoDoc.Porcentaje, intSubTotal * (intImpuestoDoc.Porcentaje / 100))
                Next
            End If
        End Sub
        ''' <summary>
        ''' True when any tax line has that number, whatever its percentage, and even when its Valor
        ''' is 0.
        ''' </summary>
        Public ReadOnly Property ImpuestoActivo(ByVal mNumeroImpuesto As Integer) As Boolean
            Get
                Dim intImpuesto As celImpuestoDocumento
                With Me
                    For Each intImpuesto In .Impuestos
                        If intImpuesto.NumeroImpuesto = mNumeroImpuesto Then
                            Return True
                        End If
                    Next
                    Return False
                End With
            End Get
        End Property
        Public ReadOnly Property RetencionActivo(ByVal mNumeroRetencion As Integer) As Boolean
            Get
                Dim intRetencion As celImpuestoDocumento
                With Me
                    For Each intRetencion In .Retenciones
                        If intRetencion.NumeroImpuesto = mNumeroRetencion Then
                            Return True
                        End If
                    Next
                    Return False
                End With

            End Get
        End Property
        ''' <summary>
        ''' Returns the percentage of the first matching withholding in insertion order, or 0 when
        ''' there is none. If two withholdings share a number with different percentages, only the
        ''' first one is reported.
        ''' </summary>
        Public ReadOnly Property RetencionPorcentaje(ByVal mNumeroRetencion As Integer) As Decimal
            Get
                Dim intRetencion As celImpuestoDocumento
                With Me
                    For Each intRetencion In .Retenciones
                        If intRetencion.NumeroImpuesto = mNumeroRetencion Then
                            Return intRetencion.Porcentaje
                        End If
                    Next
                    Return 0
                End With
            End Get
        End Property
        ''' <summary>
        ''' Brings the DocumentosImpuestos rows in line with Impuestos. It marks every row inactive,
        ''' reactivates or creates the matching ones, then deletes the rest. Retenciones is not
        ''' written here.
        ''' </summary>
        Public Sub Guardar(ByVal mIndiceDocumento As Long, ByVal TipoCambio As Decimal)
            intIndiceDocumento = mIndiceDocumento
            Dim intImpuesto As celImpuestoDocumento
            Using dtDoc As DataTable = cCon.Consultar("SELECT * FROM DocumentosImpuestos WHERE DocumentoID = " & intIndiceDocumento, "SELECT * FROM DocumentosImpuestos WHERE DocumentoID = " & intIndiceDocumento, True, True)
                Dim row As DataRow
                ' Because every row is marked first, any row that no tax line matches below keeps
                ' Activo at 0 and is treated as stale.
                For Each row In dtDoc.Rows
                    row("Activo") = 0
                Next
                Dim NuevoRegistroDoc As DataRow = Nothing
                With Me
                    For Each intImpuesto In .Impuestos
                        ' Matches on number and on the percentage rounded to 6 places. The
                        ' invariant culture keeps a '.' decimal point, as DataTable.Select
                        ' expressions expect, whatever the current culture. Only the first match
                        ' is reused.
                        Dim ImpDoc() As DataRow = dtDoc.Select("NumeroImpuesto = " & intImpuesto.NumeroImpuesto & " AND PorcentajeImpuesto = " & Math.Round(intImpuesto.Porcentaje, 6).ToString(CultureInfo.InvariantCulture))
                        NuevoRegistroDoc = Nothing
                        If ImpDoc.Length = 0 Then
                            ' The new row is added to the table before it is filled. Nombre and
                            ' Codigo are set only on new rows, so existing rows keep theirs.
                            NuevoRegistroDoc = dtDoc.NewRow
                            dtDoc.Rows.Add(NuevoRegistroDoc)
                            NuevoRegistroDoc("DocumentoID") = intIndiceDocumento
                            NuevoRegistroDoc("NumeroImpuesto") = intImpuesto.NumeroImpuesto
                            NuevoRegistroDoc("Nombre") = intImpuesto.Nombre
                            NuevoRegistroDoc("Codigo") = intImpuesto.Codigo
                        Else
                            NuevoRegistroDoc = ImpDoc(0)
                        End If
                        NuevoRegistroDoc("PorcentajeImpuesto") = Math.Round(intImpuesto.Porcentaje, 6)
                        ' The amount is multiplied by TipoCambio and rounded to 6 places. For
                        ' example, a Valor of 16 with a TipoCambio of 20 stores 320.
                        NuevoRegistroDoc("ValorImpuesto") = Math.Round(intImpuesto.Valor * TipoCambio, 6)
                        NuevoRegistroDoc("Activo") = 1
                    Next
                End With

                ' The DELETE statements below filter on Activo = 0 in the database, so they rely
                ' on this save having stored the Activo flags set above.
                cCon.Guardar("SELECT * FROM DocumentosImpuestos WHERE DocumentoID = " & intIndiceDocumento, True)

                For Each row In dtDoc.Rows
                    ' A DELETE is issued for each row still at 0.
                    If CByte(row("Activo")) = 0 Then
                        cCon.Ejecutar("DELETE FROM DocumentosImpuestos WHERE DocumentoID = " & CLng(row("IndiceDocumento")) & " AND Serie = '' AND Activo = 0", False)
                    End If
                Next
            End Using
        End Sub
        ''' <summary>
        ''' Writes the summary of this instance into the document header. The header row must exist,
        ''' because Rows(0) on an empty table throws.
        ''' </summary>
        Public Sub ActualizarDocumento(ByVal ActualizarPorcentajesImpuesto As Boolean, ByVal TipoCambio As Decimal)
            Dim dt As DataTable = cCon.Consultar("SELECT ImpuestoGeneral1,ImpuestoGeneral2,RetencionGeneral1,RetencionGeneral2,PorcentajeIVA,TotalIVA,ImporteImpuesto1,PorcentajeImpuesto1,ImporteImpuesto2,PorcentajeImpuesto2,TotalDocumento,TotalRetencionGeneral1,TotalRetencionGeneral2,PorcentajeRetencionGeneral1,PorcentajeRetencionGeneral2 FROM Documentos WHERE DocumentoID = " & intIndiceDocumento, "SELECT * FROM Documentos WHERE DocumentoID = " & intIndiceDocumento, True, True)
            Dim dr As DataRow = dt.Rows(0)
            ' A flag is 1 when any line with that number exists and 0 otherwise.
            dr("ImpuestoGeneral1") = IIf(Me.ImpuestoActivo(1), 1, 0)
            dr("ImpuestoGeneral2") = IIf(Me.ImpuestoActivo(2), 1, 0)
            dr("RetencionGeneral1") = IIf(Me.RetencionActivo(1), 1, 0)
            dr("RetencionGeneral2") = IIf(Me.RetencionActivo(2), 1, 0)
            ' TotalIVA takes the sum of tax 1 and ImporteImpuesto1 the sum of tax 2. Each is
            ' multiplied by TipoCambio and rounded to 6 places.
            dr("TotalIVA") = Math.Round(Me.TotalImpuesto(1) * TipoCambio, 6)
            dr("ImporteImpuesto1") = Math.Round(Me.TotalImpuesto(2) * TipoCambio, 6)
            dr("TotalRetencionGeneral1") = Math.Round(Me.TotalRetencion(1) * TipoCambio, 6)
            dr("TotalRetencionGeneral2") = Math.Round(Me.TotalRetencion(2) * TipoCambio, 6)
            dr("PorcentajeRetencionGeneral1") = Math.Round(Me.RetencionPorcentaje(1), 6)
            dr("PorcentajeRetencionGeneral2") = Math.Round(Me.RetencionPorcentaje(2), 6)
            ' The rates are written only when asked; otherwise the header keeps its stored rates.
            If ActualizarPorcentajesImpuesto Then
                dr("PorcentajeImpuesto1") = Math.Round(GeneralTaxRate1, 6)
                dr("PorcentajeImpuesto2") = Math.Round(GeneralTaxRate2, 6)
            End If
            dt.Dispose()
            dt = Nothing
            cCon.Guardar("SELECT * FROM Documentos WHERE DocumentoID = " & intIndiceDocumento, True)
        End Sub
        ''' <summary>
        ''' Sums Valor over tax lines with the given number, and number 0 sums every line. No match
        ''' gives 0.
        ''' </summary>
        Public ReadOnly Property TotalImpuesto(ByVal mNumeroImpuesto As Integer) As Decimal
            Get
                Dim intImpuesto As celImpuestoDocumento
                Dim mvarTotal As Decimal = 0
                For Each intImpuesto In Me.Impuestos
                    If intImpuesto.NumeroImpuesto = mNumeroImpuesto Or mNumeroImpuesto = 0 Then
                        mvarTotal += intImpuesto.Valor
                    End If
                Next
                Return mvarTotal
            End Get
        End Property
        ''' <summary>
        ''' Same sum as TotalImpuesto, taken over Retenciones.
        ''' </summary>
        Public ReadOnly Property TotalRetencion(ByVal mNumeroImpuesto As Integer) As Decimal
            Get
                Dim intImpuesto As celImpuestoDocumento
                Dim mvarTotal As Decimal = 0
                For Each intImpuesto In Me.Retenciones
                    If intImpuesto.NumeroImpuesto = mNumeroImpuesto Or mNumeroImpuesto = 0 Then
                        mvarTotal += intImpuesto.Valor
                    End If
                Next
                Return mvarTotal
            End Get
        End Property
        ''' <summary>
        ''' Same sum as the Decimal overload, formatted as currency with Decimales digits. The
        ''' current culture's currency symbol is removed, leaving only the number text.
        ''' </summary>
        Public ReadOnly Property TotalImpuesto(ByVal mNumeroImpuesto As Integer, ByVal Decimales As Integer) As String
            Get
                Dim intImpuesto As celImpuestoDocumento
                Dim mvarTotal As Decimal = 0
                For Each intImpuesto In Me.Impuestos
                    If intImpuesto.NumeroImpuesto = mNumeroImpuesto Or mNumeroImpuesto = 0 Then
                        mvarTotal += intImpuesto.Valor
                    End If
                Next
                Return AppUtilities.FormatFieldValue(mvarTotal, tvTipoCampo.Moneda, Decimales, True, False).Replace(NumberFormatInfo.CurrentInfo.CurrencySymbol, String.Empty)
            End Get
        End Property
        Public ReadOnly Property TotalRetencion(ByVal mNumeroImpuesto As Integer, ByVal Decimales As Integer) As String
            Get
                Dim intImpuesto As celImpuestoDocumento
                Dim mvarTotal As Decimal = 0
                For Each intImpuesto In Me.Retenciones
                    If intImpuesto.NumeroImpuesto = mNumeroImpuesto Or mNumeroImpuesto = 0 Then
                        mvarTotal += intImpuesto.Valor
                    End If
                Next
                Return AppUtilities.FormatFieldValue(mvarTotal, tvTipoCampo.Moneda, Decimales, True, False).Replace(NumberFormatInfo.CurrentInfo.CurrencySymbol, String.Empty)
            End Get
        End Property
        ''' <summary>
        ''' Tax 2 with a 0 percentage is skipped, while tax 1 with 0 is kept. Matching keys add up:
        ''' adding number 1 at 16 with 10, then again with 5, leaves one entry with Valor 15.
        ''' </summary>
        Public Sub AgregarImpuesto(ByVal NumeroImpuesto As Integer, ByVal Porcentaje As Decimal, ByVal Valor As Decimal)
            If NumeroImpuesto = 2 And Porcentaje = 0 Then Exit Sub
            Dim intImpuesto As celImpuestoDocumento = Nothing
            Dim Llave As String = NumeroImpuesto & "#" & Math.Round(Porcentaje, 6)
            If Impuestos.Contains(Llave) = False Then
                intImpuesto = New celImpuestoDocumento
                intImpuesto.NumeroImpuesto = NumeroImpuesto
                intImpuesto.Porcentaje = Porcentaje
                ' Only numbers 1 and 2 get a Nombre and Codigo. Other numbers keep Nothing, and
                ' Guardar writes those values into new rows.
                Select Case NumeroImpuesto
                    Case 1
                        intImpuesto.Nombre = "Impuesto General 1 (IVA)"
                        intImpuesto.Codigo = "IVA"
                    Case 2
                        intImpuesto.Nombre = "Impuesto General 2 (ISR)"
                        intImpuesto.Codigo = "ISR"
                End Select
                Impuestos.Add(intImpuesto, Llave, Nothing, Nothing)
            Else
                intImpuesto = CType(Me.Impuestos.Item(Llave), celImpuestoDocumento)
            End If
            intImpuesto.Valor += Valor
        End Sub

        Public Sub AgregarRetencion(ByVal NumeroRetencion As Integer, ByVal Porcentaje As Decimal, ByVal Valor As Decimal)
            ' Any withholding with a 0 percentage is skipped, whatever its number.
            If Porcentaje = 0 Then Exit Sub
            Dim intRetencion As celImpuestoDocumento = Nothing
            Dim Llave As String = NumeroRetencion & "#" & Math.Round(Porcentaje, 6)
            If Retenciones.Contains(Llave) = False Then
                intRetencion = New celImpuestoDocumento
                intRetencion.NumeroImpuesto = NumeroRetencion
                intRetencion.Porcentaje = Porcentaje
                Select Case NumeroRetencion
                    Case 1
                        intRetencion.Nombre = "Retencion General 1"
                        intRetencion.Codigo = "RGEN1"
                    Case 2
                        intRetencion.Nombre = "Impuesto General 1 (IVA)"
                        intRetencion.Codigo = "IVA"
                End Select
                Retenciones.Add(intRetencion, Llave, Nothing, Nothing)
            Else
                intRetencion = CType(Me.Retenciones.Item(Llave), celImpuestoDocumento)
            End If
            intRetencion.Valor += Valor
        End Sub

        ''' <summary>
        ''' Only the two collections are emptied; the general rates and the header fractions are
        ''' kept.
        ''' </summary>
        Public Sub Reiniciar()
            Me.Impuestos.Clear()
            Me.Retenciones.Clear()
        End Sub

        ''' <summary>
        ''' One tax or withholding line: its number, display name, code, percentage and amount. It
        ''' has no logic beyond formatting.
        ''' </summary>
        Public Class celImpuestoDocumento
            Public NumeroImpuesto As Integer
            Public Nombre As String
            Public Codigo As String
            Private mvarValor As Decimal
            Public Property Valor() As Decimal
                Get
                    Return mvarValor
                End Get
                Set(ByVal value As Decimal)
                    mvarValor = value
                End Set
            End Property
            ''' <summary>
            ''' Valor formatted as currency with Decimales digits and the current currency symbol
            ''' removed.
            ''' </summary>
            Public ReadOnly Property Valor(ByVal Decimales As Integer) As String
                Get
                    Return AppUtilities.FormatFieldValue(mvarValor, tvTipoCampo.Moneda, Decimales, True, False).Replace(NumberFormatInfo.CurrentInfo.CurrencySymbol, String.Empty)
                End Get
            End Property
            Private mvarPorcentaje As Decimal
            Public Property Porcentaje() As Decimal
                Get
                    Return mvarPorcentaje
                End Get
                Set(ByVal value As Decimal)
                    mvarPorcentaje = value
                End Set
            End Property
            ''' <summary>
            ''' With Base100 the stored percentage is formatted as it is, so 16 shows as 16. Without
            ''' it the value is divided by 100 first, so 16 shows as 0.16.
            ''' </summary>
            Public ReadOnly Property Porcentaje(ByVal Decimales As Integer, Optional ByVal Base100 As Boolean = True) As String
                Get
                    If Base100 = True Then
                        Return AppUtilities.FormatFieldValue(mvarPorcentaje, tvTipoCampo.Moneda, Decimales, True, False).Replace(NumberFormatInfo.CurrentInfo.CurrencySymbol, String.Empty)
                    Else
                        Return AppUtilities.FormatFieldValue(mvarPorcentaje / 100, tvTipoCampo.Moneda, Decimales, True, False).Replace(NumberFormatInfo.CurrentInfo.CurrencySymbol, String.Empty)
                    End If
                End Get
            End Property
        End Class
#Region "Funciones internas"
#Region " IDisposable Support "
        ''' <summary>
        ''' mIsDisposed makes repeat calls do nothing. The connection reference is only dropped;
        ''' nothing is called on it, and the disposing flag is not checked.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.mIsDisposed Then
                If Me.cCon IsNot Nothing Then
                    cCon = Nothing
                End If
                ' Desechar campos, propiedades, etc.
                If Not Impuestos Is Nothing Then
                    Me.Impuestos.Clear()
                    Me.Impuestos = Nothing
                    Me.Retenciones.Clear()
                    Me.Retenciones = Nothing
                End If
            End If
            Me.mIsDisposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' No cambie este código. Ponga el código de limpieza en Dispose(ByVal disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
#End Region

    End Class
End Namespace
