' Sets up a print-format user control. Iniciar checks for a database connection, validates the
' caller's assembly metadata, stores the selection key and flags, then builds the command bar and
' applies the shared form layout. Any failed check calls ShowFatalError, which shows a numeric
' code and then spins forever, so Iniciar never gets past it. The Imports supplies AssemblyInfo,
' which the validation casts the caller's object to.
Imports Microsoft.VisualBasic.ApplicationServices

Partial Public Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

#Region "Inicio"
#Region "Declaraciones"
    ''' <summary>
    ''' WithEvents fields hold the child controls, so event handlers elsewhere in the class can
    ''' attach to them with Handles clauses.
    ''' </summary>
    Friend WithEvents _mainPanel As Panel
    Friend WithEvents _commandsControl As ocxComandos
    Friend WithEvents _mainToolStrip As ToolStrip
    Friend WithEvents _optionsPanel As Panel
    Friend WithEvents _previewPanel As Panel
    Friend WithEvents _copiesPanel As Panel
    Friend WithEvents _numericCopies As NumericUpDown
    Friend WithEvents _checkBoxHeader As CheckBox
    Friend WithEvents _checkBoxFooter As CheckBox
    Friend WithEvents _checkBoxMargins As CheckBox
    Friend WithEvents _checkBoxLogos As CheckBox
    Friend WithEvents _labelCopies As Label
    Friend WithEvents _labelOrientation As Label
    Friend WithEvents _orientationPanel As Panel
    Friend WithEvents _labelScale As Label
    Friend WithEvents _numericScale As NumericUpDown
    Friend WithEvents _labelMargin As Label
    Friend WithEvents _marginPanel As Panel
    Friend WithEvents _labelTop As Label
    Friend WithEvents _labelBottom As Label
    Friend WithEvents _labelLeft As Label
    Friend WithEvents _labelRight As Label
    Friend WithEvents _labelHeader As Label
    Friend WithEvents _labelFooter As Label
    Friend WithEvents _labelPaper As Label
    Friend WithEvents _labelLogos As Label
    Friend WithEvents _logosPanel As Panel
    Friend WithEvents _logosListView As ListView
    Friend WithEvents _logosToolStrip As ToolStrip
    Friend WithEvents _logosImageList As ImageList
    Friend WithEvents _refreshTimer As Timer
    Friend WithEvents _checkBoxPreview As CheckBox
    Friend WithEvents _footerPanel As Panel
    Friend WithEvents _checkBoxPages As CheckBox
    ''' <summary>
    ''' Unlike the other controls, this panel is Public, so code outside the assembly can reach it.
    ''' </summary>
    Public WithEvents pnlPagina As Panel
    Friend WithEvents _labelPage As Label
    Friend WithEvents _labelTitle As Label
    Friend WithEvents _labelSubtitle As Label
    Friend WithEvents _logoPictureBox As PictureBox
    Friend WithEvents _headerPanel As Panel
    Friend WithEvents _bodyPanel As Panel

#End Region

#Region "Iniciar"
    Public Event GeneralHabilitado As GeneralHabilitadoEventHandler
    Public Event Actualizar As ActualizarEventHandler

    Public Sub Iniciar(ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mModulo1 As Boolean, ByVal mModulo2 As Boolean, ByVal mPAC() As Boolean)
        Dim I As Integer

        ' ShowFatalError never returns, so without a connection nothing below this line runs.
        If AppUtilities.Connection Is Nothing Then ShowFatalError(25)

        '   Validamos Seguridad.
        Call ValidateAssembly(mAplicacion)

        ' This is reached only after the assembly check passes, because any failure there blocks
        ' forever.
        _inicializado = True

        '   Inicializamos el Control.
        SelectionKey = mEmpresa
        _isDirty = mModulo1
        _isValid = mModulo2

        ' Copies the flags by index. A longer array than _sectionFlags throws
        ' IndexOutOfRangeException, and Nothing throws NullReferenceException.
        For I = 0 To mPAC.Length - 1
            _sectionFlags(I) = mPAC(I)
        Next

        Call ConstruirBarraComandos()
        Call UiHelpers.ApplyFormLayout(Me, 2, Nombre, False, True, Nothing, False, Nothing)
    End Sub

    Private Sub ValidateAssembly(ByVal mAplicacion As Object)
        '   Validar que el proyecto tenga la sigueinte configuración: 
        '   1. Nombre del proyecto: DrataLor.
        '   2. Versión del archivo: 4.0.0.0.
        '   3. Nombre de la compañía: ELDETOR.
        '   4. Marca comercial: CP 
        Dim lAssemblyInfo As AssemblyInfo = mAplicacion

        ' The cast above fails with InvalidCastException unless mAplicacion is an AssemblyInfo.
        ' The name must match one of five fixed names.
        If lAssemblyInfo.AssemblyName <> "ServicioGeneral" And lAssemblyInfo.AssemblyName <> "Servicio" And lAssemblyInfo.AssemblyName <> "SuministroInsumos" And lAssemblyInfo.AssemblyName <> "SuministroHerramientas" And lAssemblyInfo.AssemblyName <> "DrataLor" Then
            ShowFatalError(29)
            Exit Sub
        End If
        If lAssemblyInfo.Version.Major <> 4 And lAssemblyInfo.Version.Minor <> 0 Then
            ShowFatalError(27)
            Exit Sub
        End If
        If lAssemblyInfo.CompanyName <> "ELDETOR" Then
            ShowFatalError(28)
            Exit Sub
        End If
        If lAssemblyInfo.Trademark <> "CP" Then
            ShowFatalError(29)
            Exit Sub
        End If
        lAssemblyInfo = Nothing
    End Sub

    ''' <summary>
    ''' Takes the error number as its only input and shows it as the message text.
    ''' </summary>
    Private Sub ShowFatalError(ByVal ErrId As Long)
        MsgBox(CStr(ErrId), MsgBoxStyle.OkOnly)
        ' The empty loop keeps the calling thread busy forever, so the caller never resumes and a
        ' UI thread stops responding.
        Do
        Loop
    End Sub
#End Region

#End Region

End Class
