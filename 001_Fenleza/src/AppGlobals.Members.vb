''' <summary>
''' Members of AppGlobals that the windows call and AppGlobals.vb lacks, written from their callers:
''' the set-up of a window for its object type (the type's logo and the window background).
''' cMarcaTituloModificado is a stand-in: the text it held is missing from this copy; it holds its
''' own name.
''' </summary>
Partial Module AppGlobals

    Friend Const cMarcaTituloModificado As String = "cMarcaTituloModificado"

    ''' <summary>Shows the type's image in a window's logo box; nothing when there is no box.</summary>
    Friend Sub PanelLogoTipo(ByVal contenedor As System.Windows.Forms.Control, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        If contenedor Is Nothing Then Exit Sub
        contenedor.BackgroundImage = Functions.ImagenTipoObjeto48(tipoObjeto)
        contenedor.BackgroundImageLayout = ImageLayout.Zoom
    End Sub

    ''' <summary>Gives the window of an object the window background of the session's palette.</summary>
    Friend Sub ColorFondoPanelTipo(ByVal ventana As System.Windows.Forms.Control, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        ventana.BackColor = ColorPalette.FondoVentana
    End Sub

    ''' <summary>The logo (in its "picLogo" box) and background of a window that is no frmDatos.</summary>
    Friend Sub LogoTipoObjeto(ByVal ventana As System.Windows.Forms.Form, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        PanelLogoTipo(ventana.Controls("picLogo"), tipoObjeto)
        ColorFondoPanelTipo(ventana, tipoObjeto)
    End Sub

    ''' <summary>Sets a window up for the object type it shows, as LogoTipoObjeto.</summary>
    Friend Sub SetObjectState(ByVal ventana As System.Windows.Forms.Form, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        LogoTipoObjeto(ventana, tipoObjeto)
    End Sub

    ''' <summary>Sets a workflow window up for the object type it shows, as LogoTipoObjeto.</summary>
    Friend Sub SetWorkflowObjectState(ByVal ventana As System.Windows.Forms.Form, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        LogoTipoObjeto(ventana, tipoObjeto)
    End Sub

    ''' <summary>Puts a window back where and at the size it was last closed (saved by GuardarOpcionesVentana).</summary>
    Friend Sub CargarPosicionVentana(ByVal ventana As System.Windows.Forms.Form, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        Languages.CargarOpcionesVentana(ventana, 1, ventana.Name, False, False, Nothing, False, Nothing)
    End Sub
End Module
