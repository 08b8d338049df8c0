' Sets up the activity form on top of the frmDatos base and reacts to clicks on its tabs. Cargar
' runs the base load, then calls UpdateIcons(0) for first-time setup, finishes loading and sets
' the window title from txtNombre. FichaClick keeps Cargando True while it refreshes the clicked
' tab and loads its activity, then passes the click on to the base handler. UpdateIcons with index
' 0 sets up icons, menus, colors, the report viewer and the option list; with any other index it
' only makes sure that id is enabled in recordList.
Partial Public Class frmActividad
    Inherits frmDatos

    ''' <summary>
    ''' Unlike the other controls, searchText is declared without WithEvents, so no Handles clause
    ''' can bind to its events.
    ''' </summary>
    Friend searchText As System.Windows.Forms.TextBox
    Friend WithEvents descriptionText As System.Windows.Forms.TextBox
    Friend WithEvents codeLabel As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents descriptionLabel As System.Windows.Forms.Label
    Friend WithEvents acceptButton As System.Windows.Forms.Button
    Friend WithEvents buttonClose As System.Windows.Forms.Button
    Friend WithEvents itemsList As System.Windows.Forms.ListView
    Friend WithEvents columnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents buttonTask As System.Windows.Forms.Button
    Friend WithEvents listBoxOptions As System.Windows.Forms.ListBox

#Region "Inicio"

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)

        Call MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        ' Setup for index 0 runs after the base load and before TerminarCarga, so icons, menus and
        ' the option list are in place before loading is completed.
        Call UpdateIcons(0)

        Call TerminarCarga()

        Call TituloVentana(txtNombre)

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)

        ' Cargando stays True while the tab is refreshed and its activity is loaded, and it is
        ' reset before the base handler runs.
        Cargando = True

        Call UpdateIcons(IndiceContenido)

        Call LoadActivity(IndiceContenido)

        ' Only content index 1 moves focus, to txtNombre; every other index leaves focus where it
        ' was.
        Select Case IndiceContenido

            Case 1

                Call AppGlobals.Functions.DarFoco(txtNombre, False)

        End Select

        Cargando = False

        Call MyBase.FichaClick(mBoton, IndiceContenido)

    End Sub

    Private Sub UpdateIcons(ByVal Indice As Long)

        ' Index 0 is the full setup path that Cargar calls; the nonzero indices passed in by
        ' FichaClick only go to the Else branch.
        If Indice = 0 Then

            ' Buttons are grouped by the image they share; each image key is decoded from a
            ' numeric code and looked up in the general icon list.
            cmdCampoAniosEscolares.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdCampoMMTextoAdaptado.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdGradoResumen1.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdPropositosCRubroEvaluacion.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdPropositosCSugerencia2.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdGrado1.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdPropositosCEscaladegraduacion.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdCampoNivelEducativo.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdActividadEstado.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdActividad.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            primaryButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            acceptButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            cmdCampoMMRecurso.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621295))
            deleteButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621295))
            cmdGrado4.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621295))
            cmdCampoSubCampo.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cmdCampoMMAsepto.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cmdGradoResumen2.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cancelButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cmdPropositosCSugerencia1.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cmdGrado2.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cmdPropositosCCriteriosdegraduacion.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cancelButton2.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cmdCampoMMMedio.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621192))
            refreshButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621192))
            cmdGrado3.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621192))

            BotonGeneral(toolStrip2)

            ' The configuration menu entry is added only when recordList has no items.
            If recordList.GetItemCount() = 0 Then
                AgregarMenuConfig(StringDecoder.Decode(-2072621196), 1, 1)
            End If

            MostrarGuardar(False)

            ' Frame colors are set only while Cargado is False, so a later call does not reapply
            ' them.
            If Not Cargado Then
                picFicha.BackColor = AppGlobals.Colors.FondoMarco
                picFicha.ForeColor = AppGlobals.Colors.TextoMarco
            End If

            reportViewer.Cargar(DrataLor.Estructuras.dcTipoObjeto.intFicha)

            ' The option list is cleared before its eight entries are added, so running setup
            ' again does not leave duplicates.
            With GetOptionsList().Items
                .Clear()
                .Add(StringDecoder.Decode(-2072621214))
                .Add(StringDecoder.Decode(-2072621226))
                .Add(StringDecoder.Decode(-2072621136))
                .Add(StringDecoder.Decode(-2072621145))
                .Add(StringDecoder.Decode(-2072621173))
                .Add(StringDecoder.Decode(-2072621071))
                .Add(StringDecoder.Decode(-2072621084))
                .Add(StringDecoder.Decode(-2072621106))
            End With

        Else

            ' For a nonzero index, an id that is already enabled returns at once; otherwise it is
            ' enabled here. For example, clicking tab 3 twice enables id 3 on the first click, and
            ' the second click exits early.
            If recordList.IsEnabledById(Indice) Then
                Exit Sub
            End If

            recordList.SetEnabledById(Indice, True)

        End If


    End Sub

#End Region

End Class
