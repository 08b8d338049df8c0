' Works out the next document number (folio) for a company and object type, records numbers that
' have been used, and manages each object's list of required fields. The folio lookup reads a
' starting value from a configuration table and then the value already recorded in
' rel_comprobantes_folio. It returns the larger of the two, capped by a limit when one is set.
' ExecuteCommand writes into that same relation table under the same type code mapping, so the two
' methods must stay in step. The required-field methods fill a ListView in three groups and build
' a newline-joined message of missing values for a client, its addresses and related records. All
' reads go through FillDataTable on this class's connection.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports DrataLor.Estructuras
Partial Public Class clsConexion
    Implements IDisposable

#Region "   Catalogos   "

    ''' <summary>
    ''' Returns the folio to use. It takes the higher of the configured value and the recorded
    ''' value, then lowers it to ccn_cancela_futuro when that limit is positive and exceeded.
    ''' Example: configured 120, recorded 118 gives 120; with a limit of 119 it returns 119. Returns
    ''' -100 when a fiscal type has no folio row.
    ''' </summary>
    Public Function intObtenerUltimoFolio(ByVal mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal mEmpresa As Long, ByVal mSerie As String, ByVal IndiceFolio As Long) As Long
        Dim Resultado As Long
        Dim ResultadoLimitado As Long

        Resultado = 0
        Select Case mTipoObjeto
            ' The fiscal document types are read from one folios row chosen by IndiceFolio, not by
            ' company or type.
            Case dcTipoObjeto.Factura, dcTipoObjeto.NotaCreditoCliente, dcTipoObjeto.NotaCargoCliente, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.FolioFiscal, dcTipoObjeto.ComprobanteFiscalPago, dcTipoObjeto.ReciboNomina, dcTipoObjeto.AnticipoCliente
                Using DataTable As DataTable = FillDataTable("SELECT * FROM folios WHERE ifn_folio=" & CStr(IndiceFolio), True)
                    If DataTable.Rows.Count = 0 Then
                        ' Returns the -100 sentinel before the second lookup runs, so it is never
                        ' compared with or replaced by a real number.
                        Return -100
                    End If

                    Dim Renglon As DataRow
                    ' If several rows match, the last one is used.
                    Renglon = DataTable.Rows(DataTable.Rows.Count - 1)
                    Resultado = CLng(Renglon.Item(ResourceStringDecoder.GetString(1884948583)))
                    ' This limit is only applied later when it is greater than zero. In the Case
                    ' Else branch it keeps its default of 0, so no cap applies there.
                    ResultadoLimitado = CLng(Renglon.Item("ccn_cancela_futuro"))
                End Using
            Case Else
                ' All other types read the per-company, per-type row. Rows(0) assumes that row
                ' exists; an empty result raises an exception instead of returning a sentinel.
                Using DataTable As DataTable = FillDataTable("SELECT * FROM folios_siguientes WHERE cfn_id_empresa=" & mEmpresa & " AND cfn_tipo_objeto=" & CInt(mTipoObjeto), True)
                    With DataTable.Rows(0)
                        Resultado = CLng(.Item(ResourceStringDecoder.GetString(1884949261)))
                    End With
                End Using
        End Select

#Region " Checar el folio siguiente por el último tomado el objeto "
        Dim Consulta As String
        Dim FolioSiguiente As Long
        FolioSiguiente = 0

        ' The second query finds the number already taken, so the result never goes below what is
        ' stored.
        Select Case mTipoObjeto
            Case dcTipoObjeto.Cliente
                ' The REGEXP filter keeps only all-digit keys, so alphanumeric client or supplier
                ' keys are left out of the numeric comparison.
                Consulta = ResourceStringDecoder.GetString(1884953899) & mEmpresa & " AND ccve_cliente REGEXP '^[0-9]*$'"
            Case dcTipoObjeto.Proveedor
                Consulta = ResourceStringDecoder.GetString(1884953899) & mEmpresa & " AND cve_proveedor REGEXP '^[0-9]*$'"
            Case dcTipoObjeto.Personal
                ' MAX over the numeric personnel keys, cast to signed. With no numeric keys this
                ' yields NULL, which is turned into 0 below.
                Consulta = "SELECT MAX(CAST(cve_personal AS SIGNED INTEGER)) AS cfn_folio_siguiente FROM personal WHERE cfn_id_empresa=" & mEmpresa & " AND cve_personal REGEXP '^[0-9]*$'"
            Case dcTipoObjeto.Factura, dcTipoObjeto.NotaCreditoCliente, dcTipoObjeto.NotaCargoCliente, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.FolioFiscal, dcTipoObjeto.ComprobanteFiscalPago, dcTipoObjeto.ReciboNomina, dcTipoObjeto.AnticipoCliente
                ' Every fiscal document type is looked up under the fixed code 52. They therefore
                ' share one number sequence per company and series. The series is escaped, and
                ' Nothing becomes an empty string.
                Consulta = "SELECT " &
                            "CASE " &
                            "WHEN ccn_folio IS NULL THEN 0 " &
                            "ELSE CAST(ccn_folio AS UNSIGNED INTEGER)" &
                            "END AS cfn_folio_siguiente " &
                            "FROM rel_comprobantes_folio " &
                            "WHERE " &
                            "cfn_id_empresa=" & mEmpresa & " AND ccve_tipo='" &
                            52 & "' AND ccve_serie='" &
                            MySqlHelper.EscapeString(If(mSerie, String.Empty)) &
                            ResourceStringDecoder.GetString(1884954306)
            Case Else
                ' Non-fiscal types use their own enum value as ccve_tipo.
                Consulta = "SELECT " &
                            "CASE " &
                            "WHEN ccn_folio IS NULL THEN 0 " &
                            "ELSE CAST(ccn_folio AS UNSIGNED INTEGER)" &
                            "END AS cfn_folio_siguiente " &
                            "FROM rel_comprobantes_folio " &
                            "WHERE " &
                            "cfn_id_empresa=" & mEmpresa & " AND ccve_tipo='" &
                            CInt(mTipoObjeto) & "' AND ccve_serie='" &
                            MySqlHelper.EscapeString(If(mSerie, String.Empty)) &
                            ResourceStringDecoder.GetString(1884954306)
        End Select
        Using Registros As DataTable = FillDataTable(Consulta, True)
            ' With no row, FolioSiguiente stays 0, so the configured value from the first lookup
            ' decides the result.
            If Registros.Rows.Count > 0 Then
            With Registros.Rows(0)
                If IsDBNull(.Item("cfn_folio_siguiente")) Then
                    FolioSiguiente = 0
                Else
                    FolioSiguiente = CLng(.Item("cfn_folio_siguiente"))
                End If
            End With
            End If
        End Using

        ' Takes the maximum of the two sources. A configured value below the recorded one is
        ' ignored.
        If Resultado > FolioSiguiente Then
            FolioSiguiente = Resultado
        End If

        ' Zero or a negative limit means no cap.
        If ResultadoLimitado > 0 Then
            If FolioSiguiente > ResultadoLimitado Then
                Return ResultadoLimitado
            End If
        End If

#End Region
        Return FolioSiguiente
    End Function

    ''' <summary>
    ''' Inserts a used folio into rel_comprobantes_folio. The fiscal types are stored under code 52,
    ''' matching the lookup in intObtenerUltimoFolio. Returns True only when the insert reports at
    ''' least one affected row. With no connection it calls Halt and returns False.
    ''' </summary>
    Private Function ExecuteCommand(ByVal mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal mEmpresa As Long, ByVal mSerie As String, ByVal mFolio As Long) As Boolean
        If _connection Is Nothing Then Halt() : Return False

        Dim Consulta As String
        Consulta = ""
        Select Case mTipoObjeto
            Case dcTipoObjeto.Factura, dcTipoObjeto.NotaCargoCliente, dcTipoObjeto.NotaCreditoCliente, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.FolioFiscal, dcTipoObjeto.ComprobanteFiscalPago, dcTipoObjeto.ReciboNomina, dcTipoObjeto.AnticipoCliente
                Consulta = "INSERT INTO rel_comprobantes_folio (cfn_id_empresa, ccve_tipo, ccve_serie, ccn_folio) VALUES(" & _
                    mEmpresa & ",'" & 52 & ResourceStringDecoder.GetString(1884952603) & MySqlHelper.EscapeString(If(mSerie, String.Empty)) & ResourceStringDecoder.GetString(1884953060) & mFolio & "')"

            Case Else
                Consulta = "INSERT INTO rel_comprobantes_folio (cfn_id_empresa, ccve_tipo, ccve_serie, ccn_folio) VALUES(" & _
                    mEmpresa & ",'" & CInt(mTipoObjeto) & ResourceStringDecoder.GetString(1884952603) & MySqlHelper.EscapeString(If(mSerie, String.Empty)) & ResourceStringDecoder.GetString(1884953060) & mFolio & "')"
        End Select
        Using Comando As New MySqlCommand(Consulta, _connection)
        ' Gives the insert twice the class's usual wait time.
        Comando.CommandTimeout = TiempoEspera * 2

        Try
            If Comando.ExecuteNonQuery > 0 Then Return True

        Catch myex As MySqlException
            ' When ShowMessages is off, the MySQL error is rethrown with its error number prefixed
            ' to the message. Otherwise the error is not raised and the method returns False.
            If Not AppUtilities.ShowMessages Then
                Throw New Exception(myex.Number & ": " & myex.Message, myex)
            End If
            Return False
        End Try
        End Using
        Return False
    End Function
#End Region
#Region "   Camposrequeridos    "
    ''' <summary>
    ''' Public entry point that passes its arguments straight to FillRequiredFields.
    ''' </summary>
    Public Sub LeerCamposRequeridos(ByVal mEmpresa As Long, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceObjeto As Long, ByVal mObjeto As ListView)
        FillRequiredFields(mEmpresa, mTipoObjeto, mIndiceObjeto, mObjeto)
    End Sub
    ''' <summary>
    ''' Rebuilds the ListView from scratch: it clears the items and groups, then recreates three
    ''' groups. The first query fills the first two groups according to the section of each row. The
    ''' second query fills the third group. Each item's Tag carries a row id and its Checked state
    ''' comes from a stored flag.
    ''' </summary>
    Private Sub FillRequiredFields(ByVal mEmpresa As Long, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceObjeto As Long, ByVal mObjeto As ListView)
        Dim Renglon As DataRow
        Dim Seccion As String
        Dim TipoCampo As Byte
        Dim Item As ListViewItem
        Dim Inicio As Integer
        Inicio = 0

        With mObjeto
            .Items.Clear()
            .Groups.Clear()
            With .Groups
                .Add(ResourceStringDecoder.GetString(1884953077), ResourceStringDecoder.GetString(1884953032))
                .Add(ResourceStringDecoder.GetString(1884952992), ResourceStringDecoder.GetString(1884953014))
                .Add(ResourceStringDecoder.GetString(1884952979), ResourceStringDecoder.GetString(1884952979))
            End With

            Using Renglones As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884952931) & AppUtilities.LastCapturedId & ResourceStringDecoder.GetString(1884952955) & CInt(mTipoObjeto) & ResourceStringDecoder.GetString(1884952231) & mEmpresa & ResourceStringDecoder.GetString(1884952251) & mIndiceObjeto & ResourceStringDecoder.GetString(1884952207), True)
                For Each Renglon In Renglones.Rows
                    ' TipoCampo is reset for each row. It stays 0 for unmatched sections and for
                    ' the excluded field names in each section, so those rows produce no item.
                    TipoCampo = 0
                    Seccion = CStr(Renglon.Item(ResourceStringDecoder.GetString(1884952096)))
                    Select Case Seccion
                        Case ResourceStringDecoder.GetString(1884952106)
                            Select Case CStr(Renglon.Item(ResourceStringDecoder.GetString(1884949425)))
                                Case ResourceStringDecoder.GetString(1884952117), ResourceStringDecoder.GetString(1884952127)
                                Case Else
                                    TipoCampo = 1
                            End Select
                        Case ResourceStringDecoder.GetString(1884952073)
                            Select Case CStr(Renglon.Item(ResourceStringDecoder.GetString(1884949425)))
                                Case ResourceStringDecoder.GetString(1884949251)
                                Case Else
                                    TipoCampo = 1
                            End Select
                    End Select

                    If TipoCampo = 1 Then
                        ' Only the listed values of this column create an item; a row with any
                        ' other value is skipped without notice.
                        Select Case CByte(Renglon.Item(ResourceStringDecoder.GetString(1884948593)))
                            Case 2, 8, 9, 10, 11
                                Item = New ListViewItem
                                With Item
                                    .Text = CStr(Renglon.Item(ResourceStringDecoder.GetString(1884952084)))
                                    ' The Tag keeps the row id as a Long, so code that later reads
                                    ' the list can tell which record each item stands for.
                                    .Tag = CLng(Renglon.Item(ResourceStringDecoder.GetString(1884948574)))
                                    Select Case CStr(Renglon.Item(ResourceStringDecoder.GetString(1884952096)))
                                        Case ResourceStringDecoder.GetString(1884952106)
                                            .Group = mObjeto.Groups.Item(ResourceStringDecoder.GetString(1884953077))
                                        Case ResourceStringDecoder.GetString(1884952073)
                                            .Group = mObjeto.Groups.Item(ResourceStringDecoder.GetString(1884952992))
                                    End Select
                                    ' An item is checked only when the flag is exactly 1. NULL or
                                    ' any other value leaves it unchecked.
                                    If Not IsDBNull(Renglon.Item(ResourceStringDecoder.GetString(1884949261))) Then
                                        If CByte(Renglon.Item(ResourceStringDecoder.GetString(1884949261))) = 1 Then
                                            .Checked = True
                                        End If
                                    End If
                                End With
                                .Items.Add(Item)
                                Item = Nothing
                        End Select

                    End If

                Next
            End Using

            ' Second query: every returned row becomes an item in the third group, without the
            ' section and type filtering used above.
            Using Renglones As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884952545) & CInt(mTipoObjeto) & ResourceStringDecoder.GetString(1884952231) & mEmpresa & ResourceStringDecoder.GetString(1884952251) & mIndiceObjeto & ResourceStringDecoder.GetString(1884952397) & mEmpresa & ResourceStringDecoder.GetString(1884952355) & 2 & ResourceStringDecoder.GetString(1884952375), True)
                For Each Renglon In Renglones.Rows
                    Item = New ListViewItem
                    With Item
                        .Text = CStr(Renglon.Item(ResourceStringDecoder.GetString(1884949251)))
                        .Tag = CLng(Renglon.Item(ResourceStringDecoder.GetString(1884948574)))
                        .Group = mObjeto.Groups.Item(ResourceStringDecoder.GetString(1884952979))

                        If Not IsDBNull(Renglon.Item(ResourceStringDecoder.GetString(1884949261))) Then
                            If CByte(Renglon.Item(ResourceStringDecoder.GetString(1884949261))) = 1 Then
                                .Checked = True
                            End If
                        End If
                    End With
                    .Items.Add(Item)
                    Item = Nothing

                Next
            End Using

            If Inicio > .Items.Count - 1 Then
                Inicio = .Items.Count - 1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Public wrapper. An empty string means nothing required is missing.
    ''' </summary>
    Public Function ValidarCamposRequeridosProceso(ByVal mEmpresa As Long, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceObjeto As Long, ByVal mIndiceCliente As Long, ByVal mIndiceDireccionAdicional As Long) As String
        Return BuildRequiredFieldErrors(mEmpresa, mTipoObjeto, mIndiceObjeto, mIndiceCliente, mIndiceDireccionAdicional)
    End Function

    ''' <summary>
    ''' Checks each required-field row for the object. The key column is split into a four-character
    ''' category and the text after the fifth character. Example: a key "abcd_name" gives category
    ''' "abcd" and field "name". Each failure adds one line to the message. Keys shorter than five
    ''' characters make Substring throw.
    ''' </summary>
    Private Function BuildRequiredFieldErrors(ByVal mEmpresa As Long, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceObjeto As Long, ByVal mIndiceCliente As Long, ByVal mIndiceDireccionAdicional As Long) As String
        Dim Renglon As DataRow
        Dim Mensaje As String = String.Empty

        Dim TmpTipoCampo As String
        Dim TmpBusqueda As String

        Using Renglones As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884952335) & CInt(mTipoObjeto) & ResourceStringDecoder.GetString(1884951757) & mEmpresa & ResourceStringDecoder.GetString(1884951775) & mIndiceObjeto & ResourceStringDecoder.GetString(1884951729), True)
            For Each Renglon In Renglones.Rows
                TmpTipoCampo = CStr(Renglon.Item(ResourceStringDecoder.GetString(1884948583))).Substring(0, 4)
                TmpBusqueda = CStr(Renglon.Item(ResourceStringDecoder.GetString(1884948583))).Substring(5)

                Select Case TmpTipoCampo
                    Case ResourceStringDecoder.GetString(1884952106)
                        Using Datos As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884951684) & TmpBusqueda & ResourceStringDecoder.GetString(1884951698) & mIndiceCliente, True)
                            If Datos.Rows.Count > 0 Then
                                ' ForzarMostrar starts at 1. For the two listed pairs of field
                                ' names, a stored flag of 0 turns it off, so a blank value in
                                ' those fields is not reported.
                                Dim ForzarMostrar As Byte = 1

                                Select Case TmpBusqueda
                                    Case ResourceStringDecoder.GetString(1884951668), ResourceStringDecoder.GetString(1884951678)
                                        If CByte(Datos.Rows(0).Item(ResourceStringDecoder.GetString(1884951644))) = 0 Then
                                            ForzarMostrar = 0
                                        End If
                                    Case ResourceStringDecoder.GetString(1884951624), ResourceStringDecoder.GetString(1884951634)
                                        If CByte(Datos.Rows(0).Item(ResourceStringDecoder.GetString(1884951644))) = 0 Then
                                            ForzarMostrar = 0
                                        End If
                                End Select

                                If ForzarMostrar = 1 AndAlso CStr(Datos.Rows(0).Item(TmpBusqueda)).Length = 0 Then
                                    ' A newline is added only between messages, so the result has
                                    ' no leading or trailing blank line.
                                    If Mensaje.Length > 0 Then Mensaje &= vbNewLine
                                    Mensaje = Mensaje & ResourceStringDecoder.GetString(1884951590) & GetFieldDescription(ResourceStringDecoder.GetString(1884952106), TmpBusqueda)
                                End If
                            End If
                        End Using

                    Case ResourceStringDecoder.GetString(1884952073)
                        Dim IndiceDireccion As Long = 0

                        ' Reads the field from the client's address row. When no row exists, the
                        ' bare field description is added without the usual prefix.
                        Using Datos As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884951606) & TmpBusqueda & ResourceStringDecoder.GetString(1884951560) & mIndiceCliente & ResourceStringDecoder.GetString(1884952060), True)
                            If Datos.Rows.Count > 0 Then
                                If CStr(Datos.Rows(0).Item(TmpBusqueda)).Length = 0 Then
                                    If Mensaje.Length > 0 Then Mensaje &= vbNewLine
                                    Mensaje = Mensaje & ResourceStringDecoder.GetString(1884952015) & GetFieldDescription(ResourceStringDecoder.GetString(1884952073), TmpBusqueda)
                                End If
                                ' Remembers which address was just checked, so the additional
                                ' address below is not checked a second time when it is the same
                                ' one.
                                IndiceDireccion = CLng(Datos.Rows(0).Item(ResourceStringDecoder.GetString(1884948574)))
                            Else
                                If Mensaje.Length > 0 Then Mensaje &= vbNewLine
                                Mensaje &= GetFieldDescription(ResourceStringDecoder.GetString(1884952073), TmpBusqueda)
                            End If
                        End Using

                        ' The additional address is checked only when its index is positive and
                        ' differs from the address already checked.
                        If mIndiceDireccionAdicional > 0 And Not (mIndiceDireccionAdicional = IndiceDireccion) Then
                            Using DatosDireccion As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884951684) & TmpBusqueda & ResourceStringDecoder.GetString(1884951976) & mIndiceDireccionAdicional, True)
                                If DatosDireccion.Rows.Count > 0 Then
                                    If CStr(DatosDireccion.Rows(0).Item(TmpBusqueda)).Length = 0 Then
                                        If Mensaje.Length > 0 Then Mensaje &= vbNewLine
                                        Mensaje = Mensaje & ResourceStringDecoder.GetString(1884951963) & GetFieldDescription(ResourceStringDecoder.GetString(1884952073), TmpBusqueda)
                                    End If
                                Else
                                    If Mensaje.Length > 0 Then Mensaje &= vbNewLine
                                    Mensaje &= GetFieldDescription(ResourceStringDecoder.GetString(1884952073), TmpBusqueda)
                                End If
                            End Using
                        End If

                    Case ResourceStringDecoder.GetString(1884951928)
                        ' In this category the text after the prefix is a numeric id, and CLng
                        ' throws if it is not. A line is reported when the client has no related
                        ' row of object type 2 with that id.
                        Using Datos As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884951875) & mIndiceCliente & " AND cfn_tipo_objeto=" & 2 & ResourceStringDecoder.GetString(1884951808) & CLng(TmpBusqueda), True)
                            If Datos.Rows.Count = 0 Then
                                If Mensaje.Length > 0 Then Mensaje &= vbNewLine
                                Mensaje = Mensaje & ResourceStringDecoder.GetString(1884951265) & DataQueries.GetNameForIdOrBlank(Me, CLng(TmpBusqueda))
                            End If
                        End Using
                End Select
            Next
        End Using

        Return Mensaje
    End Function

    ''' <summary>
    ''' Looks up the display label for a category and field name. When no row is found, it returns a
    ''' fixed fallback text instead of an empty string.
    ''' </summary>
    Private Function GetFieldDescription(ByVal mTipoDato As String, ByVal mCampo As String) As String
        Dim Descripcion As String

        Using Datos As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884951235) & AppUtilities.LastCapturedId & ResourceStringDecoder.GetString(1884951253) & mTipoDato & ResourceStringDecoder.GetString(1884951197) & mCampo & ResourceStringDecoder.GetString(1884954306), True)
            If Datos.Rows.Count > 0 Then
                Descripcion = CStr(Datos.Rows(0).Item(ResourceStringDecoder.GetString(1884952084)))
            Else
                Descripcion = ResourceStringDecoder.GetString(1884951156)
            End If
        End Using

        Return Descripcion
    End Function

    ''' <summary>
    ''' Public entry point that passes its arguments, in reordered form, to SaveTaxSelections.
    ''' </summary>
    Public Sub GuardarCamposRequeridos(ByVal mEmpresa As Long, ByVal mObjeto As ListView, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceObjeto As Long)
        SaveTaxSelections(mEmpresa, mObjeto, mTipoObjeto, mIndiceObjeto)
    End Sub

#End Region

End Class
