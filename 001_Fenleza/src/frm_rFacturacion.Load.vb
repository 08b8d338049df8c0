' Prepares a report form when it is loaded and reacts when a content tab is clicked. Cargar hands
' every argument to the base load, keeps the customer-type argument as the form's object type,
' builds the report at index 0, and finishes loading. It then resizes the header panel and writes
' the report profile's name into it. FichaClick puts focus on the active grid for content index 1,
' makes sure the save control is shown, and then lets the base class finish the click.
Imports System.Data.SqlClient


Imports System.Text
Imports DrataLor
Imports DrataLor.Estructuras
Imports System.Net.Mail

Partial Public Class frm_rFacturacion
    Inherits frmDatos

    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents CommandBar As DrataLor.ocxComandos
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents DatePanel As System.Windows.Forms.Panel
    Friend WithEvents DateSelector As DrataLor.ocxSeleccionFecha
    Friend WithEvents ReportTabs As System.Windows.Forms.TabControl
    Friend WithEvents ReportTab As System.Windows.Forms.TabPage
    Friend WithEvents FilterPanel As System.Windows.Forms.Panel
    Friend WithEvents PeriodPanel As System.Windows.Forms.Panel
    Friend WithEvents SortPanel As System.Windows.Forms.Panel
    Friend WithEvents OptionAll As System.Windows.Forms.RadioButton
    Friend WithEvents OptionOpen As System.Windows.Forms.RadioButton
    Friend WithEvents OptionClosed As System.Windows.Forms.RadioButton
    Friend WithEvents OptionPending As System.Windows.Forms.RadioButton
    Friend WithEvents FilterLabel As System.Windows.Forms.Label
    Friend WithEvents OptionMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents OptionQuarterly As System.Windows.Forms.RadioButton
    Friend WithEvents OptionYearly As System.Windows.Forms.RadioButton
    Friend WithEvents CustomerPanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerCodePanel As System.Windows.Forms.Panel
    Friend WithEvents CustomerCode As DrataLor.ocxCodigoCliente
    Friend WithEvents SearchPanel As System.Windows.Forms.Panel
    Friend WithEvents SearchByName As System.Windows.Forms.RadioButton
    Friend WithEvents SearchByCode As System.Windows.Forms.RadioButton
    Friend WithEvents SearchByDate As System.Windows.Forms.RadioButton
    Friend WithEvents SearchByNumber As System.Windows.Forms.RadioButton
    Friend WithEvents SearchBox As DrataLor.ocxBuscar
    Friend WithEvents FooterCommands As DrataLor.ocxComandos
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Friend WithEvents PrintPanel As System.Windows.Forms.Panel
    Friend WithEvents PrintSummary As System.Windows.Forms.RadioButton
    Friend WithEvents PrintDetail As System.Windows.Forms.RadioButton
    Friend WithEvents PrintTotals As System.Windows.Forms.RadioButton
    Friend WithEvents PrintInvoices As System.Windows.Forms.RadioButton
    Friend WithEvents PrintCredits As System.Windows.Forms.RadioButton
    Friend WithEvents ExportPanel As System.Windows.Forms.Panel
    Friend WithEvents ExportPdf As System.Windows.Forms.RadioButton
    Friend WithEvents ExportExcel As System.Windows.Forms.RadioButton
    Friend WithEvents ExportCsv As System.Windows.Forms.RadioButton
    Friend WithEvents ExportLabel As System.Windows.Forms.Label

#Region "Aspecto"

#End Region

#Region "Enventos"

    ''' <summary>
    ''' Runs the base load first, then this form's setup, and configures the header last, after
    ''' loading has finished.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoCliente As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)

        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' The Long is cast straight to dcTipoObjeto without a range check, so any number passes,
        ' even one with no matching named member.
        _objectType = CType(mTipoCliente, dcTipoObjeto)
        InitializeReport(0)
        TerminarCarga(False)
        'SUBIR EL PANEL DONDE ESTA EL SUBTITULO
        ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        ' Locates a header child control by a decoded key and sets one of its values to the report
        ' name, passing 0 as the last argument.
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), _reportProfile.NombreReporte, 0)
        OcultarConfig()
    End Sub


    Public Overrides ReadOnly Property Nombre As String
        Get
            ' The form's name comes from a decoded constant, not from the report profile.
            Return StringDecoder.GetString(-943577089)
        End Get
    End Property

    Protected Overrides Sub FichaClick(mBoton As String, IndiceContenido As Long, ByRef Cancelar As Boolean)

        ' Only content index 1 gets special focus handling; every other index goes straight on to
        ' the save and base steps.
        Select Case IndiceContenido
            Case 1
                ' GetCurrentGrid(False) is called twice, once to test and once to focus. When it
                ' returns Nothing, focus falls back to DataGrid.
                If GetCurrentGrid(False) Is Nothing Then
                    AppGlobals.Functions.DarFoco(DataGrid, False)
                Else
                    AppGlobals.Functions.DarFoco(GetCurrentGrid(False), False)
                End If
        End Select
        ' The save control is only shown here, never hidden, so it stays visible after any tab
        ' click.
        If GuardarVisible = False Then MostrarGuardar(True)
        ' Called last, after the focus and save changes. Cancelar is passed ByRef, so the base can
        ' set it.
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub


#End Region

End Class
