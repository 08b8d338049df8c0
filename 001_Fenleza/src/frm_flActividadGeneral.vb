' Window that shows the activity rows stored for a parent object as activity controls in the main
' panel, reusing existing controls where it can. Cargar runs the base load, keeps the client and
' parent keys, and calls Tool_FichasObjeto(0) to reset the toolbar, header and Actividades
' collection, then calls CargarActividadesVisibles. That method marks existing controls as stale,
' refreshes or creates one control per row, disposes the controls still stale, selects the last
' one and fills the client header through Consulta_DatosObjeto. CargarActividad opens a separate
' form for a single activity.
Imports DrataLor.Estructuras
Imports DrataLor.Extensiones

Public Class frm_flActividadGeneral

    Private mCliente As celCliente
    Private mIndiceCliente As Int64
    Private mTipoObjetoPadre As dcTipoObjeto
    Private mIndiceObjetoPadre As Int64
    Private mAprobada As Boolean = False

    ''' <summary>
    ''' Items are ActivityControl instances addressed by 1-based index, as
    ''' Microsoft.VisualBasic.Collection requires; Tool_FichasObjeto(0) replaces it with an empty
    ''' collection.
    ''' </summary>
    Public Actividades As Collection

    Public Sub New()

        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        UpdateStyles()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public Overrides Sub Cargar(ByVal mIndice As Long, _
                                ByVal mEmpresa As Long, _
                                ByVal mTipoObjeto As Long, _
                                ByVal mIndiceObjeto As Long, _
                                ByVal mIndiceCliente As Long, _
                                ByVal Opcion4 As Long, _
                                ByVal mTipoObjetoPropietario As dcTipoObjeto, _
                                ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)

        MyBase.Cargar(mIndice, mEmpresa, mTipoObjeto, mIndiceObjeto, mIndiceCliente, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        Me.mIndiceCliente = mIndiceCliente
        mIndiceObjetoPadre = mIndiceObjeto
        mTipoObjetoPadre = CType(mTipoObjeto, dcTipoObjeto)

        ' Must run before CargarActividadesVisibles, because it creates the Actividades collection
        ' that method loops over; without it the For Each would hit Nothing.
        Tool_FichasObjeto(0)
        TerminarCarga(False)

        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

        'Memoria:M1
        CargarActividadesVisibles()
    End Sub

    Private Sub Consulta_DatosObjeto()
        ' mCliente is filled here from the stored client index, and the panel fill and window
        ' title below read it, so this call must come first.
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, mCliente, Me.mIndiceCliente, False, Me.Empresa, 0)
        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), Me.mCliente)
        Me.TituloVentana(mCliente.RazonSocial)
    End Sub

    Private Sub Tool_FichasObjeto(ByVal A As Int64)

        ' Only 0 does the full reset; any other value just flags toolbar button A as prepared.
        If A = 0 Then
            ObtenerFichas().Hide()
            ' The toolbar button is added only when the fichas have no buttons yet, so repeated
            ' loads don't duplicate it.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, "Flujos", 1, "Flujos", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
            End If

            ObtenerPanelCabecera().Height = 65
            Me.accBoton.Tag = String.Empty

            Me.MostrarGuardar(False)


            ObtenerPanelPrincipal().BackgroundImage = Nothing
            ObtenerPanelPrincipal().BackColor = AppGlobals.ColorPalette.FondoMarco
            ObtenerPanelPrincipal().Padding = New Padding(0)

            Actividades = New Collection

            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Tareas", 1, String.Empty) & " - "

        Else
            If Not ObtenerFichas().BotonPreparado(A) Then
                ObtenerFichas().BotonPreparado(A) = True

            End If
        End If
    End Sub

    Private Sub CargarActividadesVisibles()
        ' An index of 0 means no parent object, so the method returns without touching the
        ' controls or the client header.
        If Me.mIndiceObjetoPadre = 0 Then Exit Sub

        Me.pnl_principal.SuspendLayout()


        'Memoria:M1
        Dim Actividad As ActivityControl
        'Inicializar la variable
        For Each Actividad In Me.Actividades
            ' Status 0 marks a control as stale; any control not reused by a row below keeps 0 and
            ' is disposed afterwards.
            Actividad.Status = 0
        Next Actividad

        'OJO: Consulto en la tabla de actividades los objetos que esta dependen y que estan asociados a externos
        Using tbl As System.Data.DataTable = AppGlobals.Connection.Consultar("SELECT * FROM actividades WHERE empresa =" & Me.mIndiceObjetoPadre & " AND tipo_objeto = " & CInt(Me.mTipoObjetoPadre) & "", True)
            ' Desp is the 1-based slot for the current row: with 2 controls and 3 rows, rows 1 and
            ' 2 reuse items 1 and 2, and row 3 gets a new control because Count (2) < 3.
            Dim Desp As Integer = 1

            For Each Rec As DataRow In tbl.Rows
                'Memoria:M1
                Actividad = Nothing

                If Me.Actividades.Count < Desp Then
                    Actividad = New ActivityControl
                    Actividad.AddToContainer(Me.pnl_principal)
                Else
                    Actividad = Me.Actividades.Item(Desp)
                End If
                Actividad.LoadFromRow(Rec)
                Actividad.Status = 1
                Actividad.Show()

                'Memoria:M1
                Desp = Desp + 1
            Next Rec
        End Using

        'Memoria:M1
        'Borrar los procesos visibles no existentes.
        Dim Linea As Int32 = 1
        ' Count is re-read each pass because Remove shrinks it. With 3 items where item 2 is
        ' stale, item 2 is removed, Linea goes 2 to 1 and back to 2, so the former item 3 is
        ' checked next instead of skipped.
        While Linea <= Me.Actividades.Count
            Actividad = Me.Actividades.Item(Linea)
            If Actividad.Status = 0 Then
                'Si el numero de registro es cero no viene y hay que borrarlo
                Actividad.Dispose()

                Me.Actividades.Remove(Linea)
                Linea = Linea - 1
            End If
            Actividad = Nothing
            Linea = Linea + 1
        End While

        'Descartar borrados parciales
        Me.pnl_principal.ResumeLayout()

        If Me.Actividades.Count > 0 Then
            ' The last item in the collection is the one marked selected and given focus.
            CType(Me.Actividades.Item(Me.Actividades.Count), ActivityControl).Seleccionado = True
            CType(Me.Actividades.Item(Me.Actividades.Count), ActivityControl).Select()
        End If
        Consulta_DatosObjeto()
    End Sub

    Protected Overrides Sub BorrarPrincipal()

        Me.pnl_principal.SuspendLayout()

        Dim Actividad As ActivityControl
        ' Each activity control is disposed before the base class clears the main panel.
        For Each Actividad In Me.Actividades
            Actividad.Dispose()
        Next

        MyBase.BorrarPrincipal()

    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "flujos.frm_flActividadGeneral"
        End Get
    End Property

    Private Sub clsActividades_Focus(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        ' The flag turns True on the first activation and stays True for the life of the form.
        If Not mAprobada Then
            mAprobada = True
        End If
    End Sub

    Public Function CargarActividad(ByVal Empresa As Int64, _
                                    ByVal TipoObjetoRevisado As Int64, _
                                    ByVal IndiceObjetoRevisado As Int64, _
                                    ByVal IndiceActividad As Int64, _
                                    ByVal TipoActividad As Int64) As Boolean

        ' The activity form is opened by name with the given keys, and the function returns True
        ' whatever that call does.
        AppGlobals.OpenFormByName("MostrarActividad", Empresa, IndiceActividad, IndiceObjetoRevisado, TipoObjetoRevisado, TipoActividad, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        Return True

    End Function

    Public ReadOnly Property EmpresaFlujo() As Long
        Get
            Return Me.Empresa
        End Get
    End Property

End Class
