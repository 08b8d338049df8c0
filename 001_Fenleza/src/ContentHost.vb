Imports DrataLor.Estructuras

''' <summary>
''' Detail grid of the records tied to a document, client or supplier (opened with the company,
''' the record, its type, the amount decimals and the owner type). The tracker calls RefreshContent.
''' </summary>
Public Class ContentHost
    Inherits UserControl

    Public Event IntegridadDatosChanged(ByVal Valor As Boolean)

    Friend ReadOnly Boton As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
    Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}

    Private mEmpresa, mIndice As Long
    Private mTipoObjeto, mTipoPropietario As dcTipoObjeto
    Private mDecimales As Integer
    Private mEditable As Boolean
    Private mTipo As Byte

    Public Sub New()
        Me.Controls.Add(Grid)
        Me.Controls.Add(Boton)
    End Sub

    Public Sub Cargar(ByVal Empresa As Long, ByVal Indice As Long, ByVal TipoObjeto As dcTipoObjeto, ByVal Decimales As Integer,
                      ByVal TipoPropietario As dcTipoObjeto, ByVal Editable As Boolean, ByVal Tipo As Byte)
        If mEmpresa = 0 Then AppGlobals.RegisterControlTracker(Me, Me.Name)
        mEmpresa = Empresa : mIndice = Indice : mTipoObjeto = TipoObjeto : mDecimales = Decimales
        mTipoPropietario = TipoPropietario : mEditable = Editable : mTipo = Tipo
        Grid.ReadOnly = Not Editable
        RaiseEvent IntegridadDatosChanged(True)
    End Sub

    Public Sub RefreshContent()
        If mEmpresa <> 0 Then Cargar(mEmpresa, mIndice, mTipoObjeto, mDecimales, mTipoPropietario, mEditable, mTipo)
    End Sub

    Public Sub ColorearFichas()
        Grid.BackgroundColor = Me.BackColor
        Grid.AlternatingRowsDefaultCellStyle.BackColor = AppGlobals.ColorPalette.FondoEstado
    End Sub

    Public Sub Borrar()
        Grid.Rows.Clear()
        mEmpresa = 0
    End Sub

End Class
