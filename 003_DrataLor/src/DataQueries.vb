' Reads single records through clsConexion.Consultar and copies their columns into return values
' or into ByRef structures such as celCliente and celEmpresa, plus formatters that fetch catalog
' text through AppUtilities.GetMessage. Query texts and column names come mostly from
' ResourceStringDecoder.GetString with numeric keys, and record indexes are appended with CStr.
' LoadCustomerInfo keeps module-level cache state shared by every caller, so a repeated call with
' the same arguments and an unchanged structure skips the query. Lookups chain: the user-id
' resolvers use GetLongValueById and GetRelatedUserId, GetDecimalForDate falls back to
' GetRoundedDecimalValue, and the recipient loaders append through AddFieldValue, which may call
' GetNameForIdOrBlank.
Imports System.Drawing

Module DataQueries

    ''' <summary>
    ''' Cache key for LoadCustomerInfo: the last company index and last address index loaded. It is
    ''' shared by every caller, together with iwActualizar and the RazonSocial last loaded.
    ''' </summary>
    Private lwIndiceEmpresaUltimoConsultado As Long = -1
    ''' <summary>
    ''' Holds the address index of the last load. LoadCustomerInfo compares it with
    ''' iwIndiceDireccion and stores iwIndiceDireccion into it, so the cache key is built from the
    ''' address index and not from the iwIndiceSucursal argument.
    ''' </summary>
    Private lwIndiceSucursalUltimoConsultado As Long = -1
    ''' <summary>
    ''' iwActualizar of the last load.
    ''' </summary>
    Private lbActualizarUltimoConsultado As Boolean = False
    ''' <summary>
    ''' RazonSocial filled by the last load.
    ''' </summary>
    Private lsRazonSocialUltimoConsultado As String = String.Empty

    ''' <summary>
    ''' Returns the catalog text for iwCatalogo through AppUtilities.GetMessage, using one decoded
    ''' key both as the first argument and as the table, with an empty field name. The Long index is
    ''' narrowed with CInt, so a value outside the Integer range raises an OverflowException before
    ''' any lookup.
    ''' </summary>
    Friend Function FormatLongMessage(ByVal iwCatalogo As Long) As String

        ' When AppUtilities.Connection is Nothing, callers receive an empty string and GetMessage
        ' is not called. The same guard opens each Format method from here down to
        ' FormatDocumentStatus.
        If AppUtilities.Connection Is Nothing Then
            Return String.Empty
        End If

        Dim lsTabla As String = ResourceStringDecoder.GetString(1884992537)
        Dim lsCampo As String = String.Empty
        Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884992537), lsTabla, CInt(iwCatalogo), lsCampo)

    End Function

    ''' <summary>
    ''' Same call shape as FormatLongMessage, except for the table argument, which comes from a
    ''' different key. The first GetMessage argument keeps the key that FormatLongMessage uses, so
    ''' only the table changes between the two.
    ''' </summary>
    Friend Function FormatLongMessageAlt(ByVal iwCatalogo As Long) As String

        If AppUtilities.Connection Is Nothing Then
            Return String.Empty
        End If

        Dim lsTabla As String = ResourceStringDecoder.GetString(1884993002)
        Dim lsCampo As String = String.Empty
        Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884992537), lsTabla, CInt(iwCatalogo), lsCampo)

    End Function

    ''' <summary>
    ''' Looks up the entry one past iwCatalogo. A value of 3 asks GetMessage for entry 4, and 0 asks
    ''' for entry 1. The first argument uses the same key as PadStringToLength. Adding 1 to
    ''' Integer.MaxValue overflows under Visual Basic's default integer checking.
    ''' </summary>
    Friend Function FormatIncrementedMessage(ByVal iwCatalogo As Integer) As String

        If AppUtilities.Connection Is Nothing Then
            Return String.Empty
        End If

        Dim lsTabla As String = ResourceStringDecoder.GetString(1884993022)
        Dim lsCampo As String = String.Empty
        Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), lsTabla, iwCatalogo + 1, lsCampo)

    End Function

    ''' <summary>
    ''' Converts the log-entry enum with CInt. It reuses one decoded key as both the first argument
    ''' and the table, following the pattern of FormatLongMessage.
    ''' </summary>
    Friend Function FormatLogEntryType(ByVal iwCatalogo As Estructuras.grTipoBitacora) As String

        If AppUtilities.Connection Is Nothing Then
            Return String.Empty
        End If

        Dim lsTabla As String = ResourceStringDecoder.GetString(1884992978)
        Dim lsCampo As String = String.Empty
        Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884992978), lsTabla, CInt(iwCatalogo), lsCampo)

    End Function

    ''' <summary>
    ''' Narrows the status enum with CByte, so a member whose value lies outside 0 to 255 raises an
    ''' OverflowException. The resulting GetMessage call is the same one that GetDocumentStatusInfo
    ''' makes through PadStringToLength; the difference is that this method returns empty when there
    ''' is no connection.
    ''' </summary>
    Friend Function FormatDocumentStatus(ByVal iwCatalogo As Estructuras.dcEstadoDocumento) As String

        If AppUtilities.Connection Is Nothing Then
            Return String.Empty
        End If

        Dim lsTabla As String = ResourceStringDecoder.GetString(1884989437)
        Dim lsCampo As String = String.Empty
        Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), lsTabla, CByte(iwCatalogo), lsCampo)

    End Function

    ''' <summary>
    ''' Fills the caller's celCliente in place for a company index, choosing one of three queries.
    ''' With iwActualizar False it reads a company-only record without address fields. With
    ''' iwActualizar True and address index 0 it reads a record whose address index comes from the
    ''' row. Otherwise it reads the record for the given address of that company. Text columns pass
    ''' through SecurityProbe.DecodeText and phones through AppUtilities.FormatFieldValue. The
    ''' module fields above decide whether the call may return without querying.
    ''' </summary>
    Friend Sub LoadCustomerInfo(ByVal ioConexionPrincipal As clsConexion,
    ByRef ioEmpresa As Estructuras.celCliente, ByVal iwIndiceEmpresa As Long,
    ByVal iwActualizar As Boolean,
    ByVal iwIndiceSucursal As Long, ByVal iwIndiceDireccion As Long)
        'Verificar si el indice de empresa es el mismo que se consulto previamente,
        'ya que ya se tienen los datos para este indice de empresa.
        If lwIndiceEmpresaUltimoConsultado = iwIndiceEmpresa And lwIndiceSucursalUltimoConsultado = iwIndiceDireccion And lbActualizarUltimoConsultado = iwActualizar And Not ioEmpresa.RazonSocial Is Nothing AndAlso ioEmpresa.RazonSocial.Length > 0 AndAlso ioEmpresa.RazonSocial = lsRazonSocialUltimoConsultado Then
            ' Cache hit: the company index, address index and update flag all match the last load,
            ' and the structure still holds the nonempty RazonSocial that load produced, so
            ' nothing is cleared or queried. A new or reset structure has an empty RazonSocial and
            ' therefore reloads. Example: loading company 5 fills RazonSocial; a second call with
            ' the same arguments and structure returns here; the same call with a fresh celCliente
            ' queries again.
            Return
        End If
        ' Only a positive company index replaces the cached one, while the address index and flag
        ' are stored unconditionally. For a zero index the method stops after clearing, and the
        ' empty RazonSocial it leaves behind prevents the next call from counting as a cache hit.
        If iwIndiceEmpresa > 0 Then
            lwIndiceEmpresaUltimoConsultado = iwIndiceEmpresa
        End If
        lwIndiceSucursalUltimoConsultado = iwIndiceDireccion
        lbActualizarUltimoConsultado = iwActualizar
        ' Resets the text, phone, address and display fields before any query. As a result, a zero
        ' index, a missing row or a branch that leaves a field unset yields empty or zero values.
        ' TipoCredito, DiasCredito, LimiteCredito, LimiteVencido and the Permitir and Aviso fields
        ' are not reset here, so they keep their previous values when no row is found.
        With ioEmpresa
            .RazonSocial = String.Empty
            .NombreComercial = String.Empty
            .RFC = String.Empty
            .Calle = String.Empty
            .Exterior = String.Empty
            .Interior = String.Empty
            .Colonia = String.Empty
            .Localidad = String.Empty
            .Referencia = String.Empty
            .Municipio = String.Empty
            .Estado = String.Empty
            .Pais = String.Empty
            .CodigoPostal = String.Empty
            .CodigoCliente = String.Empty
            .Telefono1 = String.Empty
            .TelefonoPrincipal = String.Empty
            .IndiceDireccion = 0
            .NombreSucursal = String.Empty
            .EnviarDocumento = 0
            .ImprimirDocumento = 0
            .TieneCorreoCFD = 0
            .DiasAtraso = 0
            .DecimalIndependiente = 0
            .DecimalCantidades = 0
            .DecimalPreciosVenta = 0
            .DecimalImportesVenta = 0
            .TipoCliente = 0
            .ColorClasificacion = 0
            .CodigoResidenciaFiscal = String.Empty
        End With
        'Indice de la empresa es cero, ya no se continua con la recuperacion de informacion
        If iwIndiceEmpresa = 0 Then
            ' A zero company index ends here with the cleared structure and without touching
            ' lsRazonSocialUltimoConsultado. A negative index is not stopped here and goes on to a
            ' query.
            Return
        End If
        ' iwActualizar False selects the company-only query. Address fields, Telefono1,
        ' IndiceDireccion, NombreSucursal and CodigoResidenciaFiscal keep the cleared values set
        ' above.
        If iwActualizar = False Then
            ' The company index is appended to the decoded query text, and only the first row of
            ' the result is read.
            Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884992933) & CStr(iwIndiceEmpresa), True)
                ' With no row, this branch falls through to the end, so
                ' lsRazonSocialUltimoConsultado becomes the empty RazonSocial. The other two
                ' branches return early instead and keep the previous value. In both cases the
                ' empty RazonSocial blocks the next cache hit.
                If lcDocumento.Rows.Count > 0 Then
                    With lcDocumento.Rows(0)
                        ' Numeric and flag columns are assigned straight from the row without a
                        ' null check. Only ColorClasificacion is tested with IsNull before it is
                        ' read.
                        ioEmpresa.RazonSocial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949251)))
                        ioEmpresa.NombreComercial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884948583)))
                        ioEmpresa.RFC = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884948593)))
                        ioEmpresa.TipoCredito = .Item(ResourceStringDecoder.GetString(1884992451))
                        ioEmpresa.DiasCredito = .Item(ResourceStringDecoder.GetString(1884992469))
                        ioEmpresa.LimiteCredito = .Item(ResourceStringDecoder.GetString(1884992423))
                        ioEmpresa.LimiteVencido = .Item(ResourceStringDecoder.GetString(1884992443))
                        ioEmpresa.PermitirRebasarCredito = .Item(ResourceStringDecoder.GetString(1884992399))
                        ioEmpresa.PermitirReprogramarPago = .Item(ResourceStringDecoder.GetString(1884992364))
                        ioEmpresa.CodigoCliente = .Item(ResourceStringDecoder.GetString(1884992330))
                        ioEmpresa.AvisarProgramacionPago = .Item(ResourceStringDecoder.GetString(1884992350))
                        ioEmpresa.DiasAvisoProgramacion = .Item(ResourceStringDecoder.GetString(1884992315))
                        ' The main phone is passed through FormatFieldValue as a Telefono value,
                        ' with the argument set (0, True, False) that every phone in this module
                        ' uses.
                        ioEmpresa.TelefonoPrincipal = AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952096))),
                            Estructuras.tvTipoCampo.Telefono, 0, True, False)
                        ioEmpresa.EnviarDocumento = .Item(ResourceStringDecoder.GetString(1884992278))
                        ioEmpresa.ImprimirDocumento = .Item(ResourceStringDecoder.GetString(1884991724))
                        ioEmpresa.TieneCorreoCFD = .Item(ResourceStringDecoder.GetString(1884991684))
                        ioEmpresa.DiasAtraso = .Item(ResourceStringDecoder.GetString(1884991707))
                        ' Decimal-place settings are stored as text columns. The decoded text goes
                        ' through Val, so non-numeric text gives 0 and only a leading number is
                        ' kept; for example, Val of "3 dec" yields 3. DecimalIndependiente, by
                        ' contrast, is read without decoding.
                        ioEmpresa.DecimalImportesVenta = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991660))))
                        ioEmpresa.DecimalPreciosVenta = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991623))))
                        ioEmpresa.DecimalCantidades = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991585))))
                        ioEmpresa.DecimalIndependiente = .Item(ResourceStringDecoder.GetString(1884991609))
                        ' A type column value of 1 marks the record as Proveedor, and any other
                        ' value marks it as Cliente. CByte raises an exception for null or for
                        ' values outside 0 to 255.
                        If CByte(.Item(ResourceStringDecoder.GetString(1884959427))) = 1 Then
                            ioEmpresa.TipoCliente = Estructuras.dcTipoObjeto.Proveedor
                        Else
                            ioEmpresa.TipoCliente = Estructuras.dcTipoObjeto.Cliente
                        End If
                        ' When the colour column is null, the field keeps the 0 set during the
                        ' reset rather than a stale value from an earlier load.
                        If Not .IsNull(ResourceStringDecoder.GetString(1884991572)) Then
                            ioEmpresa.ColorClasificacion = .Item(ResourceStringDecoder.GetString(1884991572))
                        End If
                    End With
                End If
            End Using
        ElseIf iwIndiceDireccion = 0 Then
            'No se requiere la sucursal, se toma la informacion de la matriz.
            Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884991533) & CStr(iwIndiceEmpresa), True)
                ' No row: the method returns with the cleared structure and without updating
                ' lsRazonSocialUltimoConsultado.
                If lcDocumento.Rows.Count = 0 Then
                    Return
                End If
                With lcDocumento.Rows(0)
                    ' Name, commercial name and RFC are read from different column keys than in
                    ' the company-only branch, matching this branch's own query.
                    ioEmpresa.RazonSocial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999519)))
                    ioEmpresa.NombreComercial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884990278)))
                    ioEmpresa.CodigoCliente = .Item(ResourceStringDecoder.GetString(1884992330))
                    ioEmpresa.RFC = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999473)))
                    ioEmpresa.Calle = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999483)))
                    ioEmpresa.Exterior = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999431)))
                    ioEmpresa.Interior = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999447)))
                    ioEmpresa.Colonia = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998887)))
                    ioEmpresa.Localidad = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998901)))
                    ioEmpresa.Referencia = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998853)))
                    ioEmpresa.Municipio = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998870)))
                    ioEmpresa.Estado = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998822)))
                    ioEmpresa.Pais = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998835)))
                    ioEmpresa.CodigoPostal = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998846)))
                    ioEmpresa.TipoCredito = .Item(ResourceStringDecoder.GetString(1884992451))
                    ioEmpresa.DiasCredito = .Item(ResourceStringDecoder.GetString(1884992469))
                    ioEmpresa.LimiteCredito = .Item(ResourceStringDecoder.GetString(1884992423))
                    ioEmpresa.LimiteVencido = .Item(ResourceStringDecoder.GetString(1884992443))
                    ioEmpresa.PermitirRebasarCredito = .Item(ResourceStringDecoder.GetString(1884992399))
                    ioEmpresa.PermitirReprogramarPago = .Item(ResourceStringDecoder.GetString(1884992364))
                    ioEmpresa.AvisarProgramacionPago = .Item(ResourceStringDecoder.GetString(1884992350))
                    ioEmpresa.DiasAvisoProgramacion = .Item(ResourceStringDecoder.GetString(1884992315))
                    ioEmpresa.Telefono1 = AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998801))),
                        Estructuras.tvTipoCampo.Telefono, 0, True, False)
                    ioEmpresa.TelefonoPrincipal = AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952096))),
                        Estructuras.tvTipoCampo.Telefono, 0, True, False)
                    ' IndiceDireccion is read from the row because the argument is 0 in this
                    ' branch, so the caller learns which address record was used.
                    ioEmpresa.IndiceDireccion = .Item(ResourceStringDecoder.GetString(1884998753))
                    ioEmpresa.NombreSucursal = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998775)))
                    ioEmpresa.EnviarDocumento = .Item(ResourceStringDecoder.GetString(1884992278))
                    ioEmpresa.ImprimirDocumento = .Item(ResourceStringDecoder.GetString(1884991724))
                    ioEmpresa.TieneCorreoCFD = .Item(ResourceStringDecoder.GetString(1884991684))
                    ioEmpresa.DiasAtraso = .Item(ResourceStringDecoder.GetString(1884991707))
                    ioEmpresa.DecimalImportesVenta = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991660))))
                    ioEmpresa.DecimalPreciosVenta = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991623))))
                    ioEmpresa.DecimalCantidades = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991585))))
                    ioEmpresa.DecimalIndependiente = .Item(ResourceStringDecoder.GetString(1884991609))
                    ' CodigoResidenciaFiscal is filled only here. The company-only and
                    ' specific-address branches leave it empty.
                    ioEmpresa.CodigoResidenciaFiscal = .Item(ResourceStringDecoder.GetString(1884998732))
                    If CByte(.Item(ResourceStringDecoder.GetString(1884959427))) = 1 Then
                        ioEmpresa.TipoCliente = Estructuras.dcTipoObjeto.Proveedor
                    Else
                        ioEmpresa.TipoCliente = Estructuras.dcTipoObjeto.Cliente
                    End If
                    If Not .IsNull(ResourceStringDecoder.GetString(1884991572)) Then
                        ioEmpresa.ColorClasificacion = .Item(ResourceStringDecoder.GetString(1884991572))
                    End If
                End With
            End Using
        Else
            ' Builds the query from the address index followed by the company index, each appended
            ' as text between decoded fragments.
            Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884998691) & CStr(iwIndiceDireccion) &
                ResourceStringDecoder.GetString(1884998571) & CStr(iwIndiceEmpresa), True)
                ' As in the previous branch, a missing row returns early with the cleared
                ' structure.
                If lcDocumento.Rows.Count = 0 Then
                    Return
                End If
                With lcDocumento.Rows(0)
                    ioEmpresa.RazonSocial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999519)))
                    ioEmpresa.NombreComercial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884990278)))
                    ioEmpresa.CodigoCliente = .Item(ResourceStringDecoder.GetString(1884992330))
                    ioEmpresa.RFC = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999473)))
                    ioEmpresa.Calle = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999483)))
                    ioEmpresa.Exterior = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999431)))
                    ioEmpresa.Interior = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884999447)))
                    ioEmpresa.Colonia = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998887)))
                    ioEmpresa.Localidad = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998901)))
                    ioEmpresa.Referencia = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998853)))
                    ioEmpresa.Municipio = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998870)))
                    ioEmpresa.Estado = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998822)))
                    ioEmpresa.Pais = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998835)))
                    ioEmpresa.CodigoPostal = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998846)))
                    ioEmpresa.TipoCredito = .Item(ResourceStringDecoder.GetString(1884992451))
                    ioEmpresa.DiasCredito = .Item(ResourceStringDecoder.GetString(1884992469))
                    ioEmpresa.LimiteCredito = .Item(ResourceStringDecoder.GetString(1884992423))
                    ioEmpresa.LimiteVencido = .Item(ResourceStringDecoder.GetString(1884992443))
                    ioEmpresa.PermitirRebasarCredito = .Item(ResourceStringDecoder.GetString(1884992399))
                    ioEmpresa.PermitirReprogramarPago = .Item(ResourceStringDecoder.GetString(1884992364))
                    ioEmpresa.AvisarProgramacionPago = .Item(ResourceStringDecoder.GetString(1884992350))
                    ioEmpresa.DiasAvisoProgramacion = .Item(ResourceStringDecoder.GetString(1884992315))
                    ioEmpresa.Telefono1 = AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998801))),
                        Estructuras.tvTipoCampo.Telefono, 0, True, False)
                    ioEmpresa.TelefonoPrincipal = AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952096))),
                        Estructuras.tvTipoCampo.Telefono, 0, True, False)
                    ' IndiceDireccion echoes the requested address index rather than a column,
                    ' unlike the branch above.
                    ioEmpresa.IndiceDireccion = iwIndiceDireccion
                    ioEmpresa.NombreSucursal = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884998775)))
                    ioEmpresa.EnviarDocumento = .Item(ResourceStringDecoder.GetString(1884992278))
                    ioEmpresa.ImprimirDocumento = .Item(ResourceStringDecoder.GetString(1884991724))
                    ioEmpresa.TieneCorreoCFD = .Item(ResourceStringDecoder.GetString(1884991684))
                    ioEmpresa.DiasAtraso = .Item(ResourceStringDecoder.GetString(1884991707))
                    ioEmpresa.DecimalImportesVenta = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991660))))
                    ioEmpresa.DecimalPreciosVenta = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991623))))
                    ioEmpresa.DecimalCantidades = Val(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884991585))))
                    ioEmpresa.DecimalIndependiente = .Item(ResourceStringDecoder.GetString(1884991609))
                    If CByte(.Item(ResourceStringDecoder.GetString(1884959427))) = 1 Then
                        ioEmpresa.TipoCliente = Estructuras.dcTipoObjeto.Proveedor
                    Else
                        ioEmpresa.TipoCliente = Estructuras.dcTipoObjeto.Cliente
                    End If
                    If Not .IsNull(ResourceStringDecoder.GetString(1884991572)) Then
                        ioEmpresa.ColorClasificacion = .Item(ResourceStringDecoder.GetString(1884991572))
                    End If
                End With
            End Using
        End If
        ' Storing the loaded RazonSocial completes the cache key, so the next call with the same
        ' arguments and this structure returns at the top without a query.
        lsRazonSocialUltimoConsultado = ioEmpresa.RazonSocial
    End Sub

    ''' <summary>
    ''' Returns the decoded name column of the record for a company index, or empty for indexes
    ''' below 1. The record is expected to exist: the first row is read without a count check, so an
    ''' empty result raises IndexOutOfRangeException.
    ''' </summary>
    Friend Function GetLegalNameById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndiceEmpresa As Long) As String

        If iwIndiceEmpresa < 1 Then
            Return String.Empty
        End If

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884998522) & CStr(iwIndiceEmpresa), True)
            Dim lsDato As String = SecurityProbe.DecodeText(lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251)))
            Return lsDato
        End Using

    End Function

    ''' <summary>
    ''' Fills a celEmpresa for a company index. With iwActualizar False it reads names, RFC, decimal
    ''' settings, negative-stock options and transfer costing. With True, a different query also
    ''' adds the address, fiscal fields, Regimenes, RegistroPatronal and CodigoRegimenFiscal. Both
    ''' branches read the first row without a count check, so a missing record raises
    ''' IndexOutOfRangeException. Only the False branch rejects indexes below 1.
    ''' </summary>
    Friend Sub LoadCompanyInfo(ByVal ioConexionPrincipal As clsConexion, ByRef ioEmpresa As Estructuras.celEmpresa,
    ByVal iwIndiceEmpresa As Long, ByVal iwActualizar As Boolean)
        Dim lwCiclo As Integer
        If iwActualizar = False Then
            If iwIndiceEmpresa < 1 Then
                Return
            End If
            Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884998433) & CStr(iwIndiceEmpresa), True)
                With lcDocumento.Rows(0)
                    ioEmpresa.RazonSocial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884964624)))
                    ioEmpresa.NombreComercial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949251)))
                    ioEmpresa.RFC = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884948583)))
                    ' Decimal settings are assigned from the decoded text directly, so any
                    ' conversion follows the declared type of each celEmpresa field.
                    ioEmpresa.DecimalCantidades = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952821)))
                    ioEmpresa.DecimalTipoCambio = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952096)))
                    ioEmpresa.DecimalImportesVenta = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949425)))
                    ioEmpresa.DecimalImportesCompra = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884950311)))
                    ioEmpresa.DecimalPreciosVenta = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884997828)))
                    ioEmpresa.DecimalCostosCompra = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884951634)))
                    ioEmpresa.ManejoExistenciaNegativa = .Item(ResourceStringDecoder.GetString(1884948593))
                    ioEmpresa.ImpedirExistenciaNegativa = .Item(ResourceStringDecoder.GetString(1884950365))
                    ioEmpresa.CostoTraspasoAlmacen = .Item(ResourceStringDecoder.GetString(1884968844))
                    ioEmpresa.TecnicoAlmacen = .Item(ResourceStringDecoder.GetString(1884967468))
                    ' A stored costing value of 0 is replaced by UltimoCostoEntrada, so callers of
                    ' this method do not receive 0 for CostoTraspasoAlmacen.
                    If ioEmpresa.CostoTraspasoAlmacen = 0 Then
                        ioEmpresa.CostoTraspasoAlmacen = Estructuras.acCosteoTraspaso.UltimoCostoEntrada
                    End If
                End With
            End Using
        Else
            Using lcEmpresa As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997838) & CStr(iwIndiceEmpresa), True)
                With lcEmpresa.Rows(0)
                    ioEmpresa.RazonSocial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884964624)))
                    ioEmpresa.NombreComercial = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949251)))
                    ioEmpresa.RFC = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884948583)))
                    ioEmpresa.DecimalCantidades = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952821)))
                    ioEmpresa.DecimalTipoCambio = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952096)))
                    ioEmpresa.DecimalImportesVenta = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949425)))
                    ioEmpresa.DecimalImportesCompra = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884950311)))
                    ioEmpresa.DecimalPreciosVenta = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884997828)))
                    ioEmpresa.DecimalCostosCompra = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884951634)))
                    ioEmpresa.ManejoExistenciaNegativa = .Item(ResourceStringDecoder.GetString(1884948593))
                    ioEmpresa.ImpedirExistenciaNegativa = .Item(ResourceStringDecoder.GetString(1884950365))
                    ioEmpresa.Calle = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949403)))
                    ioEmpresa.Exterior = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949393)))
                    ioEmpresa.Interior = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957554)))
                    ioEmpresa.Colonia = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957648)))
                    ioEmpresa.Localidad = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957564)))
                    ioEmpresa.Referencia = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884959000)))
                    ioEmpresa.Municipio = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957510)))
                    ioEmpresa.Estado = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884955010)))
                    ioEmpresa.Pais = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957520)))
                    ioEmpresa.CodigoPostal = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957530)))
                    ioEmpresa.RegimenFiscal = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957486)))
                    ioEmpresa.LugarExpedicion = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884968888)))
                    ' RegimenFiscal above and Regimenes here read the same column. RegimenFiscal
                    ' keeps the whole decoded text. Regimenes splits it on the separator from key
                    ' 1884949069, which is the same key GetDocumentBalance places between its type
                    ' numbers.
                    ioEmpresa.Regimenes = Split(SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957486))), ResourceStringDecoder.GetString(1884949069))
                    ioEmpresa.CostoTraspasoAlmacen = .Item(ResourceStringDecoder.GetString(1884968844))
                    ioEmpresa.TecnicoAlmacen = .Item(ResourceStringDecoder.GetString(1884967468))
                    ' Trims each piece so that spaces around separators do not reach callers. An
                    ' empty decoded text still yields a single empty entry, because Split returns
                    ' a one-element array for an empty string.
                    For lwCiclo = 0 To ioEmpresa.Regimenes.Length - 1
                        ioEmpresa.Regimenes(lwCiclo) = ioEmpresa.Regimenes(lwCiclo).Trim
                    Next
                    ioEmpresa.RegistroPatronal = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884951624)))
                    ioEmpresa.CodigoRegimenFiscal = .Item(ResourceStringDecoder.GetString(1884974647))
                    If ioEmpresa.CostoTraspasoAlmacen = 0 Then
                        ioEmpresa.CostoTraspasoAlmacen = Estructuras.acCosteoTraspaso.UltimoCostoEntrada
                    End If
                End With
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Overwrites Sucursal and the address fields of a celEmpresa with those of the record for
    ''' iwIndice. An index of 0 leaves the structure untouched, and other fields keep whatever an
    ''' earlier load put there. The first row is read without a count check, so a missing record
    ''' raises IndexOutOfRangeException.
    ''' </summary>
    Friend Sub LoadCompanyAddress(ByVal ioConexionPrincipal As clsConexion, ByRef ioEmpresa As Estructuras.celEmpresa, ByVal iwIndice As Long)

        If iwIndice = 0 Then
            Return
        End If

        Using lcSucursal As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997687) & CStr(iwIndice), True)
            With lcSucursal.Rows(0)
                Dim lsDato As String = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949251)))
                ioEmpresa.Sucursal = lsDato

                ' The same column names map to other fields here than in LoadCompanyInfo. For
                ' instance, the key read into RFC there fills Calle here, so check each query's
                ' columns before reusing a key.
                ioEmpresa.Calle = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884948583)))
                ioEmpresa.Exterior = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949261)))
                ioEmpresa.Interior = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884950365)))
                ioEmpresa.Colonia = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884948660)))
                ioEmpresa.Localidad = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884948593)))
                ioEmpresa.Referencia = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949403)))
                ioEmpresa.Municipio = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952821)))
                ioEmpresa.Estado = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884952096)))
                ioEmpresa.Pais = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884949425)))
                ioEmpresa.CodigoPostal = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884950311)))
                ' LugarExpedicion is replaced as well. Calling this after LoadCompanyInfo with
                ' iwActualizar True therefore overrides the company's value with the address
                ' record's value.
                ioEmpresa.LugarExpedicion = SecurityProbe.DecodeText(.Item(ResourceStringDecoder.GetString(1884957554)))
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Returns the name column of the record for iwIndice and writes another column to isCodigo.
    ''' When no row exists, it returns empty and leaves isCodigo as the caller passed it. Neither
    ''' value goes through DecodeText.
    ''' </summary>
    Friend Function GetUserNameWithCode(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long, ByRef isCodigo As String) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997660) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                isCodigo = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884950365))
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884948583))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Returns the value column of the record for iwIndice, rounded to six places with
    ''' Decimal.Round's default round-half-to-even rule, or 1 when no row exists. For example,
    ''' 17.1234565 becomes 17.123456 and 17.1234575 becomes 17.123458.
    ''' </summary>
    Friend Function GetRoundedDecimalValue(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As Decimal
        Using lcTipoCambio As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884998088) & CStr(iwIndice), True)
            If lcTipoCambio.Rows.Count > 0 Then
                Return Decimal.Round(CDec(lcTipoCambio.Rows(0).Item(ResourceStringDecoder.GetString(1884949261))), 6)
            End If
            Return Decimal.One
        End Using
    End Function

    ''' <summary>
    ''' Looks up the value for iwIndice on idFecha, which AppUtilities.FormatDateTime formats into
    ''' the query, and rounds it to six places as GetRoundedDecimalValue does. With no row for that
    ''' date, it returns GetRoundedDecimalValue's result. That costs a second query and yields 1
    ''' when the second query also finds nothing.
    ''' </summary>
    Friend Function GetDecimalForDate(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long, ByVal idFecha As Date) As Decimal

        Using lcTipoCambio As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884998063) & CStr(iwIndice) &
            ResourceStringDecoder.GetString(1884998039) & AppUtilities.FormatDateTime(idFecha, True) &
            ResourceStringDecoder.GetString(1884997993), True)
            If lcTipoCambio.Rows.Count > 0 Then
                Return Decimal.Round(CDec(lcTipoCambio.Rows(0).Item(ResourceStringDecoder.GetString(1884949261))), 6)
            End If
            Return GetRoundedDecimalValue(ioConexionPrincipal, iwIndice)
        End Using

    End Function

    ''' <summary>
    ''' Returns the name column of the record for iwIndice as stored, without DecodeText, or empty
    ''' when no row exists. There is no zero-index guard, so 0 still runs a query.
    ''' </summary>
    Friend Function GetDescriptionById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997962) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Reads a different column key than GetDescriptionById, from its own query. It returns the
    ''' value undecoded, or empty when nothing is found.
    ''' </summary>
    Friend Function GetSecondaryValueById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997937) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949261))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Returns the code column undecoded. Zero and negative indexes are queried like any other
    ''' value.
    ''' </summary>
    Friend Function GetCodeById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997912) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884948583))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Fetches catalog entry iwIndice from the table named by isCadena through
    ''' AppUtilities.GetMessage, with a fixed first argument and an empty field name. Unlike the
    ''' Format methods, it does not check AppUtilities.Connection. The Default lookups call it with
    ''' index 16, and the status helpers call it with the state value.
    ''' </summary>
    Friend Function PadStringToLength(ByVal isCadena As String, ByVal iwIndice As Integer) As String

        Dim lsCampo As String = String.Empty
        Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), isCadena, iwIndice, lsCampo)

    End Function

    ''' <summary>
    ''' Fetches entry iwIndice of a fixed catalog table through the same GetMessage call shape. No
    ''' connection check is made here.
    ''' </summary>
    Friend Function FormatIntegerText(ByVal iwIndice As Integer) As String

        Dim lsTabla As String = ResourceStringDecoder.GetString(1884997375)
        Dim lsCampo As String = String.Empty
        Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884994213), lsTabla, iwIndice, lsCampo)

    End Function

    ''' <summary>
    ''' Identical to FormatIntegerText except for the table key.
    ''' </summary>
    Friend Function FormatIntegerTextAlt(ByVal iwIndice As Integer) As String

        Dim lsTabla As String = ResourceStringDecoder.GetString(1884997322)
        Dim lsCampo As String = String.Empty
        Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884994213), lsTabla, iwIndice, lsCampo)

    End Function

    ''' <summary>
    ''' Reads a numeric column of the record, narrows it with CInt and uses it as the index into a
    ''' fixed catalog table, so the stored number is shown as its catalog text. Uses the same query
    ''' and column as GetActivityTypeById, and returns empty when no row exists.
    ''' </summary>
    Friend Function GetFormattedNumberById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997334) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Dim lsTabla As String = ResourceStringDecoder.GetString(1884972144)
                Dim lsCampo As String = String.Empty
                Return AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), lsTabla, CInt(lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884948583))), lsCampo)
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Returns the same column as GetFormattedNumberById, as an activity-type enum. The value
    ''' passes through a Byte, so a stored value above 255 raises an OverflowException. No row
    ''' yields 0.
    ''' </summary>
    Friend Function GetActivityTypeById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As Estructuras.acTipoActividad

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997334) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Dim lwDato As Byte = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884948583))
                Return lwDato
            End If
            Return 0
        End Using

    End Function

    ''' <summary>
    ''' Runs the same query and reads the same column as GetStringByIdAlt, so both return the same
    ''' undecoded text.
    ''' </summary>
    Friend Function GetNameById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997309) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Skips the query for index 0, then returns the decoded value column, or empty when no row
    ''' exists.
    ''' </summary>
    Friend Function GetTrimmedNameById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        If iwIndice = 0 Then
            Return String.Empty
        End If

        Using lcCadena As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884947747) & CStr(iwIndice), True)
            If lcCadena.Rows.Count > 0 Then
                Dim lsDato As String = SecurityProbe.DecodeText(lcCadena.Rows(0).Item(ResourceStringDecoder.GetString(1884949261)))
                Return lsDato
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Returns the notification text for a record and sets ioTipoNotificacion. Index 0 returns
    ''' Ninguno with the text of one key. A missing row, a stored type of Ninguno or an empty text
    ''' column return Ninguno with the text of another key. Only a record with a type and nonempty
    ''' text returns its decoded text together with its stored type.
    ''' </summary>
    Friend Function GetNotificationTypeAndText(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long, ByRef ioTipoNotificacion As Estructuras.grTipoNotificacion) As String
        If iwIndice = 0 Then
            ioTipoNotificacion = Estructuras.grTipoNotificacion.Ninguno
            Return ResourceStringDecoder.GetString(1884997220)
        End If

        Using lcProducto As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997240) & CStr(iwIndice), True)

            If lcProducto.Rows.Count > 0 Then
                ' The stored type is narrowed with CByte before it is assigned to the enum, so
                ' values outside 0 to 255 raise an exception.
                ioTipoNotificacion = CByte(lcProducto.Rows(0).Item(ResourceStringDecoder.GetString(1884948660)))

                If ioTipoNotificacion = Estructuras.grTipoNotificacion.Ninguno Then
                    Return ResourceStringDecoder.GetString(1884997156)
                End If

                ' Emptiness is tested on the raw column before DecodeText. The type is reset to
                ' Ninguno, so a type is reported only alongside a nonempty stored text.
                If CStr(lcProducto.Rows(0).Item(ResourceStringDecoder.GetString(1884950365))).Length = 0 Then
                    ioTipoNotificacion = Estructuras.grTipoNotificacion.Ninguno
                    Return ResourceStringDecoder.GetString(1884997156)
                End If

                Return SecurityProbe.DecodeText(lcProducto.Rows(0).Item(ResourceStringDecoder.GetString(1884950365)))
            End If
            ioTipoNotificacion = Estructuras.grTipoNotificacion.Ninguno
            Return ResourceStringDecoder.GetString(1884997156)

        End Using

    End Function

    ''' <summary>
    ''' Returns the decoded column for the record. When none exists, it returns entry 16 of the
    ''' table named by key 1884964851 through PadStringToLength. GetRecordCodeOrDefault and
    ''' GetTitleOrDefault use the same fallback.
    ''' </summary>
    Friend Function GetRecordDescriptionOrDefault(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997120) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Dim lsDato As String = SecurityProbe.DecodeText(lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884964624)))
                Return lsDato
            End If
            Return PadStringToLength(ResourceStringDecoder.GetString(1884964851), 16)
        End Using

    End Function

    ''' <summary>
    ''' Same shape as GetRecordDescriptionOrDefault, run against another query and reading the same
    ''' column key, with the same fallback.
    ''' </summary>
    Friend Function GetRecordCodeOrDefault(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997607) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Dim lsDato As String = SecurityProbe.DecodeText(lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884964624)))
                Return lsDato
            End If
            Return PadStringToLength(ResourceStringDecoder.GetString(1884964851), 16)
        End Using

    End Function

    ''' <summary>
    ''' Returns a Long column of the record for iwIndice, or 0 for index 0 or a missing row.
    ''' GetResponsibleUserId, GetRelatedUserId and GetCreatorUserId pass document columns through it
    ''' to obtain their second candidate value.
    ''' </summary>
    Friend Function GetLongValueById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As Long
        If iwIndice = 0 Then
            Return 0
        End If

        Using lcContacto As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997582) & CStr(iwIndice), True)
            If lcContacto.Rows.Count > 0 Then
                Return lcContacto.Rows(0).Item(ResourceStringDecoder.GetString(1884972004))
            End If
            Return 0
        End Using

    End Function

    ''' <summary>
    ''' Returns the name column undecoded. When no row exists, it returns the shared
    ''' PadStringToLength fallback with index 16.
    ''' </summary>
    Friend Function GetTitleOrDefault(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997557) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return PadStringToLength(ResourceStringDecoder.GetString(1884964851), 16)
        End Using

    End Function

    ''' <summary>
    ''' Plain undecoded name lookup. 0 is queried like any other index, and an empty result gives an
    ''' empty string.
    ''' </summary>
    Friend Function GetNameOnlyById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997532) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Builds the query from the record index, the workflow enum as its numeric text via CStr, and
    ''' the literal 1. It then returns the first row's name column, or empty.
    ''' </summary>
    Friend Function GetWorkflowStepStatus(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long, ByVal ieTipoObjeto As Estructuras.flFlujoTrabajo) As String

        Using lcFlujo As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997443) & CStr(iwIndice) &
            ResourceStringDecoder.GetString(1884948619) & CStr(ieTipoObjeto) &
            ResourceStringDecoder.GetString(1884974521) & CStr(1) &
            ResourceStringDecoder.GetString(1884949452), True)
            If lcFlujo.Rows.Count > 0 Then
                Return lcFlujo.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Same query and column as GetNameById, so both return the same value.
    ''' </summary>
    Friend Function GetStringByIdAlt(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997309) & CStr(iwIndice), True)

            If lcDocumento.Rows.Count > 0 Then

                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))

            End If

            Return String.Empty

        End Using

    End Function

    ''' <summary>
    ''' Appends one celValores per result row to ioColeccion, in query order and with no duplicate
    ''' check. Each row supplies the field index, a referenced index and a decoded description. The
    ''' value is passed empty, so AddFieldValue resolves it with GetNameForIdOrBlank, which costs
    ''' one extra query per row.
    ''' </summary>
    Friend Sub LoadNotificationRecipients(ByVal ioConexionPrincipal As clsConexion, ByRef ioColeccion As Collection, ByVal iwIndice As Long, ByVal ieTipoObjeto As Estructuras.dcTipoObjeto)

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997377) & CStr(iwIndice) &
            ResourceStringDecoder.GetString(1884952721) & CStr(ieTipoObjeto) & ResourceStringDecoder.GetString(1884996807), True)

            For Each lrFila As DataRow In lcDocumento.Rows
                AddFieldValue(ioConexionPrincipal, ioColeccion, lrFila.Item(ResourceStringDecoder.GetString(1884948574)), lrFila.Item(ResourceStringDecoder.GetString(1884954826)),
                    String.Empty, SecurityProbe.DecodeText(lrFila.Item(ResourceStringDecoder.GetString(1884948660))))
            Next lrFila

        End Using

    End Sub

    ''' <summary>
    ''' Collects phone entries for a record into ioColeccion in three passes. The first pass reads
    ''' the six numbered type/value slots of each contact row. The second reads fields configured
    ''' for AppUtilities.LastCapturedId, with one data query per field. The third reads a second
    ''' field list, again with one data query per field. Entries are appended in that order with
    ''' field index 1 and referenced index 0, a name or label as the value and the formatted phone
    ''' as the description. Nothing is deduplicated across passes.
    ''' </summary>
    Friend Sub LoadContactPhoneRecipients(ByVal ioConexionPrincipal As clsConexion, ByRef ioColeccion As Collection, ByVal iwIndice As Long)
        Dim lwFila As Integer
        ' Contact rows come from the same query text as in LoadEmailRecipients, including the
        ' literal 2.
        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996783) & CStr(iwIndice) &
            ResourceStringDecoder.GetString(1884952721) & CStr(2) & ResourceStringDecoder.GetString(1884947190), True)

            For Each lrFila As DataRow In lcDocumento.Rows
                ' Each row carries six slot pairs whose column names are built by appending 1 to 6
                ' to two base keys. Slots are checked in that order.
                For lwFila = 1 To 6
                    ' DirectCast requires the boxed type column to be exactly the enum's
                    ' underlying type; otherwise it raises InvalidCastException. And evaluates
                    ' both operands, so the value column of every slot is converted with CStr even
                    ' when the type does not match.
                    If DirectCast(lrFila.Item(ResourceStringDecoder.GetString(1884969323) & CStr(lwFila)), Estructuras.tvTipoCampo) = Estructuras.tvTipoCampo.Telefono And
                        CStr(lrFila.Item(ResourceStringDecoder.GetString(1884960078) & CStr(lwFila))).Length > 0 Then
                        ' The decoded contact name becomes the value and the formatted phone
                        ' becomes the description. An empty name makes AddFieldValue look up
                        ' GetNameForIdOrBlank for index 0.
                        AddFieldValue(ioConexionPrincipal, ioColeccion, 1, 0, SecurityProbe.DecodeText(lrFila.Item(ResourceStringDecoder.GetString(1884948660))),
                            AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(lrFila.Item(ResourceStringDecoder.GetString(1884960078) & CStr(lwFila))),
                            Estructuras.tvTipoCampo.Telefono, 0, True, False))
                    End If
                Next
            Next
        End Using

        ' Second pass: field definitions for AppUtilities.LastCapturedId, filtered with the
        ' literal 8.
        Using lcCampos As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996714) & CStr(AppUtilities.LastCapturedId) &
            ResourceStringDecoder.GetString(1884996735) & CStr(8), True)

            For Each lrCampo As DataRow In lcCampos.Rows
                ' One query per field definition. The field's column-name value is inserted into
                ' the query text and then used again as the column to read from the result.
                Using lcDatos As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884951684) & CStr(lrCampo.Item(ResourceStringDecoder.GetString(1884949425))) &
                    ResourceStringDecoder.GetString(1884996612) & CStr(iwIndice), True)
                    If lcDatos.Rows.Count > 0 Then
                        Dim lrDatos As DataRow = lcDatos.Rows(0)
                        ' Fields whose stored value is empty are skipped before any text is
                        ' decoded.
                        If CStr(lrDatos.Item(CStr(lrCampo.Item(ResourceStringDecoder.GetString(1884949425))))).Length > 0 Then
                            ' The value joins FormatLongMessage(2), a separator and the field's
                            ' label column for LastCapturedId. The description is a decoded prefix
                            ' followed by the formatted phone.
                            AddFieldValue(ioConexionPrincipal, ioColeccion, 1, 0,
                                FormatLongMessage(2) & ResourceStringDecoder.GetString(1884968693) & CStr(lrCampo.Item(ResourceStringDecoder.GetString(1884969314) & CStr(AppUtilities.LastCapturedId))),
                                ResourceStringDecoder.GetString(1884997089) & AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(lrDatos.Item(CStr(lrCampo.Item(ResourceStringDecoder.GetString(1884949425))))),
                                Estructuras.tvTipoCampo.Telefono, 0, True, False))
                        End If
                    End If
                End Using
            Next
        End Using

        ' Third pass: the same field query with a different filter fragment but the same literal
        ' 8.
        Using lcCampos As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996714) & CStr(AppUtilities.LastCapturedId) &
            ResourceStringDecoder.GetString(1884997098) & CStr(8), True)

            For Each lrCampo As DataRow In lcCampos.Rows
                ' This data query ends with the same fragment key as the first pass's contact
                ' query.
                Using lcDatos As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884997039) & CStr(lrCampo.Item(ResourceStringDecoder.GetString(1884949425))) &
                    ResourceStringDecoder.GetString(1884996994) & CStr(iwIndice) & ResourceStringDecoder.GetString(1884947190), True)
                    If lcDatos.Rows.Count > 0 Then
                        Dim lrDatos As DataRow = lcDatos.Rows(0)
                        If CStr(lrDatos.Item(CStr(lrCampo.Item(ResourceStringDecoder.GetString(1884949425))))).Length > 0 Then
                            ' Here the value starts with the data row's decoded name instead of
                            ' FormatLongMessage(2), and the phone has no prefix.
                            AddFieldValue(ioConexionPrincipal, ioColeccion, 1, 0,
                                SecurityProbe.DecodeText(lrDatos.Item(ResourceStringDecoder.GetString(1884949251))) & ResourceStringDecoder.GetString(1884968693) &
                                CStr(lrCampo.Item(ResourceStringDecoder.GetString(1884969314) & CStr(AppUtilities.LastCapturedId))),
                                AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(lrDatos.Item(CStr(lrCampo.Item(ResourceStringDecoder.GetString(1884949425))))),
                                Estructuras.tvTipoCampo.Telefono, 0, True, False))
                        End If
                    End If
                End Using
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Returns the first nonempty slot of type ieTipoCampo, decoded but not formatted, scanning
    ''' rows in query order and slots 1 to 6 within each row. Returns empty when nothing matches.
    ''' For CorreoElectronico, a slot also needs its decoded text to contain the marker from key
    ''' 1884953891; otherwise the scan moves on. For example, a row whose slot 2 fails that test and
    ''' whose slot 4 passes returns slot 4.
    ''' </summary>
    Friend Function FindContactValueByType(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long, ByVal ieTipoCampo As Estructuras.tvTipoCampo) As String

        Using lcContacto As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996982) & CStr(iwIndice), True)
            Dim lwFila As Integer
            For Each lrContacto As DataRow In lcContacto.Rows
                For lwFila = 1 To 6
                    ' AndAlso skips reading the value column when the type differs, unlike the
                    ' loaders, which use And.
                    If DirectCast(lrContacto.Item(ResourceStringDecoder.GetString(1884969323) & CStr(lwFila)), Estructuras.tvTipoCampo) = ieTipoCampo AndAlso
                        CStr(lrContacto.Item(ResourceStringDecoder.GetString(1884960078) & CStr(lwFila))).Length > 0 Then

                        If ieTipoCampo = Estructuras.tvTipoCampo.CorreoElectronico Then
                            If SecurityProbe.DecodeText(lrContacto.Item(ResourceStringDecoder.GetString(1884960078) & CStr(lwFila))).Contains(ResourceStringDecoder.GetString(1884953891)) Then
                                Return SecurityProbe.DecodeText(lrContacto.Item(ResourceStringDecoder.GetString(1884960078) & CStr(lwFila)))
                            End If
                        Else
                            Return SecurityProbe.DecodeText(lrContacto.Item(ResourceStringDecoder.GetString(1884960078) & CStr(lwFila)))
                        End If
                    End If
                Next
            Next
        End Using
        Return String.Empty

    End Function

    ''' <summary>
    ''' Appends one celValores per nonempty CorreoElectronico slot of each contact row, formatted as
    ''' CorreoElectronico. It uses the same contact query as the first pass of
    ''' LoadContactPhoneRecipients and has no field-definition passes.
    ''' </summary>
    Friend Sub LoadEmailRecipients(ByVal ioConexionPrincipal As clsConexion, ByRef ioColeccion As Collection, ByVal iwIndice As Long)

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996783) & CStr(iwIndice) &
            ResourceStringDecoder.GetString(1884952721) & CStr(2) & ResourceStringDecoder.GetString(1884947190), True)
            Dim lwFila As Integer
            For Each lrFila As DataRow In lcDocumento.Rows
                For lwFila = 1 To 6
                    If DirectCast(lrFila.Item(ResourceStringDecoder.GetString(1884969323) & CStr(lwFila)), Estructuras.tvTipoCampo) = Estructuras.tvTipoCampo.CorreoElectronico And
                        CStr(lrFila.Item(ResourceStringDecoder.GetString(1884960078) & CStr(lwFila))).Length > 0 Then
                        AddFieldValue(ioConexionPrincipal, ioColeccion, 1, 0, SecurityProbe.DecodeText(lrFila.Item(ResourceStringDecoder.GetString(1884948660))),
                            AppUtilities.FormatFieldValue(SecurityProbe.DecodeText(lrFila.Item(ResourceStringDecoder.GetString(1884960078) & CStr(lwFila))),
                            Estructuras.tvTipoCampo.CorreoElectronico, 0, True, False))
                    End If
                Next
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Creates one celValores holding the field index, value and description plus five empty
    ''' strings, and adds it to the caller's Collection, which is shared by reference even though it
    ''' is passed ByVal. An empty value is replaced by GetNameForIdOrBlank for
    ''' iwIndiceCampoReferenciado. That lookup queries even for index 0 and yields empty when
    ''' nothing is found.
    ''' </summary>
    Private Sub AddFieldValue(ByVal ioConexionPrincipal As clsConexion, ByVal ioColeccion As Collection, ByVal iwIndiceCampo As Long, ByVal iwIndiceCampoReferenciado As Long, ByVal iwValor As String, ByVal iwDescripcion As String)

        If iwValor = String.Empty Then
            iwValor = GetNameForIdOrBlank(ioConexionPrincipal, iwIndiceCampoReferenciado)
        End If
        ioColeccion.Add(New Estructuras.celValores(iwIndiceCampo, iwValor, iwDescripcion, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))

    End Sub

    ''' <summary>
    ''' Undecoded name lookup used by AddFieldValue. Returns empty when no row exists.
    ''' </summary>
    Friend Function GetNameForIdOrBlank(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String
        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996912) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using
    End Function

    ''' <summary>
    ''' Returns the name column of its own query undecoded, or empty when there is no row.
    ''' </summary>
    Friend Function GetNameByRowId(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996887) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using
    End Function

    ''' <summary>
    ''' Like GetNameByRowId but against another query, and the value passes through DecodeText.
    ''' </summary>
    Friend Function GetNameWithTrim(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996350) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Dim lsDato As String = SecurityProbe.DecodeText(lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251)))
                Return lsDato
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Reads the same column key as the name lookups, from another query, undecoded. Returns empty
    ''' when no row exists.
    ''' </summary>
    Friend Function GetCodeByRowId(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996261) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Resolves a user index for a document from two candidates: liResultado, read directly from a
    ''' document column, and liResultadoCreador, usually a document column mapped through
    ''' GetLongValueById. The object type picks the query and columns, and unlisted types return 0
    ''' without any query. ieConfiguracion then chooses the result. CreadorDocumento returns the
    ''' direct value. VendedorTecnicoDocumento and EmbarquesDocumento return the mapped value.
    ''' VendedorTecnicoOCreadorDocumento returns the mapped value when it is positive and otherwise
    ''' the direct value. Any other configuration returns 0.
    ''' </summary>
    Friend Function GetResponsibleUserId(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndiceDocumento As Long, ByVal ieTipoObjeto As Estructuras.dcTipoObjeto, ByVal ieConfiguracion As Estructuras.acConfiguracionActividad) As Long

        Dim liResultado As Long = 0
        Dim liResultadoCreador As Long = 0

        Select Case ieTipoObjeto
            Case Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.Remision,
                Estructuras.dcTipoObjeto.DocumentoCargoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoCliente,
                Estructuras.dcTipoObjeto.OrdenEmbarque, Estructuras.dcTipoObjeto.PresupuestoDocumento,
                Estructuras.dcTipoObjeto.Entrega
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996236) & CStr(iwIndiceDocumento), True)
                    If lcDocumento.Rows.Count > 0 Then
                        ' The direct candidate comes from the same column key here as in
                        ' GetRelatedUserId and GetCreatorUserId.
                        liResultado = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884996221))
                        Select Case ieConfiguracion
                            Case Estructuras.acConfiguracionActividad.EmbarquesDocumento
                                ' EmbarquesDocumento maps a different column, the one that
                                ' GetCreatorUserId maps for its second candidate.
                                liResultadoCreador = GetLongValueById(ioConexionPrincipal, lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884996167)))
                            Case Else
                                liResultadoCreador = GetLongValueById(ioConexionPrincipal, lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884971584)))
                        End Select
                        Select Case ieConfiguracion
                            Case Estructuras.acConfiguracionActividad.VendedorTecnicoDocumento, Estructuras.acConfiguracionActividad.VendedorTecnicoOCreadorDocumento
                                ' When the mapped value is 0 for the two vendor configurations,
                                ' GetRelatedUserId runs its own query and already applies the
                                ' configuration rule. For VendedorTecnicoOCreadorDocumento, its
                                ' answer can therefore be its own direct value. Example: with
                                ' direct 12 and mapped 0, if GetRelatedUserId returns 7 the result
                                ' is 7; had it returned 0, the final rule would return 12.
                                If liResultadoCreador = 0 Then
                                    liResultadoCreador = GetRelatedUserId(ioConexionPrincipal, iwIndiceDocumento, ieTipoObjeto, ieConfiguracion)
                                End If
                        End Select
                    End If
                End Using

            Case Estructuras.dcTipoObjeto.OrdenTrabajo, Estructuras.dcTipoObjeto.ConclusionOrdenTrabajo,
                Estructuras.dcTipoObjeto.TicketAtencion
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996177) & CStr(iwIndiceDocumento), True)
                    If lcDocumento.Rows.Count > 0 Then
                        ' Work orders, their conclusions and tickets read both candidates from one
                        ' query, the same query GetRelatedUserId uses for these types.
                        liResultado = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884960346))
                        liResultadoCreador = GetLongValueById(ioConexionPrincipal, lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884972024)))
                    End If
                End Using
            Case Estructuras.dcTipoObjeto.ConclusionTicketAtencion, Estructuras.dcTipoObjeto.ConclusionVentas
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996157) & CStr(iwIndiceDocumento), True)
                    If lcDocumento.Rows.Count > 0 Then
                        ' Both candidates come from the same column, so every listed configuration
                        ' gives the same number.
                        liResultado = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884972004))
                        liResultadoCreador = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884972004))
                    End If
                End Using
            Case Estructuras.dcTipoObjeto.Contrato
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996580) & CStr(iwIndiceDocumento), True)
                    If lcDocumento.Rows.Count > 0 Then
                        liResultado = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884972004))
                        ' The direct value is read as stored, while the second candidate maps
                        ' another column through GetLongValueById.
                        liResultadoCreador = GetLongValueById(ioConexionPrincipal, lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884954771)))
                    End If
                End Using

            Case Estructuras.dcTipoObjeto.LaborVenta
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996560) & CStr(iwIndiceDocumento), True)
                    If lcDocumento.Rows.Count > 0 Then
                        ' Both candidates read the same column, as for the conclusion types above.
                        liResultadoCreador = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884957598))
                        liResultado = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884957598))
                    End If
                End Using
            Case Else
                Return 0
        End Select

        ' Final choice between the candidates. Example: for a Factura with direct 12 and mapped 5,
        ' CreadorDocumento gives 12 and VendedorTecnicoDocumento gives 5.
        ' VendedorTecnicoOCreadorDocumento gives 5, or 12 when the mapped value is 0.
        Select Case ieConfiguracion
            Case Estructuras.acConfiguracionActividad.CreadorDocumento
                liResultadoCreador = 0
                Return liResultado
            Case Estructuras.acConfiguracionActividad.VendedorTecnicoDocumento
                liResultado = 0
                Return liResultadoCreador
            Case Estructuras.acConfiguracionActividad.VendedorTecnicoOCreadorDocumento
                If liResultadoCreador > 0 Then
                    Return liResultadoCreador
                End If
                Return liResultado

            Case Estructuras.acConfiguracionActividad.EmbarquesDocumento
                liResultado = 0
                Return liResultadoCreador
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Second-chance resolver called by GetResponsibleUserId. For sales documents it uses a
    ''' different query and maps a different column through GetLongValueById; work orders and
    ''' tickets use the same query as in GetResponsibleUserId. It has no EmbarquesDocumento rule, so
    ''' that configuration returns 0. It makes no further fallback call, so the chain stops here.
    ''' </summary>
    Friend Function GetRelatedUserId(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndiceDocumento As Long, ByVal ieTipoObjeto As Estructuras.dcTipoObjeto, ByVal ieConfiguracion As Estructuras.acConfiguracionActividad) As Long

        Dim liResultado As Long = 0
        Dim liResultadoCreador As Long = 0

        Select Case ieTipoObjeto
            Case Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.Remision,
                Estructuras.dcTipoObjeto.DocumentoCargoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoCliente,
                Estructuras.dcTipoObjeto.OrdenEmbarque, Estructuras.dcTipoObjeto.PresupuestoDocumento,
                Estructuras.dcTipoObjeto.Entrega
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996535) & CStr(iwIndiceDocumento), True)
                    If lcDocumento.Rows.Count > 0 Then
                        liResultado = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884996221))
                        liResultadoCreador = GetLongValueById(ioConexionPrincipal, lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884996451)))
                    End If
                End Using

            Case Estructuras.dcTipoObjeto.OrdenTrabajo, Estructuras.dcTipoObjeto.ConclusionOrdenTrabajo,
                Estructuras.dcTipoObjeto.TicketAtencion
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996177) & CStr(iwIndiceDocumento), True)
                    If lcDocumento.Rows.Count > 0 Then
                        liResultado = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884960346))
                        liResultadoCreador = GetLongValueById(ioConexionPrincipal, lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884972024)))
                    End If
                End Using
            Case Else
                Return 0
        End Select

        Select Case ieConfiguracion
            Case Estructuras.acConfiguracionActividad.CreadorDocumento
                Return liResultado
            Case Estructuras.acConfiguracionActividad.VendedorTecnicoDocumento
                Return liResultadoCreador
            Case Estructuras.acConfiguracionActividad.VendedorTecnicoOCreadorDocumento
                If liResultadoCreador > 0 Then
                    Return liResultadoCreador
                End If
                Return liResultado
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Handles only the sales document types. It reads the direct column and maps the column that
    ''' GetResponsibleUserId uses for EmbarquesDocumento. Every other type, including those listed
    ''' in their own case, returns 0 without a query. The configuration rule matches
    ''' GetRelatedUserId.
    ''' </summary>
    Friend Function GetCreatorUserId(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndiceDocumento As Long, ByVal ieTipoObjeto As Estructuras.dcTipoObjeto, ByVal ieConfiguracion As Estructuras.acConfiguracionActividad) As Long

        Dim liResultado As Long = 0
        Dim liResultadoCreador As Long = 0

        Select Case ieTipoObjeto
            Case Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.Remision,
                Estructuras.dcTipoObjeto.Entrega,
                Estructuras.dcTipoObjeto.DocumentoCargoCliente, Estructuras.dcTipoObjeto.DocumentoAbonoCliente,
                Estructuras.dcTipoObjeto.OrdenEmbarque, Estructuras.dcTipoObjeto.PresupuestoDocumento
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996461) & CStr(iwIndiceDocumento), True)
                    If lcDocumento.Rows.Count > 0 Then
                        liResultadoCreador = GetLongValueById(ioConexionPrincipal, lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884996167)))
                        liResultado = lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884996221))
                    End If
                End Using

            Case Estructuras.dcTipoObjeto.DevolucionCliente, Estructuras.dcTipoObjeto.NotaCreditoCliente,
                Estructuras.dcTipoObjeto.NotaCargoCliente, Estructuras.dcTipoObjeto.Contrato, Estructuras.dcTipoObjeto.CartaPresentacion
                Return 0
            Case Else
                Return 0
        End Select

        Select Case ieConfiguracion
            Case Estructuras.acConfiguracionActividad.CreadorDocumento
                Return liResultado
            Case Estructuras.acConfiguracionActividad.VendedorTecnicoDocumento
                Return liResultadoCreador
            Case Estructuras.acConfiguracionActividad.VendedorTecnicoOCreadorDocumento
                If liResultadoCreador > 0 Then
                    Return liResultadoCreador
                End If
                Return liResultado
            Case Else
                Return 0
        End Select

    End Function

    ''' <summary>
    ''' Skips the query for index 0, then returns one column of the first row undecoded, or empty.
    ''' </summary>
    Friend Function GetNameFromRow(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        If iwIndice = 0 Then
            Return String.Empty
        End If

        Using lcUnidad As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996441) & CStr(iwIndice), True)
            If lcUnidad.Rows.Count > 0 Then
                Return lcUnidad.Rows(0).Item(ResourceStringDecoder.GetString(1884948583))
            End If
            Return String.Empty
        End Using
    End Function

    ''' <summary>
    ''' Same pattern with another query, reading the name key undecoded. Index 0 or no row gives
    ''' empty.
    ''' </summary>
    Friend Function GetCodeFromRow(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        If iwIndice = 0 Then
            Return String.Empty
        End If

        Using lcUnidad As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996352) & CStr(iwIndice), True)
            If lcUnidad.Rows.Count > 0 Then
                Return lcUnidad.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Zero guard followed by an undecoded name lookup. Returns empty when nothing is found.
    ''' </summary>
    Friend Function GetShortNameById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        If iwIndice = 0 Then
            Return String.Empty
        End If

        Using lcTipo As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884995815) & CStr(iwIndice), True)
            If lcTipo.Rows.Count > 0 Then
                Return lcTipo.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Returns the first row's index column from a query built from iwIndice and a trailing
    ''' fragment. Index 0 or no row gives 0.
    ''' </summary>
    Friend Function GetLongIdByRow(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As Long

        If iwIndice = 0 Then
            Return 0
        End If

        Using lcMovimiento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884995790) & CStr(iwIndice) &
            ResourceStringDecoder.GetString(1884952060), True)

            If lcMovimiento.Rows.Count > 0 Then
                Return lcMovimiento.Rows(0).Item(ResourceStringDecoder.GetString(1884948574))
            End If

            Return 0

        End Using

    End Function

    ''' <summary>
    ''' Inserts isTabla into the query text exactly as given, between decoded fragments, so the
    ''' caller must pass a valid table name; no quoting or checking happens here. Returns the first
    ''' row's index column, or 0. Unlike the neighbouring lookups, there is no zero-index guard.
    ''' </summary>
    Friend Function GetLongIdByFilter(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long, ByVal isTabla As String) As Long

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884995723) & isTabla &
            ResourceStringDecoder.GetString(1884970471) & CStr(iwIndice) & ResourceStringDecoder.GetString(1884970049), True)

            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884948574))
            End If

            Return 0

        End Using

    End Function

    ''' <summary>
    ''' Returns the index column of the first row for iwIndice, or 0 when there is no row. There is
    ''' no zero guard.
    ''' </summary>
    Friend Function GetLongValueForDoc(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As Long
        Using lcBitacora As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884995657) & CStr(iwIndice) &
            ResourceStringDecoder.GetString(1884995590), True)

            If lcBitacora.Rows.Count > 0 Then
                Return lcBitacora.Rows(0).Item(ResourceStringDecoder.GetString(1884948574))
            End If
            Return 0
        End Using
    End Function

    ''' <summary>
    ''' Sets the description and the ieProceso and ieProcesoFondo colours for a document status, and
    ''' may change a Vigente state in iwEstado to Excedido or Vencido. For Vigente documents with a
    ''' positive index, it first totals movements per condition against each condition's limit; the
    ''' first exceeded condition wins and the method returns. Otherwise it compares the due date
    ''' with today. Other states only receive colours.
    ''' </summary>
    Friend Sub GetDocumentStatusInfo(ByVal ioConexionPrincipal As clsConexion, ByRef iwEstado As Estructuras.dcEstadoDocumento,
        ByRef iwDescripcion As String, ByRef ieProceso As Color, ByRef ieProcesoFondo As Color,
        ByVal idFechavencimiento As DateTime, ByVal iIndiceDocumento As Long)

        ' The description is computed up front, so every state gets one. It is recomputed only
        ' when the state changes to Excedido or Vencido.
        iwDescripcion = PadStringToLength(ResourceStringDecoder.GetString(1884989437), CByte(iwEstado))

        If iwEstado = Estructuras.dcEstadoDocumento.Vigente Then
            If iIndiceDocumento > 0 Then
                Dim lwfila As Integer

                ' The document index appears three times in the condition query. Each result row
                ' carries a condition number used as a one-based slot, a limit column and a
                ' deduction column.
                Using lcCondicion As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1884996080) & CStr(iIndiceDocumento) &
                    ResourceStringDecoder.GetString(1884995886) & CStr(iIndiceDocumento) &
                    ResourceStringDecoder.GetString(1885003500) & CStr(iIndiceDocumento) &
                    ResourceStringDecoder.GetString(1885003430), True)

                    ' Both arrays start empty and grow as higher condition numbers appear.
                    Dim ldSaldos() As Decimal = New Decimal() {}
                    Dim ldLimites() As Decimal = New Decimal() {}

                    For Each lrfila As DataRow In lcCondicion.Rows
                        ' A condition number n beyond the current length grows both arrays to
                        ' length n and seeds slot n-1 with -1. Slots skipped by the resize hold 0
                        ' for both balance and limit. A repeated number is not re-seeded, so its
                        ' movements keep accumulating and the later row's limit replaces the
                        ' earlier one.
                        If ldSaldos.Length < CInt(lrfila.Item(ResourceStringDecoder.GetString(1885003402))) Then
                            ReDim Preserve ldSaldos(CInt(lrfila.Item(ResourceStringDecoder.GetString(1885003402))) - 1)
                            ReDim Preserve ldLimites(CInt(lrfila.Item(ResourceStringDecoder.GetString(1885003402))) - 1)
                            ldSaldos(CInt(lrfila.Item(ResourceStringDecoder.GetString(1885003402))) - 1) = Decimal.MinusOne
                        End If
                        ldLimites(CInt(lrfila.Item(ResourceStringDecoder.GetString(1885003402))) - 1) = CDec(lrfila.Item(ResourceStringDecoder.GetString(1885003421)))

                        ' One movement query per condition row, filtered by the document, a column
                        ' of the condition row and the condition number.
                        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003370) & CStr(iIndiceDocumento) &
                            ResourceStringDecoder.GetString(1884952397) & CStr(CLng(lrfila.Item(ResourceStringDecoder.GetString(1885003748)))) &
                            ResourceStringDecoder.GetString(1884959279) & CStr(CLng(lrfila.Item(ResourceStringDecoder.GetString(1885003402)))) &
                            ResourceStringDecoder.GetString(1884952375), True)

                            For Each lrMovimiento As DataRow In lcDocumento.Rows
                                ' Only movements whose tested column is not null add their amount
                                ' to the slot.
                                If Not lrMovimiento.IsNull(ResourceStringDecoder.GetString(1885003772)) Then
                                    ldSaldos(CInt(lrfila.Item(ResourceStringDecoder.GetString(1885003402))) - 1) += CDec(lrMovimiento.Item(ResourceStringDecoder.GetString(1885003722)))
                                End If
                            Next
                            ' The condition row's deduction is subtracted after the movements,
                            ' leaving seed plus movements minus deduction.
                            ldSaldos(CInt(lrfila.Item(ResourceStringDecoder.GetString(1885003402))) - 1) -= CDec(lrfila.Item(ResourceStringDecoder.GetString(1885003736)))
                        End Using
                    Next

                    For lwfila = 0 To ldSaldos.Length - 1
                        ' The -1 seed and the +1 here cancel, so a slot counts as exceeded when
                        ' movements minus deduction is greater than the limit, provided the slot
                        ' is the untouched seed or above 0. Example: limit 100, movements 150 and
                        ' deduction 30 give -1 + 150 - 30 = 119, and 120 > 100 sets Excedido.
                        ' Movements of 80 give 49, and 50 is not above 100. Resize-only slots hold
                        ' 0 and never pass the gate.
                        If (ldSaldos(lwfila) = Decimal.MinusOne Or ldSaldos(lwfila) > 0) AndAlso ldSaldos(lwfila) + 1 > ldLimites(lwfila) Then
                            iwEstado = Estructuras.dcEstadoDocumento.Excedido
                            ieProceso = AppUtilities.Colors.ProcesoExcedidoVencido(False)
                            ieProcesoFondo = AppUtilities.Colors.ProcesoExcedidoVencido(True)
                            iwDescripcion = PadStringToLength(ResourceStringDecoder.GetString(1884989437), CByte(iwEstado))
                            Return
                        End If
                    Next

                End Using

            End If

            'si no hay sobregiro se verifica la fecha de vencimiento vigente
            If Now.Date > idFechavencimiento Then
                ' The due date counts as passed only when midnight of the local machine's day is
                ' later than idFechavencimiento, including its time, so a due time later today is
                ' not yet past. This check uses the workstation clock, not the server time that
                ' GetDocumentBalance uses.
                iwEstado = Estructuras.dcEstadoDocumento.Vencido
                ieProceso = AppUtilities.Colors.ProcesoExcedidoVencido(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoExcedidoVencido(True)

                iwDescripcion = PadStringToLength(ResourceStringDecoder.GetString(1884989437), CByte(iwEstado))

            Else
                ' Still Vigente: the description set at the start stays, and only the Vigente
                ' colours are applied.
                ieProceso = AppUtilities.Colors.ProcesoVigente(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoVigente(True)

            End If
        Else
            ' Non-Vigente states only receive colours. Aplicado and Concluido share the
            ' ProcesoTerminado pair. A state without a case, such as Excedido or Vencido passed
            ' in, keeps the colour values the caller supplied.
            Select Case iwEstado

                Case Estructuras.dcEstadoDocumento.Cancelado
                    ieProceso = AppUtilities.Colors.ProcesoCancelado(False)
                    ieProcesoFondo = AppUtilities.Colors.ProcesoCancelado(True)
                Case Estructuras.dcEstadoDocumento.Pendiente
                    ieProceso = AppUtilities.Colors(False)
                    ieProcesoFondo = AppUtilities.Colors(True)
                Case Estructuras.dcEstadoDocumento.Aplicado
                    ieProceso = AppUtilities.Colors.ProcesoTerminado(False)
                    ieProcesoFondo = AppUtilities.Colors.ProcesoTerminado(True)
                Case Estructuras.dcEstadoDocumento.Abierto
                    ieProceso = AppUtilities.Colors.ProcesoEnRevision(False)
                    ieProcesoFondo = AppUtilities.Colors.ProcesoEnRevision(True)
                Case Estructuras.dcEstadoDocumento.Concluido
                    ieProceso = AppUtilities.Colors.ProcesoTerminado(False)
                    ieProcesoFondo = AppUtilities.Colors.ProcesoTerminado(True)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Sets the description and colours for a workflow line from its Estado. Nothing changes when
    ''' the line is Nothing or marked SinProceso, so the ByRef arguments keep the caller's values.
    ''' The description comes from a different catalog key than document statuses use. Autorizado
    ''' and Iniciado share ProcesoTerminado, Cancelado and Omitido share ProcesoCancelado, and
    ''' Revisado and SinEstado share ProcesoEnRevision. States without a case keep the caller's
    ''' colours.
    ''' </summary>
    Friend Sub GetLineStatusColors(ByVal ioLineaFlujo As clsLineaFlujoTrabajo, ByRef iwDescripcion As String,
        ByRef ieProceso As Color, ByRef ieProcesoFondo As Color)

        If ioLineaFlujo Is Nothing Then
            Return
        End If
        If ioLineaFlujo.SinProceso = True Then
            Return
        End If
        iwDescripcion = PadStringToLength(ResourceStringDecoder.GetString(1884976241), CByte(ioLineaFlujo.Estado))
        Select Case ioLineaFlujo.Estado
            Case Estructuras.flEstadoPaso.Autorizado
                ieProceso = AppUtilities.Colors.ProcesoTerminado(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoTerminado(True)
            Case Estructuras.flEstadoPaso.Cancelado
                ieProceso = AppUtilities.Colors.ProcesoCancelado(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoCancelado(True)
            Case Estructuras.flEstadoPaso.Declinado
                ieProceso = AppUtilities.Colors.ProcesoDenegado(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoDenegado(True)
            Case Estructuras.flEstadoPaso.Omitido
                ieProceso = AppUtilities.Colors.ProcesoCancelado(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoCancelado(True)
            Case Estructuras.flEstadoPaso.Revisado
                ieProceso = AppUtilities.Colors.ProcesoEnRevision(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoEnRevision(True)
            Case Estructuras.flEstadoPaso.SinEstado
                ieProceso = AppUtilities.Colors.ProcesoEnRevision(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoEnRevision(True)
            Case Estructuras.flEstadoPaso.Iniciado
                ieProceso = AppUtilities.Colors.ProcesoTerminado(False)
                ieProcesoFondo = AppUtilities.Colors.ProcesoTerminado(True)
        End Select

    End Sub

    ''' <summary>
    ''' Undecoded name lookup against its own query. Returns empty when no row exists.
    ''' </summary>
    Friend Function GetTextByRowId(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String
        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003686) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using
    End Function

    ''' <summary>
    ''' Zero guard, then returns a decoded column, or empty.
    ''' </summary>
    Friend Function GetTrimmedTextById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        If iwIndice = 0 Then
            Return String.Empty
        End If

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003661) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Dim lsDato As String = SecurityProbe.DecodeText(lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884948660)))
                Return lsDato
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Returns the record index for a section of iwIndice, trying a related record first and the
    ''' section's own default second. The section query uses the literals 85 and 4 together with
    ''' ieSeccion. With no row, it returns 0 and leaves iwTipo unchanged; with a row, iwTipo is set
    ''' from it. When iwValidarFecha is True, a candidate whose date column is later than idFecha is
    ''' dropped.
    ''' </summary>
    Friend Function GetSectionRecordId(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long, ByVal iwIndiceRelacion As Long,
        ByVal ieSeccion As Estructuras.tsSeccion, ByRef iwTipo As Byte, ByVal idFecha As DateTime, ByVal iwValidarFecha As Boolean) As Long

        If iwIndice = 0 Then
            Return 0
        End If

        Using lcSeccion As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003636) & CStr(iwIndice) &
            ResourceStringDecoder.GetString(1884952721) & CStr(85) &
            ResourceStringDecoder.GetString(1884948619) & CStr(4) &
            ResourceStringDecoder.GetString(1884966560) & CStr(ieSeccion) &
            ResourceStringDecoder.GetString(1884970049), True)

            If lcSeccion.Rows.Count > 0 Then
                Dim lrDatos As DataRow = lcSeccion.Rows(0)
                iwTipo = lrDatos.Item(ResourceStringDecoder.GetString(1884948660))
                Dim llIndice As Long = 0
                ' The related record is tried only when the flag column equals 1.
                ' GetLongValueByIdPublic maps iwIndiceRelacion to a record index, or returns 0
                ' when there is none.
                If CByte(lrDatos.Item(ResourceStringDecoder.GetString(1884948593))) = 1 Then
                    llIndice = GetLongValueByIdPublic(ioConexionPrincipal, iwIndiceRelacion)
                    If llIndice > 0 Then
                        If iwValidarFecha Then
                            Using lcRegistro As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003580) & CStr(llIndice), True)
                                With lcRegistro.Rows(0)
                                    ' The stored date is truncated to midnight while idFecha keeps
                                    ' its time, so a candidate dated the same day as idFecha is
                                    ' kept. The date record is read without a count check, so a
                                    ' missing record raises IndexOutOfRangeException.
                                    If CDate(.Item(ResourceStringDecoder.GetString(1884952096))).Date > idFecha Then
                                        llIndice = 0
                                    End If
                                End With
                            End Using
                        End If
                    End If
                End If
                ' Falls back to the section's default index whenever the related path produced 0,
                ' whether because of the flag, the lookup or the date. Example: the related lookup
                ' gives 40, dated after idFecha, so it becomes 0; the default 25, dated earlier,
                ' is returned. If the default also fails the date check, the result is 0.
                If llIndice = 0 Then
                    llIndice = lcSeccion.Rows(0).Item(ResourceStringDecoder.GetString(1884947148))
                    If llIndice > 0 Then
                        If iwValidarFecha Then
                            Using lcRegistro As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003580) & CStr(llIndice), True)
                                With lcRegistro.Rows(0)
                                    If CDate(.Item(ResourceStringDecoder.GetString(1884952096))).Date > idFecha Then
                                        llIndice = 0
                                    End If
                                End With
                            End Using
                        End If
                    End If
                End If
                Return llIndice
            End If

            Return 0

        End Using

    End Function

    ''' <summary>
    ''' Three outcomes: index 0 gives CostoFijo without a query, and a missing row gives PEPS.
    ''' Otherwise the stored value passes through a Byte into the enum, so values above 255 raise an
    ''' OverflowException.
    ''' </summary>
    Friend Function GetCostingMethod(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As Estructuras.prMetodoCosteo

        If iwIndice = 0 Then
            Return Estructuras.prMetodoCosteo.CostoFijo
        End If

        Using lcConfiguracion As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002979) & CStr(iwIndice), True)

            If lcConfiguracion.Rows.Count > 0 Then

                Dim lwDato As Byte = lcConfiguracion.Rows(0).Item(ResourceStringDecoder.GetString(1884949393))
                Return lwDato

            End If

            Return Estructuras.prMetodoCosteo.PEPS

        End Using

    End Function

    ''' <summary>
    ''' Zero guard, then an undecoded name lookup. Returns empty when no row exists.
    ''' </summary>
    Friend Function GetStringByIdBlankDefault(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        If iwIndice = 0 Then
            Return String.Empty
        End If

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002912) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Returns the linked index column for a document, choosing one of three queries by object
    ''' type; all three read the same column key. Index 0 and types outside the three groups return
    ''' 0 without a query. The first row is read without a count check, so a missing document raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Friend Function GetLinkedRecordId(ByVal ioConexionPrincipal As clsConexion, ByVal ieTipoObjeto As Estructuras.dcTipoObjeto, ByVal iwIndiceDocumento As Long) As Long
        If iwIndiceDocumento = 0 Then
            Return 0
        End If
        Select Case ieTipoObjeto
            Case Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.Remision,
                Estructuras.dcTipoObjeto.OrdenEmbarque, Estructuras.dcTipoObjeto.Entrega, Estructuras.dcTipoObjeto.ModuloDocumento
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002909) & CStr(iwIndiceDocumento), True)
                    Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884957578))
                End Using
            Case Estructuras.dcTipoObjeto.ModuloTicket, Estructuras.dcTipoObjeto.TicketAtencion, Estructuras.dcTipoObjeto.OrdenTrabajo,
                 Estructuras.dcTipoObjeto.ConclusionOrdenTrabajo
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002820) & CStr(iwIndiceDocumento), True)
                    Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884957578))
                End Using
            Case Estructuras.dcTipoObjeto.ConclusionTicketAtencion, Estructuras.dcTipoObjeto.ConclusionVentas
                Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002795) & CStr(iwIndiceDocumento), True)
                    Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884957578))
                End Using
            Case Else
                Return 0

        End Select

    End Function

    ''' <summary>
    ''' Zero guard, then an undecoded name lookup. Returns empty when no row exists.
    ''' </summary>
    Friend Function GetStringByRowId(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        If iwIndice = 0 Then
            Return String.Empty
        End If

        Using lcImpuesto As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002770) & CStr(iwIndice), True)
            If lcImpuesto.Rows.Count > 0 Then
                Return lcImpuesto.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using
    End Function

    ''' <summary>
    ''' Index 0 and a missing row both return the enum's zero value. Otherwise the stored value
    ''' passes through a Byte, so values above 255 raise an OverflowException.
    ''' </summary>
    Friend Function GetConceptType(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As Estructuras.dcTipoConcepto

        If iwIndice = 0 Then
            Return CType(0, Estructuras.dcTipoConcepto)
        End If

        Using lcTipoImpuesto As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003215) & CStr(iwIndice), True)

            If lcTipoImpuesto.Rows.Count > 0 Then
                Dim lwDato As Byte = lcTipoImpuesto.Rows(0).Item(ResourceStringDecoder.GetString(1884948593))
                Return lwDato
            End If
            Return CType(0, Estructuras.dcTipoConcepto)
        End Using
    End Function

    ''' <summary>
    ''' Zero guard, then returns the decoded name column, or empty.
    ''' </summary>
    Friend Function GetRecordNameById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String

        If iwIndice = 0 Then
            Return String.Empty
        End If

        Using lcEmpresa As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003148) & CStr(iwIndice), True)
            If lcEmpresa.Rows.Count > 0 Then
                Dim lsDato As String = SecurityProbe.DecodeText(lcEmpresa.Rows(0).Item(ResourceStringDecoder.GetString(1884949251)))
                Return lsDato
            End If
            Return String.Empty
        End Using

    End Function

    ''' <summary>
    ''' Zero guard, then returns the undecoded name column, or empty.
    ''' </summary>
    Friend Function GetRecordTextById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As String
        If iwIndice = 0 Then
            Return String.Empty
        End If
        Using lcOrden As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003081) & CStr(iwIndice), True)
            If lcOrden.Rows.Count > 0 Then
                Return lcOrden.Rows(0).Item(ResourceStringDecoder.GetString(1884949251))
            End If
            Return String.Empty
        End Using
    End Function

    ''' <summary>
    ''' Returns a rounded amount for a document and model, using the literal 2 in the query. The
    ''' first row is read without a count check, and a null amount returns 0. Decimal.Round rounds
    ''' halves to even, so 10.125 to two places gives 10.12 and 10.135 gives 10.14. An iwDecimales
    ''' value outside 0 to 28 raises ArgumentOutOfRangeException.
    ''' </summary>
    Friend Function GetRoundedAmountById(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndiceDocumento As Long, ByVal iwIndiceModelo As Long, ByVal iwDecimales As Integer) As Decimal

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885003014) & CStr(iwIndiceModelo) &
            ResourceStringDecoder.GetString(1884953144) & CStr(2) &
            ResourceStringDecoder.GetString(1884955410) & CStr(iwIndiceDocumento), True)
            Dim lrDatos As DataRow = lcDocumento.Rows(0)
            If lrDatos.IsNull(ResourceStringDecoder.GetString(1885002450)) Then
                Return Decimal.Zero
            End If
            Return Decimal.Round(CDec(lrDatos.Item(ResourceStringDecoder.GetString(1885002450))), iwDecimales)
        End Using

    End Function

    Friend Function GetDocumentBalance(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndiceDocumento As Long, ByVal iwIndiceModelo As Long, ByVal iwDecimales As Integer) As Decimal

        ' Builds a list fragment holding 204, 207 and 208, joined by the separator key also used
        ' for Regimenes and wrapped in a prefix and suffix. The fragment is then inserted into the
        ' query.
        Dim lsTipos As String = ResourceStringDecoder.GetString(1884951402) & CStr(204) &
            ResourceStringDecoder.GetString(1884949069) & CStr(207) &
            ResourceStringDecoder.GetString(1884949069) & CStr(208) &
            ResourceStringDecoder.GetString(1884953069)

        ' The query is filtered by model, the literal 2, the type list, the server's current date
        ' from HoraServidor and the document index. The null and rounding rules match
        ' GetRoundedAmountById.
        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002462) & CStr(iwIndiceModelo) &
            ResourceStringDecoder.GetString(1885002356) & CStr(2) &
            ResourceStringDecoder.GetString(1885002312) & lsTipos &
            ResourceStringDecoder.GetString(1885002333) & AppUtilities.FormatDate(ioConexionPrincipal.HoraServidor().Date, True) &
            ResourceStringDecoder.GetString(1885002289) & CStr(iwIndiceDocumento), True)
            Dim lrDatos As DataRow = lcDocumento.Rows(0)
            If lrDatos.IsNull(ResourceStringDecoder.GetString(1885002450)) Then
                Return Decimal.Zero
            End If
            Return Decimal.Round(CDec(lrDatos.Item(ResourceStringDecoder.GetString(1885002450))), iwDecimales)
        End Using

    End Function

    ''' <summary>
    ''' Returns the whole days between a date column of the document and the server date. It uses
    ''' the same model, literal 2 and type list as GetDocumentBalance, but passes the full server
    ''' DateTime to FormatDate. No row or a null date gives 0.
    ''' </summary>
    Friend Function GetDaysOverdue(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndiceDocumento As Long, ByVal iwIndiceModelo As Long) As Long

        Dim lsTipos As String = ResourceStringDecoder.GetString(1884951402) & CStr(204) &
            ResourceStringDecoder.GetString(1884949069) & CStr(207) &
            ResourceStringDecoder.GetString(1884949069) & CStr(208) &
            ResourceStringDecoder.GetString(1884953069)
        Dim ldFechaServidor As DateTime = ioConexionPrincipal.HoraServidor()

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002259) & CStr(iwIndiceModelo) &
            ResourceStringDecoder.GetString(1885002356) & CStr(2) &
            ResourceStringDecoder.GetString(1885002312) & lsTipos &
            ResourceStringDecoder.GetString(1885002333) & AppUtilities.FormatDate(ldFechaServidor, True) &
            ResourceStringDecoder.GetString(1885002289) & CStr(iwIndiceDocumento), True)

            If lcDocumento.Rows.Count = 0 Then
                Return 0
            End If

            Dim lrDatos As DataRow = lcDocumento.Rows(0)
            If Not lrDatos.IsNull(ResourceStringDecoder.GetString(1885002671)) Then
                ' DateDiff on the date parts counts calendar days from the stored date to the
                ' server date. A date 10 days earlier gives 10. A future date gives a negative
                ' count, which is clamped to 0 below.
                Dim llDias As Long = DateDiff(DateInterval.Day, CDate(lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1885002671))).Date, ldFechaServidor.Date)
                If llDias < 0 Then
                    llDias = 0
                End If
                Return llDias
            End If
            Return 0
        End Using

    End Function

    ''' <summary>
    ''' Maps each of the twelve Flujo object types to the workflow member of the same name; any
    ''' other type returns the enum's zero value. Together with ToObjectTypeFromWorkflow, it
    ''' round-trips those twelve values.
    ''' </summary>
    Friend Function ToWorkflowFromObjectType(ByVal ieTipoObjeto As Estructuras.dcTipoObjeto) As Estructuras.flFlujoTrabajo

        Dim leFlujo As Estructuras.flFlujoTrabajo = CType(0, Estructuras.flFlujoTrabajo)

        Select Case ieTipoObjeto
            Case Estructuras.dcTipoObjeto.FlujoVentaGeneral1
                leFlujo = Estructuras.flFlujoTrabajo.VentaGeneral1
            Case Estructuras.dcTipoObjeto.FlujoVentaGeneral2
                leFlujo = Estructuras.flFlujoTrabajo.VentaGeneral2
            Case Estructuras.dcTipoObjeto.FlujoArrendamiento1
                leFlujo = Estructuras.flFlujoTrabajo.Arrendamiento1
            Case Estructuras.dcTipoObjeto.FlujoPoliza1
                leFlujo = Estructuras.flFlujoTrabajo.Poliza1
            Case Estructuras.dcTipoObjeto.FlujoEventual1
                leFlujo = Estructuras.flFlujoTrabajo.Eventual1
            Case Estructuras.dcTipoObjeto.FlujoPartes1
                leFlujo = Estructuras.flFlujoTrabajo.Partes1
            Case Estructuras.dcTipoObjeto.FlujoVentaGeneral3
                leFlujo = Estructuras.flFlujoTrabajo.VentaGeneral3
            Case Estructuras.dcTipoObjeto.FlujoVentaGeneral4
                leFlujo = Estructuras.flFlujoTrabajo.VentaGeneral4
            Case Estructuras.dcTipoObjeto.FlujoArrendamiento2
                leFlujo = Estructuras.flFlujoTrabajo.Arrendamiento2
            Case Estructuras.dcTipoObjeto.FlujoPoliza2
                leFlujo = Estructuras.flFlujoTrabajo.Poliza2
            Case Estructuras.dcTipoObjeto.FlujoEventual2
                leFlujo = Estructuras.flFlujoTrabajo.Eventual2
            Case Estructuras.dcTipoObjeto.FlujoPartes2
                leFlujo = Estructuras.flFlujoTrabajo.Partes2
        End Select

        Return leFlujo

    End Function

    ''' <summary>
    ''' Inverse of ToWorkflowFromObjectType for the same twelve members. Other workflows give the
    ''' zero value of dcTipoObjeto.
    ''' </summary>
    Friend Function ToObjectTypeFromWorkflow(ByVal ieFlujo As Estructuras.flFlujoTrabajo) As Estructuras.dcTipoObjeto

        Dim leTipoObjeto As Estructuras.dcTipoObjeto = CType(0, Estructuras.dcTipoObjeto)

        Select Case ieFlujo
            Case Estructuras.flFlujoTrabajo.VentaGeneral1
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoVentaGeneral1
            Case Estructuras.flFlujoTrabajo.VentaGeneral2
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoVentaGeneral2
            Case Estructuras.flFlujoTrabajo.Arrendamiento1
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoArrendamiento1
            Case Estructuras.flFlujoTrabajo.Poliza1
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoPoliza1
            Case Estructuras.flFlujoTrabajo.Eventual1
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoEventual1
            Case Estructuras.flFlujoTrabajo.Partes1
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoPartes1
            Case Estructuras.flFlujoTrabajo.VentaGeneral3
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoVentaGeneral3
            Case Estructuras.flFlujoTrabajo.VentaGeneral4
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoVentaGeneral4
            Case Estructuras.flFlujoTrabajo.Arrendamiento2
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoArrendamiento2
            Case Estructuras.flFlujoTrabajo.Poliza2
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoPoliza2
            Case Estructuras.flFlujoTrabajo.Eventual2
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoEventual2
            Case Estructuras.flFlujoTrabajo.Partes2
                leTipoObjeto = Estructuras.dcTipoObjeto.FlujoPartes2
        End Select

        Return leTipoObjeto

    End Function

    ''' <summary>
    ''' Returns the tax amount for a document, tax kind and concept index, or 0 when no row exists.
    ''' The column value is converted implicitly to Decimal.
    ''' </summary>
    Public Function GetTaxAmount(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndiceDocumento As Long, ByVal ieImpuesto As Estructuras.imImpuestos, ByVal iwIndiceConcepto As Integer) As Decimal

        Using lcImpuesto As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002625) & CStr(iwIndiceDocumento) &
            ResourceStringDecoder.GetString(1884952721) & CStr(ieImpuesto) &
            ResourceStringDecoder.GetString(1884948619) & CStr(iwIndiceConcepto), True)
            If lcImpuesto.Rows.Count > 0 Then
                Return lcImpuesto.Rows(0).Item(ResourceStringDecoder.GetString(1884948660))
            End If
            Return Decimal.Zero
        End Using

    End Function

    ''' <summary>
    ''' Public Long lookup used by GetSectionRecordId to map a relation index; its query differs
    ''' from GetLongValueById's. Index 0 returns 0 without a query. Otherwise it returns the first
    ''' row's index column, or 0 when there is no row.
    ''' </summary>
    Public Function GetLongValueByIdPublic(ByVal ioConexionPrincipal As clsConexion, ByVal iwIndice As Long) As Long

        If iwIndice = 0 Then
            Return 0
        End If

        Using lcDocumento As DataTable = ioConexionPrincipal.Consultar(ResourceStringDecoder.GetString(1885002623) & CStr(iwIndice), True)
            If lcDocumento.Rows.Count > 0 Then
                Return lcDocumento.Rows(0).Item(ResourceStringDecoder.GetString(1884948574))
            End If
            Return 0
        End Using

    End Function

End Module
