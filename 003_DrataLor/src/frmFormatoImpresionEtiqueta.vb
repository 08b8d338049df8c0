' Edits the print format text of one label record. Cargar must run first: it lays out the form,
' builds the save and close toolbar once, and loads the stored format when Indice is nonzero. A
' modification flag decides whether closing asks to save. Text edits set the flag, and loading or
' saving clears it. A user close only hides the form, so the same instance can be loaded again.
Option Explicit On

Public Class frmFormatoImpresionEtiqueta
    Public Sub New()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or _
                        ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Key of the label record. Zero means none is stored yet, so Cargar skips the query and
    ''' Guardar_Click inserts a row.
    ''' </summary>
    Public Indice As Long

    Public Sub Cargar(ByVal mIndice As Long, ByVal mIndiceFormato As Long)
        Me.Indice = mIndice
        Me.IndiceFormato = mIndiceFormato
        UiHelpers.ApplyFormLayout(Me, 1, Nombre, False, True, Nothing, True, Nothing)
        AppUtilities.ClearControls(Me)
        Cargar_Controles()

        If Indice <> 0 Then
            Dim DtDatos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884982056) & Indice, True)
            Dim DwDatos As DataRow
            Try
                DwDatos = DtDatos.Rows(0)
                Me.ContentTextBox.Text = DwDatos("FormatoImpresion")
            Finally
                If Not (DtDatos Is Nothing) Then DtDatos.Dispose()
            End Try
        End If
        ' Filling ContentTextBox raises TextChanged, which sets the flag; clearing it here keeps a
        ' freshly loaded form from asking to save.
        Me.HayModificacionFormatoDeImpresion = False
    End Sub

    Private Sub Cargar_Controles()
        Dim TlbEtiqueta As ToolStrip
        ' Cargar can run again on a hidden, reused instance; the empty check keeps the buttons
        ' from being added twice.
        If Toolbar.Items.Count = 0 Then
            TlbEtiqueta = Toolbar
            AppUtilities.AddToolStripSeparator(TlbEtiqueta, ResourceStringDecoder.GetString(1884982619), String.Empty)
            Toolbar = TlbEtiqueta
            UiHelpers.AddToolStripItem(String.Empty, CType(Toolbar, Control), "GuardarRegistro", 6, "GuardarRegistro", _
                            String.Empty, 0, AddressOf BarraBotonClick, Nothing, 1, Nothing)

            TlbEtiqueta = Toolbar
            AppUtilities.AddToolStripSeparator(TlbEtiqueta, ResourceStringDecoder.GetString(1884982031), String.Empty)
            Toolbar = TlbEtiqueta
            UiHelpers.AddToolStripItem(String.Empty, CType(Toolbar, Control), "CerrarRegistro", 7, "CerrarRegistro", _
                        String.Empty, 0, AddressOf BarraBotonClick, Nothing, 1, Nothing)
        End If
    End Sub
    Protected Sub BarraBotonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Dispatches on the item Name given by AddToolStripItem in Cargar_Controles.
        Select Case CType(sender, System.Windows.Forms.ToolStripItem).Name
            Case "GuardarRegistro"
                Guardar_Click()
            Case "CerrarRegistro"
                ' Clearing the flag first makes the close discard edits without prompting.
                Me.HayModificacionFormatoDeImpresion = False
                Me.Close()
        End Select
    End Sub
    Private HayModificacionFormatoDeImpresion As Boolean
    Private Sub TxtFormatoImpresion_Change(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentTextBox.TextChanged
        Me.HayModificacionFormatoDeImpresion = True
    End Sub
    Private Sub Forma_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.HayModificacionFormatoDeImpresion Then
            ' Yes saves, and the close is cancelled if saving fails. No falls through and drops
            ' the edits. Cancel, the default button, keeps the form open.
            Select Case MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 12), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, Nothing)
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
                Case MsgBoxResult.Yes
                    If Guardar_Click() = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
            End Select
        End If
        ' A user close reaching here is cancelled and the form only hidden, so the instance is kept
        ' for reuse.
        If e.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Returns False without saving when the formatted text is empty, so the closing handler
    ''' cancels.
    ''' </summary>
    Private Function Guardar_Click() As Boolean
        Dim Datos As DataRow
        Me.ContentTextBox.Text = AppUtilities.FormatFieldValue(Me.ContentTextBox.Text, Estructuras.tvTipoCampo.CuadroTexto, 0, True, False)
        If Me.ContentTextBox.Text.Length = 0 Then
            Return False
        End If
        Using Dt As DataTable = AppUtilities.Connection.Consultar( _
        ResourceStringDecoder.GetString(1884981487) & Me.Indice, "GuardarRegistro", True, True)

            ' With Indice 0 no row is found, so a new row is added and tied to IndiceFormato;
            ' otherwise the existing row is updated.
            If Dt.Rows.Count = 0 Then
                Datos = Dt.NewRow
                Dt.Rows.Add(Datos)
                Datos(ResourceStringDecoder.GetString(1884948637)) = Me.IndiceFormato
            Else
                Datos = Dt.Rows(0)
            End If
            Datos("FormatoImpresion") = Me.ContentTextBox.Text
            AppUtilities.Connection.Guardar("GuardarRegistro", True)
            ' Reading the stored ID back makes the next save update this record instead of
            ' inserting another.
            Indice = Datos("ID_Etiqueta")
        End Using

        ' Cleared before Close so the closing handler does not prompt again.
        Me.HayModificacionFormatoDeImpresion = False
        Me.Close()
        Return True
    End Function

#Region " Declaraciones varios "
    'El nombre del formulario se usa para grabar la configuracion
    Public ReadOnly Property Nombre() As String
        Get
            Return ResourceStringDecoder.GetString(1884981460)
        End Get
    End Property
    Private IndiceFormato As Long
#End Region

End Class
