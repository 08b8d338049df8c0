' Gathers shared fonts and lookup helpers for the rest of the program in one instance. The
' constructor first loads font files embedded in the assembly through GetFont. It then builds
' thirteen Font fields and hands six of those same instances to AppUtilities, so both hold one set
' of objects. Most other members are thin forwards to DataQueries or AppUtilities.GetMessage that
' turn an index, enum or connection into display text, ids or amounts. A few query the connection
' directly for warehouse, product code and unit-factor rows; they read the first row only and
' return 0 or an empty string when nothing matches.
Imports DrataLor.Estructuras

Public Class clsVariables
    ''' <summary>The program name, as clsFunciones.AppName.</summary>
    Public ReadOnly Property pgNombrePrograma As String
        Get
            Return clsFunciones.AppName
        End Get
    End Property

    ''' <summary>
    ''' Each of these Font fields starts as Nothing and receives its instance in the constructor, so
    ''' after construction every one of them is set.
    ''' </summary>
    Public FuenteSistemaMenuEmpresa As Font = Nothing
    Public FuenteSistemaMenuNormal As Font = Nothing
    Public FuenteSistemaMenuNormalNegrita As Font = Nothing
    Public FuenteSistemaNormal As Font = Nothing
    Public FuenteAgendaHora As Font = Nothing
    Public FuenteAgendaMinuto As Font = Nothing
    Public FuenteAgendaContador As Font = Nothing
    Public FuenteTextoNormal As Font = Nothing
    Public FuenteTextoNegrita As Font = Nothing
    Public FuenteReporteNormal As Font = Nothing
    Public FuenteReporteTitulo As Font = Nothing
    Public FuenteFichasNormal As Font = Nothing
    Public FuenteFichasNegrita As Font = Nothing

    ''' <summary>
    ''' Declares the GDI call that GetFont uses to register each font block with the process, in
    ''' addition to the PrivateFontCollection; pcFonts is ByRef so the call can write back the
    ''' number of fonts it added.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("Gdi32.dll", EntryPoint:="AddFontMemResourceEx", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Private Shared Function AddFontMemResourceEx(ByVal pbFont As IntPtr, ByVal cbFont As Integer, ByVal pdv As Integer, ByRef pcFonts As Integer) As IntPtr
    End Function

    Public Sub New()
        ' Embedded fonts are loaded before any Font below is built. The four decoded names become
        ' resource paths inside GetFont, and the returned collection is stored on AppUtilities.
        AppUtilities.CustomFonts = Me.GetFont(New String() {ResourceStringDecoder.GetString(1884976362), ResourceStringDecoder.GetString(1884976324), _
                                                            ResourceStringDecoder.GetString(1884976289), ResourceStringDecoder.GetString(1884976308)})
        ' Most fonts here use one family from the same decoder key and differ only in size and
        ' style: 12 pt regular for this one, 9.5 pt regular and bold for menus, 9 pt for fichas
        ' and text, 10 pt bold for minutes and 6.5 pt for the counter.
        FuenteSistemaMenuEmpresa = New Font(ResourceStringDecoder.GetString(1884976266), 12.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FuenteSistemaMenuNormal = New Font(ResourceStringDecoder.GetString(1884976266), 9.5!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FuenteSistemaMenuNormalNegrita = New Font(ResourceStringDecoder.GetString(1884976266), 9.5!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        FuenteFichasNormal = New Font(ResourceStringDecoder.GetString(1884976266), 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FuenteFichasNegrita = New Font(ResourceStringDecoder.GetString(1884976266), 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        ' AppUtilities gets references to the field instances, not new fonts. Disposing one
        ' therefore affects both sides, while reassigning a field later does not update
        ' AppUtilities. TitleFont is the 9.5 pt regular menu font and HeaderFont its bold twin.
        AppUtilities.TitleFont = FuenteSistemaMenuNormal
        AppUtilities.HeaderFont = FuenteSistemaMenuNormalNegrita
        ' FuenteSistemaNormal, FuenteTextoNormal and FuenteFichasNormal have identical settings, 9
        ' pt regular in the same family, yet each is a separate object.
        FuenteSistemaNormal = New Font(ResourceStringDecoder.GetString(1884976266), 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FuenteAgendaHora = New Font(ResourceStringDecoder.GetString(1884976266), 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        FuenteAgendaMinuto = New Font(ResourceStringDecoder.GetString(1884976266), 10.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        FuenteAgendaContador = New Font(ResourceStringDecoder.GetString(1884976266), 6.5!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FuenteTextoNormal = New Font(ResourceStringDecoder.GetString(1884976266), 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FuenteTextoNegrita = New Font(ResourceStringDecoder.GetString(1884976266), 9.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        ' These two use a second family key and identical settings, 8 pt regular, so
        ' FuenteReporteNormal and FuenteReporteTitulo render the same although they are separate
        ' objects.
        FuenteReporteNormal = New Font(ResourceStringDecoder.GetString(1884976278), 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FuenteReporteTitulo = New Font(ResourceStringDecoder.GetString(1884976278), 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        ' SmallFont receives the 9 pt bold text font, and ButtonFont and LabelFont receive the two
        ' 8 pt report fonts.
        AppUtilities.BodyFont = FuenteTextoNormal
        AppUtilities.SmallFont = FuenteTextoNegrita
        AppUtilities.ButtonFont = FuenteReporteNormal
        AppUtilities.LabelFont = FuenteReporteTitulo
    End Sub
    ''' <summary>
    ''' Both MostrarTipoObjeto overloads reach the same formatter; this one takes a plain Long, and
    ''' the other takes the dcTipoObjeto enum directly.
    ''' </summary>
    Public Function MostrarTipoObjeto(ByVal mTipoObjeto As Long) As String
        Return DataQueries.FormatLongMessage(mTipoObjeto)
    End Function
    Public Function MostrarEstadoPaso(ByVal mEstadoPaso As Long) As String
        ' Uses the same helper as MostrarSistema with the object name fixed to "WorkFlow", so
        ' MostrarEstadoPaso(3) gives what MostrarSistema("WorkFlow", 3) gives. CInt throws
        ' OverflowException for a Long outside the Integer range.
        Return DataQueries.PadStringToLength("WorkFlow", CInt(mEstadoPaso))
    End Function
    Public Function MostrarTipoBitacora(ByVal mTipoBitacora As grTipoBitacora) As String
        Return DataQueries.FormatLogEntryType(mTipoBitacora)
    End Function
    Public Function MostrarTipoObjeto(ByVal mTipoObjeto As dcTipoObjeto) As String
        Return DataQueries.FormatLongMessage(mTipoObjeto)
    End Function
    Public Function MostrarSubTipoObjeto(ByVal mSubTipoObjeto As Long) As String
        Return DataQueries.FormatLongMessageAlt(mSubTipoObjeto)
    End Function
    Public Function MostrarEstadoSurtido(ByVal mEstado As Integer) As String
        Return DataQueries.FormatIncrementedMessage(mEstado)
    End Function
    Public Function MostrarSubTipoObjeto(ByVal mSubTipoObjeto As dcTipoObjeto) As String
        Return DataQueries.FormatLongMessageAlt(mSubTipoObjeto)
    End Function
    ''' <summary>
    ''' The GetMessage lookups in this class pass a group, a key and the numeric value, with
    ''' String.Empty as the last argument; this one uses "TiposInformacion" for both group and key.
    ''' </summary>
    Public Function MostrarTipoCampo(ByVal mTipoCampo As Byte) As String
        Return AppUtilities.GetMessage("TiposInformacion", "TiposInformacion", mTipoCampo, String.Empty)
    End Function
    ''' <summary>
    ''' Unlike the fixed lookups, the key comes from the caller's mObjeto under the "Objetos" group,
    ''' so one method serves any object name the caller passes.
    ''' </summary>
    Public Function MostrarFlujoTrabajo(ByVal mObjeto As String, ByVal mTipoFlujoTrabajo As Byte) As String
        Return AppUtilities.GetMessage("Objetos", mObjeto, mTipoFlujoTrabajo, String.Empty)
    End Function
    ''' <summary>
    ''' emCliente is ByRef so the helper fills the caller's structure; mIndiceDireccion defaults to
    ''' 0 and is forwarded as is.
    ''' </summary>
    Public Sub MostrarDatosCliente(ByVal intConexion As clsConexion, ByRef emCliente As celCliente, ByVal mIndiceCliente As Long, _
                                            ByVal Todo As Boolean, ByVal mEmpresa As Long, Optional ByVal mIndiceDireccion As Long = 0)
        Call DataQueries.LoadCustomerInfo(intConexion, emCliente, mIndiceCliente, Todo, mEmpresa, mIndiceDireccion)
    End Sub
    ''' <summary>
    ''' The two MostrarDatosEmpresa overloads are told apart by argument count. Four arguments load
    ''' company data through LoadCompanyInfo; three load an address by its own index through
    ''' LoadCompanyAddress.
    ''' </summary>
    Public Sub MostrarDatosEmpresa(ByVal intConexion As clsConexion, ByRef emEmpresa As celEmpresa, ByVal mEmpresa As Long, ByVal Todo As Boolean)
        Call DataQueries.LoadCompanyInfo(intConexion, emEmpresa, mEmpresa, Todo)
    End Sub
    Public Sub MostrarDatosEmpresa(ByVal intConexion As clsConexion, ByRef emEmpresa As celEmpresa, ByVal mIndiceDireccion As Long)
        Call DataQueries.LoadCompanyAddress(intConexion, emEmpresa, mIndiceDireccion)
    End Sub
    ''' <summary>
    ''' mSerie is an optional ByRef output; when a caller omits it, whatever the helper writes into
    ''' it is discarded.
    ''' </summary>
    Public Function MostrarCodigoAlmacen(ByVal intConexion As clsConexion, ByVal IndiceAlmacen As Long, Optional ByRef mSerie As String = "") As String
        Return DataQueries.GetUserNameWithCode(intConexion, IndiceAlmacen, mSerie)
    End Function
    ''' <summary>
    ''' Without a date the rate comes from GetRoundedDecimalValue; the overload below takes a Fecha
    ''' and asks GetDecimalForDate instead.
    ''' </summary>
    Public Function MostrarTipoCambio(ByVal intConexion As clsConexion, ByVal IndiceMoneda As Long) As Decimal
        Return DataQueries.GetRoundedDecimalValue(intConexion, IndiceMoneda)
    End Function
    Public Function MostrarTipoCambio(ByVal intConexion As clsConexion, ByVal IndiceMoneda As Long, ByVal Fecha As Date) As Decimal
        Return DataQueries.GetDecimalForDate(intConexion, IndiceMoneda, Fecha)
    End Function
    Public Function MostrarNombreMoneda(ByVal intConexion As clsConexion, ByVal IndiceMoneda As Long) As String
        Return DataQueries.GetDescriptionById(intConexion, IndiceMoneda)
    End Function
    Public Function MostrarNombreConcepto(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetSecondaryValueById(intConexion, Valor)
    End Function
    Public Function MostrarCodigoConcepto(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetCodeById(intConexion, Valor)
    End Function
    ''' <summary>
    ''' Valor defaults to 0 when omitted and goes to PadStringToLength unchanged, together with the
    ''' caller's object name.
    ''' </summary>
    Public Function MostrarSistema(ByVal Objeto As String, Optional ByVal Valor As Integer = 0) As String
        Return DataQueries.PadStringToLength(Objeto, Valor)
    End Function
    ''' <summary>
    ''' The three activity lookups share the "acTipoActividad" group and differ only in key:
    ''' "acTipoActividad", "acConfigurarActividad" and "acRevisar".
    ''' </summary>
    Public Function MostrarTipoActividad(ByVal Valor As Integer) As String
        Return AppUtilities.GetMessage("acTipoActividad", "acTipoActividad", Valor, String.Empty)
    End Function
    Public Function MostrarConfiguracionActividad(ByVal Valor As Integer) As String
        Return AppUtilities.GetMessage("acTipoActividad", "acConfigurarActividad", Valor, String.Empty)
    End Function
    Public Function MostrarRevisionActividad(ByVal Valor As Integer) As String
        Return AppUtilities.GetMessage("acTipoActividad", "acRevisar", Valor, String.Empty)
    End Function
    Public Function MostrarTipoEvento(ByVal Valor As Integer) As String
        Return AppUtilities.GetMessage("acTipoEvento", "acTipoEvento", Valor, String.Empty)
    End Function
    Public Function MostrarConclusionSistema(ByVal mValor As Integer) As String
        Return AppUtilities.GetMessage("acConclusiones", "acConclusiones", mValor, String.Empty)
    End Function
    Public Function MostrarDia(ByVal Valor As Integer) As String
        Return DataQueries.FormatIntegerText(Valor)
    End Function
    Public Function MostrarMes(ByVal Valor As Integer) As String
        Return DataQueries.FormatIntegerTextAlt(Valor)
    End Function
    Public Function MostrarTipoContacto(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetNameForIdOrBlank(intConexion, Valor)
    End Function
    Public Function MostrarActividadTipoActividadCadena(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetFormattedNumberById(intConexion, Valor)
    End Function
    Public Function MostrarActividadNombre(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetNameById(intConexion, Valor)
    End Function
    Public Function MostrarNombreUsuario(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetTrimmedNameById(intConexion, Valor)
    End Function
    ''' <summary>
    ''' TipoNotificacion is ByRef, so besides the returned text the helper can hand a notification
    ''' type back to the caller.
    ''' </summary>
    Public Function MostrarCorreoUsuario(ByVal intConexion As clsConexion, ByVal Valor As Long, ByRef TipoNotificacion As grTipoNotificacion) As String
        Return DataQueries.GetNotificationTypeAndText(intConexion, Valor, TipoNotificacion)
    End Function
    Public Function MostrarUsuario(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetRecordDescriptionOrDefault(intConexion, Valor)
    End Function
    Public Function MostrarPersonal(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetRecordCodeOrDefault(intConexion, Valor)
    End Function
    Public Function MostrarModelo(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetTitleOrDefault(intConexion, Valor)
    End Function
    Public Function MostrarNombreFlujoTrabajo(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetNameOnlyById(intConexion, Valor)
    End Function
    ''' <summary>
    ''' This overload adds a company and a flFlujoTrabajo and goes to GetWorkflowStepStatus, while
    ''' the Long-only overload above uses GetNameOnlyById.
    ''' </summary>
    Public Function MostrarNombreFlujoTrabajo(ByVal intConexion As clsConexion, ByVal mEmpresa As Long, ByVal mFlujoTrabajo As flFlujoTrabajo) As String
        Return DataQueries.GetWorkflowStepStatus(intConexion, mEmpresa, mFlujoTrabajo)
    End Function
    Public Function MostrarNombreActividad(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetStringByIdAlt(intConexion, Valor)
    End Function
    Public Function MostrarNombreComercialEmpresa(ByVal intConexion As clsConexion, ByVal mEmpresa As Long) As String
        Return DataQueries.GetLegalNameById(intConexion, mEmpresa)
    End Function
    ''' <summary>
    ''' mAdicionales is ByRef and is passed to the helper to be filled; the phone and e-mail
    ''' variants below take the same collection without a type argument.
    ''' </summary>
    Public Sub MostrarContactosCliente(ByVal intConexion As clsConexion, ByRef mAdicionales As Collection, _
                                                    ByVal mIndiceCliente As Long, ByVal TipoCliente As dcTipoObjeto)
        Call DataQueries.LoadNotificationRecipients(intConexion, mAdicionales, mIndiceCliente, TipoCliente)
    End Sub
    Public Sub MostrarTelefonosCliente(ByVal intConexion As clsConexion, ByRef mAdicionales As Collection, ByVal mIndiceCliente As Long)
        Call DataQueries.LoadContactPhoneRecipients(intConexion, mAdicionales, mIndiceCliente)
    End Sub
    Public Function MostrarDatosContacto(ByVal intConexion As clsConexion, ByVal mIndiceContacto As Long, _
                                         ByVal TipoCampo As tvTipoCampo) As String

        Return DataQueries.FindContactValueByType(intConexion, mIndiceContacto, TipoCampo)
    End Function
    Public Sub MostrarCorreosCliente(ByVal intConexion As clsConexion, ByRef mAdicionales As Collection, ByVal mIndiceCliente As Long)
        Call DataQueries.LoadEmailRecipients(intConexion, mAdicionales, mIndiceCliente)
    End Sub
    Public Function MostrarFormatoImpresion(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetNameByRowId(intConexion, Valor)
    End Function
    Public Function MostrarCuentaCorreo(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetNameWithTrim(intConexion, Valor)
    End Function
    Public Function MostrarAlmacen(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetCodeByRowId(intConexion, Valor)
    End Function
    ''' <summary>
    ''' The vendedor, tecnico and embarques lookups share one parameter list. They differ only in
    ''' the DataQueries helper they call: GetResponsibleUserId, GetRelatedUserId and
    ''' GetCreatorUserId.
    ''' </summary>
    Public Function MostrarIndiceVendedorCreadorDocumento(ByVal intConexion As clsConexion, ByVal mIndiceDocumento As Long, _
                                                    ByVal TipoDocumento As dcTipoObjeto, ByVal ConfiguracionActividad As acConfiguracionActividad) As Long
        Return DataQueries.GetResponsibleUserId(intConexion, mIndiceDocumento, TipoDocumento, ConfiguracionActividad)
    End Function
    Public Function MostrarIndiceTecnicoCreadorDocumento(ByVal intConexion As clsConexion, ByVal mIndiceDocumento As Long, _
                                        ByVal TipoDocumento As dcTipoObjeto, ByVal ConfiguracionActividad As acConfiguracionActividad) As Long
        Return DataQueries.GetRelatedUserId(intConexion, mIndiceDocumento, TipoDocumento, ConfiguracionActividad)
    End Function
    Public Function MostrarIndiceEmbarquesCreadorDocumento(ByVal intConexion As clsConexion, ByVal mIndiceDocumento As Long, _
                                        ByVal TipoDocumento As dcTipoObjeto, ByVal ConfiguracionActividad As acConfiguracionActividad) As Long
        Return DataQueries.GetCreatorUserId(intConexion, mIndiceDocumento, TipoDocumento, ConfiguracionActividad)
    End Function
    Public Function MostrarPersonalIndiceUsuario(ByVal intConexion As clsConexion, ByVal Valor As Long) As Long
        Return DataQueries.GetLongValueById(intConexion, Valor)
    End Function
    ''' <summary>
    ''' Public entry with optional arguments. The defaults of 0 for clasificacion and vendedor skip
    ''' the first query in ObtenerAlmacenPrincipal, and omitted ByRef outputs are discarded.
    ''' </summary>
    Public Function MostrarProducto_AlmacenPrincipal(ByVal intConexion As clsConexion, ByVal mIndiceProducto As Long, _
                                              Optional ByVal mIndiceClasificacion As Long = 0, Optional ByVal mIndiceVendedor As Long = 0, Optional ByRef mCodigoAlmacen As String = "", Optional ByRef mSerie As String = "") As Long
        Return ObtenerAlmacenPrincipal(intConexion, mIndiceProducto, mIndiceClasificacion, mIndiceVendedor, mCodigoAlmacen, mSerie)
    End Function
    ''' <summary>
    ''' Finds a warehouse in two steps. When both the vendedor and clasificacion indexes are above
    ''' zero, a query built from them is tried first, and its first row supplies the code, the
    ''' series and the returned index. If the guard fails or that query is empty, a query keyed by
    ''' the product index is read the same way. For example, vendedor 7 with clasificacion 0 goes
    ''' straight to the product query.
    ''' </summary>
    Private Function ObtenerAlmacenPrincipal(ByVal intConexion As clsConexion, ByVal mIndiceProducto As Long, ByVal mIndiceClasificacion As Long, _
                                             ByVal mIndiceVendedor As Long, ByRef mCodigoAlmacen As String, ByRef mSerie As String) As Long
        ' And, not AndAlso, so both comparisons are evaluated; a zero or negative value in either
        ' one skips to the product query.
        If mIndiceVendedor > 0 And mIndiceClasificacion > 0 Then
            ' The indexes are concatenated into the query text between decoded fragments. Using
            ' disposes the table even when the Return inside runs.
            Using dtAlmacen As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884976148) & mIndiceClasificacion & _
                                                                 ResourceStringDecoder.GetString(1884976567) & mIndiceVendedor, True)
                If dtAlmacen.Rows.Count > 0 Then
                    With dtAlmacen.Rows(0)
                        ' Both queries are read with the same three decoder keys, filling
                        ' mCodigoAlmacen, mSerie and the return value, so each query has to return
                        ' those columns. CStr or CLng on a DBNull value throws
                        ' InvalidCastException.
                        mCodigoAlmacen = CStr(.Item(ResourceStringDecoder.GetString(1884948583)))
                        mSerie = CStr(.Item(ResourceStringDecoder.GetString(1884950365)))
                        ' Returning from inside With and Using leaves at once, so the product
                        ' query is not run when this branch finds a row.
                        Return CLng(.Item(ResourceStringDecoder.GetString(1884948574)))
                    End With
                End If
            End Using
        End If
        ' Reached when the guard fails or the first query has no rows; its query text wraps the
        ' product index between two decoded fragments.
        Using dtProducto As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884976523) & mIndiceProducto & _
                                                              ResourceStringDecoder.GetString(1884969590), True)
            If dtProducto.Rows.Count > 0 Then
                With dtProducto.Rows(0)
                    mCodigoAlmacen = CStr(.Item(ResourceStringDecoder.GetString(1884948583)))
                    mSerie = CStr(.Item(ResourceStringDecoder.GetString(1884950365)))
                    Return CLng(.Item(ResourceStringDecoder.GetString(1884948574)))
                End With
            End If
            ' With no row from either query, the code is cleared and 0 is returned, but mSerie
            ' keeps whatever value the caller passed in.
            mCodigoAlmacen = String.Empty
            Return 0
        End Using
    End Function
    Public Function MostrarProducto_FactorUnidadBasica(ByVal intConexion As clsConexion, ByVal mIndiceProducto As Long, ByRef mCodigoFactor As String, ByRef mIndiceFactorUnidad As Long) As Long
        Return ObtenerProductoFactorUnidadBasica(intConexion, mIndiceProducto, mCodigoFactor, mIndiceFactorUnidad)
    End Function
    ''' <summary>
    ''' A product with no matching row returns 0, as MostrarProductoFactorUnidad does.
    ''' </summary>
    Private Function ObtenerProductoFactorUnidadBasica(ByVal intConexion As clsConexion, ByVal mIndiceProducto As Long, ByRef mCodigoFactor As String, ByRef mIndiceFactorUnidad As Long) As Long
        ' The query is keyed by product index with a fixed suffix fragment, and only the first row
        ' is read. On an empty table, mCodigoFactor and mIndiceFactorUnidad are left untouched.
        Using dtFactor As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884976410) & mIndiceProducto & _
                                                            ResourceStringDecoder.GetString(1884975737), True)
            If dtFactor.Rows.Count = 0 Then
                Return 0
            End If
            With dtFactor.Rows(0)
                mCodigoFactor = CStr(.Item(ResourceStringDecoder.GetString(1884975694)))
                mIndiceFactorUnidad = CLng(.Item(ResourceStringDecoder.GetString(1884947148)))
                Return CLng(.Item(ResourceStringDecoder.GetString(1884948574)))
            End With
        End Using
    End Function
    Public Function MostrarCodigoProducto(ByVal intConexion As clsConexion, ByVal mIndiceProducto As Long) As String
        Return ObtenerCodigoProducto(intConexion, mIndiceProducto)
    End Function
    ''' <summary>
    ''' An index of 0 returns an empty string without touching the connection. A nonzero index with
    ''' no row also returns empty, so callers cannot tell the two cases apart from the result.
    ''' </summary>
    Private Function ObtenerCodigoProducto(ByVal intConexion As clsConexion, ByVal mIndiceProducto As Long) As String
        If mIndiceProducto = 0 Then
            Return String.Empty
        End If
        Using dtProducto As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884975649) & mIndiceProducto, True)
            If dtProducto.Rows.Count = 0 Then
                Return String.Empty
            End If
            With dtProducto.Rows(0)
                Return CStr(.Item(ResourceStringDecoder.GetString(1884948583)))
            End With
        End Using
    End Function
    Public Function MostrarProducto_FactorUnidad(ByVal intConexion As clsConexion, ByVal mIndiceProducto_FactorUnidad As Long, ByRef mCodigoFactor As String, ByRef mIndiceFactorUnidad As Long, ByRef mCantidadUnidades As Decimal) As Long
        Return MostrarProductoFactorUnidad(intConexion, mIndiceProducto_FactorUnidad, mCodigoFactor, mIndiceFactorUnidad, mCantidadUnidades)
    End Function
    Private Function MostrarProductoFactorUnidad(ByVal intConexion As clsConexion, ByVal mIndiceProducto_FactorUnidad As Long, ByRef mCodigoFactor As String, _
                                                 ByRef mIndiceFactorUnidad As Long, ByRef mCantidadUnidades As Decimal) As Long
        ' Unlike ObtenerProductoFactorUnidadBasica, this query is keyed by the product-factor row
        ' index itself and also fills mCantidadUnidades. The code, unit index and returned id are
        ' read with the same keys as there, and when there are no rows all three outputs keep
        ' their prior values.
        Using dtFactor As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884975624) & mIndiceProducto_FactorUnidad, True)
            If dtFactor.Rows.Count = 0 Then
                Return 0
            End If
            With dtFactor.Rows(0)
                mCodigoFactor = CStr(.Item(ResourceStringDecoder.GetString(1884975694)))
                mIndiceFactorUnidad = CLng(.Item(ResourceStringDecoder.GetString(1884947148)))
                mCantidadUnidades = CDec(.Item(ResourceStringDecoder.GetString(1884975891)))
                Return CLng(.Item(ResourceStringDecoder.GetString(1884948574)))
            End With
        End Using
    End Function
    Public Function MostrarClasificacionCodigo(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetNameFromRow(intConexion, Valor)
    End Function
    Public Function MostrarClasificacionNombre(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetCodeFromRow(intConexion, Valor)
    End Function
    Public Function MostrarTipoCobertura(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetShortNameById(intConexion, Valor)
    End Function
    Public Function MostrarIndiceDireccionFiscal(ByVal intConexion As clsConexion, ByVal IndiceCliente As Long) As Long
        Return DataQueries.GetLongIdByRow(intConexion, IndiceCliente)
    End Function
    ''' <summary>
    ''' Takes a company and a code text and returns a Long, whereas MostrarCodigoProducto goes from
    ''' an index to text.
    ''' </summary>
    Public Function BuscarCodigoProducto(ByVal intConexion As clsConexion, ByVal Empresa As Long, ByVal Codigo As String) As Long
        Return DataQueries.GetLongIdByFilter(intConexion, Empresa, Codigo)
    End Function
    Public Function BuscarIndiceIndiceProducto(ByVal intConexion As clsConexion, ByVal IndiceProducto As Long) As Long
        Return DataQueries.GetLongValueForDoc(intConexion, IndiceProducto)
    End Function
    ''' <summary>
    ''' Valor and the three outputs are ByRef, so the helper can change the status passed in as well
    ''' as set the message and colors. An omitted FechaFin arrives as Nothing, which for DateTime is
    ''' DateTime.MinValue.
    ''' </summary>
    Public Sub EstadoDocumento(ByVal intConexion As clsConexion, ByRef Valor As dcEstadoDocumento, ByRef Mensaje As String, ByRef ColorFondo As Color, ByRef ColorTexto As Color, _
                                        Optional ByVal FechaFin As DateTime = Nothing, Optional ByVal IndiceCondicionContrato As Long = 0)
        Call DataQueries.GetDocumentStatusInfo(intConexion, Valor, Mensaje, ColorFondo, ColorTexto, FechaFin, IndiceCondicionContrato)
    End Sub
    ''' <summary>
    ''' The caller's Tipo is the key within the "Notificaciones" group.
    ''' </summary>
    Public Function MostrarNotificacion(ByVal Tipo As String, ByVal Valor As Integer) As String
        Return AppUtilities.GetMessage("Notificaciones", Tipo, Valor, String.Empty)
    End Function
    Public Function MostrarProductoCompetencia(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetTextByRowId(intConexion, Valor)
    End Function
    Public Function MostrarNombreContacto(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetTrimmedTextById(intConexion, Valor)
    End Function
    ''' <summary>
    ''' Costo0 is ByRef and can come back changed alongside the returned id; the section, date and
    ''' validation flag are forwarded unchanged.
    ''' </summary>
    Public Function MostrarAlmacenPartes(ByVal intConexion As clsConexion, ByVal mIndiceClasificacion As Long, ByVal mIndiceTecnico As Long, _
                ByVal Seccion As tsSeccion, ByRef Costo0 As Byte, ByVal FechaMovimiento As DateTime, ByVal ValidarFechaCreacion As Boolean) As Long
        Return DataQueries.GetSectionRecordId(intConexion, mIndiceClasificacion, mIndiceTecnico, Seccion, Costo0, FechaMovimiento, ValidarFechaCreacion)
    End Function
    Public Function MostrarMetodoCosteoProducto(ByVal intConexion As clsConexion, ByVal Valor As Long) As prMetodoCosteo
        Return DataQueries.GetCostingMethod(intConexion, Valor)
    End Function
    Public Function MostrarNombreClasificacion(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetStringByIdBlankDefault(intConexion, Valor)
    End Function
    Public Function MostrarIndiceDireccionAdicional(ByVal intConexion As clsConexion, ByVal mTipoModulo As dcTipoObjeto, ByVal mIndiceDocumento As Long) As Long
        Return DataQueries.GetLinkedRecordId(intConexion, mTipoModulo, mIndiceDocumento)
    End Function
    Public Function MostrarUbicacion(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetStringByRowId(intConexion, Valor)
    End Function
    Public Function MostrarEstadoDocumento(ByVal mEstadoDocumento As dcEstadoDocumento) As String
        Return DataQueries.FormatDocumentStatus(mEstadoDocumento)
    End Function
    ''' <summary>
    ''' Builds a PrivateFontCollection from .ttf files embedded in the executing assembly. Each name
    ''' becomes a manifest resource path, for example App.Fonts.Sample.ttf for an assembly named App
    ''' and a name Sample. The file is read into a byte array, copied to unmanaged memory and added
    ''' both to the collection and, through AddFontMemResourceEx, to GDI. An empty array gives
    ''' GetUpperBound of -1, so the loop is skipped and an empty collection is returned.
    ''' </summary>
    Public Function GetFont(ByVal FontResource() As String) As System.Drawing.Text.PrivateFontCollection
        Dim mNombreAplicacion As String = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name.ToString
        Dim pfc As New System.Drawing.Text.PrivateFontCollection()
        For Index As Integer = 0 To FontResource.GetUpperBound(0)
            ' GetManifestResourceStream returns Nothing when no resource has that name, and the
            ' next use of Stream.Length then throws NullReferenceException, so each name must
            ' match an embedded file.
            Dim Stream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(mNombreAplicacion & ".Fonts." & FontResource(Index) & ".ttf")

            Dim fontdatar(CInt(Stream.Length)) As Byte
            Stream.Read(fontdatar, 0, CInt(Stream.Length))

            ' SizeOf(Byte) is 1, so the block holds exactly as many bytes as the array, and
            ' Marshal.Copy fills it from index 0.
            Dim pointer As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(Runtime.InteropServices.Marshal.SizeOf(GetType(Byte)) * fontdatar.Length)
            Runtime.InteropServices.Marshal.Copy(fontdatar, 0, pointer, fontdatar.Length)

            ' AddMemoryFont takes a pointer to unmanaged memory rather than a managed array, which
            ' is why the data is copied out first.
            pfc.AddMemoryFont(pointer, fontdatar.Length)

            Dim x As Integer = 1
            ' The same unmanaged block is also registered with GDI for the process; 0 goes in the
            ' reserved slot, and x is passed ByRef for the count GDI writes back.
            Dim result As IntPtr = AddFontMemResourceEx(pointer, fontdatar.Length, 0, x)
            ' The HGlobal block is kept for the life of the process, because the collection reads
            ' the font data from it while drawing.
        Next

        Return pfc
    End Function
    ''' <summary>
    ''' Returns AppUtilities.CurrentReportTitle as is; no value is computed in this method.
    ''' </summary>
    Public Function HashSistema() As String
        Return AppUtilities.CurrentReportTitle
    End Function
    Public Function MostrarTipoConcepto(ByVal intConexion As clsConexion, ByVal Valor As Long) As dcTipoConcepto
        Return DataQueries.GetConceptType(intConexion, Valor)
    End Function
    ''' <summary>
    ''' A new DateTime with a fixed year, month and day is built on every read, with no time part
    ''' and Kind Unspecified.
    ''' </summary>
    Public ReadOnly Property FechaReforma2012 As DateTime
        Get
            Return New DateTime(2012, 7, 1)
        End Get
    End Property
    Public Function MostrarSucursalEmpresa(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetRecordNameById(intConexion, Valor)
    End Function
    Public Function MostrarNombreContador(ByVal intConexion As clsConexion, ByVal Valor As Long) As String
        Return DataQueries.GetRecordTextById(intConexion, Valor)
    End Function
    ''' <summary>
    ''' Decimales is forwarded to the helper together with the company and customer. The overdue
    ''' check below takes the same arguments, and VerificarDiasAtraso drops Decimales and returns a
    ''' Long.
    ''' </summary>
    Public Function VerificarSaldoCliente(ByVal intConexion As clsConexion, ByVal Empresa As Long, ByVal IndiceCliente As Long, _
                                          ByVal Decimales As Integer) As Decimal
        Return DataQueries.GetRoundedAmountById(intConexion, Empresa, IndiceCliente, Decimales)
    End Function
    Public Function VerificarVencidoCliente(ByVal intConexion As clsConexion, ByVal Empresa As Long, ByVal IndiceCliente As Long, _
                                          ByVal Decimales As Integer) As Decimal
        Return DataQueries.GetDocumentBalance(intConexion, Empresa, IndiceCliente, Decimales)
    End Function
    Public Function VerificarDiasAtraso(ByVal intConexion As clsConexion, ByVal Empresa As Long, ByVal IndiceCliente As Long) As Long
        Return DataQueries.GetDaysOverdue(intConexion, Empresa, IndiceCliente)
    End Function
    ''' <summary>
    ''' Joins nine decoded pieces with a decoded separator between them, eight separators in all,
    ''' with none before the first piece or after the last.
    ''' </summary>
    Public Function MensajePruebaCorreo() As String
        Dim mSeparador As String = ResourceStringDecoder.GetString(1884950244)
        Dim mRetorno As String = ResourceStringDecoder.GetString(1884975304) & mSeparador & _
                                ResourceStringDecoder.GetString(1884975275) & mSeparador & _
                                ResourceStringDecoder.GetString(1884975247) & mSeparador & _
                                ResourceStringDecoder.GetString(1884975202) & mSeparador & _
                                ResourceStringDecoder.GetString(1884975221) & mSeparador & _
                                ResourceStringDecoder.GetString(1884975159) & mSeparador & _
                                ResourceStringDecoder.GetString(1884975121) & mSeparador & _
                                ResourceStringDecoder.GetString(1884975575) & mSeparador & _
                                ResourceStringDecoder.GetString(1884975536)


        Return mRetorno
    End Function
    ''' <summary>
    ''' Maps a dcTipoObjeto to its flFlujoTrabajo through DataQueries; FlujoTrabajo_TipoObjeto below
    ''' goes the other way.
    ''' </summary>
    Public Function TipoObjeto_FlujoTrabajo(ByVal TipoObjeto As dcTipoObjeto) As flFlujoTrabajo
        Return DataQueries.ToWorkflowFromObjectType(TipoObjeto)
    End Function
    Public Function FlujoTrabajo_TipoObjeto(ByVal FlujoTrabajo As flFlujoTrabajo) As dcTipoObjeto
        Return DataQueries.ToObjectTypeFromWorkflow(FlujoTrabajo)
    End Function
    Public Function MostrarValorImpuesto(ByVal intConexion As clsConexion, ByVal mEmpresa As Long, ByVal TipoImpuesto As imImpuestos, ByVal mNumeroImpuesto As Integer) As Decimal
        Return DataQueries.GetTaxAmount(intConexion, mEmpresa, TipoImpuesto, mNumeroImpuesto)
    End Function
    ''' <summary>
    ''' Collapses a document or catalog type into one of five module types: customer, supplier,
    ''' inventory, service or personnel. For example, Factura and AnticipoCliente both give
    ''' ModuloCliente, and Compra gives ModuloProveedor. A type in none of the Case lists reaches
    ''' End Function without a Return, so the function yields the enum's default value, zero.
    ''' </summary>
    Public Function TipoModuloGeneral(ByVal TipoObjeto As dcTipoObjeto) As dcTipoObjeto
        Select Case TipoObjeto
            Case dcTipoObjeto.Cliente, dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Factura, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.NotaCreditoCliente, dcTipoObjeto.NotaCargoCliente, dcTipoObjeto.DocumentoCargoCliente, _
                dcTipoObjeto.DocumentoAbonoCliente, dcTipoObjeto.OrdenEmbarque, dcTipoObjeto.PresupuestoDocumento, dcTipoObjeto.Contrato, dcTipoObjeto.CartaPresentacion, dcTipoObjeto.Entrega, dcTipoObjeto.ConclusionVentas, dcTipoObjeto.ComprobanteFiscalPago, dcTipoObjeto.DevolucionProductoIncluido, _
                dcTipoObjeto.PerdidaCambiariaCliente, dcTipoObjeto.UtilidadCambiariaCliente, dcTipoObjeto.AnticipoCliente, dcTipoObjeto.AplicacionAnticipoCliente
                Return dcTipoObjeto.ModuloCliente
            Case dcTipoObjeto.Proveedor, dcTipoObjeto.OrdenCompra, dcTipoObjeto.Compra, dcTipoObjeto.DevolucionProveedor, dcTipoObjeto.NotaCreditoProveedor, dcTipoObjeto.DocumentoCargoProveedor, dcTipoObjeto.DocumentoAbonoProveedor, dcTipoObjeto.NotaCargoProveedor, _
                dcTipoObjeto.PerdidaCambiariaProveedor, dcTipoObjeto.UtilidadCambiariaProveedor
                Return dcTipoObjeto.ModuloProveedor
            ' Product, service and package catalog types are grouped with stock movements under
            ' the inventory module.
            Case dcTipoObjeto.Entrada, dcTipoObjeto.Salida, dcTipoObjeto.TraspasoAlmacen, dcTipoObjeto.EntradaInterno, dcTipoObjeto.SalidaInterno, dcTipoObjeto.Producto, dcTipoObjeto.Servicio, dcTipoObjeto.Paquete, dcTipoObjeto.GrupoCompatible, dcTipoObjeto.PresupuestoPlantilla
                Return dcTipoObjeto.ModuloInventario
            Case dcTipoObjeto.TicketAtencion, dcTipoObjeto.OrdenTrabajo, dcTipoObjeto.ConclusionOrdenTrabajo, dcTipoObjeto.ConclusionTicketAtencion
                Return dcTipoObjeto.ModuloServicio
            ' Only the two payroll receipt types map to ModuloPersonal.
            Case dcTipoObjeto.ReciboNomina, dcTipoObjeto.EmisionReciboNomina
                Return dcTipoObjeto.ModuloPersonal
        End Select
    End Function
    ''' <summary>
    ''' Takes a technician index and returns a Long from the helper. The parameter is named Conexion
    ''' here rather than intConexion, which matters only to callers that use named arguments.
    ''' </summary>
    Public Function MostrarAlmacenTecnico(ByVal Conexion As clsConexion, ByVal IndiceTecnico As Long) As Long
        Return DataQueries.GetLongValueByIdPublic(Conexion, IndiceTecnico)
    End Function
End Class
