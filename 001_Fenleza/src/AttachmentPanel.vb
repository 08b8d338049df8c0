' Declares a double-buffered user control that holds list views, an HTML preview, client-code
' inputs, timers and action buttons, along with the record, table-name and status fields behind
' them. The constructor sets the paint styles, builds the child controls, then routes timer ticks,
' clicks, double-clicks, text edits and the custom Modificado and GeneralHabilitado events to
' shared handlers, several of which serve more than one control. A native SendMessage import takes
' a MessageData structure by reference, so a window message can carry that structure to a window
' handle.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class AttachmentPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' HandleRef keeps the managed wrapper reachable until the native call returns. ByRef passes
    ''' MessageData by address, so the receiving window can write values back into the caller's
    ''' structure.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32", EntryPoint:="SendMessage", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Shared Function SendMessage(ByVal hWnd As System.Runtime.InteropServices.HandleRef, ByVal wMsg As Integer, _
        ByVal wParamValue As Integer, ByRef lParamValue As MessageData) As IntPtr
    End Function

    Private Components As System.ComponentModel.IContainer
    Private CodeTextBox As System.Windows.Forms.TextBox
    Private CodeLabel As System.Windows.Forms.Label
    Private NameTextBox As System.Windows.Forms.TextBox
    Private NameLabel As System.Windows.Forms.Label
    Private StatusLabel As System.Windows.Forms.Label
    Private FilterTextBox As System.Windows.Forms.TextBox
    Private HeaderPanel As System.Windows.Forms.Panel
    Private BodyPanel As System.Windows.Forms.Panel
    Private FooterPanel As System.Windows.Forms.Panel
    Private ItemsListView As System.Windows.Forms.ListView
    Private ItemsLabel As System.Windows.Forms.Label
    Private PreviewPanel As System.Windows.Forms.Panel
    Private AddressTextBox As System.Windows.Forms.TextBox
    Private PreviewBrowser As System.Windows.Forms.WebBrowser
    Private ActionPanel As System.Windows.Forms.Panel
    Private ActionLabel As System.Windows.Forms.Label
    Private DetailLabel As System.Windows.Forms.Label
    Private RefreshTimer As System.Windows.Forms.Timer
    Private LeftPanel As System.Windows.Forms.Panel
    Private RightPanel As System.Windows.Forms.Panel
    Private RightLabel As System.Windows.Forms.Label
    Private ClientPanel As System.Windows.Forms.Panel
    Private ClientCodeControl As DrataLor.ocxCodigoCliente
    Private SecondPanel As System.Windows.Forms.Panel
    Private SecondClientCodeControl As DrataLor.ocxCodigoCliente
    Private ButtonPanel As System.Windows.Forms.Panel
    Private OkButton As System.Windows.Forms.Button
    Private CancelButton As System.Windows.Forms.Button
    Private GroupPanel As System.Windows.Forms.Panel
    Private GroupLabel As System.Windows.Forms.Label
    Private GroupButton As System.Windows.Forms.Button
    Private InfoLabel As System.Windows.Forms.Label
    Private DescriptionLabel As System.Windows.Forms.Label
    Private DetailsListView As System.Windows.Forms.ListView
    Private ColumnHeaderOne As System.Windows.Forms.ColumnHeader
    Private ColumnHeaderTwo As System.Windows.Forms.ColumnHeader
    Private ColumnHeaderThree As System.Windows.Forms.ColumnHeader
    Private MainToolStrip As System.Windows.Forms.ToolStrip
    Private HtmlControl As DrataLor.ocxHTML
    Private PollTimer As System.Windows.Forms.Timer
    Private FirstButton As System.Windows.Forms.Button
    Private SecondButton As System.Windows.Forms.Button
    Private ThirdButton As System.Windows.Forms.Button
    Private FourthButton As System.Windows.Forms.Button
    Private FifthButton As System.Windows.Forms.Button

    ''' <summary>
    ''' The flags below start False and the counters start at 0, so a freshly built control is in an
    ''' idle state.
    ''' </summary>
    Private _isInitialized As Boolean = False
    Private SelectedFolderId As Long
    Private _recordId As Long
    ''' <summary>
    ''' The table names start as String.Empty rather than Nothing, so string operations on them work
    ''' before any assignment.
    ''' </summary>
    Private ItemTableName As String = String.Empty
    Private AttachmentTableName As String = String.Empty
    Private ContentTableName As String = String.Empty
    Private _clientSelectionEnabled As Boolean = False
    Private IsRenderingHtml As Boolean = False
    Private IsLocked As Boolean = False
    Private ParentId As Long
    Private _isHandlingText As Boolean = False
    Private IsLoading As Boolean
    Private ClientIndex As Long
    Private _company As DrataLor.Estructuras.celEmpresa
    Private ItemStatus As Long
    Private ActionKind As Byte
    Private DocumentId As Long
    Private CreatedDate As Date
    Private ItemNumber As Long
    Private ObjectType As DrataLor.Estructuras.dcTipoObjeto
    Private OwnerId As Long
    Private _workflowLine As DrataLor.clsLineaFlujoTrabajo
    Private ContainerType As DrataLor.Estructuras.dcTipoObjeto
    Private _pendingCount As Long = 0
    Private _includeInactive As Boolean = False
    Private _currentItemId As Long = 0
    Private _companyAlwaysHidden As Boolean = False
    ''' <summary>
    ''' These are Friend, so other types in the same assembly can set the file name and path
    ''' directly.
    ''' </summary>
    Friend _fileName As String = String.Empty
    Friend _filePath As String = String.Empty
    Private FetchTask As LookupFetcher

    ''' <summary>
    ''' Each of these is a single bit (64, 128, 256), so they can be combined with Or and tested
    ''' with And without overlapping.
    ''' </summary>
    Private SmallFlag As UInteger = &H40
    Private MediumFlag As UInteger = &H80
    Private LargeFlag As UInteger = &H100
    ''' <summary>
    ''' Both are Integer, matching the wParamValue and wMsg parameter types of SendMessage.
    ''' </summary>
    Private WParam As Integer = 1
    Private MessageId As Integer = &H447

    Public Sub New()
        ' AllPaintingInWmPaint only has an effect together with UserPaint. With DoubleBuffer
        ' added, painting goes to an off-screen buffer and the separate background erase is
        ' skipped, which reduces flicker.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        ' The style changes only reach an existing window handle after UpdateStyles is called.
        Me.UpdateStyles()
        InitializeComponent()
        ' Wiring comes after InitializeComponent because AddHandler on a control field that is
        ' still Nothing would throw.
        AddHandler RefreshTimer.Tick, AddressOf ExtractEntries
        AddHandler tmr_seleccion.Tick, AddressOf RunSelectedAction
        ' Two delete buttons share one handler, so that handler must tell them apart by sender.
        AddHandler btn_eliminar_direcccion_correo_a_enviar_email.Click, AddressOf HandleButtonClick
        AddHandler btn_eliminar_archivo.Click, AddressOf HandleButtonClick
        ' The button click and the list double-click share one handler, so both paths run the same
        ' attachment action.
        AddHandler GetAttachButton().Click, AddressOf HandleAttachmentAction
        AddHandler GetAttachmentList().DoubleClick, AddressOf HandleAttachmentAction
        AddHandler GetCompanyButton().Click, AddressOf HandleScreenMessage
        AddHandler btn_agregar_direccion_correo_a_enviar_email.Click, AddressOf HandleScreenMessage
        ' The two code boxes feed the same handlers, so those handlers run for an edit in either
        ' box.
        AddHandler GetClientCodeBox().Modificado, AddressOf HandleClientChanged
        AddHandler GetOpportunityCodeBox().Modificado, AddressOf HandleClientChanged
        AddHandler GetClientCodeBox().GeneralHabilitado, AddressOf RaiseToggle
        AddHandler GetOpportunityCodeBox().GeneralHabilitado, AddressOf RaiseToggle
        AddHandler GetSubjectBox().TextChanged, AddressOf HandleTextChanged
        AddHandler GetMessageEditor().Modificado, AddressOf NotifyReady
    End Sub
End Class
