Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Mail template record, opened from the launcher table as "frmCrPlantillaCorreo". Its one field is
''' the template's content, the column MailQueueMonitor reads (with the same query) for every queued
''' mail that names the template.
''' </summary>
Public Class frm_crPlantillaCorreo
    Inherits frmDatos

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frmCrPlantillaCorreo"
        End Get
    End Property

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long,
                                ByVal Opcion3 As Long, ByVal Opcion4 As Long,
                                ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        BotonGeneral()
        If ObtenerFichas().TotalBotones = 0 Then
            Dim FichasVentana As objFichas.Fichas = ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Nombre, FichasVentana, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
            EstablecerFichas(FichasVentana)
        End If
        Editor.Cargar(dcTipoObjeto.PlantillaCorreo)
        ' A new template opens ready to write; a stored one opens read-only until Modificar.
        MostrarGuardar(Nuevo)
        TerminarCarga(False)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True
        CargarPlantilla()
        Editor.MostrarGuardar(GuardarVisible)
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Loads the stored content once; Cancelar clears BotonCargado to read it again.
    ''' </summary>
    Private Sub CargarPlantilla()
        If Nuevo OrElse ObtenerFichas().BotonCargado(1) Then Exit Sub

        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943698747) & Indice, True)
            Editor.ContenidoBin(1) = CType(Tabla.Rows(0)(StringDecoder.GetString(-943716409)), Byte())
        End Using
        ObtenerFichas().BotonModificando(1) = False
        ObtenerFichas().BotonCargado(1) = True
    End Sub

    Protected Overrides Function Guardar() As Boolean
        If Not ObtenerFichas().BotonModificando(1) Then Return False

        Espera_Guardar(True)
        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943698747) & Indice, Nombre, True, True)
            Dim Fila As DataRow
            If Nuevo Then
                Fila = Tabla.NewRow
                Tabla.Rows.Add(Fila)
                AppGlobals.Connection.ValoresPredeterminados(Tabla, Fila)
            Else
                Fila = Tabla.Rows(0)
            End If
            Fila(StringDecoder.GetString(-943716409)) = Editor.ContenidoBin(1)
            AppGlobals.Connection.Guardar(Nombre, True)
            ' The key is read back after Guardar, so a new template's key becomes this form's Indice.
            Indice = CLng(Fila(StringDecoder.GetString(-943717056)))
        End Using
        Espera_Guardar(False)

        Guardado(Indice, Nuevo)
        If Nuevo Then
            AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
            Nuevo = False
        End If
        ObtenerFichas().BotonModificando(1) = False
        MostrarGuardar(False)

        Return MyBase.Guardar()
    End Function

    Protected Overrides Sub Cancelar()
        ObtenerFichas().BotonModificando(1) = False
        ObtenerFichas().BotonCargado(1) = False
        MostrarGuardar(False)
    End Sub

    Private Sub Editor_Modificado(ByVal Activo As Boolean) Handles Editor.Modificado
        If Not Cargando Then ObtenerFichas().BotonModificando(1) = Activo
    End Sub

End Class
