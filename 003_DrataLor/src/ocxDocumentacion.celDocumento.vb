Partial Public Class ocxDocumentacion

    ' The names of the tool strip items, the message key and the status icon keys, each its own
    ' name. A row's controls are named by a one-letter prefix and the document's Nombre.
    Private Const conMenuSeparador As String = "conMenuSeparador"
    Private Const conMenuAgregar As String = "conMenuAgregar"
    Private Const conMenuQuitar As String = "conMenuQuitar"
    Private Const conMenuAbrir As String = "conMenuAbrir"
    Private Const conMenuEliminar As String = "conMenuEliminar"
    Private Const conMenuCambiar As String = "conMenuCambiar"
    Private Const pregEliminarDocumento As String = "pregEliminarDocumento"
    Private Const BarraEstadoNada As String = "BarraEstadoNada"
    Private Const BarraEstadoProgramado As String = "BarraEstadoProgramado"
    Private Const prefImagenVerEstado As String = "E"
    Private Const prefTextoNombre As String = "N"
    Private Const prefTextoversión As String = "V"
    Private Const prefTextoFechaGuardado As String = "F"
    ' The host names that VerificarAplicacion accepts are not in the project: each is its own name.
    Private Const prdNombreAplicaciónCaptura As String = "prdNombreAplicaciónCaptura"
    Private Const prdNombreAplicaciónValidación As String = "prdNombreAplicaciónValidación"
    Private Const prdNombreAplicaciónProcesos As String = "prdNombreAplicaciónProcesos"
    Private Const prdNombreAplicaciónDepuración As String = "prdNombreAplicaciónDepuración"
    Private Const prdNombreAplicaciónConsulta As String = "prdNombreAplicaciónConsulta"
    Private Const prdNombreCompañiaAplicacion As String = "prdNombreCompañiaAplicacion"
    Private Const prdMarcaRegistradaAplicacion As String = "prdMarcaRegistradaAplicacion"

    ''' <summary>
    ''' Starts the list of documents and the tool strip, once until BorrarTodo.
    ''' </summary>
    Private Sub CrearControles(ByVal mPermitirDescarga As Boolean)
        Documentos = New Collection
        ColocarBarraOpciones(Nothing)
        Cargado = True
    End Sub

    Partial Public Class celDocumento

        Private Shared mUltimo As Integer = 0

        ''' <summary>
        ''' A row of the list: status icon, name, user and date, with the authorisation box, on top
        ''' of MainPanel. A click on the row selects it and a click on the name opens the document.
        ''' </summary>
        Public Sub New(ByVal mDocumentacion As ocxDocumentacion)
            Documentacion = mDocumentacion
            Paginas = New Collection
            mUltimo += 1
            mNombre = "R" & CStr(mUltimo)
            Panel = New System.Windows.Forms.Panel With {.Name = "P" & mNombre, .Dock = DockStyle.Top, .Height = 20}
            Dim lblNombre As New Label With {.Name = prefTextoNombre & mNombre, .Dock = DockStyle.Fill, .AutoEllipsis = True, .TextAlign = ContentAlignment.MiddleLeft}
            Dim lblUsuario As New Label With {.Name = prefTextoversión & mNombre, .Dock = DockStyle.Right, .Width = 120, .TextAlign = ContentAlignment.MiddleLeft}
            Dim lblFecha As New Label With {.Name = prefTextoFechaGuardado & mNombre, .Dock = DockStyle.Right, .Width = 80, .TextAlign = ContentAlignment.MiddleLeft}
            Dim picEstado As New PictureBox With {.Name = prefImagenVerEstado & mNombre, .Dock = DockStyle.Left, .Width = 20, .SizeMode = PictureBoxSizeMode.CenterImage}
            chkAutorizado = New CheckBox With {.Name = "A" & mNombre, .Dock = DockStyle.Right, .Width = 20, .Visible = False}
            Panel.Controls.AddRange(New Control() {lblNombre, lblUsuario, lblFecha, chkAutorizado, picEstado})
            For Each mControl As Control In Panel.Controls
                AddHandler mControl.MouseDown, AddressOf Documentacion.ValidarSelección
            Next
            AddHandler lblNombre.Click, AddressOf Documentacion.ClicEtiqueta
            AddHandler chkAutorizado.Click, AddressOf Documentacion.ClicCheck
            Documentacion.MainPanel.Controls.Add(Panel)
            Panel.BringToFront()
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If mDisposedValue Then Exit Sub
            BorrarPaginas()
            Panel.Dispose()
            mDisposedValue = True
        End Sub
    End Class
End Class
