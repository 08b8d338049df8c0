' Holds the data of one payment complement (issuer and receiver, accounts, payment amounts and
' dates, seal fields), plus the documents it pays and the documents it relates to, and turns that
' whole graph into an XML string and back with XmlSerializer. The related documents live in a
' lazily created CFDIRelacion that AgregarRelacion and BorrarRelacion share: every entry in it
' carries one common TipoRelacion, and a UUID appears at most once. TieneRelacionados and
' TienePagados check that data is present without failing on Nothing at any level. Two shared
' properties check a payment-form code: whether it needs a client account, and whether an account
' string has the digit count set for that code.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace Estructuras
    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor, which is implicit here because none
    ''' is declared. It writes only public read/write properties, so the computed TieneRelacionados
    ''' and TienePagados never reach the XML.
    ''' </summary>
    <Serializable()>
    Public Class clsComplementoFiscal

#Region "Campos"
        ''' <summary>
        ''' None of these fields has an initializer, so on a new instance the strings are Nothing,
        ''' the decimals are 0, FechaPago is DateTime.MinValue and Configurado is False. The nested
        ''' classes differ, because their constructors set strings to String.Empty.
        ''' </summary>
        Private _RFCEmisor As String
        Private _BancoEmisor As String
        Private _CuentaEmisor As String
        Private _RFCReceptor As String
        Private _CuentaReceptor As String
        Private _FormaPago As String
        Private _MetodoPago As String
        Private _UsoCFDI As String
        Private _VersionPago As Byte
        Private _TipoRelacion As String
        Private _CFDIRelacionado As String
        Private _Serie As String
        Private _Folio As String
        Private _SaldoAnterior As Decimal
        Private _SaldoInsoluto As Decimal
        Private _ImportePagado As Decimal
        Private _TipoCambioDR As Decimal
        Private _Configurado As Boolean
        Private _TipoFolio As Integer
        Private _FechaPago As DateTime
        Private _TipoCadenaPago As String
        Private _CertificadoPago As String
        Private _CadenaPago As String
        Private _SelloPago As String

        ''' <summary>
        ''' Stays Nothing until BorrarRelacion, AgregarRelacion, the property setter or
        ''' deserialization assigns it. Callers that read it directly must therefore check for
        ''' Nothing, as TieneRelacionados does.
        ''' </summary>
        Private _CFDIRelacionados As CFDIRelacion

        ''' <summary>
        ''' Also starts as Nothing, and no method here creates it; callers must assign a list before
        ''' adding paid documents.
        ''' </summary>
        Private _CFDIPagados As List(Of CFDIPagado)
#End Region

#Region "Propiedades"
        Public Property RFCEmisor() As String
            Get
                Return Me._RFCEmisor
            End Get
            Set(ByVal value As String)
                Me._RFCEmisor = value
            End Set
        End Property

        Public Property BancoEmisor() As String
            Get
                Return Me._BancoEmisor
            End Get
            Set(ByVal value As String)
                Me._BancoEmisor = value
            End Set
        End Property

        Public Property CuentaEmisor() As String
            Get
                Return Me._CuentaEmisor
            End Get
            Set(ByVal value As String)
                Me._CuentaEmisor = value
            End Set
        End Property

        Public Property RFCReceptor() As String
            Get
                Return Me._RFCReceptor
            End Get
            Set(ByVal value As String)
                Me._RFCReceptor = value
            End Set
        End Property

        Public Property CuentaReceptor() As String
            Get
                Return Me._CuentaReceptor
            End Get
            Set(ByVal value As String)
                Me._CuentaReceptor = value
            End Set
        End Property

        Public Property FormaPago() As String
            Get
                Return Me._FormaPago
            End Get
            Set(ByVal value As String)
                Me._FormaPago = value
            End Set
        End Property

        Public Property MetodoPago() As String
            Get
                Return Me._MetodoPago
            End Get
            Set(ByVal value As String)
                Me._MetodoPago = value
            End Set
        End Property

        Public Property UsoCFDI() As String
            Get
                Return Me._UsoCFDI
            End Get
            Set(ByVal value As String)
                Me._UsoCFDI = value
            End Set
        End Property

        Public Property VersionPago() As Byte
            Get
                Return Me._VersionPago
            End Get
            Set(ByVal value As Byte)
                Me._VersionPago = value
            End Set
        End Property

        Public Property TipoRelacion() As String
            Get
                Return Me._TipoRelacion
            End Get
            Set(ByVal value As String)
                Me._TipoRelacion = value
            End Set
        End Property

        Public Property CFDIRelacionado() As String
            Get
                Return Me._CFDIRelacionado
            End Get
            Set(ByVal value As String)
                Me._CFDIRelacionado = value
            End Set
        End Property

        Public Property Serie() As String
            Get
                Return Me._Serie
            End Get
            Set(ByVal value As String)
                Me._Serie = value
            End Set
        End Property

        Public Property Folio() As String
            Get
                Return Me._Folio
            End Get
            Set(ByVal value As String)
                Me._Folio = value
            End Set
        End Property

        Public Property SaldoAnterior() As Decimal
            Get
                Return Me._SaldoAnterior
            End Get
            Set(ByVal value As Decimal)
                Me._SaldoAnterior = value
            End Set
        End Property

        Public Property SaldoInsoluto() As Decimal
            Get
                Return Me._SaldoInsoluto
            End Get
            Set(ByVal value As Decimal)
                Me._SaldoInsoluto = value
            End Set
        End Property

        Public Property ImportePagado() As Decimal
            Get
                Return Me._ImportePagado
            End Get
            Set(ByVal value As Decimal)
                Me._ImportePagado = value
            End Set
        End Property

        Public Property TipoCambioDR() As Decimal
            Get
                Return Me._TipoCambioDR
            End Get
            Set(ByVal value As Decimal)
                Me._TipoCambioDR = value
            End Set
        End Property

        Public Property Configurado() As Boolean
            Get
                Return Me._Configurado
            End Get
            Set(ByVal value As Boolean)
                Me._Configurado = value
            End Set
        End Property

        Public Property TipoFolio() As Integer
            Get
                Return Me._TipoFolio
            End Get
            Set(ByVal value As Integer)
                Me._TipoFolio = value
            End Set
        End Property

        Public Property FechaPago() As DateTime
            Get
                Return Me._FechaPago
            End Get
            Set(ByVal value As DateTime)
                Me._FechaPago = value
            End Set
        End Property

        Public Property TipoCadenaPago() As String
            Get
                Return Me._TipoCadenaPago
            End Get
            Set(ByVal value As String)
                Me._TipoCadenaPago = value
            End Set
        End Property

        Public Property CertificadoPago() As String
            Get
                Return Me._CertificadoPago
            End Get
            Set(ByVal value As String)
                Me._CertificadoPago = value
            End Set
        End Property

        Public Property CadenaPago() As String
            Get
                Return Me._CadenaPago
            End Get
            Set(ByVal value As String)
                Me._CadenaPago = value
            End Set
        End Property

        Public Property SelloPago() As String
            Get
                Return Me._SelloPago
            End Get
            Set(ByVal value As String)
                Me._SelloPago = value
            End Set
        End Property

        ''' <summary>
        ''' The setter accepts any instance, including one whose UUID list was replaced, so readers
        ''' such as TieneRelacionados test each level separately.
        ''' </summary>
        Public Property CFDIRelacionados() As CFDIRelacion
            Get
                Return Me._CFDIRelacionados
            End Get
            Set(ByVal value As CFDIRelacion)
                Me._CFDIRelacionados = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the stored list itself, so anything a caller adds to or removes from
        ''' it changes this object directly.
        ''' </summary>
        Public Property CFDIPagados() As List(Of CFDIPagado)
            Get
                Return Me._CFDIPagados
            End Get
            Set(ByVal value As List(Of CFDIPagado))
                Me._CFDIPagados = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True only when all three levels exist: the relation object, its UUID list and at
        ''' least one entry. An object that has a TipoRelacion but no entries still returns False,
        ''' which is the state BorrarRelacion leaves behind.
        ''' </summary>
        Public ReadOnly Property TieneRelacionados() As Boolean
            Get
                If Me.CFDIRelacionados IsNot Nothing Then
                    If Me.CFDIRelacionados.UUID IsNot Nothing Then
                        If Me.CFDIRelacionados.UUID.Count > 0 Then
                            Return True
                        End If
                    End If
                End If

                Return False
            End Get
        End Property

        ''' <summary>
        ''' True only when the list exists and has at least one entry, so a Nothing list and an
        ''' empty list give the same answer.
        ''' </summary>
        Public ReadOnly Property TienePagados() As Boolean
            Get
                If Me.CFDIPagados IsNot Nothing Then
                    If Me.CFDIPagados.Count > 0 Then
                        Return True
                    End If
                End If

                Return False
            End Get
        End Property
#End Region

#Region "Métodos Públicos"
        ''' <summary>
        ''' Creates the relation object if it is missing, so that the Clear that follows has a list
        ''' to work on. TipoRelacion is kept and only the entries are removed. Afterwards
        ''' TieneRelacionados is False.
        ''' </summary>
        Public Sub BorrarRelacion()
            If Me.CFDIRelacionados Is Nothing Then
                Me.CFDIRelacionados = New CFDIRelacion()
            End If

            Me.CFDIRelacionados.UUID.Clear()
        End Sub

        ''' <summary>
        ''' Adds one related document under the given relation type. All entries share a single
        ''' type, so switching type discards what was there before. For example, with type "A"
        ''' holding two UUIDs, a call with type "B" leaves one entry. Repeating the same "B" call
        ''' changes nothing.
        ''' </summary>
        Public Sub AgregarRelacion(ByVal TipoRelacion As String, ByVal UUID As String, ByVal IndiceDocumento As Long)
            If Me.CFDIRelacionados Is Nothing Then
                Me.CFDIRelacionados = New CFDIRelacion()
            End If

            ' A new CFDIRelacion starts with String.Empty. VB string comparison treats Nothing as
            ' equal to an empty string, so passing Nothing on the first call does not count as a
            ' type change.
            If Me.CFDIRelacionados.TipoRelacion <> TipoRelacion Then
                Me.CFDIRelacionados.TipoRelacion = TipoRelacion
                ' Clearing here keeps the rule that every stored UUID belongs to the current
                ' TipoRelacion.
                Me.CFDIRelacionados.UUID.Clear()
            End If

            ' A linear scan that matches on the UUID string only, so the cost grows with the
            ' number of related documents.
            For i As Integer = 0 To Me.CFDIRelacionados.UUID.Count - 1
                If Me.CFDIRelacionados.UUID(i).UUID = UUID Then
                    ' On a duplicate the existing entry is kept as it is, including its original
                    ' IndiceDocumento; the new index is ignored rather than updated.
                    Return
                End If
            Next

            Me.CFDIRelacionados.UUID.Add(New IDDocumento() With {.UUID = UUID, .IndiceDocumento = IndiceDocumento})
        End Sub

        ''' <summary>
        ''' Serializes the whole object, including CFDIRelacionados and CFDIPagados, to XML text.
        ''' StringWriter reports UTF-16, so the XML declaration says encoding="utf-16" even if the
        ''' text is later stored in another encoding. ObtenerObjeto reverses this.
        ''' </summary>
        Public Shared Function ObtenerCadena(ByVal Objeto As clsComplementoFiscal) As String
            Dim Serializador As New XmlSerializer(GetType(clsComplementoFiscal))

            Using Archivo As New StringWriter()
                Serializador.Serialize(Archivo, Objeto)

                Return Archivo.ToString()
            End Using
        End Function

        ''' <summary>
        ''' Rebuilds an instance from text produced by ObtenerCadena. Malformed XML, or XML whose
        ''' root does not match this type, makes Deserialize throw InvalidOperationException, and
        ''' that exception is not caught here.
        ''' </summary>
        Public Shared Function ObtenerObjeto(ByVal Valor As String) As clsComplementoFiscal
            Dim Deserializador As New XmlSerializer(GetType(clsComplementoFiscal))
            Dim Configuracion As New XmlReaderSettings()
            ' With DTDs prohibited, input that contains a DOCTYPE raises an XmlException instead
            ' of being processed. With a null resolver, no external resource is fetched while
            ' reading.
            Configuracion.DtdProcessing = DtdProcessing.Prohibit
            Configuracion.XmlResolver = Nothing

            Using Archivo As New StringReader(Valor)
                Using Lector As XmlReader = XmlReader.Create(Archivo, Configuracion)
                    Dim Datos As clsComplementoFiscal = DirectCast(Deserializador.Deserialize(Lector), clsComplementoFiscal)

                    ' Makes sure callers always get an instance back, never Nothing.
                    If Datos Is Nothing Then
                        Return New clsComplementoFiscal
                    End If

                    Return Datos
                End Using
            End Using
        End Function
#End Region

#Region "Métodos"
        ''' <summary>
        ''' True for exactly the seven codes listed, which are the same codes that
        ''' NumeroCuentaValido gives a digit-count rule. Any other value, including Nothing
        ''' (compared as an empty string), returns False.
        ''' </summary>
        Public Shared ReadOnly Property RequierePagoCliente(ByVal Codigo As String) As Boolean
            Get
                Select Case Codigo
                    Case "102", "104", "2", "28", "3", "30", "4"
                        Return True
                    Case Else
                        Return False
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Returns False only when the code has a rule and Cuenta fails it. Codes without a rule
        ''' accept any account. For example, ("102", "0123456789") is True, ("102", "012345678") is
        ''' False and ("1", "abc") is True. For a code that has a rule, a Nothing account makes
        ''' Regex.IsMatch throw ArgumentNullException.
        ''' </summary>
        Public Shared ReadOnly Property NumeroCuentaValido(ByVal Codigo As String, ByVal Cuenta As String) As Boolean
            Get
                Select Case Codigo
                    Case "102"
                        ' The pattern is anchored with ^ and \z rather than $, so a trailing
                        ' newline is rejected. Without RegexOptions.ECMAScript, \d in .NET also
                        ' matches non-ASCII Unicode decimal digits, not just 0-9.
                        If Not Text.RegularExpressions.Regex.IsMatch(Cuenta, "^\d{10}\z") Then
                            Return False
                        End If
                    Case "104"
                        If Not Text.RegularExpressions.Regex.IsMatch(Cuenta, "^\d{11}\z") Then
                            Return False
                        End If
                    ' Codes "2" and "30" share the 16-digit rule. Code "4" below checks the same
                    ' length in its own branch.
                    Case "2", "30"
                        If Not Text.RegularExpressions.Regex.IsMatch(Cuenta, "^\d{16}\z") Then
                            Return False
                        End If
                    ' Code "28" needs exactly 14 digits. For example, a 14-digit string passes,
                    ' while 13 or 15 digits fail.
                    Case "28"
                        If Not Text.RegularExpressions.Regex.IsMatch(Cuenta, "^\d{14}\z") Then
                            Return False
                        End If
                    ' Code "3" needs exactly 13 digits, with nothing else allowed before or after
                    ' them.
                    Case "3"
                        If Not Text.RegularExpressions.Regex.IsMatch(Cuenta, "^\d{13}\z") Then
                            Return False
                        End If
                    Case "4"
                        If Not Text.RegularExpressions.Regex.IsMatch(Cuenta, "^\d{16}\z") Then
                            Return False
                        End If
                End Select

                ' Reached both when the pattern matched and when the code has no rule, so True
                ' does not mean the code was recognised.
                Return True
            End Get
        End Property
#End Region

#Region "Clases Anidadas"
        ''' <summary>
        ''' One paid document with its own currency, exchange rate, instalment number and balances
        ''' before and after the payment.
        ''' </summary>
        <Serializable()>
        Public Class CFDIPagado
            Private _IDDocumento As String
            Private _Serie As String
            Private _Folio As String
            Private _MonedaDR As String
            Private _TipoCambioDR As Decimal
            Private _MetodoDePagoDR As String
            Private _NumParcialidad As Integer
            Private _ImpSaldoAnt As Decimal
            Private _ImpPagado As Decimal
            Private _ImpSaldoInsoluto As Decimal
            Private _IndiceDocumento As Long

            ''' <summary>
            ''' Setting every string to String.Empty makes XmlSerializer write empty elements
            ''' instead of leaving them out, as it would for Nothing. Numeric fields are reset to 0
            ''' explicitly, although that matches their defaults.
            ''' </summary>
            Public Sub New()
                Me.IDDocumento = String.Empty
                Me.Serie = String.Empty
                Me.Folio = String.Empty
                Me.MonedaDR = String.Empty
                Me.TipoCambioDR = 0
                Me.MetodoDePagoDR = String.Empty
                Me.NumParcialidad = 0
                Me.ImpSaldoAnt = 0
                Me.ImpPagado = 0
                Me.ImpSaldoInsoluto = 0
                Me.IndiceDocumento = 0
            End Sub

            Public Property IDDocumento() As String
                Get
                    Return Me._IDDocumento
                End Get
                Set(ByVal value As String)
                    Me._IDDocumento = value
                End Set
            End Property

            Public Property Serie() As String
                Get
                    Return Me._Serie
                End Get
                Set(ByVal value As String)
                    Me._Serie = value
                End Set
            End Property

            Public Property Folio() As String
                Get
                    Return Me._Folio
                End Get
                Set(ByVal value As String)
                    Me._Folio = value
                End Set
            End Property

            Public Property MonedaDR() As String
                Get
                    Return Me._MonedaDR
                End Get
                Set(ByVal value As String)
                    Me._MonedaDR = value
                End Set
            End Property

            Public Property TipoCambioDR() As Decimal
                Get
                    Return Me._TipoCambioDR
                End Get
                Set(ByVal value As Decimal)
                    Me._TipoCambioDR = value
                End Set
            End Property

            Public Property MetodoDePagoDR() As String
                Get
                    Return Me._MetodoDePagoDR
                End Get
                Set(ByVal value As String)
                    Me._MetodoDePagoDR = value
                End Set
            End Property

            Public Property NumParcialidad() As Integer
                Get
                    Return Me._NumParcialidad
                End Get
                Set(ByVal value As Integer)
                    Me._NumParcialidad = value
                End Set
            End Property

            Public Property ImpSaldoAnt() As Decimal
                Get
                    Return Me._ImpSaldoAnt
                End Get
                Set(ByVal value As Decimal)
                    Me._ImpSaldoAnt = value
                End Set
            End Property

            Public Property ImpPagado() As Decimal
                Get
                    Return Me._ImpPagado
                End Get
                Set(ByVal value As Decimal)
                    Me._ImpPagado = value
                End Set
            End Property

            Public Property ImpSaldoInsoluto() As Decimal
                Get
                    Return Me._ImpSaldoInsoluto
                End Get
                Set(ByVal value As Decimal)
                    Me._ImpSaldoInsoluto = value
                End Set
            End Property

            Public Property IndiceDocumento() As Long
                Get
                    Return Me._IndiceDocumento
                End Get
                Set(ByVal value As Long)
                    Me._IndiceDocumento = value
                End Set
            End Property
        End Class

        ''' <summary>
        ''' Groups the related-document entries under one TipoRelacion. AgregarRelacion keeps that
        ''' grouping by clearing the list whenever the type changes.
        ''' </summary>
        <Serializable()>
        Public Class CFDIRelacion
            Private _TipoRelacion As String
            Private _UUID As List(Of IDDocumento)

            ''' <summary>
            ''' Creating the list here means code that builds the object through this constructor,
            ''' such as BorrarRelacion and AgregarRelacion, can call Clear and Add without checking
            ''' for Nothing first.
            ''' </summary>
            Public Sub New()
                Me.TipoRelacion = String.Empty
                Me.UUID = New List(Of IDDocumento)
            End Sub

            Public Property TipoRelacion() As String
                Get
                    Return Me._TipoRelacion
                End Get
                Set(ByVal value As String)
                    Me._TipoRelacion = value
                End Set
            End Property

            ''' <summary>
            ''' Despite its name, this holds IDDocumento entries, each of which carries its own UUID
            ''' string and document index.
            ''' </summary>
            Public Property UUID() As List(Of IDDocumento)
                Get
                    Return Me._UUID
                End Get
                Set(ByVal value As List(Of IDDocumento))
                    Me._UUID = value
                End Set
            End Property
        End Class

        ''' <summary>
        ''' Pairs a UUID with an IndiceDocumento. AgregarRelacion checks for duplicates on the UUID
        ''' alone, so two entries never share a UUID, even with different indexes.
        ''' </summary>
        <Serializable()>
        Public Class IDDocumento
            Private _UUID As String
            Private _IndiceDocumento As Long

            ''' <summary>
            ''' Sets an empty UUID and a zero index, so a newly built entry serializes with both
            ''' elements present.
            ''' </summary>
            Public Sub New()
                Me.UUID = String.Empty
                Me.IndiceDocumento = 0
            End Sub

            Public Property UUID() As String
                Get
                    Return Me._UUID
                End Get
                Set(ByVal value As String)
                    Me._UUID = value
                End Set
            End Property

            Public Property IndiceDocumento() As Long
                Get
                    Return Me._IndiceDocumento
                End Get
                Set(ByVal value As Long)
                    Me._IndiceDocumento = value
                End Set
            End Property
        End Class
#End Region
    End Class
End Namespace
