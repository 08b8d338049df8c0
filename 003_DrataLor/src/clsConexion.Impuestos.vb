' Adds tax and record-maintenance routines to the MySQL connection class, with every statement run
' through ExecuteCommand or FillDataTable. SaveTaxSelections turns each item of a grouped ListView
' into a value string for SaveTaxRecord, and wraps that loop in two commands keyed by object, type
' and company. CargarImpuestos hands off to FillTaxCollection, which disposes and empties the
' caller's collection and then refills it with celImpuesto objects keyed "K" plus the tax number.
' The ProcesarEliminados overloads run a caller-supplied command for each stored row that no
' longer appears in a capture object, a ListView or a DataGridView. ValoresPredeterminados fills a
' row with a default value for each column type.
#Region "Librerías"
Imports MySql.Data.MySqlClient

Imports DrataLor.Campos
Imports DrataLor.Estructuras

Imports System.Text
#End Region

Partial Public Class clsConexion
    Implements IDisposable

#Region "Rutinas del objeto"
#Region "Subrutinas"
    ''' <summary>
    ''' The opening command runs before any item is written and the closing command after all of
    ''' them, both with the same object, type and company values. Items whose group name matches
    ''' none of the three cases are skipped. Each item's checked state is passed on as 1 or 0.
    ''' </summary>
    Private Sub SaveTaxSelections(ByVal IDObjeto As Long, ByVal Lista As System.Windows.Forms.ListView, ByVal TipoObjeto As dcTipoObjeto, ByVal IDEmpresa As Long)
        Call ExecuteCommand(ResourceStringDecoder.GetString(1884951111) & IDObjeto & ResourceStringDecoder.GetString(1884953144) & TipoObjeto & _
                            ResourceStringDecoder.GetString(1884951775) & IDEmpresa, False)
        For Each Elemento As ListViewItem In Lista.Items
            Select Case Elemento.Group.Name
                Case ResourceStringDecoder.GetString(1884953077), ResourceStringDecoder.GetString(1884952992)
                    ' For the first two groups, Tag is a lookup key, and the value string joins
                    ' two columns of the first returned row with a fixed separator. Rows(0) is
                    ' read without a count check, so the lookup must return a row.
                    Using dtImpuesto As DataTable = FillDataTable(ResourceStringDecoder.GetString(1884951094) & CStr(Elemento.Tag), True)
                        Call SaveTaxRecord(IDObjeto, TipoObjeto, IDEmpresa, _
                                           CStr(dtImpuesto.Rows(0).Item(ResourceStringDecoder.GetString(1884952096))) & ResourceStringDecoder.GetString(1884948887) & _
                                           CStr(dtImpuesto.Rows(0).Item(ResourceStringDecoder.GetString(1884949425))), _
                                           CByte(IIf(Elemento.Checked, 1, 0)))
                    End Using
                ' In the third group no lookup is made: the value string is a fixed prefix
                ' followed by the item's Tag.
                Case ResourceStringDecoder.GetString(1884952979)
                    Call SaveTaxRecord(IDObjeto, TipoObjeto, IDEmpresa, ResourceStringDecoder.GetString(1884951522) & CStr(Elemento.Tag), _
                                       CByte(IIf(Elemento.Checked, 1, 0)))
            End Select
        Next
        Call ExecuteCommand(ResourceStringDecoder.GetString(1884951534) & IDObjeto & ResourceStringDecoder.GetString(1884953144) & TipoObjeto & _
                            ResourceStringDecoder.GetString(1884951775) & IDEmpresa & ResourceStringDecoder.GetString(1884951506), False)
    End Sub
    ''' <summary>
    ''' Builds one command from three appended fragments, with Estado used twice: once among the
    ''' inserted values and again in the last fragment. Valores is inserted as given, so the caller
    ''' must supply its separators, as SaveTaxSelections does.
    ''' </summary>
    Private Sub SaveTaxRecord(ByVal IDObjeto As Long, ByVal TipoObjeto As dcTipoObjeto, ByVal IDEmpresa As Long, ByVal Valores As String, ByVal Estado As Byte)
        Dim Consulta As New StringBuilder
        With Consulta
            .Append(ResourceStringDecoder.GetString(1884951465))
            .Append(ResourceStringDecoder.GetString(1884951402) & IDObjeto & ResourceStringDecoder.GetString(1884949069) & TipoObjeto & _
                    ResourceStringDecoder.GetString(1884952603) & Valores & ResourceStringDecoder.GetString(1884953060) & Estado & _
                    ResourceStringDecoder.GetString(1884949069) & IDEmpresa & ResourceStringDecoder.GetString(1884951410))
            .Append(ResourceStringDecoder.GetString(1884951421) & Estado)
        End With
        Call ExecuteCommand(Consulta.ToString(), False)
        Consulta = Nothing
    End Sub
#End Region
#Region "Funciones"
#End Region
#End Region

#Region "Funciones públicas de utilidad"
#Region "Funciones públicas"

    ''' <summary>
    ''' Ejecuta una consulta solicitando impuestos vigentes para el renglón de contpaqi actual y un catálogo específico (Todos, clientes, proveedores o empresa)
    ''' </summary>
    ''' <param name="Coleccion">Colección en la que se almacenan los impuestos que regrese la consulta</param>
    ''' <param name="mImpuesto">Clase de impuesto que se va a solicitar: Impuesto, Retención, Impuesto Local o Retención Local</param>
    ''' <param name="IndiceCliente">ID del cliente (Objeto que hace la consulta)</param>
    ''' <param name="TipoObjeto">Clase del elemento que hará la consulta: Cliente, Proveedor etc.</param>
    ''' <param name="RFCCliente">RFC de uno de los dos elementos (Cliente o Proveedor). Se deja para no tener que buscarlo más adelante.</param>
    ''' <param name="RFCEmpresa">RFC Empresa que afcta el elemento que va a hacer la consulta </param>
    ''' <param name="LeerTodo">Indica si sólo se tomarán los impuestos marcados como predeterminados (False) o todos los disponibles (True)</param>
    ''' <remarks></remarks>
    Public Sub CargarImpuestos(ByRef Coleccion As Collection, ByVal mEmpresa As Long, ByVal mImpuesto As imImpuestos, _
                               ByVal IndiceCliente As Long, ByVal TipoObjeto As dcTipoObjeto, ByVal RFCCliente As String, ByVal RFCEmpresa As String, _
                               ByVal LeerTodo As Boolean)
        ' Coleccion is passed by reference, but the same Collection instance is emptied and
        ' refilled rather than replaced.
        Call FillTaxCollection(Coleccion, mEmpresa, mImpuesto, IndiceCliente, TipoObjeto, RFCCliente, RFCEmpresa, LeerTodo)
    End Sub
    ''' <summary>
    ''' There are three outcomes. With LeerTodo True, every tax matching mImpuesto and mEmpresa is
    ''' loaded, ordered by Numero. Otherwise the company catalogue is checked first, and if it
    ''' produces taxes the default pass is skipped. If it does not, the default pass runs unless an
    ''' RFC-length rule ends the method early.
    ''' </summary>
    Private Sub FillTaxCollection(ByRef Coleccion As Collection, _
                                  ByVal mEmpresa As Long, ByVal mImpuesto As imImpuestos, ByVal IndiceCliente As Long, ByVal TipoObjeto As dcTipoObjeto, ByVal RFCCliente As String, ByVal RFCEmpresa As String, _
                                  ByVal LeerTodo As Boolean)
        ' Stays True unless the company branch loads taxes, and decides whether the default query
        ' below runs at all.
        Dim AcumularDefault As Boolean = True
        Dim bEstado As Boolean = False
        ' Collection is 1-based, so Count is the last index; items are disposed and removed from
        ' the end, leaving Clear with nothing to do.
        While Coleccion.Count > 0
            CType(Coleccion.Item(Coleccion.Count), celImpuesto).Dispose()
            Coleccion.Remove(Coleccion.Count)
        End While
        Coleccion.Clear()
        If Not LeerTodo Then
            ' Buscar primero en el catálogo de empresas
            If TipoObjeto <> dcTipoObjeto.Empresa And IndiceCliente > 0 Then
                ' Reads the company row by IndiceCliente; Rows(0) assumes that ID exists.
                Using dtEmpresas As DataTable = FillDataTable("SELECT ImpuestoPredeterminadoCliente, ImpuestoPredeterminadoProveedor, RetencionPredeterminadaCliente, " & _
                                                           "RetencionPredeterminadaProveedor, ImpuestoPredeterminadoClienteLocal, ImpuestoPredeterminadoProveedorLocal, " & _
                                                           "RetencionPredeterminadaClienteLocal, RetencionPredeterminadaProveedorLocal FROM Empresa " & _
                                                           "WHERE ID = " & IndiceCliente, True)
                    With dtEmpresas.Rows(0)
                        ' Only Cliente and Proveedor can set bEstado. An Impuesto flag counts only
                        ' when mImpuesto is Impuesto, and a retention flag only for the matching
                        ' retention class. Example: Proveedor with
                        ' RetencionPredeterminadaProveedor = 1 and mImpuesto = RetencionProveedor
                        ' sets bEstado to True; the same flag with mImpuesto = Impuesto does not.
                        Select Case TipoObjeto
                            Case dcTipoObjeto.Cliente
                                If CByte(.Item("ImpuestoPredeterminadoCliente")) = 1 And mImpuesto = imImpuestos.Impuesto Then bEstado = True
                                If CByte(.Item("RetencionPredeterminadaCliente")) = 1 And mImpuesto = imImpuestos.RetencionCliente Then bEstado = True
                            Case dcTipoObjeto.Proveedor
                                If CByte(.Item("ImpuestoPredeterminadoProveedor")) = 1 And mImpuesto = imImpuestos.Impuesto Then bEstado = True
                                If CByte(.Item("RetencionPredeterminadaProveedor")) = 1 And mImpuesto = imImpuestos.RetencionProveedor Then bEstado = True
                        End Select
                    End With
                    If bEstado Then
                        Using dtImps = FillDataTable("SELECT ImpuestoPredeterminadoCliente, ImpuestoPredeterminadoProveedor, " & _
                                                           "RetencionPredeterminadaCliente," & _
                                                           "RetencionPredeterminadaProveedor " & _
                                                           "FROM Impuestos INNER JOIN ImpuestosEmpresa ON (Impuestos.ID = ImpuestosEmpresa.IDImpuesto) " & _
                                                           "WHERE ImpuestosEmpresa.IDEmpresa = " & IndiceCliente & ResourceStringDecoder.GetString(1884953144) & TipoObjeto & " " & _
                                                           "AND ImpuestosEmpresa.Clase = " & mImpuesto, True)
                            ' Only when the join returns rows are taxes loaded here and the
                            ' default pass turned off. With zero rows, AcumularDefault stays True
                            ' and the defaults below are used instead.
                            If dtImps.Rows.Count > 0 Then
                                ' Bien, extraer el estado
                                Using dtTemporal = FillDataTable("SELECT * FROM Impuestos WHERE " & mImpuesto & " = 1 AND Clase = " & mEmpresa & _
                                                                 ResourceStringDecoder.GetString(1884950562), True)
                                    ' The taxes added come from the Impuestos query filtered by
                                    ' mImpuesto and mEmpresa; dtImps only decides whether this
                                    ' branch runs.
                                    For Each dr As DataRow In dtTemporal.Rows
                                        Dim Obj As New celImpuesto
                                        Obj.Nombre = CStr(dr.Item("Nombre"))
                                        Obj.Numero = CInt(dr.Item("Numero"))
                                        ' Each tax takes the percentage from its own row.
                                        Obj.Porcentaje = CDec(dr.Item("Porcentaje"))
                                        ' Collection.Add raises an error on a duplicate key, so
                                        ' Numero must be unique within the query result.
                                        Coleccion.Add(Obj, "K" & CStr(dr.Item("Numero")))
                                    Next
                                End Using
                                AcumularDefault = False
                            End If
                        End Using
                    End If
                End Using
            End If
            If AcumularDefault Then
                ' For any class other than Impuesto, RFC lengths can end the method with the
                ' collection left empty. For Cliente, a 13-character company RFC exits. For
                ' Proveedor, a 13-character RFCCliente exits, and so does a pair of 12-character
                ' RFCs. Example: Proveedor with a 12-character RFCCliente and a 13-character
                ' RFCEmpresa matches neither test, so the defaults load. Both RFC strings must be
                ' non-Nothing, since Length is read.
                If mImpuesto <> imImpuestos.Impuesto Then
                    Select Case TipoObjeto
                        Case dcTipoObjeto.Cliente
                            If RFCEmpresa.Length = 13 Then Exit Sub
                            If RFCEmpresa.Length = 13 And RFCCliente.Length = 13 Then Exit Sub
                        Case dcTipoObjeto.Proveedor
                            If RFCCliente.Length = 13 Then Exit Sub
                            If RFCCliente.Length = 12 And RFCEmpresa.Length = 12 Then Exit Sub
                    End Select
                End If
                ' Default pass: the same filter as the company branch, and it also runs when the
                ' company branch was never entered.
                Using dtAcumular As DataTable = FillDataTable("SELECT * FROM Impuestos WHERE " & mImpuesto & " = 1 AND Clase = " & mEmpresa & _
                                                              ResourceStringDecoder.GetString(1884950562), True)
                    For Each dr As DataRow In dtAcumular.Rows
                        Dim Obj As New celImpuesto
                        Obj.Nombre = CStr(dr.Item("Nombre"))
                        Obj.Porcentaje = CDec(dr.Item("Porcentaje"))
                        Obj.Numero = CInt(dr.Item("Numero"))
                        Coleccion.Add(Obj, "K" & CStr(dr.Item("Numero")))
                        ' Clearing the local variable does not affect the instance already stored
                        ' in the collection.
                        Obj = Nothing
                    Next
                End Using
            End If
        Else
            ' This path ignores IndiceCliente, TipoObjeto and both RFCs, so the result depends
            ' only on mImpuesto and mEmpresa.
            Using dtCargarTodos As DataTable = FillDataTable("SELECT * FROM Impuestos WHERE " & mImpuesto & " = 1 AND Clase = " & mEmpresa & _
                                                              " ORDER BY Numero", True)
                For Each dr As DataRow In dtCargarTodos.Rows
                    Dim Obj As New celImpuesto
                    With dr
                        Obj.Nombre = CStr(.Item("Nombre"))
                        Obj.Porcentaje = CDec(.Item("Porcentaje"))
                        Obj.Numero = CInt(.Item("Numero"))
                        Coleccion.Add(Obj, "K" & CStr(.Item("Numero")))
                        Obj = Nothing
                    End With
                Next
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Informa si existe o nó un elemento repetido en la base, por medio de un RFC
    ''' </summary>
    ''' <param name="Cadena">Instrucción de comando que se va a lanzar</param>
    ''' <param name="ID">Identificador que se va a ignorar en el momento de validar el RFC (Cuando se realiza una modificación, se remplazan "iguales")</param>
    ''' <returns>True o False</returns>
    ''' <remarks>Regresa True si existe un duplicado, un False si no hay duplicidad</remarks>
    Function Duplicado(ByVal Cadena As String, ByVal ID As Long) As Boolean
        ' The caller's query should select the candidate rows sharing the value being checked; ID
        ' is the record being edited, or a value no row has when inserting.
        Using dtBusqueda As DataTable = FillDataTable(Cadena, True)
            ' Every row is examined. Any row whose ID differs from the ignored ID counts as a
            ' duplicate. The query must return a column named "ID".
            For Each drBusqueda As DataRow In dtBusqueda.Rows
                If CLng(drBusqueda.Item("ID")) <> ID Then
                    Return True
                End If
            Next
        End Using
        ' Reached when the result is empty or every row carries the ignored ID. Example: editing
        ' record 7, rows {7} give False, while rows {7, 9} return True at 9.
        Return False
    End Function
    ''' <summary>
    ''' Rows with a null ID are skipped. For each remaining row whose Columna value ExisteID does
    ''' not report, Comando plus a fixed fragment, the row's ID and ")" is executed. The default
    ''' "id" still finds a column named "ID", because DataTable column lookup falls back to
    ''' case-insensitive matching.
    ''' </summary>
    Public Sub ProcesarEliminados(ByVal Objeto As objCaptura.Captura, ByRef Datos As DataTable, ByVal Comando As String, Optional Columna As String = "id")
        Dim dr As DataRow
        For Each dr In Datos.Rows
            If dr("ID") Is DBNull.Value Then Continue For
            If Not Objeto.ExisteID(dr(Columna)) Then
                Call ExecuteCommand(Comando & ResourceStringDecoder.GetString(1884950910) & CStr(dr("ID")) & ")", False)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Unlike the Captura overload, presence is always checked by the ID column itself.
    ''' </summary>
    Public Sub ProcesarEliminados(ByVal Objeto As objFichas.Fichas, ByRef Datos As DataTable, ByVal Comando As String)
        Dim dr As DataRow
        For Each dr In Datos.Rows
            If dr("ID") Is DBNull.Value Then Continue For
            If Not Objeto.ExisteID(dr("ID")) Then
                Call ExecuteCommand(Comando & ResourceStringDecoder.GetString(1884950910) & CStr(dr("ID")) & ")", False)
            End If
        Next
    End Sub
    Public Sub ProcesarEliminados(ByVal Objeto As System.Windows.Forms.ListView, ByRef Datos As DataTable, ByVal Comando As String, ByVal Columna As String)
        Call CheckListViewRows(Objeto, Datos, Comando, Columna)
    End Sub
    ''' <summary>
    ''' A row counts as present only if the ListView has an item keyed "K" plus its Columna value.
    ''' Items must therefore be added with that key form, the same K-prefix convention
    ''' FillTaxCollection uses.
    ''' </summary>
    Private Sub CheckListViewRows(ByVal Objeto As System.Windows.Forms.ListView, ByRef Datos As DataTable, ByVal Comando As String, ByVal Columna As String)
        Dim dr As DataRow
        For Each dr In Datos.Rows
            If dr("ID") Is DBNull.Value Then Continue For
            If Not Objeto.Items.ContainsKey("K" & CStr(dr.Item(Columna))) Then
                Call ExecuteCommand(Comando & ResourceStringDecoder.GetString(1884950910) & CStr(dr("ID")) & ")", False)
            End If
        Next
    End Sub
    Public Sub ProcesarEliminados(ByVal Objeto As System.Windows.Forms.DataGridView, ByRef Datos As DataTable, ByVal Comando As String, ByVal Columna As String)
        ' Este método verificará que el renglón borrado en el DataTable no exista en la hoja de cálculo,
        ' Y cuando suceda esto, creará una consulta de borrado y la ejecutará con los datos requeridos.
        Call CheckGridRows(Objeto, Datos, Comando, Columna)
    End Sub
    ''' <summary>
    ''' A row is kept when any grid row's Tag, converted to Long, equals its Columna value. A grid
    ''' row with no Tag converts to 0, so it would match a stored value of 0. The scan is nested:
    ''' each table row walks the grid until the first match.
    ''' </summary>
    Private Sub CheckGridRows(ByVal Objeto As System.Windows.Forms.DataGridView, ByRef Datos As DataTable, ByVal Comando As String, ByVal Columna As String)
        Dim dr As DataRow
        Dim bEstado As Boolean
        For Each dr In Datos.Rows
            If dr("ID") Is DBNull.Value Then Continue For
            ' Reset for each table row so an earlier match does not carry over.
            bEstado = False
            For Each row As DataGridViewRow In Objeto.Rows
                If CLng(row.Tag) = CLng(dr.Item(Columna)) Then
                    bEstado = True
                    Exit For
                End If
            Next

            If Not bEstado Then
                Call ExecuteCommand(Comando & ResourceStringDecoder.GetString(1884950910) & CStr(dr("ID")) & ")", False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Column names come from Datos and values are written into Campo, so Campo must have columns
    ''' with those names; it is filled in place.
    ''' </summary>
    Public Sub ValoresPredeterminados(ByRef Datos As DataTable, ByRef Campo As DataRow)
        Call SetColumnDefaults(Datos, Campo)
    End Sub
    Private Sub SetColumnDefaults(ByRef Datos As DataTable, ByRef Campo As DataRow)
        ' Se usa para colocar una fila vacía por default, con la idea de que siempre se cargue una fila de datos
        ' Compatibiliza valores sugeridos para cada columna
        Dim dc As DataColumn
        Dim TipoDato As String
        ' The server time is read once, so every date column in the row gets the same value.
        Dim ahora As DateTime = QueryServerTime()
        For Each dc In Datos.Columns
            ' ID is left untouched so its own default or generation applies.
            If dc.ColumnName = "ID" Then Continue For
            TipoDato = dc.DataType.Name
            Select Case TipoDato
                Case ResourceStringDecoder.GetString(1884950865), ResourceStringDecoder.GetString(1884953783), ResourceStringDecoder.GetString(1884950877), _
                     ResourceStringDecoder.GetString(1884950825), ResourceStringDecoder.GetString(1884950837), ResourceStringDecoder.GetString(1884950786), _
                     ResourceStringDecoder.GetString(1884950799)    ' Entero
                    Campo(dc.ColumnName) = 0
                Case ResourceStringDecoder.GetString(1884950811)
                    ' A new Decimal is zero, so numeric columns start at 0 whatever their width.
                    Campo(dc.ColumnName) = New Decimal
                Case "String"
                    Campo(dc.ColumnName) = String.Empty
                Case "DateTime"
                    Campo(dc.ColumnName) = ahora
                Case "TimeSpan"
                    Campo(dc.ColumnName) = AppUtilities.FormatShortDate(ahora)
                Case "Boolean"
                    Campo(dc.ColumnName) = 0
                Case ResourceStringDecoder.GetString(1884953823)
                    Campo(dc.ColumnName) = 0
                ' An unmatched type only shows a message; that column keeps its existing value and
                ' the loop continues with the next column.
                Case Else
                    MsgBox("No existe predeterminado para el tipo de dato " & dc.DataType.Name & dc.ColumnName)
            End Select
        Next
    End Sub
#End Region
#End Region


End Class
