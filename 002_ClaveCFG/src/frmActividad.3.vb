Partial Public Class frmActividad
    Inherits frmDatos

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

        Call UpdateIcons(0)

        ' UpdateIcons(0) has to run before TerminarCarga, so the buttons, toolbar and option list
        ' are set up by the time loading finishes.
        Call TerminarCarga()

        ' The window title is taken from txtNombre, so this runs after the base load has filled
        ' the fields.
        Call TituloVentana(txtNombre)

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)

        ' Cargando stays True only while the icons and tab data are refreshed. It is cleared
        ' before the base FichaClick runs, so the base handler sees it as False.
        Cargando = True

        Call UpdateIcons(IndiceContenido)

        Call LoadActivity(IndiceContenido)

        Select Case IndiceContenido

            Case 1

                Call AppGlobals.Functions.DarFoco(txtNombre, False)

        End Select

        Cargando = False

        Call MyBase.FichaClick(mBoton, IndiceContenido)

    End Sub

    ''' <summary>
    ''' Index 0 performs the full form setup, and any other index only marks that tab in recordList.
    ''' A tab is marked once; later calls for the same tab return without changing anything.
    ''' </summary>
    Private Sub UpdateIcons(ByVal Indice As Long)

        If Indice = 0 Then

            btn000.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn001.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn002.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn003.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn004.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn005.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn006.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn007.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn008.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btn009.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            primaryButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            acceptButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621277))
            btnDiseniosPlan.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621295))
            btn301.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621295))
            btn302.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621295))
            btn303.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            btn304.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            btn305.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            cancelButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            btn306.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            btn307.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            btn308.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            buttonClose.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621299))
            btn401.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621192))
            refreshButton.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621192))
            btn402.Image = AppGlobals.Functions.IconosGeneral.Images(StringDecoder.Decode(-2072621192))

            BotonGeneral(_toolStrip)

            ' The configuration menu entry is added only while recordList is empty.
            If recordList.GetItemCount() = 0 Then
                AgregarMenuConfig(StringDecoder.Decode(-2072621196), 1, 1)
            End If

            MostrarGuardar(False)

            ' The frame colours are applied only until the form counts as loaded, so later setup
            ' calls leave them unchanged.
            If Not Cargado Then
                picFicha.BackColor = AppGlobals.Colors.FondoMarco
                picFicha.ForeColor = AppGlobals.Colors.TextoMarco
            End If

            reportViewer.Cargar(DrataLor.Estructuras.dcTipoObjeto.intFicha)

            With listBoxOptions.Items
                ' The list is cleared first, so repeated setup calls replace the eight entries
                ' instead of appending duplicates.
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

            ' This skips tabs that are already loaded, so Marcar runs only on the first visit to
            ' each tab.
            If recordList.IsEnabledById(Indice) Then
                Exit Sub
            End If

            recordList.SetEnabledById(Indice, True)

        End If


    End Sub

#End Region

End Class
