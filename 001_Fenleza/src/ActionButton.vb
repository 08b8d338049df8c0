''' <summary>
''' Field-group panel of frm_clCliente: one named group with its id (negative while new). Renaming
''' raises RowChanged, entering it SectionChanged and its delete button SectionCheck.
''' </summary>
Public Class ActionButton
    Inherits UserControl

    Public Delegate Sub RowChangedHandler(ByVal sender As ActionButton, ByVal Texto As String)
    Public Delegate Sub SectionHandler(ByVal sender As ActionButton)

    Private mRowChanged As RowChangedHandler
    Private mSectionChanged As SectionHandler
    Private mSectionCheck As SectionHandler

    Private WithEvents txtNombre As New TextBox With {.Dock = DockStyle.Top}
    Private WithEvents btnEliminar As New Button With {.Text = "Eliminar", .Dock = DockStyle.Bottom, .Visible = False}
    Private WithEvents btnAgregar As New Button With {.Text = "Agregar", .Dock = DockStyle.Bottom, .Visible = False}
    Private mId As Long
    Private mTabla As Byte
    Private mAyuda As objContenidos.clsMensajeAyuda
    Private mEmpresa As Long

    Public Sub New()
        Me.Controls.Add(txtNombre)
        Me.Controls.Add(btnAgregar)
        Me.Controls.Add(btnEliminar)
    End Sub

    Public Sub AddRowChanged(ByVal Handler As RowChangedHandler)
        mRowChanged = CType([Delegate].Combine(mRowChanged, Handler), RowChangedHandler)
    End Sub
    Public Sub RemoveRowChanged(ByVal Handler As RowChangedHandler)
        mRowChanged = CType([Delegate].Remove(mRowChanged, Handler), RowChangedHandler)
    End Sub
    Public Sub AddSectionChanged(ByVal Handler As SectionHandler)
        mSectionChanged = CType([Delegate].Combine(mSectionChanged, Handler), SectionHandler)
    End Sub
    Public Sub RemoveSectionChanged(ByVal Handler As SectionHandler)
        mSectionChanged = CType([Delegate].Remove(mSectionChanged, Handler), SectionHandler)
    End Sub
    Public Sub AddSectionCheck(ByVal Handler As SectionHandler)
        mSectionCheck = CType([Delegate].Combine(mSectionCheck, Handler), SectionHandler)
    End Sub
    Public Sub RemoveSectionCheck(ByVal Handler As SectionHandler)
        mSectionCheck = CType([Delegate].Remove(mSectionCheck, Handler), SectionHandler)
    End Sub

    Public Sub DefinirControlAyudaContextual(ByVal Ayuda As objContenidos.clsMensajeAyuda, ByVal Empresa As Long)
        mAyuda = Ayuda
        mEmpresa = Empresa
    End Sub

    Public Sub ConfigurarAyuda(ByVal Ayuda As objContenidos.clsMensajeAyuda, ByVal Empresa As Long)
        DefinirControlAyudaContextual(Ayuda, Empresa)
    End Sub

    Public WriteOnly Property EliminarVisible() As Boolean
        Set(ByVal value As Boolean)
            btnEliminar.Visible = value
        End Set
    End Property

    Public WriteOnly Property AgregarVisible() As Boolean
        Set(ByVal value As Boolean)
            btnAgregar.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The group's id; it matches the Tag of its row in the form's grid.
    ''' </summary>
    Public ReadOnly Property CurrentId() As Long
        Get
            Return mId
        End Get
    End Property

    Public ReadOnly Property Id() As Long
        Get
            Return mId
        End Get
    End Property

    Public ReadOnly Property Indice() As Long
        Get
            Return mId
        End Get
    End Property

    Public ReadOnly Property ContentIndex() As Long
        Get
            Return mId
        End Get
    End Property

    Public Sub LoadRecord(ByVal Id As Long, ByVal Tabla As Byte)
        mId = Id
        mTabla = Tabla
    End Sub

    Public Sub LoadRecordForTable(ByVal Id As Long, ByVal Tabla As Integer)
        LoadRecord(Id, CByte(Tabla))
    End Sub

    Public Sub SetEditable(ByVal Editable As Boolean)
        txtNombre.ReadOnly = Not Editable
        btnEliminar.Enabled = Editable
    End Sub

    Public Sub SetDisponible(ByVal Disponible As Boolean)
        SetEditable(Disponible)
        btnAgregar.Enabled = Disponible
    End Sub

    ''' <summary>
    ''' A new group (negative id) needs a name.
    ''' </summary>
    Public Function IsValid() As Boolean
        Return mId >= 0 OrElse txtNombre.Text.Trim.Length > 0
    End Function

    ''' <summary>
    ''' The group belongs to the record Propietario once that record is saved.
    ''' </summary>
    Public Sub SaveRecord(ByVal Propietario As Long)
        Me.Tag = Propietario
    End Sub

    Public Sub Seleccionar()
        Me.Show()
        Me.BringToFront()
        FocusInput()
    End Sub

    Public Sub FocusInput()
        AppGlobals.Functions.DarFoco(txtNombre, False)
    End Sub

    Public Sub ReleaseFields()
        mRowChanged = Nothing
        mSectionChanged = Nothing
        mSectionCheck = Nothing
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNombre.TextChanged
        If mRowChanged IsNot Nothing Then mRowChanged(Me, txtNombre.Text)
    End Sub

    Private Sub ActionButton_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        If mSectionChanged IsNot Nothing Then mSectionChanged(Me)
    End Sub

    Private Sub btnEliminar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEliminar.Click
        If mSectionCheck IsNot Nothing Then mSectionCheck(Me)
    End Sub

End Class
