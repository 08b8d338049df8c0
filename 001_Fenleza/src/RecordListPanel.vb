Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Consulta de Fichas por nombre.
''' </summary>
Public Class RecordListPanel

    Public Delegate Sub VisibilityChangedHandler(ByVal Mostrar As Boolean)

    Public Event VisibilityChanged As VisibilityChangedHandler

    'Parámetros de entrada
    Private lngEstadosID() As Long
    Private lngServicioID As Long
    Private blnCargado As Boolean = False
    Private ObjetoTipo As dcTipoObjeto  'Indica el tipo de consulta que se ejecutó

    Private EmpresaID As Long

    ''' <summary>
    ''' Ejecuta los parámetros de inicialización del módulo
    ''' </summary>
    Public Sub LoadItems(ByVal lngServicio As Long, ByVal lngEstados() As Long, ByVal lngEmpresaID As Long)

        ' Columns are built only on the first load; later loads reuse them and just refill the
        ' rows.
        If Not Me.blnCargado Then
            Me.blnCargado = True
            Me.ConfigurarColumnas()
        End If

        Me.EmpresaID = lngEmpresaID
        'Guarda los parámetros de inicialización
        Me.lngServicioID = lngServicio
        Me.lngEstadosID = lngEstados

        ' A Nothing or empty state list means no filter, so every record of the service is listed.
        If Me.lngEstadosID Is Nothing OrElse Me.lngEstadosID.Length = 0 Then
            Me.ConsultaSinEstados()
        Else
            Me.ConsultaConEstados()
        End If

        ' The panel is shown only when the grid has rows. The host is told after every load, even
        ' when visibility did not change.
        Me.ContainerPanel.Visible = Me.DataGrid.Rows.Count > 0
        RaiseEvent VisibilityChanged(Me.ContainerPanel.Visible)

    End Sub

    ''' <summary>
    ''' Configura las columnas
    ''' </summary>
    Private Sub ConfigurarColumnas()
        'Datos del Módulo
        Dim objIdioma As clsIdiomas = AppGlobals.Languages
        'Configuración para cargar el Nombre del formulario del módulo
        Dim frm As Windows.Forms.Control = Me
        'Configuración para inicializar el objeto de manejo de los permisos que tiene el usuario con Código
        Dim colMenuUsuario As Collection = Nothing
        'Carga la información del usuario
        objIdioma.CargarOpcionesVentana(frm, 2, Me.Nombre, False, True, colMenuUsuario, True, Nothing)
        ' These column names are the keys the loaders use to write cells, so renaming one here
        ' breaks them.
        AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, "Column1", 0, 80, Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
        AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, "Column3", 0, 80, Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero, 0, String.Empty)
        AppGlobals.AddGridColumn(Me.Nombre, Me.DataGrid, "Label1", 0, 100, Windows.Forms.DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
        ' Column index 2 is Label1, the third column added, which takes the remaining width.
        Me.DataGrid.Columns.Item(2).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    End Sub

    'Nombre del Módulo en Controles de Usuario
    Public ReadOnly Property Nombre() As String
        Get
            ' This name is used for the language options and the column setup.
            Return ("ConsultaCupsFichasID")
        End Get
    End Property

    ''' <summary>
    ''' Carga en el Grid las fichas del servicio sin filtro de estados.
    ''' </summary>
    Private Sub ConsultaSinEstados()

        ' The old rows are cleared so RowCount starts from an empty grid.
        Me.DataGrid.Rows.Clear()

        Using tblDatos As DataTable = AppGlobals.Connection.Consultar("NombreCompleto_Fichas" _
           & " " & Me.lngServicioID _
           & ", " & dcTipoObjeto.objCAFICHAS _
           & ", " & dcTipoCampoEsp.Otro _
           & "," & TipoIDFicha.ID _
           & "", True)

            '.1. Asigna el número de filas que se insertarán al Grid
            Me.DataGrid.RowCount = tblDatos.Rows.Count

            ' RowCount is preset to the table size, so the grid row at lngIndex always pairs with
            ' the current table row.
            Dim lngIndex As Integer = 0

            'Itera por todos las filas

            For Each dtmRow As DataRow In tblDatos.Rows

                With Me.DataGrid.Rows(lngIndex).Cells
                    ' A DBNull surname is taken as empty. The two surnames are joined with a space.
                    .Item("Column1").Value = (dtmRow.Item("fchApellidoPaterno").ToString() & " " & dtmRow.Item("fchApellidoMaterno").ToString()).Trim()
                    .Item("Column3").Value = dtmRow.Item("fchNumeroAfiliacion")
                    .Item("Label1").Value = dtmRow.Item("TipoID")
                End With
                'Asigna un identificador único
                Me.DataGrid.Rows(lngIndex).Tag = CLng(dtmRow.Item("fchID"))
                lngIndex += 1
            Next dtmRow
        End Using

        ' ObjetoTipo records which query filled the grid, so a double-click opens the matching
        ' view.
        Me.ObjetoTipo = dcTipoObjeto.objCAFICHAS

    End Sub

    ''' <summary>
    ''' Carga en el Grid las fichas que se encuentran en los estados indicados.
    ''' </summary>
    Private Sub ConsultaConEstados()

        Dim mstrSQL As String
        Me.DataGrid.Rows.Clear()
        mstrSQL = "FNFNFooterEstados("
        ' The state list becomes a comma list. For example, states {3, 7} give
        ' "FNFNFooterEstados(3,7)" once the leading comma is removed.
        For Each lngElemento As Long In Me.lngEstadosID
            mstrSQL = mstrSQL & "," & lngElemento
        Next
        'Agrzacion de estados
        mstrSQL = mstrSQL.Replace("(,", "(")
        ' If no state was appended, the method leaves before querying. The grid stays cleared and
        ' ObjetoTipo keeps the value from the previous load.
        If mstrSQL = "FNFNFooterEstados(" Then
            Exit Sub
        End If
        mstrSQL = mstrSQL & ")"

        Using tblDatos As DataTable = AppGlobals.Connection.Consultar("NombreCompleto_Fichas" _
           & " " & mstrSQL _
           & ", " & dcTipoCampoEsp.Otro _
           & "," & TipoIDFicha.ID _
           & ", " & dcTipoObjeto.objCA_Fichas_EstadosPerfiles _
           & "", True)

            '.1. Asigna el número de filas que se insertarán al Grid
            Me.DataGrid.RowCount = tblDatos.Rows.Count

            Dim lngIndex As Integer = 0

            'Itera por todos las filas
            For Each dtmRow As DataRow In tblDatos.Rows

                With Me.DataGrid.Rows(lngIndex).Cells
                    .Item("Column1").Value = (dtmRow.Item("fchApellidoPaterno").ToString() & " " & dtmRow.Item("fchApellidoMaterno").ToString()).Trim()
                    ' In this mode the Label1 (ID type) cell is never filled and stays empty.
                    .Item("Column3").Value = dtmRow.Item("fchNumeroAfiliacion")
                End With
                'Asigna un identificador único
                Me.DataGrid.Rows(lngIndex).Tag = CLng(dtmRow.Item("fchID"))
                lngIndex += 1
            Next dtmRow

        End Using

        ' A double-click on these rows goes through AbrirAsignacionesDe rather than
        ' OpenRecordEditor.
        Me.ObjetoTipo = dcTipoObjeto.objCA_Fichas_EstadosPerfiles

    End Sub

    ''' <summary>
    ''' Ejecuta la selección "Seleccionado" de acuerdo al Tag de la fila
    ''' </summary>
    Private Sub DataGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellDoubleClick
        Me.AbrirConsulta()
    End Sub

    ''' <summary>
    ''' Abre el registro de la fila elegida de acuerdo al tipo de consulta ejecutada
    ''' </summary>
    Private Sub AbrirConsulta()
        Select Case Me.ObjetoTipo
            Case dcTipoObjeto.objCAFICHAS : Me.OpenRecordEditor()
            Case dcTipoObjeto.objCA_Fichas_EstadosPerfiles : Me.AbrirAsignacionesDe()
        End Select
    End Sub

#Region "Consulta de Fichas"
    ''' <summary>
    ''' Realiza la consulta sobre Fichas
    ''' </summary>
    Public Sub OpenRecordEditor()
        Dim lngSeleccion As Long
        lngSeleccion = AppGlobals.Functions.ItemID(Me.DataGrid)
        ' An ItemID of 0 opens nothing.
        If lngSeleccion = 0 Then Exit Sub

        Call AppGlobals.OpenFormByName("", Me.EmpresaID, lngSeleccion, Me.lngServicioID, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub
#End Region

#Region "Consultas A. de.."
    ''' <summary>
    ''' Ejecuta la consulta de "Fichas" con las consideraciones tomadas en el módulo de "Consultas "A de..."
    ''' </summary>
    Private Sub AbrirAsignacionesDe()
        Dim lngEntidadID As Long = AppGlobals.Functions.ItemID(Me.DataGrid)
        If lngEntidadID = 0 Then Exit Sub
        Call AppGlobals.OpenFormByName("", Me.EmpresaID, lngEntidadID, Me.lngServicioID, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

#End Region


End Class
