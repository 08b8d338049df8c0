' Builds the member UsuariosProgramados for the current workflow line: a text list of user ids,
' each written as "[id]" and joined by "$". A key is chosen from the fixed-user argument and
' TipoActividad. For unspecified activities it also uses TipoDocumentoModelo and the document type
' returned by VerificarSiguienteDocumento. The key then either reads users from
' Enlace_Objetos_Etapas_Usuarios_Configuraciones, or builds a temporary clsLineaFlujoTrabajo for
' another stage and calls this same method on it to copy its list. If that leaves the list empty
' or the key at zero, a fallback query per document type runs, and a last step stores "[" or the
' current user's id.
Imports DrataLor.Estructuras
Imports System.Runtime.InteropServices.Marshal

Partial Public Class clsLineaFlujoTrabajo
	Implements IDisposable

    ''' <summary>
    ''' When mUsuarioFijoProgramado is positive it forces a one-user list; it is also reused as a
    ''' scratch variable for users resolved from role codes. mSoloConfiguracion matters only in the
    ''' final Case Else of the fallback, where plain user ids are added just when it is 0.
    ''' </summary>
    Public Sub CargarUsuariosProgramados(ByVal mUsuarioFijoProgramado As Long, ByVal mSoloConfiguracion As Byte)
        ' Lines flagged SinProceso return at once and leave their current UsuariosProgramados as
        ' it was.
        If SinProceso Then Return
        Dim mTipoDocumento As dcTipoObjeto
        Dim mLlave As Integer = 0
        mTipoDocumento = dcTipoObjeto.Ninguno
        ' A nonzero fixed user skips all key selection, and the check after this block turns the
        ' key into 1000.
        If mUsuarioFijoProgramado = 0 Then
            Select Case TipoActividad
                Case acTipoActividad.Autorizacion : mLlave = 1
                Case acTipoActividad.AdquirirDocumentos : mLlave = 2
                Case acTipoActividad.Seguimiento : mLlave = 3
                ' No case below handles 1001; it only prevents the reset, so these activities keep
                ' the list the line already holds unless that list is empty.
                Case acTipoActividad.AutorizarPrecio, acTipoActividad.PosponerActividad : mLlave = 1001
                Case acTipoActividad.SinEspecificar
                    'Determinar tipo de documento
                    Select Case TipoDocumentoModelo
                        ' Cotizacion resolves the document creator; a positive id becomes key 1000
                        ' below, while 0 leaves the key at 0 and sends control to the fallback.
                        Case dcTipoObjeto.Cotizacion : mUsuarioFijoProgramado = DataQueries.GetResponsibleUserId(intConexion, IndiceDocumentoModelo, TipoDocumentoModelo, acConfiguracionActividad.CreadorDocumento)
                        Case dcTipoObjeto.ConclusionVentas, dcTipoObjeto.Contrato
                            ' A key is set only when the next document type differs from the
                            ' model; when it is the same type the key stays 0 and the fallback
                            ' query is used.
                            mTipoDocumento = VerificarSiguienteDocumento()
                            If mTipoDocumento <> TipoDocumentoModelo Then
                                mLlave = 4
                            End If
                        Case dcTipoObjeto.OrdenTrabajo, dcTipoObjeto.TicketAtencion
                            mTipoDocumento = VerificarSiguienteDocumento()
                            If mTipoDocumento <> TipoDocumentoModelo Then
                                mLlave = 5
                            End If
                        Case dcTipoObjeto.Factura, dcTipoObjeto.Remision
                            mTipoDocumento = VerificarSiguienteDocumento()
                            Select Case mTipoDocumento
                                ' For Factura, Remision and Pedido, a following OrdenEmbarque
                                ' counts as no change: mTipoDocumento is set back to the model
                                ' type, the Is <> case is not reached, and the key stays 0.
                                Case dcTipoObjeto.OrdenEmbarque
                                    mTipoDocumento = TipoDocumentoModelo
                                Case Is <> TipoDocumentoModelo
                                    mLlave = 6
                            End Select
                        Case dcTipoObjeto.OrdenEmbarque
                            mTipoDocumento = VerificarSiguienteDocumento()
                            If mTipoDocumento <> TipoDocumentoModelo Then
                                mLlave = 8
                            End If
                        Case dcTipoObjeto.Pedido
                            mTipoDocumento = VerificarSiguienteDocumento()
                            Select Case mTipoDocumento
                                Case dcTipoObjeto.OrdenEmbarque
                                    mTipoDocumento = TipoDocumentoModelo
                                Case Is <> TipoDocumentoModelo
                                    mLlave = 4
                            End Select
                        Case dcTipoObjeto.OrdenCompra
                            mTipoDocumento = VerificarSiguienteDocumento()
                            If mTipoDocumento <> TipoDocumentoModelo Then mLlave = 7
                    End Select
            End Select
        End If
        ' A positive value reaches this test either from the caller or from the Cotizacion lookup,
        ' and in both cases the list becomes that single user.
        If mUsuarioFijoProgramado > 0 Then mLlave = 1000
        ' Clears the list so the cases below start from nothing; every append checks Length to
        ' decide whether a "$" separator is needed.
        If mLlave <> 1001 Then UsuariosProgramados = String.Empty
        ' Keys 1 to 3 read users configured for IndiceActividad, keys 4 to 8 copy the list from a
        ' temporary line for the next document, and 1000 uses the fixed user; 0 and 1001 match no
        ' case.
        Select Case mLlave
            Case 1
                'Autorización
                Using mDatos As DataTable = intConexion.Consultar("Select * From Enlace_Objetos_Etapas_Usuarios_Configuraciones Where IndiceEtapaFW=" & IndiceActividad & " And EmpresaFW=" & 9 & " And TipoObjetoFW=" & 12 & " And Configuracion=" & acConfiguracionActividad.PuedeAutorizar & " And IndiceObjetoFW Is Not Null Order By IndiceUsuarioFW", True)
                    ' Rows come ordered by IndiceUsuarioFW, so negative role codes are handled
                    ' before positive user ids.
                    For Each mRegistro As DataRow In mDatos.Rows
                        Select Case CType(mRegistro("IndiceUsuarioFW"), Long)
                            ' Negative codes are role markers: the sign is flipped and the number
                            ' cast to acConfiguracionActividad, so a row holding -12 asks
                            ' GetResponsibleUserId for configuration 12 of the model document. A
                            ' result of 0 adds nothing.
                            Case -11, -12, -17
                                mUsuarioFijoProgramado = DataQueries.GetResponsibleUserId(intConexion, IndiceDocumentoModelo, TipoDocumentoModelo, CType(-CInt(mRegistro("IndiceUsuarioFW")), acConfiguracionActividad))
                                ' The brackets make Contains match whole ids: with the list
                                ' "[15]", a test for "[5]" fails, so 5 is still added to give
                                ' "[15]$[5]", while a second 15 would be skipped.
                                If mUsuarioFijoProgramado > 0 And Not UsuariosProgramados.Contains("[" & mUsuarioFijoProgramado & "]") Then
                                    If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                    UsuariosProgramados &= "[" & mUsuarioFijoProgramado & "]"
                                End If
                            Case Else
                                If Not UsuariosProgramados.Contains("[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]") Then
                                    If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                    UsuariosProgramados &= "[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]"
                                End If
                        End Select
                    Next
                End Using
            Case 2
                'Recepción de pagos
                Using mDatos As DataTable = intConexion.Consultar("Select * From Enlace_Objetos_Etapas_Usuarios_Configuraciones Where IndiceEtapaFW=" & IndiceActividad & " And EmpresaFW=" & 9 & " And TipoObjetoFW=" & 12 & " And Configuracion=" & acConfiguracionActividad.Administrador & " And IndiceObjetoFW Is Not Null Order By IndiceUsuarioFW", True)
                    For Each mRegistro As DataRow In mDatos.Rows
                        Select Case CType(mRegistro("IndiceUsuarioFW"), Long)
                            Case -11, -12, -17
                                mUsuarioFijoProgramado = DataQueries.GetResponsibleUserId(intConexion, IndiceDocumentoModelo, TipoDocumentoModelo, CType(-CInt(mRegistro("IndiceUsuarioFW")), acConfiguracionActividad))
                                If mUsuarioFijoProgramado > 0 And Not UsuariosProgramados.Contains("[" & mUsuarioFijoProgramado & "]") Then
                                    If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                    UsuariosProgramados &= "[" & mUsuarioFijoProgramado & "]"
                                End If
                            Case Else
                                If Not UsuariosProgramados.Contains("[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]") Then
                                    If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                    UsuariosProgramados &= "[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]"
                                End If
                        End Select
                    Next
                End Using
            Case 3
                'Seguimiento
                Using mDatos As DataTable = intConexion.Consultar("Select * From Enlace_Objetos_Etapas_Usuarios_Configuraciones Where IndiceEtapaFW=" & IndiceActividad & " And EmpresaFW=" & 9 & " And TipoObjetoFW=" & 12 & " And Configuracion=" & acConfiguracionActividad.Operador & " And IndiceObjetoFW Is Not Null Order By IndiceUsuarioFW", True)
                    For Each mRegistro As DataRow In mDatos.Rows
                        Select Case CType(mRegistro("IndiceUsuarioFW"), Long)
                            Case -11, -12, -17
                                mUsuarioFijoProgramado = DataQueries.GetResponsibleUserId(intConexion, IndiceDocumentoModelo, TipoDocumentoModelo, CType(-CInt(mRegistro("IndiceUsuarioFW")), acConfiguracionActividad))
                                If mUsuarioFijoProgramado > 0 And Not UsuariosProgramados.Contains("[" & mUsuarioFijoProgramado & "]") Then
                                    If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                    UsuariosProgramados &= "[" & mUsuarioFijoProgramado & "]"
                                End If
                            ' Code -15 adds no user but sets the key to 0, so after the loop the
                            ' fallback block runs and appends its users to whatever this loop
                            ' gathered.
                            Case -15
                                mLlave = 0
                            Case Else
                                If Not UsuariosProgramados.Contains("[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]") Then
                                    If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                    UsuariosProgramados &= "[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]"
                                End If
                        End Select
                    Next
                End Using
            Case 4
                'BPRO: Conclusión automática de documentos
                Dim mLineaTmp As New clsLineaFlujoTrabajo(Empresa, flFlujoTrabajo.BPRO, flFase.Documento, flEtapa.Elaboracion, mTipoDocumento, 0, intConexion)
                mLineaTmp.CargarUsuariosProgramados(0, 0)
                If Not mLineaTmp.SinProceso Then UsuariosProgramados = mLineaTmp.UsuariosProgramados
                mLineaTmp.Dispose()
                mLineaTmp = Nothing
            Case 5
                'Avanza documento
                Dim mLineaAvanza As New clsLineaFlujoTrabajo(IndiceProcesoLineaFlujoTrabajo, intConexion)
                mLineaAvanza.AvanzarDocumento(mTipoDocumento)
                mLineaAvanza.CargarUsuariosProgramados(0, 0)
                If Not mLineaAvanza.SinProceso Then UsuariosProgramados = mLineaAvanza.UsuariosProgramados
                mLineaAvanza.Dispose()
                mLineaAvanza = Nothing
            Case 6
                'BPRO: Conclusión automática de documentos
                Dim mLineaTmp As New clsLineaFlujoTrabajo(Empresa, flFlujoTrabajo.BPRO, flFase.Documento, flEtapa.Entregar, mTipoDocumento, 0, intConexion)
                ' Unlike key 4, keys 6 to 8 copy IndiceDocumentoModelo into the temporary line, so
                ' role codes there are resolved against this model document.
                mLineaTmp.IndiceDocumentoModelo = IndiceDocumentoModelo
                mLineaTmp.CargarUsuariosProgramados(0, 0)
                If Not mLineaTmp.SinProceso Then UsuariosProgramados = mLineaTmp.UsuariosProgramados
                mLineaTmp.Dispose()
                mLineaTmp = Nothing
            Case 7
                'Abono a documentos
                Dim mLineaTmp As New clsLineaFlujoTrabajo(Empresa, flFlujoTrabajo.Complemento, flFase.Documento, flEtapa.Elaboracion, mTipoDocumento, 0, intConexion)
                mLineaTmp.IndiceDocumentoModelo = IndiceDocumentoModelo
                mLineaTmp.CargarUsuariosProgramados(0, 0)
                If Not mLineaTmp.SinProceso Then UsuariosProgramados = mLineaTmp.UsuariosProgramados
                mLineaTmp.Dispose()
                mLineaTmp = Nothing
            Case 8
                'Control de documento
                Dim mLineaTmp As New clsLineaFlujoTrabajo(Empresa, flFlujoTrabajo.BPRO, flFase.Documento, flEtapa.Entregar, mTipoDocumento, 0, intConexion)
                mLineaTmp.IndiceDocumentoModelo = IndiceDocumentoModelo
                ' Passing 1 as mSoloConfiguracion makes the nested fallback skip plain user ids
                ' and keep only users resolved from role codes.
                mLineaTmp.CargarUsuariosProgramados(0, 1)
                If Not mLineaTmp.SinProceso Then UsuariosProgramados = mLineaTmp.UsuariosProgramados
                mLineaTmp.Dispose()
                mLineaTmp = Nothing
            Case 1000
                UsuariosProgramados = "[" & mUsuarioFijoProgramado & "]"

        End Select

        ' Key 1000 is set only when the fixed user is positive, so this writes the same one-entry
        ' list again.
        If mLlave = 1000 Then
            If mUsuarioFijoProgramado > 0 Then UsuariosProgramados = "[" & mUsuarioFijoProgramado & "]" Else mLlave = 0
        End If

        ' An empty list, whatever key produced it, sends control to the fallback; key 1001 with a
        ' non-empty list skips it and keeps the existing value.
        If UsuariosProgramados.Length = 0 Then mLlave = 0
        If mLlave = 0 Then
            ' The fallback picks its source by model document type and appends to the list, so
            ' entries gathered before a -15 reset are kept.
            Select Case TipoDocumentoModelo
                Case dcTipoObjeto.DocumentoCargoCliente
                    'Usuario programado por el documento vinculado
                    Dim mIndiceDocumentoVincula As Long = 0
                    'Anticipo/Documento de cargo
                    'Buscar posible vinculo
                    Using mDatos As DataTable = intConexion.Consultar("Select IndiceDocumentoVinculo From Documentos_Cargos_Clientes Where Indice=" & IndiceDocumentoModelo, True)
                        ' Only the first row is read; with no row the link stays 0 and the
                        ' AdministradorCobranza query for IndicePasoFlujoTrabajo is used instead.
                        If mDatos.Rows.Count > 0 Then mIndiceDocumentoVincula = CType(mDatos.Rows(0).Item("IndiceDocumentoVinculo"), Long)
                    End Using
                    If mIndiceDocumentoVincula > 0 Then
                        'DOCUMENTO VINCULADO
                        Using mDatos As DataTable = intConexion.Consultar("Select * From Enlace_Objetos_Etapas_Usuarios_Configuraciones Where IndiceEtapaFW=" & mIndiceDocumentoVincula & " And EmpresaFW=" & 21 & " And TipoObjetoFW=" & 12 & " And Configuracion=" & acConfiguracionActividad.CreadorDocumento & " And IndiceObjetoFW Is Not Null Order By IndiceUsuarioFW", True)
                            For Each mRegistro As DataRow In mDatos.Rows
                                If Not UsuariosProgramados.Contains("[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]") Then
                                    If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                    UsuariosProgramados &= "[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]"
                                End If
                            Next
                        End Using
                    Else
                        'Disparar el evento de envio de la autorización
                        Using mDatos As DataTable = intConexion.Consultar("Select * From Enlace_Objetos_Etapas_Usuarios_Configuraciones Where IndiceEtapaFW=" & IndicePasoFlujoTrabajo & " And EmpresaFW=" & 11 & " And TipoObjetoFW=" & 12 & " And Configuracion=" & acConfiguracionActividad.AdministradorCobranza & " And IndiceObjetoFW Is Not Null Order By IndiceUsuarioFW", True)
                            For Each mRegistro As DataRow In mDatos.Rows
                                Select Case CType(mRegistro("IndiceUsuarioFW"), Long)
                                    Case -11, -12, -17
                                        mUsuarioFijoProgramado = DataQueries.GetResponsibleUserId(intConexion, IndiceDocumentoModelo, TipoDocumentoModelo, CType(-CInt(mRegistro("IndiceUsuarioFW")), acConfiguracionActividad))
                                        If mUsuarioFijoProgramado > 0 And Not UsuariosProgramados.Contains("[" & mUsuarioFijoProgramado & "]") Then
                                            If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                            UsuariosProgramados &= "[" & mUsuarioFijoProgramado & "]"
                                        End If
                                    Case Else
                                        If Not UsuariosProgramados.Contains("[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]") Then
                                            If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                            UsuariosProgramados &= "[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]"
                                        End If
                                End Select

                            Next
                        End Using
                    End If
                Case dcTipoObjeto.OrdenEmbarque
                    'Usuario programado por el documento diferente a COT y PED que vincula de manera directa
                    Using mDatos As DataTable = intConexion.Consultar("Select * From Documentos_Datos_Embarque Where " & FiltroSuperior & "And Indice=" & IndiceDocumentoModelo & FiltroInferior, True)
                        If mDatos.Rows.Count > 0 Then
                            'Disparar el evento de envio de la autorización
                            Using mDatosEtapas As DataTable = intConexion.Consultar("Select * From Enlace_Objetos_Etapas_Usuarios_Configuraciones Where IndiceEtapaFW=" & CType(mDatos.Rows(0).Item("IndiceDocumentoEmbarqueDirecto"), Long) & " And EmpresaFW=" & 103 & " And TipoObjetoFW=" & 12 & " And Configuracion=" & acConfiguracionActividad.ArmadoEmbalaje & " And IndiceObjetoFW Is Not Null Order By IndiceUsuarioFW", True)
                                For Each mRegistro As DataRow In mDatosEtapas.Rows
                                    If Not UsuariosProgramados.Contains("[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]") Then
                                        If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                        UsuariosProgramados &= "[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]"
                                    End If
                                Next
                            End Using
                        End If
                    End Using
                Case Else
                    'Disparar el evento de envio de la autorización
                    Using mDatos As DataTable = intConexion.Consultar("Select * From Enlace_Objetos_Etapas_Usuarios_Configuraciones Where IndiceEtapaFW=" & IndicePasoFlujoTrabajo & " And EmpresaFW=" & 11 & " And TipoObjetoFW=" & 12 & " And Configuracion=" & acConfiguracionActividad.AdministradorCobranza & " And IndiceObjetoFW Is Not Null Order By IndiceUsuarioFW", True)
                        For Each mRegistro As DataRow In mDatos.Rows
                            Select Case CType(mRegistro("IndiceUsuarioFW"), Long)
                                ' This loop also resolves -21, which the other loops append as a
                                ' plain value.
                                Case -11, -12, -17, -21
                                    Dim mUsuarioEtapa As Long = DataQueries.GetResponsibleUserId(intConexion, IndiceDocumentoModelo, TipoDocumentoModelo, CType(-CInt(mRegistro("IndiceUsuarioFW")), acConfiguracionActividad))
                                    ' When the model document has no responsible user, the two
                                    ' conclusion types look back to the ticket or work order
                                    ' before them and resolve the same role there; other types
                                    ' keep 0 and add nothing.
                                    If mUsuarioEtapa = 0 Then
                                        ' The search line opens at the process that started the
                                        ' model document; BuscarTipoDocumentoModeloAnterior moves
                                        ' it to the earlier document, whose index and type feed
                                        ' the second lookup.
                                        Dim mLineaBusca As New clsLineaFlujoTrabajo(IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, intConexion)
                                        Select Case TipoDocumentoModelo
                                            Case dcTipoObjeto.ConclusionTicketAtencion
                                                mLineaBusca.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.TicketAtencion, True)
                                                mUsuarioEtapa = DataQueries.GetResponsibleUserId(intConexion, mLineaBusca.IndiceDocumentoModelo, mLineaBusca.TipoDocumentoModelo, CType(-CInt(mRegistro("IndiceUsuarioFW")), acConfiguracionActividad))
                                            Case dcTipoObjeto.ConclusionOrdenTrabajo
                                                mLineaBusca.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.OrdenTrabajo, True)
                                                mUsuarioEtapa = DataQueries.GetResponsibleUserId(intConexion, mLineaBusca.IndiceDocumentoModelo, mLineaBusca.TipoDocumentoModelo, CType(-CInt(mRegistro("IndiceUsuarioFW")), acConfiguracionActividad))
                                        End Select
                                        mLineaBusca.Dispose()
                                        mLineaBusca = Nothing
                                    End If
                                    If mUsuarioEtapa > 0 And Not UsuariosProgramados.Contains("[" & mUsuarioEtapa & "]") Then
                                        If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                        UsuariosProgramados &= "[" & mUsuarioEtapa & "]"
                                    End If
                                ' -19 copies the whole user list held by the earlier ticket's line
                                ' rather than a single id, with no duplicate check; the separator
                                ' is added first whenever the list is not empty.
                                Case -19
                                    If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                    Dim mLineaBusca As New clsLineaFlujoTrabajo(IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, intConexion)
                                    mLineaBusca.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.TicketAtencion, True)
                                    UsuariosProgramados &= mLineaBusca.UsuariosProgramados
                                    ' For example, if the list was empty and the copied value is
                                    ' "[]", the result is "[", the same lone bracket stored as a
                                    ' marker at the end of this method.
                                    UsuariosProgramados = UsuariosProgramados.Replace("[]", "[")
                                    mLineaBusca.Dispose()
                                    mLineaBusca = Nothing
                                Case Else
                                    ' Plain user ids are added only when mSoloConfiguracion is 0;
                                    ' this is how the nested call made for key 8 keeps only users
                                    ' resolved from role codes.
                                    If Not UsuariosProgramados.Contains("[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]") And mSoloConfiguracion = 0 Then
                                        If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= "$"
                                        UsuariosProgramados &= "[" & CType(mRegistro("IndiceUsuarioFW"), Long) & "]"    'ADMINISTRADOR DE COBRANZA
                                    End If
                            End Select
                        Next
                    End Using
            End Select
        End If

        ' This last step runs when every earlier source came up empty, including a -15 or
        ' Cotizacion path that found nobody.
        If UsuariosProgramados.Length = 0 Then
            Select Case TipoDocumentoModelo
                Case dcTipoObjeto.Pedido, dcTipoObjeto.Factura, dcTipoObjeto.OrdenEmbarque, dcTipoObjeto.Entrega, dcTipoObjeto.DocumentoAbonoCliente, dcTipoObjeto.OrdenTrabajo,
                     dcTipoObjeto.ConclusionOrdenTrabajo, dcTipoObjeto.TicketAtencion, dcTipoObjeto.ConclusionTicketAtencion, dcTipoObjeto.ConclusionVentas, dcTipoObjeto.Contrato,
                     dcTipoObjeto.OrdenCompra, dcTipoObjeto.Compra, dcTipoObjeto.DevolucionCliente, dcTipoObjeto.DevolucionProductoIncluido, dcTipoObjeto.DevolucionProveedor
                    ' For these document types a lone "[" is stored instead of a user, so the list
                    ' is not empty but names no id.
                    UsuariosProgramados = "["
                Case Else
                    ' Any other type falls back to the current user when its ID is above 1; with
                    ' an ID of 0 or 1 the list stays empty.
                    If SecurityProbe.CurrentUser.ID > 1 Then UsuariosProgramados = "[" & SecurityProbe.CurrentUser.ID & "]"
            End Select
        End If
	End Sub
End Class
