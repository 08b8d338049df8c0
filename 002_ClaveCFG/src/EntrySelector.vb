' Keeps a list of content-type entries for one owner id, shown in ItemList and mirrored in the
' private _entries collection under the entry id as a string key. LoadFor must run first, because
' it stores the owner and parent ids and creates the collection that every later method uses.
' LoadEntries fills both lists from Tiposcontenidos. The add and remove buttons change both lists,
' raise SelectionChanged and mark the data modified. ValidateEntries checks each listed item
' against Relaciones, and SaveEntries rewrites the owner's rows in Valoresotros.
Option Explicit On

Public NotInheritable Class EntrySelector

#Region " Elementos Públicos "

    'Evento
    Public Delegate Sub SelectionChangedHandler()
    Public Event SelectionChanged As SelectionChangedHandler

    'Variables
    Dim _loaded As Boolean = False
    ''' <summary>
    ''' Set by every add or remove and cleared only by SaveEntries; while it is False, SaveEntries
    ''' writes nothing.
    ''' </summary>
    Dim _modified As Boolean = False
    Dim _parentId As Long

    'Control
    Dim _entries As Collection
    ''' <summary>
    ''' The same value filters Tiposcontenidos by TCO_TIP and is written as VAL_CONREL and
    ''' REL_CAMCON.
    ''' </summary>
    Public _ownerId As Long 'Para poder cambiar el tipo de contenidos al cambiar de Tipo de campo Otro

    Public Sub New()

        MyBase.New()

        'InitializeComponent ha de ser la primera llamada después de New
        InitializeComponent()

    End Sub

    Public Sub LoadFor(ByVal pLan As Long, ByVal pTip As Long)

        Me._ownerId = pTip
        Me._parentId = pLan

        FormManager.Languages.CargarOpcionesVentana(Me, 2, Me.GetDialogTitle, False, True, Nothing, True, Nothing)

        ' InitializeList creates _entries, so LoadEntries, the button handlers and SaveEntries
        ' fail on a Nothing collection if LoadFor has not run.
        Me.InitializeList()

        Me._loaded = True

    End Sub

    Public Function GetDialogTitle() As String
        ' This key is also the reference that ValidateEntries and RemoveSelected use to look up
        ' their messages.
        Return "CTNCTR-VALORES_OTROS"
    End Function

#End Region

#Region " Elementos Privados "

#Region " Control "

    Private Sub InitializeList()

        Me.AddButton.Image = FormManager.Functions.IconosGeneral.Images("arrow_up.png")
        Me.RemoveButton.Image = FormManager.Functions.IconosGeneral.Images("arrow_down.png")

        Me._entries = New Collection

    End Sub

#End Region

#End Region

#Region " Elementos Friend "

#Region " Control "

    Public Sub SetLocked(ByVal pBloquear As Boolean)

        ' The flag is negated, so SetLocked(True) passes False to BloquearVentana.
        FormManager.Functions.BloquearVentana(Me, Not pBloquear)

    End Sub

    Public Sub LoadEntries(ByVal pTip As Long)

        Dim rdwCon As DataRow
        Dim tvc As Entry

        ' pTip itself is left out of the results. Clearing both lists before the loop keeps
        ' ItemList and _entries in the same order and count.
        Using rsdCon As DataTable = FormManager.Connection.Consultar("SELECT TCO_CLAVE,TCO_NOMCON FROM Tiposcontenidos WHERE TCO_TIP = " & _ownerId & " AND TCO_CLAVE <> " & pTip, True)
            Me._entries.Clear()
            Me.ItemList.Items.Clear()
            For Each rdwCon In rsdCon.Rows
                tvc = New Entry()
                tvc.Id = CLng(rdwCon(0))
                tvc.Name = SessionManager.DecodeText(CStr(rdwCon(1)))
                _entries.Add(tvc, CStr(tvc.Id))
                Me.ItemList.Items.Add(New DrataLor.Estructuras.celValores(tvc.Id, tvc.Name, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                tvc = Nothing
            Next
        End Using

    End Sub

    Public Function ValidateEntries(ByVal pTic As Long) As Boolean

        Dim nPos As Integer
        Dim celPos As DrataLor.Estructuras.celValores

        ' One COUNT query runs per listed item. An empty list skips the loop and returns True.
        For nPos = 0 To Me.ItemList.Items.Count - 1

            celPos = Me.ItemList.Items(nPos)

            Using rsdTic As DataTable = FormManager.Connection.Consultar("SELECT COUNT(*) FROM Relaciones WHERE REL_CAMCON = " & _ownerId & " AND REL_TIPCON = " & pTic & " AND REL_CONREL = " & celPos.Indice, True)

                ' The loop stops at the first item still referenced in Relaciones, selects it for
                ' the user and returns False, so later items are not checked.
                If CLng(rsdTic.Rows(0).Item(0)) > 0 Then
                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetDialogTitle, "PREGUNTA_SEGURO_DESEA_BORRAR_DE_LISTA", 2, String.Empty), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgTitulo)
                    Me.ItemList.SelectedIndex = nPos
                    Return False

                End If

            End Using

        Next

        Return True

    End Function

    Public Function SaveEntries(ByVal pTic As Long) As Boolean

        Dim celPos As Entry

        'Si no se ha modificado nada no hace falta grabar
        If Me._modified = False Then Return True

        'Borramos todos los valores para el tipo
        FormManager.Connection.Ejecutar("DELETE FROM Valoresotros WHERE VAL_CONREL = " & _ownerId & " AND VAL_TIPOTR = " & pTic, False)

        'Creamos ahora todos los valores que deben estar en la tabla
        For Each celPos In Me._entries
            FormManager.Connection.Ejecutar("INSERT INTO Valoresotros VALUES (" & _ownerId & "," & pTic & "," & celPos.Id & ")", False)
        Next

        ' Relaciones rows for this owner and type are also cleared after the values are rewritten.
        FormManager.Connection.Ejecutar("DELETE FROM Relaciones WHERE REL_CAMCON = " & _ownerId & " AND REL_TIPCON = " & pTic, False)

        'Nos marcamos que esto está grabado
        Me._modified = False

        Return True

    End Function

#End Region

#Region " Eventos Control "

    'Name contiene el número de lista que se pulsa
    Private Sub AddButton_Click(ByVal pSender As Object, ByVal pE As System.EventArgs) Handles AddButton.Click
        Dim Numero As String = CType(pSender, Button).Name

        ' The last two characters of the button name give the list number; for example, a name
        ' ending in "01" gives 1. A name whose last two characters are not digits makes CInt
        ' throw.
        Me.ShowSelection(CInt(Numero.Substring(Numero.Length - 2)), True)

    End Sub

    Private Sub RemoveButton_Click(ByVal pSender As Object, ByVal pE As System.EventArgs) Handles RemoveButton.Click
        Dim Numero As String = CType(pSender, Button).Name

        Me.RemoveSelected(CInt(Numero.Substring(Numero.Length - 2)))

    End Sub

    Private Sub ShowSelection(ByVal pLis As Integer, ByVal pVac As Boolean)

        Dim celAni As Collection, tvc As Entry, lValo() As Long

        celAni = New Collection
        ReDim lValo(-1)

        Select Case pLis
            Case 1
                For Each tvc In _entries
                    ' lValo starts with length 0 from ReDim lValo(-1), so each pass grows it by
                    ' one and writes the new last slot. The array collects the ids already chosen
                    ' and is passed to the selection dialog.
                    ReDim Preserve lValo(lValo.Length)
                    lValo(lValo.Length - 1) = tvc.Id
                Next

                ' The dialog reports its choice through OnEntriesSelected, passing pLis back as
                ' the list number.
                FormManager.General.SeleccionGeneral(Nothing, DrataLor.Estructuras.tsgTipoSeleccion.SinArbol, Me._parentId, 0, 0, AddressOf Me.OnEntriesSelected, False, pLis, ConstantesPermisos.Permiso_Modificacion, Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.Tipos_Contenidos), Me.FindForm, lValo, False)

        End Select

        Do While celAni.Count > 0
            CType(celAni.Item(celAni.Count), DrataLor.Estructuras.celValores).Dispose()
            celAni.Remove(celAni.Count)
        Loop

    End Sub

    ''' <summary>
    ''' Each selected cell is added to ItemList and to _entries, using Indice as the id and
    ''' celNew(2) as the name. An id already in _entries makes Collection.Add throw after the
    ''' ItemList item was already added.
    ''' </summary>
    Private Sub OnEntriesSelected(ByVal pLan As Long, ByVal pLis As Integer, ByVal pNew As Collection, ByRef pCer As Boolean)

        Dim celNew As DrataLor.Estructuras.celValores
        Dim tvc As Entry

        For Each celNew In pNew

            Me.ItemList.Items.Add(New DrataLor.Estructuras.celValores(celNew.Indice, celNew(2), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))

            tvc = New Entry()
            tvc.Id = CLng(celNew.Indice)
            tvc.Name = celNew(2)
            _entries.Add(tvc, CStr(tvc.Id))
            tvc = Nothing

            ' The event is raised once per added item, not once per selection.
            RaiseEvent SelectionChanged()
            Me._modified = True

        Next

        FormManager.Functions.DarFoco(Me.ItemList, False)

    End Sub

    Private Sub RemoveSelected(ByVal pLis As Integer)

        Select Case pLis
            Case 1
                ' With nothing selected, the method exits before the event and the modified flag
                ' are set.
                If Me.ItemList.SelectedItem Is Nothing = True Then Exit Sub
                ' DefaultButton2 makes No the default answer.
                If MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetDialogTitle, "PREGUNTA_SEGURO_DESEA_BORRAR_DE_LISTA", 1, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, MsgTitulo) = MsgBoxResult.No Then Exit Sub
                ' The key is the string form of Indice, the same form used when the entry was
                ' added.
                _entries.Remove(CStr(CType(Me.ItemList.SelectedItem, DrataLor.Estructuras.celValores).Indice))
                Me.ItemList.Items.Remove(Me.ItemList.SelectedItem)
        End Select
        ' For list numbers other than 1, nothing is removed, but the event is still raised and the
        ' data is still marked modified.
        RaiseEvent SelectionChanged()
        Me._modified = True

    End Sub

#End Region

#End Region

#Region " PosicionLinea "

    ''' <summary>
    ''' Builds a single-column, headerless, single-select ListView and hands it to the capture line
    ''' through its Objeto property.
    ''' </summary>
    Private Sub BuildLineListView(ByVal pLin As objCaptura.Captura.capLinea)

        Dim LVOyes As New System.Windows.Forms.ListView

        With LVOyes
            .Columns.Add(String.Empty, 300)
            .FullRowSelect = True
            .HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
            .HideSelection = False
            .Location = New System.Drawing.Point(8, 24)
            .MultiSelect = False
            .Size = New System.Drawing.Size(432, 96)
            .TabIndex = 0
            .View = System.Windows.Forms.View.Details
            .Name = "pOverSist_Temp"
        End With

        pLin.Objeto = LVOyes

    End Sub

#End Region

#Region " Métodos Públicos "

    Public Sub FocusList()
        FormManager.Functions.DarFoco(Me.ItemList, False)
    End Sub

#End Region

#Region " Clases privadas "

    ''' <summary>
    ''' Holds the id, which is also the collection key, and the display name decoded by
    ''' SessionManager.DecodeText or taken from the selection cell.
    ''' </summary>
    Private NotInheritable Class Entry
        Public Id As Long
        Public Name As String
    End Class

#End Region

End Class
