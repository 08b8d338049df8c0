' Lets the user edit per-client commission percentages and calculation types for each seller of a
' company, then saves them and recalculates commissions in a grid owned by the caller. Cargar must
' run first. It stores the company and the caller's grid, and CargarFormato builds the toolbar and
' detail grid. CargarFormato also loads each seller with TipoImpresion 5 into SellerList and into
' a SellerGroup in CrCaptura, holding one CommissionLine per client plus a trailing Id 0 line
' taken from the seller's own row. Selecting a seller rebinds the detail grid to that group's
' lines, and grid events write edits straight into those objects. Aplicar saves the lines,
' recomputes eligible caller-grid rows, commits and closes.
Imports DrataLor.Estructuras

Public Class frm_rDetalleVentasComision

    Private mEmpresa As Int64
    ''' <summary>
    ''' Set to False when the form closes, so the caller can poll whether this window is still open.
    ''' </summary>
    Public Abierto As Boolean = True

    Public Sub Cargar(ByVal mEmpresa As Int64, ByVal mFiltro As DataGridView)

        ' Both values must be set before CargarFormato, which filters sellers by mEmpresa, and
        ' before Aplicar, which walks mGrid.
        Me.mEmpresa = mEmpresa
        Me.mGrid = mFiltro

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, True, Nothing)

        CargarFormato()

    End Sub

    Private Sub CargarFormato()

        ListTitle.BackColor = AppGlobals.ColorPalette.FondoMarco
        ListTitle.ForeColor = AppGlobals.ColorPalette.TextoMarco

        GridTitle.BackColor = AppGlobals.ColorPalette.FondoMarco
        GridTitle.ForeColor = AppGlobals.ColorPalette.TextoMarco

        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "", 3, String.Empty)

        AppGlobals.AddToolStripSeparator(ToolStrip, "Separador1", String.Empty)

        ' Both buttons share mnuClick, which dispatches on the item name, so the names "Aplicar"
        ' and "Cerrar" must match the Select Case there.
        AppGlobals.AddToolStripButton(String.Empty, ToolStrip, "Aplicar", 6, "Aplicar", _
                                      String.Empty, 0, AddressOf mnuClick, _
                                      String.Empty, 1)

        AppGlobals.AddToolStripSeparator(ToolStrip, "Separador2", String.Empty)

        AppGlobals.AddToolStripButton(String.Empty, ToolStrip, "Cerrar", 7, "Cerrar", _
                                      String.Empty, 0, AddressOf mnuClick, _
                                      String.Empty, 1)

        ' Drawing is suspended while the columns are added. The two button columns act as a
        ' mutually exclusive pair that DetailGrid_BotonAplicado keeps in sync with
        ' CommissionLine.CalcType.
        With DetailGrid
            .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, _
                      AppGlobals.Variables.FuenteReporteNormal, _
                      AppGlobals.Variables.FuenteReporteTitulo, 26)
            .Dibujar = False
            .AgregarColumna("Nombre", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Cap", 1, String.Empty), 150, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.NoEditable, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.NoEsOpcional, 0)
            .AgregarColumna("Comision", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Cap", 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.Moneda, objCaptura.Captura.celEditable.Editable, 6, HorizontalAlignment.Right, objCaptura.Captura.celOpcional.EsOpcional, 0)
            .AgregarColumna("Comisión", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Cap", 3, String.Empty), 60, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Boton, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.NoEsOpcional, 0)
            .AgregarColumna("Sin IVA", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Cap", 4, String.Empty), 60, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Boton, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.NoEsOpcional, 0)

            .Dibujar = True
            .Bloqueado = False
        End With

        ' Groups are keyed by the seller Id as a string, which is how the later lookups in this
        ' form retrieve them with CStr.
        CrCaptura = New Collection
        Dim tCaptura As DataTable = AppGlobals.Connection.Consultar("SELECT Id, Descripcion FROM Vendedores WHERE Empresa = " & Me.mEmpresa & " AND TipoImpresion = " & 5, True)
        Try
            SellerList.Items.Clear()
            For Each Fila As DataRow In tCaptura.Rows
                SellerList.Items.Add( _
                    New celValores( _
                        Fila.Item("Id"), _
                        Fila.Item("Descripcion"), _
                        String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))

                CrCaptura.Add( _
                    New SellerGroup(Fila.Item("Id")), _
                    Fila.Item("Id"))
            Next
        Finally
            If Not tCaptura Is Nothing Then tCaptura.Dispose()
        End Try

        ' Runs a second pass after the seller table is disposed. Each group gets its clients
        ' first, then one extra line with Id 0 built from the seller's own Comision and
        ' TipoImpresion.
        For Each r As SellerGroup In CrCaptura
            Dim CapturaConsulta As DataTable = AppGlobals.Connection.Consultar("SELECT Id, Clave, Descripcion, TipoImpresion, Comision FROM Clientes WHERE Vendedor = " & r.SellerId, True)
            Try
                For Each Fila As DataRow In CapturaConsulta.Rows
                    ' Null database values fall back to calculation type 1 and a zero percent, so
                    ' every line has usable values.
                    Dim xImpresion As Byte = 1
                    Dim xComision As Decimal = 0

                    If Not Fila.IsNull("TipoImpresion") Then xImpresion = Fila.Item("TipoImpresion")
                    If Not Fila.IsNull("Comision") Then xComision = Fila.Item("Comision")

                    ' AddLine keys the line by client Id, so a repeated Id within one seller makes
                    ' Collection.Add raise an error.
                    CType(CrCaptura.Item(CStr(r.SellerId)), SellerGroup).AddLine(Fila.Item("Descripcion"), Fila.Item("Id"), xComision, xImpresion)
                Next
            Finally
                If Not CapturaConsulta Is Nothing Then CapturaConsulta.Dispose()
            End Try

            Dim VendedorConsulta As DataTable = AppGlobals.Connection.Consultar("SELECT Comision, TipoImpresion FROM Vendedores WHERE Id = " & r.SellerId, True)
            Try

                Dim xImpresion As Byte = 1
                Dim xComision As Decimal = 0

                ' If the seller row is missing, the extra line keeps the defaults of type 1 and 0
                ' percent.
                If VendedorConsulta.Rows.Count > 0 Then
                    With VendedorConsulta.Rows(0)
                        xImpresion = .Item("TipoImpresion")
                        xComision = .Item("Comision")
                    End With
                End If

                CType(CrCaptura.Item(CStr(r.SellerId)), SellerGroup).AddLine(AppGlobals.Variables.MostrarSistema("6011004", 16), 0, xComision, xImpresion)
            Finally
                If Not VendedorConsulta Is Nothing Then VendedorConsulta.Dispose()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Fixed key used for every language lookup of captions, titles and messages on this form.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_rDetalleVentasComision"
        End Get
    End Property

    Private Sub frm_rDetalleVentasComision_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Abierto = False
    End Sub

    Private Sub mnuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, System.Windows.Forms.ToolStripItem).Name
            Case "Cerrar"
                Me.Close()
            Case "Aplicar"
                Aplicar()
        End Select
    End Sub

    ''' <summary>
    ''' Saves the edited lines, then recalculates eligible rows of the caller's grid, issues COMMIT
    ''' and closes the form. Answering No to the prompt leaves everything untouched.
    ''' </summary>
    Private Sub Aplicar()

        ' Pushes any cell still being edited into its CommissionLine, so the value is included in
        ' the save.
        DetailGrid.AplicarUltimoValor()

        ' DefaultButton2 makes No the default answer, so pressing Enter does not save.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "mGuardarInfo", 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Aviso")
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Return

        AppGlobals.Connection.Ejecutar("DELETE FROM Clientes WHERE Clave = '" & "Comision" & "'", False)

        For Each Cr As SellerGroup In CrCaptura
            Using tConexion As DataTable = AppGlobals.Connection.Consultar("SELECT Comision, TipoImpresion FROM Vendedores WHERE Id = " & Cr.SellerId, "Aplicar", True, True)
                ' For each line, a row whose Id equals the line's ItemId is reused if found.
                ' Otherwise a new row gets defaults plus Id and Vendedor. Either way, type,
                ' percent and today's date are written, and Guardar runs once per seller.
                For Each rVendedor As CommissionLine In Cr.Lines
                    Dim Fila As DataRow() = tConexion.Select("Id = " & rVendedor.ItemId)
                    Dim drCliente As DataRow = Nothing

                    If Fila.Length = 0 Then
                        drCliente = tConexion.NewRow
                        tConexion.Rows.Add(drCliente)

                        AppGlobals.Connection.ValoresPredeterminados(tConexion, drCliente)
                        drCliente.Item("Id") = rVendedor.ItemId
                        drCliente.Item("Vendedor") = Cr.SellerId
                    Else
                        drCliente = Fila(0)
                    End If

                    drCliente.Item("TipoImpresion") = rVendedor.CalcType
                    drCliente.Item("Comision") = rVendedor.Percent
                    drCliente.Item("FechaAct") = Now.Date
                Next
                AppGlobals.Connection.Guardar("Aplicar", True)
            End Using
        Next

        AppGlobals.Functions.IniciarProgreso(1, True, mGrid.RowCount, Me)

        For Each Fila As DataGridViewRow In mGrid.Rows
            AppGlobals.Functions.Avanzar()

            Dim IdVendedor As Int64 = Fila.Cells("Vendedor").Tag
            Dim IdCliente As Int64 = Fila.Cells("Cliente").Tag

            ' VB's And/Or do not short-circuit, so the ComisionTipo tag is converted even when
            ' Comision is zero. A row qualifies if it has a seller and either no commission yet,
            ' or a typed commission while UnpaidRadio is checked.
            If IdVendedor > 0 And (CDec(Fila.Cells("Comision").Value) = 0 Or (CByte(Fila.Cells("ComisionTipo").Tag) > 0 And UnpaidRadio.Checked)) Then
                Dim rCrCaptura As CommissionLine = Nothing
                Dim Porcentaje2 As Decimal
                Dim Porcentaje As Decimal
                Dim Total As Decimal
                Dim Importe As Decimal
                Dim xImpresion As Byte

                If CrCaptura.Contains(IdVendedor) Then
                    ' The lookup expects the client Id to exist in that seller's group.
                    ' Collection.Item raises an error for a missing key.
                    rCrCaptura = CType(CType(CrCaptura.Item(CStr(IdVendedor)), SellerGroup).Lines.Item(CStr(IdCliente)), CommissionLine)

                    Total = 0

                    Porcentaje = Fila.Cells("SumatoriaIVA").Value
                    Porcentaje2 = Fila.Cells("Sumatoria").Value

                    Importe = rCrCaptura.Percent
                    xImpresion = rCrCaptura.CalcType

                    ' Type 1 applies the percent to SumatoriaIVA and type 2 to Sumatoria. For
                    ' example, SumatoriaIVA 1160 at 5% gives 58, and Sumatoria 1000 at 5% gives
                    ' 50. Any other type, a non-positive base or a zero percent leaves Total at 0.
                    If Importe > 0 Then
                        Select Case xImpresion
                            Case 1
                                If Porcentaje > 0 Then
                                    Total = Porcentaje * (Importe / 100)
                                End If
                            Case 2
                                If Porcentaje2 > 0 Then
                                    Total = Porcentaje2 * (Importe / 100)
                                End If
                        End Select
                    End If

                    AppGlobals.Connection.Ejecutar("UPDATE Clientes " & _
                                       "SET Comision = " & Decimal.Round(Importe, 6) & ", " & _
                                       "Importe = " & Decimal.Round(Total, 6) & ", " & _
                                       "TipoImpresion = " & xImpresion & " " & _
                                       "WHERE Id = " & CStr(Fila.Tag), False)

                    ' Writing a non-zero Total into Comision makes the row fail the
                    ' zero-commission test on a later run, unless UnpaidRadio is checked.
                    With Fila.Cells
                        .Item("Comision").Value = Total
                        .Item("ComisionTipo").Value = Importe
                        .Item("ComisionTipo").Tag = xImpresion
                    End With
                End If
            End If
        Next

        AppGlobals.Functions.TerminarProgreso()

        AppGlobals.Connection.Ejecutar("COMMIT", False)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the detail grid from the selected seller's group. Each line is bound to its
    ''' CommissionLine object, so later edits update the object directly.
    ''' </summary>
    Private Sub SellerList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SellerList.SelectedIndexChanged
        Dim Fila As celValores = SellerList.SelectedItem

        If Fila Is Nothing Then Return

        ' Commits the pending edit before the lines are cleared, so it lands on the previously
        ' shown seller's object.
        DetailGrid.AplicarUltimoValor()
        DetailGrid.Dibujar = False
        DetailGrid.BorrarLineas(False)

        For Each rCap As CommissionLine In CType(CrCaptura.Item(CStr(Fila.Indice)), SellerGroup).Lines
            With DetailGrid.AgregarLinea(rCap.ItemId, False, rCap, False, 0)
                .Valor("Nombre") = rCap.ItemName
                .Valor("Comision") = rCap.Percent
                ' The type is shown as two 0/1 flags. A CalcType other than 1 or 2 shows both
                ' flags as 0.
                .Valor("Comisión") = CByte(IIf(rCap.CalcType = 1, 1, 0))
                .Valor("Sin IVA") = CByte(IIf(rCap.CalcType = 2, 1, 0))
            End With
        Next
        DetailGrid.Dibujar = True
    End Sub

    ''' <summary>
    ''' Clicking either button column selects that calculation type and clears the other flag,
    ''' keeping exactly one set on the row and in CalcType.
    ''' </summary>
    Private Sub DetailGrid_BotonAplicado(ByVal Forma As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByVal Valor As Object, ByRef Cancelar As Boolean, ByRef Salir As Boolean, ByVal Marcado As Boolean) Handles DetailGrid.BotonAplicado
        Select Case Columna
            Case "Comisión"
                Forma.Valor("Comisión", Linea) = 1
                Forma.Valor("Sin IVA", Linea) = 0
                CType(Forma.Objeto(Linea), CommissionLine).CalcType = 1
            Case "Sin IVA"
                Forma.Valor("Comisión", Linea) = 0
                Forma.Valor("Sin IVA", Linea) = 1
                CType(Forma.Objeto(Linea), CommissionLine).CalcType = 2
        End Select
    End Sub

    Private Sub DetailGrid_CampoAplicado(ByVal Forma As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByVal Valor As Object) Handles DetailGrid.CampoAplicado
        Select Case Columna
            Case "Comision"
                ' Only the Comision column is editable, and its value goes straight into the bound
                ' line's Percent.
                CType(Forma.Objeto(Linea), CommissionLine).Percent = Valor
        End Select
    End Sub

    Private Sub DetailGrid_Errores(ByVal Forma As objCaptura.Captura, ByVal Columna As String, ByVal Linea As Integer, ByRef Valor As Object, ByVal eError As objCaptura.Captura.celError) Handles DetailGrid.Errores
        MsgBox(AppGlobals.Variables.MostrarSistema("612002", eError), MsgBoxStyle.Information, "Aviso")
    End Sub

    Private Sub DetailGrid_QuitarLinea(ByVal Forma As objCaptura.Captura, ByVal Linea As Integer, ByRef Cancelar As Boolean, ByRef Salir As Boolean, ByRef Valor As Object) Handles DetailGrid.QuitarLinea
        ' Lines are fixed by the loaded clients, so removal is always cancelled.
        Cancelar = True
    End Sub

    ''' <summary>
    ''' Seller groups keyed by seller Id string. Built in CargarFormato, shown by
    ''' SellerList_SelectedIndexChanged and saved by Aplicar.
    ''' </summary>
    Private CrCaptura As Collection
    ''' <summary>
    ''' The caller's grid, whose rows Aplicar reads through the Vendedor, Cliente, Comision,
    ''' ComisionTipo, SumatoriaIVA and Sumatoria cells and updates in place.
    ''' </summary>
    Private mGrid As DataGridView

    ''' <summary>
    ''' Holds one seller's commission lines in a Collection keyed by client Id as a string.
    ''' </summary>
    Private NotInheritable Class SellerGroup
        Implements IDisposable

        Private disposedValue As Boolean = False        ' Detectar llamadas redundantes

        Public Lines As Collection

        Public SellerId As Int64

        Public Sub New(ByVal Id As Int64)
            Me.Lines = New Collection
            Me.SellerId = Id
        End Sub

        Public Sub AddLine(ByVal sNombre As String, ByVal sID As Int64, ByVal xComision As Decimal, ByVal xTipo As Byte)
            Dim mLlave As New CommissionLine

            With mLlave
                .ItemName = sNombre
                .ItemId = sID
                .Percent = xComision
                .CalcType = xTipo
            End With

            Lines.Add(mLlave, sID)
        End Sub

        ''' <summary>
        ''' Collection indexes are 1-based, so Ind 1 returns the first line added.
        ''' </summary>
        Public Function GetLine(ByVal Ind As Integer) As CommissionLine
            Return CType(Lines.Item(Ind), CommissionLine)
        End Function

        ' IDisposable
        Protected Sub Dispose(ByVal disposing As Boolean)
            ' Clears and releases Lines, so AddLine or GetLine on this group after disposal has no
            ' collection to use.
            If Not Me.disposedValue Then
                If Not Me.Lines Is Nothing Then Me.Lines.Clear()
                Me.Lines = Nothing
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        ' Visual Basic agregó este código para implementar de forma adecuada el modelo Dispose para aceptar inmediatamente un objeto desechable.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' No cambie este código.  Ponga el código de limpieza en Dispose(ByVal disposing As Boolean) arriba.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' One editable commission setting. Percent is a percentage divided by 100 in Aplicar, and
    ''' CalcType 1 or 2 selects the base amount.
    ''' </summary>
    Private NotInheritable Class CommissionLine
        Public ItemName As String
        Public ItemId As Int64
        Public Percent As Decimal
        Public CalcType As Byte
    End Class

End Class
