Imports DrataLor.Estructuras

''' <summary>
''' Grid of the payments of a record (opened with the company, the record, its type, the amount
''' decimals, the owner type, whether it may be edited and the statement flag). The tracker calls
''' RefreshContent.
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
        MostrarPagos()
        RaiseEvent IntegridadDatosChanged(True)
    End Sub

    ''' <summary>
    ''' Lists the record's payments with the queries the payments window reads them with
    ''' (frm_dcPago.MostrarPagosCxCPagos): the advances when Tipo is 1 (the statement flag that the
    ''' callers read as that window does) or the record is an account advance; otherwise the
    ''' receivable entries apart from the credit types of the owner's side, and the advances when
    ''' there are none. Amount columns show the decimals given.
    ''' </summary>
    Private Sub MostrarPagos()
        Dim TipoObjetoAbono As String = String.Empty
        Select Case mTipoPropietario
            Case dcTipoObjeto.PEDIDO_VENTA
                TipoObjetoAbono = dcTipoObjeto.NOTA_CREDITO_VENTA & StringDecoder.GetString(-943717017) & dcTipoObjeto.ESTADO_CUENTA_VENTA
            Case dcTipoObjeto.PEDIDO_COMPRA
                TipoObjetoAbono = CStr(dcTipoObjeto.NOTA_CREDITO_COMPRA)
        End Select

        Dim Tabla As DataTable = Nothing
        If mTipo <> 1 AndAlso mTipoObjeto <> dcTipoObjeto.ABONO_A_CUENTA Then
            Tabla = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943602407) & CStr(mIndice) & StringDecoder.GetString(-943602685) & TipoObjetoAbono & StringDecoder.GetString(-943695351), True)
        End If
        If Tabla Is Nothing OrElse Tabla.Rows.Count = 0 Then
            If Tabla IsNot Nothing Then Tabla.Dispose()
            Tabla = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943596741) & CStr(mIndice), True)
        End If

        Using Tabla
            Grid.Rows.Clear()
            Grid.Columns.Clear()
            For Each Columna As DataColumn In Tabla.Columns
                Dim i As Integer = Grid.Columns.Add(Columna.ColumnName, Columna.ColumnName)
                If Columna.DataType Is GetType(Decimal) Then Grid.Columns(i).DefaultCellStyle.Format = StringDecoder.GetString(-943679844) & CStr(mDecimales)
            Next
            For Each Fila As DataRow In Tabla.Rows
                Grid.Rows.Add(Fila.ItemArray)
            Next
        End Using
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
