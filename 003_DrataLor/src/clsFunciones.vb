' Gathers the WinForms helpers DrataLor forms call through one instance: restoring list and grid
' selection, a progress window, a totals row for grids, per-window TextBox snapshots and
' properties kept as encoded files in the temp folder, text cleanup, and many members that pass
' straight through to AppUtilities. Creating an instance installs a new shared clsIconos in
' AppUtilities.Icons and makes sure the temp folder exists; Terminar disposes it. Several members
' pair up over instance fields: ObtenerUltimo with ProcesarUltimo or SeleccionarUltimo,
' IniciarProgreso before the other progress calls and before TerminarProgreso, and
' AgregarLineaSuma before ProcesarColumnaSuma.
Imports System.Drawing
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms

Imports objCaptura
Imports objContenidos
Imports objFichas

Imports DrataLor.Estructuras

Public Class clsFunciones

    ''' <summary>The program name DrataLor's message boxes carry (clsConexion.Iniciar's second value).</summary>
    Public Shared ReadOnly Property AppName As String
        Get
            ' Returns the same current user name that QuitarElemento passes as its MsgBox title,
            ' so both show the same caption.
            Return AppUtilities.CurrentUserName
        End Get
    End Property

    ''' <summary>
    ''' The index and list that ProcesarUltimo hands to TimerProcesarUltimo. There is one pair per
    ''' instance, so a second ProcesarUltimo before the first tick overwrites them and every pending
    ''' tick then selects in the latest list.
    ''' </summary>
    Private iTimerUltimo As Integer
    Private iTimerObjeto As ListView
    ''' <summary>
    ''' The window IniciarProgreso opens. It is Nothing before the first IniciarProgreso and after
    ''' TerminarProgreso, and Avanzar, AvanceActual and MostrarMensajeAvance all dereference it.
    ''' </summary>
    Private fProgress As frmProgreso
    ''' <summary>
    ''' The owner passed to IniciarProgreso, kept so that TerminarProgreso can reactivate it; it is
    ''' Nothing for an unowned progress window.
    ''' </summary>
    Private fModal As Form
    ''' <summary>
    ''' The grid column that AgregarLineaSuma labels as the totals cell; ProcesarColumnaSuma appends
    ''' the record count to it. It stays empty until AgregarLineaSuma runs.
    ''' </summary>
    Private vbColumnaTotalizar As String

#Region "Estructuras internas"

    ''' <summary>
    ''' Clase para ordenar un listview por encabezados.
    ''' </summary>
    Public Class clsOrdenarLista
        Implements IComparer
        Implements IDisposable

        ''' <summary>
        ''' The SubItems index compared, where 0 is the item's own text; each compared item needs at
        ''' least iColumn + 1 subitems, or the indexer throws.
        ''' </summary>
        Private iColumn As Integer
        Private disposed As Boolean = False
        ''' <summary>
        ''' Left at 0 by the parameterless constructor, and Compare treats any value other than 1 as
        ''' descending, so that instance sorts in descending order.
        ''' </summary>
        Private intOrden As Integer

        Public Sub New()
            iColumn = 0
        End Sub

        ''' <summary>The orders mOrden takes: 1 ascending, any other value descending.</summary>
        Public Enum enumOrden As Integer
            Ascendente = 1
            Descendente = 2
        End Enum

        ''' <summary>
        ''' mOrden takes the enumOrden values as plain integers, e.g. New clsOrdenarLista(0, 1)
        ''' gives the ascending first-column sort that ProcesarUltimo installs.
        ''' </summary>
        Public Sub New(ByVal column As Integer, ByVal mOrden As Integer)
            iColumn = column
            intOrden = mOrden
        End Sub

#Region " Miembros del IComparer "
        ''' <summary>
        ''' Compara el nombre de dos elementos en el list view.
        ''' </summary>
        ''' <param name="x">Elemento X.</param>
        ''' <param name="y">Elemento Y.</param>
        ''' <returns>Entero (-1: menor, 0: igual, 1: mayor)</returns>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Compares the subitem texts as strings with String.Compare, so numbers sort by text:
            ' "10" comes before "9". Both arguments must be ListViewItems, or the CType throws.
            If intOrden = 1 Then
                Return String.Compare(CType(x, ListViewItem).SubItems(iColumn).Text, CType(y, ListViewItem).SubItems(iColumn).Text)
            Else
                ' Descending order is obtained by swapping the arguments rather than by negating
                ' the result.
                Return String.Compare(CType(y, ListViewItem).SubItems(iColumn).Text, CType(x, ListViewItem).SubItems(iColumn).Text)
            End If
        End Function 'Compare
#End Region

#Region "Miembros de IDisposable"
        ''' <summary>
        ''' Descarga de memoria del objeto.
        ''' </summary>
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Only records the flag; no other member reads it and the class holds nothing else to
            ' release.
            disposed = True
        End Sub

        ''' <summary>
        ''' Descarga de memoria del objeto.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

#End Region

#Region "Constructor - Destructor"

    ''' <summary>
    ''' Every new instance replaces the application-wide AppUtilities.Icons, so icons handed out
    ''' earlier by another instance come from the replaced set.
    ''' </summary>
    Public Sub New()
        vbColumnaTotalizar = String.Empty

        AppUtilities.Icons = New clsIconos
        ' Ensures the temp folder exists before any GuardarImagenVentana or
        ' GuardarPropiedadVentana call writes into it.
        VerificarRutaImagenVentana()
    End Sub

    ''' <summary>
    ''' After this call AppUtilities.Icons is Nothing, so the icon properties and the image cells of
    ''' AgregarLineaSuma can be used only between construction and Terminar.
    ''' </summary>
    Public Sub Terminar()
        AppUtilities.Icons.Dispose()
        AppUtilities.Icons = Nothing
    End Sub

#End Region

#Region "Manejo de memoria"

    ''' <summary>
    ''' Forces an immediate garbage collection of all generations, then calls
    ''' GC.WaitForFullGCComplete.
    ''' </summary>
    Public Sub LimpiarMemoria()
        GC.Collect()
        GC.WaitForFullGCComplete()
    End Sub

    ''' <summary>
    ''' Empties a container from its last child to its first, recursing into nested containers
    ''' first, and disposes each removed control. The loop re-reads Controls.Count after every
    ''' removal and ends when the container is empty.
    ''' </summary>
    Public Sub DescargarObjetos(ByVal Objeto As Control)
        Dim iObjeto As Control
        While Objeto.Controls.Count > 0
            iObjeto = Objeto.Controls.Item(Objeto.Controls.Count - 1)
            If iObjeto.HasChildren Then
                ' UserControls are not recursed into, so their inner children are left to the
                ' UserControl's own Dispose; the UserControl itself is still removed and disposed
                ' below.
                If Not TypeOf iObjeto Is UserControl Then DescargarObjetos(iObjeto)
            End If
            Objeto.Controls.Remove(iObjeto)
            iObjeto.Dispose()
        End While
    End Sub
    Public Sub LimpiarVentana(ByRef Objeto As Control)
        AppUtilities.ClearControls(Objeto)
    End Sub
    ''' <summary>
    ''' Recolors controls by the first three characters of their name: one prefix gets white and two
    ''' others get the window background color from AppUtilities.Colors. Names of three or fewer
    ''' characters keep their color, but the walk still descends into them.
    ''' </summary>
    Public Sub QuitarValidacion(ByRef Objeto As Control)
        Dim iObjeto As Control
        Dim strClase As String
        For Each iObjeto In Objeto.Controls
            If iObjeto.Name.Length > 3 Then
                strClase = iObjeto.Name.Substring(0, 3)
                Select Case strClase
                    Case ResourceStringDecoder.GetString(1884954062)
                        iObjeto.BackColor = Color.White
                    Case ResourceStringDecoder.GetString(1884970644), ResourceStringDecoder.GetString(1884953984)
                        iObjeto.BackColor = AppUtilities.Colors.FondoVentana(False)
                End Select
            End If
            If iObjeto.HasChildren Then
                ' Like DescargarObjetos, the walk stops at UserControls so their internal fields
                ' keep their own colors.
                If Not TypeOf iObjeto Is UserControl Then QuitarValidacion(iObjeto)
            End If
        Next
    End Sub
    Public Sub EnlazarEventosVentana(ByRef Objeto As Control, ByVal dGotFocus As System.EventHandler, ByVal dLostFocus As System.EventHandler, ByVal dTextChanged As System.EventHandler, ByVal dKeyDown As System.Windows.Forms.KeyEventHandler)
        AppUtilities.AttachTextBoxEvents(Objeto, dGotFocus, dLostFocus, dTextChanged, dKeyDown)
    End Sub
    Public Sub DesenlazarEventosVentana(ByRef Objeto As Control, ByVal dGotFocus As System.EventHandler, ByVal dLostFocus As System.EventHandler, ByVal dTextChanged As System.EventHandler, ByVal dKeyDown As System.Windows.Forms.KeyEventHandler)
        AppUtilities.DetachTextBoxEvents(Objeto, dGotFocus, dLostFocus, dTextChanged, dKeyDown)
    End Sub

#End Region

#Region "Manejo de Barra de Herramientas y Botones"
    Public Sub AgregarSeparador(ByRef mObjeto As System.Windows.Forms.ToolStrip, ByVal mNombre As String, Optional ByVal mLugar As String = "")
        AppUtilities.AddToolStripSeparator(mObjeto, mNombre, mLugar)
    End Sub
    Public Sub BloquearVentana(ByRef Objeto As Control, ByVal Valor As Boolean)
        AppUtilities.SetControlsReadOnly(Objeto, Valor)
    End Sub
    ''' <summary>
    ''' Reads the focused index before the optional clear; with nothing focused, Ultimo keeps the
    ''' caller's value (0 by default). BeginUpdate here must be balanced by the EndUpdate in
    ''' ProcesarUltimo or SeleccionarUltimo.
    ''' </summary>
    Public Sub ObtenerUltimo(ByVal Objeto As ListView, Optional ByRef Ultimo As Integer = 0, Optional ByVal Limpiar As Boolean = False)
        If Objeto.FocusedItem IsNot Nothing Then Ultimo = Objeto.FocusedItem.Index
        Objeto.BeginUpdate()
        If Limpiar Then Objeto.Items.Clear()
    End Sub
    ''' <summary>
    ''' Uses the first entry of SelectedRows; SuspendLayout is balanced by the ResumeLayout in the
    ''' DataGridView SeleccionarUltimo.
    ''' </summary>
    Public Sub ObtenerUltimo(ByVal Objeto As DataGridView, Optional ByRef Ultimo As Integer = 0)
        If Objeto.SelectedRows.Count > 0 Then Ultimo = Objeto.SelectedRows(0).Index
        Objeto.SuspendLayout()
    End Sub
    ''' <summary>
    ''' Ends the BeginUpdate of ObtenerUltimo right away but defers the selection by a 100 ms
    ''' one-shot timer, so the list finishes redrawing its refilled items before Ultimo is selected.
    ''' </summary>
    Public Sub ProcesarUltimo(ByVal Objeto As ListView, ByVal Ultimo As Integer, ByVal Ordenar As Boolean)
        If Ordenar = True Then
            ' Ordenar installs a fresh ascending sorter on the first column, which also re-sorts
            ' the items already in the list.
            Objeto.ListViewItemSorter = New clsOrdenarLista(0, 1)
            Objeto.Tag = 0
        End If
        Objeto.EndUpdate()

        ' This is the Windows Forms timer, so the Tick runs on the UI thread through the message
        ' loop after this method returns; setting the fields after Start is therefore still in
        ' time.
        Dim iTimer As New Timer
        With iTimer
            AddHandler .Tick, AddressOf TimerProcesarUltimo
            .Interval = 100
            .Start()
        End With
        iTimerObjeto = Objeto
        iTimerUltimo = Ultimo
    End Sub
    ''' <summary>
    ''' Runs once: it stops, unhooks and disposes its own timer, then selects with SinFoco and
    ''' ForzarCFG both False, so the selection happens only when the main-form name test in
    ''' SeleccionarUltimo passes.
    ''' </summary>
    Private Sub TimerProcesarUltimo(ByVal sender As Object, ByVal e As System.EventArgs)
        With CType(sender, Timer)
            .Stop()
            RemoveHandler .Tick, AddressOf TimerProcesarUltimo
            .Dispose()
        End With
        ' Clears only the local parameter; the timer was already disposed just above.
        sender = Nothing
        SeleccionarUltimo(iTimerObjeto, iTimerUltimo, False, False)
    End Sub
    ''' <summary>
    ''' Selects only when the main form's Name equals a fixed string or ForzarCFG is set, but always
    ''' calls EndUpdate. Ultimo is clamped only from above: with 5 items, 7 becomes 4, while a
    ''' negative index makes Item throw.
    ''' </summary>
    Public Sub SeleccionarUltimo(ByVal Objeto As ListView, ByVal Ultimo As Integer, Optional ByVal SinFoco As Boolean = False, Optional ByVal ForzarCFG As Boolean = False)
        If AppUtilities.MainForm.Name = ResourceStringDecoder.GetString(1884965221) Or ForzarCFG Then
            With Objeto.Items
                If .Count > 0 Then
                    If Ultimo > .Count - 1 Then Ultimo = .Count - 1
                    .Item(Ultimo).Selected = True
                    .Item(Ultimo).EnsureVisible()
                    ' SinFoco True selects and scrolls to the item but leaves FocusedItem where it
                    ' was.
                    If SinFoco = False Then Objeto.FocusedItem = .Item(Ultimo)
                End If
            End With
        End If
        Objeto.EndUpdate()
    End Sub
    ''' <summary>
    ''' Clamps like the ListView version, but a negative Ultimo, or a grid with no rows, simply
    ''' selects nothing before ResumeLayout.
    ''' </summary>
    Public Sub SeleccionarUltimo(ByVal Objeto As DataGridView, ByVal Ultimo As Integer)
        With Objeto.Rows
            If .Count > 0 Then
                If Ultimo > .Count - 1 Then Ultimo = .Count - 1
                If Ultimo > -1 Then .Item(Ultimo).Selected = True
            End If
        End With
        Objeto.ResumeLayout()
    End Sub
    ''' <summary>
    ''' The focus is set through AppUtilities' timer rather than immediately, with CampoRequerido
    ''' passed through.
    ''' </summary>
    Public Sub DarFoco(ByVal Objeto As Control, Optional ByVal CampoRequerido As Boolean = False)
        AppUtilities.StartFocusTimer(Objeto, CampoRequerido)
    End Sub
#End Region

#Region "Formatos de Valor"
    ''' <summary>
    ''' Formato, FormatoValor and FormatoTexto hand the value or TextBox, the tvTipoCampo and the
    ''' optional length straight to the matching AppUtilities formatters.
    ''' </summary>
    Public Function Formato(ByVal mValor As Object, ByVal mTipoCampo As tvTipoCampo, Optional ByVal mLongitud As Integer = 0, Optional ByVal mCeros As Boolean = True, Optional ByVal ActivarManejoTexto As Boolean = False) As String
        Return AppUtilities.FormatFieldValue(mValor, mTipoCampo, mLongitud, mCeros, ActivarManejoTexto)
    End Function
    Public Function FormatoValor(ByRef mControl As TextBox, ByVal mTipoCampo As tvTipoCampo, Optional ByVal mLongitud As Integer = 0) As Object
        Return AppUtilities.ValidateTextBox(mControl, mTipoCampo, mLongitud)
    End Function
    Public Sub FormatoTexto(ByVal mControl As TextBox, ByVal mTipoCampo As tvTipoCampo, Optional ByVal mLongitud As Integer = 0, Optional ByVal ActivarManejoTexto As Boolean = False)
        AppUtilities.FormatTextBoxInput(mControl, mTipoCampo, mLongitud, ActivarManejoTexto)
    End Sub

#End Region

#Region "Accesor a Iconografía del Sistema"
    ''' <summary>
    ''' These icon members read AppUtilities.Icons, which the constructor creates and Terminar sets
    ''' to Nothing.
    ''' </summary>
    Public ReadOnly Property IconosGeneral() As System.Windows.Forms.ImageList
        Get
            Return AppUtilities.Icons.IconosGeneral
        End Get
    End Property
    Public ReadOnly Property IconosGeneral8() As System.Windows.Forms.ImageList
        Get
            Return AppUtilities.Icons.IconosGeneral8
        End Get
    End Property
    Public ReadOnly Property IconosBandera() As System.Windows.Forms.ImageList
        Get
            Return AppUtilities.Icons.IconosBandera
        End Get
    End Property
    Public ReadOnly Property IconosEstado() As System.Windows.Forms.ImageList
        Get
            Return AppUtilities.Icons.IconosEstado
        End Get
    End Property
    ''' <summary>
    ''' Being the Default property, it lets callers write instance(tipo) to obtain the
    ''' ImagenTipoObjeto48 image for an object type.
    ''' </summary>
    Default Public ReadOnly Property ImagenTipoObjeto48(ByVal Objeto As Int64) As Image
        Get
            Return AppUtilities.Icons.ImagenTipoObjeto48(Objeto)
        End Get
    End Property
    Public ReadOnly Property ImagenTipoObjeto32(ByVal Objeto As Int64) As Image
        Get
            Return AppUtilities.Icons.ImagenTipoObjeto32(Objeto)
        End Get
    End Property
    Public ReadOnly Property ImagenTipoObjeto120(ByVal Objeto As Int64) As Image
        Get
            Return AppUtilities.Icons.ImagenTipoObjeto120(Objeto)
        End Get
    End Property
    Public ReadOnly Property ImagenTipoActividad120(ByVal Objeto As Int64) As Image
        Get
            Return AppUtilities.Icons.ImagenTipoActividad120(Objeto)
        End Get
    End Property
    Public ReadOnly Property ImagenTipoActividad48(ByVal Objeto As Int64) As Image
        Get
            Return AppUtilities.Icons.ImagenTipoActividad48(Objeto)
        End Get
    End Property
    Public ReadOnly Property ImagenTipoActividad32(ByVal Objeto As Int64) As Image
        Get
            Return AppUtilities.Icons.ImagenTipoActividad32(Objeto)
        End Get
    End Property

    ''' <summary>
    ''' Obtiene la llave primaria.
    ''' </summary>
    ''' <param name="Objeto">Listview</param>
    ''' <returns>Valor entero de la llave primaria</returns>
    Public Function ItemID(ByVal Objeto As ListView) As Int64
        Return AppUtilities.GetSelectedListViewId(Objeto)
    End Function

    ''' <summary>
    ''' Obtiene la llave primaria.
    ''' </summary>
    ''' <param name="Objeto">DataGridView.</param>
    ''' <returns>Valor entero de la llave primaria</returns>
    Public Function ItemID(ByVal Objeto As DataGridView) As Int64
        Return AppUtilities.GetSelectedRowId(Objeto)
    End Function

    ''' <summary>
    ''' Obtiene la llave primaria.
    ''' </summary>
    ''' <param name="Objeto">Listbox.</param>
    ''' <returns>Valor entero de la llave primaria</returns>
    Public Function ItemID(ByVal Objeto As ListBox) As Int64
        ' Unlike the other ItemID overloads, this one returns whatever
        ' AppUtilities.GetSelectedListIndex yields for the ListBox.
        Return AppUtilities.GetSelectedListIndex(Objeto)
    End Function

    ''' <summary>
    ''' Obtiene la llave primaria.
    ''' </summary>
    ''' <param name="Objeto">DataGridView.</param>
    ''' <param name="Columna">Columna a procesar.</param>
    ''' <returns>Valor con la llave primaria similar basado en el DataGridView.</returns>
    Public Function ItemID(ByVal Objeto As DataGridView, ByVal Columna As String) As Int64
        ' Reads the id from the named column of the DataGridView, through
        ' AppUtilities.GetSelectedCellId.
        Return AppUtilities.GetSelectedCellId(Objeto, Columna)
    End Function

#End Region

#Region "Manejo de Propiedades"

    Public Sub BotonVisible(ByVal Barra As ToolStrip, ByVal mNombre As String, ByVal Visible As Boolean, Optional ByVal Permanente As Boolean = False)
        ' Permanente is passed through to SetToolItemVisible together with the item name and the
        ' visibility flag.
        AppUtilities.SetToolItemVisible(Barra, mNombre, Visible, Permanente)
    End Sub
    Public Sub BotonEnabled(ByVal Barra As ToolStrip, ByVal mNombre As String, ByVal Visible As Boolean)
        AppUtilities.SetToolItemEnabled(Barra, mNombre, Visible)
    End Sub

#End Region

#Region "Cálculos"
    ''' <summary>
    ''' Joins seven pieces: the count from EdadTotalDias, two fixed texts (one padded to 13 by
    ''' DataQueries.PadStringToLength), the remainder from EdadTotalMeses, and two more fixed texts
    ''' (one padded to 14).
    ''' </summary>
    Public Function EdadTotal(ByVal Valor As Date, Optional ByVal Cumplidos As Byte = 1) As String
        ' Declares indexes 0 through 6, one for each piece concatenated below.
        Dim strRegreso(6) As String
        strRegreso(0) = CStr(EdadTotalDias(Valor, Cumplidos))
        strRegreso(1) = ResourceStringDecoder.GetString(1884948380)
        strRegreso(2) = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 13)
        strRegreso(3) = ResourceStringDecoder.GetString(1884961963)
        strRegreso(4) = CStr(EdadTotalMeses(Valor))
        strRegreso(5) = ResourceStringDecoder.GetString(1884948380)
        strRegreso(6) = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 14)
        Return String.Concat(strRegreso)
    End Function
    Private Function EdadTotalDias(ByVal Nacimiento As Date, ByVal Cumplidos As Byte) As Integer
        If Cumplidos = 0 Then
            ' With Cumplidos 0 the result is the raw DateDiff count for this interval string,
            ' without dividing by 12.
            Return CInt(DateDiff(ResourceStringDecoder.GetString(1884970654), Nacimiento, Now.Date))
        Else
            ' Divides the DateDiff count by 12 and truncates; a count of 14 gives 1, and
            ' EdadTotalMeses gives 14 Mod 12 = 2. Int rounds toward negative infinity, so a future
            ' date with a count of -5 gives -1, not 0.
            Return CInt(Int(DateDiff(ResourceStringDecoder.GetString(1884970601), Nacimiento, Now.Date) / 12))
        End If
    End Function
    Private Function EdadTotalMeses(ByVal Nacimiento As Date) As Integer
        ' VB Mod keeps the sign of the dividend, so the same count of -5 returns -5 here.
        Return CInt(DateDiff(ResourceStringDecoder.GetString(1884970601), Nacimiento, Now.Date) Mod 12)
    End Function

    Public Function CantidadLetra(ByVal mCantidad As Decimal, ByVal mSingular As String, ByVal mPlural As String, ByVal mFinal As String) As String
        Return AppUtilities.NumberToWords(mCantidad, mSingular, mPlural, mFinal)
    End Function

    ''' <summary>
    ''' The result is what AppUtilities.CalculateMonthlyPayment returns for the amount to finance,
    ''' the number of payments and the rate.
    ''' </summary>
    Public Function CalcularSaldoInsoluto(ByVal Financiar As Decimal, ByVal TotalPagos As Decimal, ByVal Interes As Decimal) As Decimal
        Return AppUtilities.CalculateMonthlyPayment(Financiar, TotalPagos, Interes)
    End Function
#End Region

#Region "Manejo de Listas"
    ''' <summary>
    ''' Returns False without touching the list when nothing is focused or when the user answers No;
    ''' No is the default button. An empty Mensaje removes without asking.
    ''' </summary>
    Public Function QuitarElemento(ByVal Objeto As ListView, ByVal Mensaje As String) As Boolean
        With Objeto
            If .FocusedItem Is Nothing Then Return False
            If Mensaje.Length > 0 Then
                If MsgBox(Mensaje, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, AppUtilities.CurrentUserName) = MsgBoxResult.No Then Return False
            End If
            Dim Ultimo As Integer
            ' ObtenerUltimo saves the focused index and begins an update; SeleccionarUltimo then
            ' ends it and reselects the item that moved into that index, e.g. removing index 4 of
            ' 5 clamps to the new last index, 3.
            ObtenerUltimo(Objeto, Ultimo)
            .Items.Remove(.FocusedItem)
            SeleccionarUltimo(Objeto, Ultimo)
        End With
        DarFoco(Objeto)
        Return True
    End Function
    ''' <summary>
    ''' Moves the focused item up one place by removing it and inserting a clone; the first item, or
    ''' no focused item, leaves the list unchanged.
    ''' </summary>
    Public Sub SubirElemento(ByVal Objeto As ListView)
        With Objeto
            Dim UltimoItem As ListViewItem = .FocusedItem
            If UltimoItem Is Nothing Then Exit Sub
            Dim Ultimo As Integer = UltimoItem.Index
            If Ultimo = 0 Then Exit Sub
            Dim ElementoNuevo As ListViewItem = CType(UltimoItem.Clone, ListViewItem)
            ' The Name key is set on the clone so that keyed lookups in Items still find the moved
            ' item.
            ElementoNuevo.Name = UltimoItem.Name
            .Items.Remove(UltimoItem)
            .Items.Insert(Ultimo - 1, ElementoNuevo)
            ' ForzarCFG True makes the moved item selected whatever the main form's name.
            SeleccionarUltimo(Objeto, Ultimo - 1, , True)
            AppUtilities.StartFocusTimer(Objeto, False)
        End With
    End Sub
    ''' <summary>
    ''' Mirror of SubirElemento: moves the focused item down one place and leaves the last item
    ''' where it is.
    ''' </summary>
    Public Sub BajarElemento(ByVal Objeto As ListView)
        With Objeto
            Dim UltimoItem As ListViewItem = .FocusedItem
            If UltimoItem Is Nothing Then Exit Sub
            Dim Ultimo As Integer = UltimoItem.Index
            If Ultimo = .Items.Count - 1 Then Exit Sub
            Dim ElementoNuevo As ListViewItem = CType(UltimoItem.Clone, ListViewItem)
            ElementoNuevo.Name = UltimoItem.Name
            .Items.Remove(UltimoItem)
            .Items.Insert(Ultimo + 1, ElementoNuevo)
            SeleccionarUltimo(Objeto, Ultimo + 1, , True)
            AppUtilities.StartFocusTimer(Objeto, False)
        End With
    End Sub
#End Region

#Region "Acentos"
    Public Function QuitarAcento(ByVal Var As String) As String
        Return AppUtilities.RemoveAccents(Var)
    End Function
#End Region

#Region "Manejo de Fecha"
    ''' <summary>
    ''' The four date helpers pass the Date and the Comillas flag unchanged to the matching
    ''' AppUtilities formatter; FechaCorteMysql uses FormatLastDayOfMonth.
    ''' </summary>
    Public Function FechaMySQL(ByVal Valor As Date, Optional ByVal Comillas As Boolean = True) As String
        Return AppUtilities.FormatDate(Valor, Comillas)
    End Function
    Public Function HoraMySQL(ByVal Valor As Date, Optional ByVal Comillas As Boolean = True) As String
        Return AppUtilities.FormatTime(Valor, Comillas)
    End Function
    Public Function FechaHoraMySQL(ByVal Valor As Date, Optional ByVal Comillas As Boolean = True) As String
        Return AppUtilities.FormatDateTime(Valor, Comillas)
    End Function
    Public Function FechaCorteMysql(ByVal Valor As Date, Optional ByVal Comillas As Boolean = True) As String
        Return AppUtilities.FormatLastDayOfMonth(Valor, Comillas)
    End Function
#End Region

#Region "Apertura Guardar Archivos"
    ''' <summary>
    ''' Llave, the extension filter, the default extension and the initial file name all go
    ''' unchanged to AppUtilities' dialog helpers, which return the chosen path.
    ''' </summary>
    Public Function AbrirArchivo(ByVal Llave As String, ByVal Extensiones As String, ByVal ExtensionDefault As String, Optional ByVal NombreArchivo As String = "") As String
        Return AppUtilities.ShowOpenFileDialog(Llave, Extensiones, ExtensionDefault, NombreArchivo)
    End Function
    Public Function GuardarArchivo(ByVal Llave As String, ByVal Extensiones As String, ByVal ExtensionDefault As String, Optional ByVal NombreArchivo As String = "") As String
        Return AppUtilities.ShowSaveFileDialog(Llave, Extensiones, ExtensionDefault, NombreArchivo)
    End Function
#End Region

#Region "Barra de Progreso"

    ''' <summary>
    ''' Inicia el proceso de la barra de progreso.
    ''' </summary>
    ''' <param name="Paso">Paso actual.</param>
    ''' <param name="PorAvance">True - Avance por pasos | False - Avance por Ciclos.</param>
    ''' <param name="Total">Total de pasos</param>
    ''' <param name="Modal">Ventana donde se asocia la barra de avance. Nothing - Desasociado de una ventana.</param>
    Public Sub IniciarProgreso(ByVal Paso As Integer, ByVal PorAvance As Boolean, ByVal Total As Integer, ByVal Modal As Form)
        ' Each call creates a new window. fProgress keeps only the latest one, so TerminarProgreso
        ' must close one run before the next starts.
        fProgress = New frmProgreso
        With fProgress
            If PorAvance Then
                ' PorAvance chooses between stepwise and percentage mode; in both, Paso is the
                ' property index and Total the value assigned.
                .PorPaso(Paso) = Total
            Else
                .PorPorcentaje(Paso) = Total
            End If
            If Modal IsNot Nothing Then
                ' Show(Modal) makes the progress window owned by Modal, so it stays above that
                ' form.
                .Show(Modal)
            Else
                .Show()
            End If
            fModal = Modal
            ' Refresh paints the window at once, before the caller's work begins to block the UI
            ' thread.
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Avanza en un Paso en el proceso.
    ''' </summary>
    Public Sub Avanzar()
        ' Avanzar, AvanceActual and MostrarMensajeAvance all need an open progress window; after
        ' TerminarProgreso, fProgress is Nothing and they throw NullReferenceException.
        fProgress.Avanzar()
    End Sub

    ''' <summary>
    ''' Establece el avance de la barra de progreso.
    ''' </summary>
    ''' <param name="Valor">Valor del avance.</param>
    Public Sub AvanceActual(ByVal Valor As Integer)
        fProgress.AvanceActual(Valor)
    End Sub

    ''' <summary>
    ''' Termina el proceso de la barra de progreso.
    ''' </summary>
    Public Sub TerminarProgreso()
        ' Returns at once when no progress window is open, so extra calls do nothing.
        If fProgress Is Nothing Then Exit Sub
        fProgress.Dispose()
        fProgress = Nothing
        ' Reactivates the owner so focus returns to it once the progress window is gone.
        If fModal IsNot Nothing Then fModal.Activate()
        fModal = Nothing
    End Sub


    ''' <summary>
    ''' Muestra el mensaje de la barra de progreso.
    ''' </summary>
    ''' <param name="Var">Mensaje a mostrar.</param>
    Public Sub MostrarMensajeAvance(ByVal Var As String)
        fProgress.MostrarMensaje(Var)
    End Sub

#End Region

#Region "Clonar objetos"

    ''' <summary>
    ''' Clona una variable de Object.
    ''' </summary>
    ''' <param name="obj">Variable a clonar.</param>
    ''' <returns>Copia del contenido.</returns>
    Public Function ClonarObjeto(ByVal obj As Object) As Object
        ' Makes a deep copy by serializing obj with BinaryFormatter into memory and reading it
        ' back; obj and everything it references must be serializable, or Serialize throws.
        Dim objMemory As New IO.MemoryStream
        Dim objRegreso As Object = Nothing
        Try
            Dim objFormat As New BinaryFormatter
            objFormat.Serialize(objMemory, obj)
            ' Rewinds the stream so that Deserialize reads from the first byte written.
            objMemory.Position = 0
            objRegreso = objFormat.Deserialize(objMemory)
        Finally
            ' The stream is closed whether or not serialization fails; any exception still
            ' propagates to the caller.
            objMemory.Close()
        End Try
        Return objRegreso
    End Function

#End Region

#Region "Manejador del Tiempo"

    ''' <summary>
    ''' Convierte un tiempo dado en milisegundo a un tipo de tiempo especificado.
    ''' </summary>
    ''' <param name="Tiempo">Valor en milisegundos.</param>
    ''' <param name="TipoTiempo">Tipo de salida.</param>
    ''' <returns>Valor convertido a tipo de salida.</returns>
    Public Function MostrarTiempo(ByVal Tiempo As Long, ByVal TipoTiempo As grTipoTiempo) As String
        Return AppUtilities.FormatDuration(Tiempo, TipoTiempo)
    End Function

    ''' <summary>
    ''' Convierte un tiempo de dos fechas dadas a un tipo de tiempo especificado.
    ''' </summary>
    ''' <param name="FechaIni">Fecha de inicio.</param>
    ''' <param name="FechaFin">Fecha de fin.</param>
    ''' <param name="TipoTiempo">Tipo de tiempo a convertir.</param>
    ''' <returns>Valor de conversión a tipo de tiempo.</returns>
    Public Function MostrarTiempo(ByVal FechaIni As Date, ByVal FechaFin As Date, ByVal TipoTiempo As grTipoTiempo) As String
        Return AppUtilities.GetTimeDifference(FechaIni, FechaFin, TipoTiempo)
    End Function

#End Region

#Region "Envio de Correo"
    ''' <summary>
    ''' Envia un correo electrónico.
    ''' </summary>
    ''' <returns>Mensaje de error de envio.</returns>
    Public Function EnviarCorreoUnico(ByVal mEmpresa As Int64, ByVal mIndiceCuentaCorreo As Int64, ByVal mCorreoDestino() As String, ByVal mNombreDestino() As String, ByVal mAsunto As String, ByVal mMensajeTexto As String, ByVal mMensajeHTML As String, ByVal intConexion As clsConexion, ByVal mMostrarMensajes As Boolean, ByVal Forzar As Boolean, ByVal mHTML As Boolean, ByRef mAdjuntos As Collection, ByVal EnvioEspecial As Boolean, Optional ByVal mDatosConexion As String = "") As String
        ' Splits mDatosConexion on a fixed separator into the array given to SendEmail; an empty
        ' string still yields a one-element array. This array goes to SendEmail before
        ' EnvioEspecial, in a different order from this method's parameters.
        Dim intDatosConexion() As String = Split(mDatosConexion, ResourceStringDecoder.GetString(1884954014))
        Return AppUtilities.SendEmail(mEmpresa, mIndiceCuentaCorreo, mCorreoDestino, mNombreDestino, mAsunto, mMensajeTexto, mMensajeHTML, intConexion, mMostrarMensajes, Forzar, mHTML, mAdjuntos, intDatosConexion, EnvioEspecial)
    End Function
#End Region

#Region "Tools"

    ''' <summary>
    ''' Obtiene los bytes de una imagen.
    ''' </summary>
    ''' <param name="Imagen">Imagen a convertir.</param>
    ''' <returns>Datos de la imagen.</returns>
    Public Function ImagenBytes(ByVal Imagen As Image) As Byte()
        Return AppUtilities.ImageToPngBytes(Imagen)
    End Function

    ''' <summary>
    ''' Obtiene los bytes de un control imagen.
    ''' </summary>
    ''' <param name="Contenedor">Contenedor de la imagen.</param>
    ''' <returns>Datos de la imagen.</returns>
    Public Function ImagenBytes(ByVal Contenedor As PictureBox) As Byte()
        Return AppUtilities.PictureBoxToBytes(Contenedor)
    End Function

    ''' <summary>
    ''' Obtiene una imagen dando bytes.
    ''' </summary>
    ''' <param name="DatosImagen">Datos de la imagen.</param>
    ''' <returns>Imagen.</returns>
    Public Function BytesImagen(ByVal DatosImagen() As Byte) As Image
        Return AppUtilities.BytesToImage(DatosImagen)
    End Function

    ''' <summary>
    ''' Convierte PX a MM
    ''' </summary>
    ''' <param name="Valor">Valor a convertir.</param>
    ''' <returns>Valor convertido.</returns>
    Public Function EscalaMM(ByVal Valor As Integer) As Double
        Return AppUtilities.PixelsToMillimeters(Valor)
    End Function

    ''' <summary>
    ''' Convierte MM a PX
    ''' </summary>
    ''' <param name="Valor">Valor a convertir.</param>
    ''' <returns>Valor convertido.</returns>
    Public Function EscalaPX(ByVal Valor As Double) As Integer
        Return AppUtilities.MillimetersToPixels(Valor)
    End Function

    ''' <summary>
    ''' Convierte el texto a mayúsculas evitando no procesar acentos y datos en minusculas
    ''' </summary>
    ''' <param name="Valor">Texto a convertir.</param>
    ''' <returns>Texto procesado.</returns>
    Public Function Mayus(ByVal Valor As String) As String
        ' The result is what AppUtilities.ToProperName produces for Valor.
        Return AppUtilities.ToProperName(Valor)
    End Function
#End Region

#Region "DataGridView"

    ''' <summary>
    ''' Pega datos del portapapeles al DataGridView.
    ''' </summary>
    ''' <param name="Objeto">DataGridView a procesar.</param>
    ''' <returns>True if any cells were modified; false otherwise.</returns>
    Public Function PegarListado(ByVal Objeto As DataGridView) As Boolean
        Return AppUtilities.PasteClipboardToGrid(Objeto)
    End Function

    ''' <summary>
    ''' Copia el DataGridView al portapapeles.
    ''' </summary>
    ''' <param name="Objeto">DataGridView.</param>
    ''' <param name="Todo">Todo el DataGridView</param>
    ''' <param name="ConEncabezado">Copiar con encabezado.</param>
    Public Sub CopiarListado(ByVal Objeto As DataGridView, ByVal Todo As Boolean, ByVal ConEncabezado As Boolean)
        AppUtilities.CopyGridToClipboard(Objeto, Todo, ConEncabezado)
    End Sub
    ''' <summary>
    ''' Copia el listview al portapapeles.
    ''' </summary>
    ''' <param name="Objeto">Listview.</param>
    ''' <param name="Todo">Todo el Listview</param>
    ''' <param name="ConEncabezado">Copiar con encabezado.</param>
    Public Sub CopiarListado(ByVal Objeto As ListView, ByVal Todo As Boolean, ByVal ConEncabezado As Boolean)
        AppUtilities.CopyListViewToClipboard(Objeto, Todo, ConEncabezado)
    End Sub

#End Region

#Region "Comparador de cadenas"

    ''' <summary>
    ''' Verifica cadenas de entrada con caracteres especiales.
    ''' </summary>
    ''' <param name="Var">Cadena a evaluar.</param>
    ''' <param name="SinCFDCaracter">No modificar el caracter *.</param>
    ''' <returns>Cadena procesada sin caracteres especiales</returns>
    ''' <remarks>Carácter de intercambio: *</remarks>
    Public Function CFDCaracter(ByVal Var As String, Optional ByVal SinCFDCaracter As Boolean = False) As String
        Return prCFDCaracter(Var, SinCFDCaracter)
    End Function

    ''' <summary>
    ''' Trims the text and turns '*', CR, LF and tab into spaces in both branches; mSinCFDCaracter
    ''' only limits the other replacements to a single fixed pair. Runs of the replacement character
    ''' are then collapsed.
    ''' </summary>
    Private Function prCFDCaracter(ByVal mCadena As String, ByVal mSinCFDCaracter As Boolean) As String
        Dim strRegreso As String = String.Empty
        If mSinCFDCaracter Then
            strRegreso = mCadena.Trim.Replace("*"c, " "c).Replace(ResourceStringDecoder.GetString(1884953930), ResourceStringDecoder.GetString(1884948380)).Replace(ControlChars.Cr, " "c).Replace(ControlChars.Lf, " "c).Replace(ControlChars.Tab, " "c)
        Else
            strRegreso = mCadena.Trim.Replace("*"c, " "c).Replace(ResourceStringDecoder.GetString(1884970609), ResourceStringDecoder.GetString(1884970617)).Replace(ResourceStringDecoder.GetString(1884950244), ResourceStringDecoder.GetString(1884970565)).Replace(ResourceStringDecoder.GetString(1884970578), ResourceStringDecoder.GetString(1884970586)).Replace(ResourceStringDecoder.GetString(1884970533), ResourceStringDecoder.GetString(1884970541)).Replace(ResourceStringDecoder.GetString(1884954306), ResourceStringDecoder.GetString(1884970552)).Replace(ResourceStringDecoder.GetString(1884953930), ResourceStringDecoder.GetString(1884948380)).Replace(ControlChars.Cr, " "c).Replace(ControlChars.Lf, " "c).Replace(ControlChars.Tab, " "c)
        End If
        ' Collapses runs by replacing StrDup copies of the first character of the fixed string,
        ' longest first: a run of 45 becomes 20+20+5, i.e. 7 characters, and the pass for 7 then
        ' turns those into 1.
        For intCiclo As Integer = 20 To 2 Step -1
            strRegreso = strRegreso.Replace(StrDup(intCiclo, ResourceStringDecoder.GetString(1884948380)), ResourceStringDecoder.GetString(1884948380))
        Next
        Return strRegreso.Trim
    End Function

#End Region

#Region "Búsqueda de cadena"

    ''' <summary>
    ''' Identificador de palabras dentro de un string.
    ''' </summary>
    ''' <param name="Cadena">Cadena a buscar.</param>
    ''' <param name="Simbolo">Identificador.</param>
    ''' <param name="Palabras">Array de cadenas encontradas.</param>
    ''' <remarks>La cadena sólo afecta el simbolo identificador.</remarks>
    Public Sub CadenaBuscar(ByRef Cadena As String, ByVal Simbolo As String, ByRef Palabras() As String)
        AppUtilities.SplitAddressLines(Cadena, Simbolo, Palabras)
    End Sub

#End Region

#Region "Servicio de Indice de índice Saltar de control Captura"


    ''' <summary>
    ''' Procesar indice saltar de un objeto ListView
    ''' </summary>
    ''' <param name="IndiceSaltar">Arreglo de indice saltar.</param>
    ''' <param name="Objeto">Listview.</param>
    Public Sub ProcesarIndiceSaltar(ByRef IndiceSaltar() As Int64, ByVal Objeto As ListView)
        AppUtilities.GetListViewIds(IndiceSaltar, Objeto)
    End Sub

    ''' <summary>
    ''' Procesar indice saltar de un objeto Captura.
    ''' </summary>
    ''' <param name="IndiceSaltar">Arreglo de indice saltar.</param>
    ''' <param name="Objeto">Objeto de tipo captura.</param>
    Public Sub ProcesarIndiceSaltar(ByRef IndiceSaltar() As Int64, ByVal Objeto As Captura)
        AppUtilities.GetCaptureLineIds(IndiceSaltar, Objeto)
    End Sub

#End Region

#Region "Guardar imagenes temporales del sistema"

    ''' <summary>
    ''' Inicia la carpeta de imagenes temporales por ventana del sistema.
    ''' </summary>
    Public Sub VerificarRutaImagenVentana()
        ' GetTempPath already ends with a directory separator, so the fixed string is appended
        ' directly to form the folder path.
        If Not My.Computer.FileSystem.DirectoryExists(IO.Path.GetTempPath & ResourceStringDecoder.GetString(1884947680)) Then
            My.Computer.FileSystem.CreateDirectory(IO.Path.GetTempPath & ResourceStringDecoder.GetString(1884947680))
        End If
    End Sub

    Public Sub GuardarImagenVentana(ByVal Forma As Control, ByVal Nombre As String, ByVal Empresa As Int64, ByVal Indice As Int64, ByVal SubNombre As String, ByVal SubIndice As Int64)
        ' The file name joins Nombre, Empresa, Indice, SubNombre and SubIndice with one separator,
        ' between a fixed prefix and suffix; LeerImagenVentana and BorrarImagenVentana rebuild or
        ' match the same pattern.
        Dim strArchivo As String = IO.Path.GetTempPath & ResourceStringDecoder.GetString(1884970501) & Nombre & ResourceStringDecoder.GetString(1884948887) & Empresa & ResourceStringDecoder.GetString(1884948887) & Indice & ResourceStringDecoder.GetString(1884948887) & SubNombre & ResourceStringDecoder.GetString(1884948887) & SubIndice & ResourceStringDecoder.GetString(1884970516)
        Dim strTexto As String = String.Empty
        verPropiedadesCampos(Forma, strTexto)
        ' verPropiedadesCampos puts the record separator before every record, so the leading one
        ' is dropped: "S r1 S r2" becomes "r1 S r2".
        If strTexto.StartsWith(ResourceStringDecoder.GetString(1884950252)) Then strTexto = strTexto.Substring(1)
        ' Encodes in the order Default encoding, Base64, SecurityProbe.EncodeText, and overwrites
        ' the file; LeerImagenVentana undoes these steps in reverse order.
        IO.File.WriteAllText(strArchivo, SecurityProbe.EncodeText(Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(strTexto))))
    End Sub

    ''' <summary>
    ''' Deletes the window images GuardarImagenVentana stored for a form and company, whatever
    ''' their index; the property files of GuardarPropiedadVentana (one separator fewer) stay.
    ''' </summary>
    Public Sub BorrarImagenVentana(ByVal Nombre As String, ByVal Empresa As Int64)
        Dim strSeparador As String = ResourceStringDecoder.GetString(1884948887)
        Dim strPrefijo As String = IO.Path.GetTempPath & ResourceStringDecoder.GetString(1884970501) & Nombre & strSeparador & Empresa & strSeparador
        ' The prefix may contain a subfolder, so the search runs in the directory that
        ' GetDirectoryName takes from it.
        Dim strCarpeta As String = IO.Path.GetDirectoryName(strPrefijo)
        If Not IO.Directory.Exists(strCarpeta) Then Exit Sub
        For Each strArchivo As String In IO.Directory.GetFiles(strCarpeta)
            ' After the prefix, an image file's remainder "Indice S SubNombre S SubIndice suffix"
            ' splits into at least three parts, while a property file's "Indice suffix" gives one
            ' and is skipped.
            If strArchivo.StartsWith(strPrefijo) AndAlso Split(strArchivo.Substring(strPrefijo.Length), strSeparador).Length >= 3 Then
                Try
                    ' Only IOException is ignored, so a file in use is skipped and the loop
                    ' continues; other exceptions propagate.
                    IO.File.Delete(strArchivo)
                Catch ex As IO.IOException
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps one file per Nombre, Empresa and Indice; each call adds one encoded "name Chr(255)
    ''' value" record followed by a terminator string, and Nuevo overwrites the file instead of
    ''' appending.
    ''' </summary>
    Public Sub GuardarPropiedadVentana(ByVal Nombre As String, ByVal Empresa As Int64, ByVal Indice As Int64, ByVal NombrePropiedad As String, ByVal Valor As String, Optional ByVal Nuevo As Boolean = False)
        Dim strArchivo As String = IO.Path.GetTempPath & ResourceStringDecoder.GetString(1884970501) & Nombre & ResourceStringDecoder.GetString(1884948887) & Empresa & ResourceStringDecoder.GetString(1884948887) & Indice & ResourceStringDecoder.GetString(1884970516)
        Dim strTexto() As String = New String() {NombrePropiedad, Valor}
        Dim strInfo As String = SecurityProbe.EncodeText(Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(Join(strTexto, Chr(255))))) & ResourceStringDecoder.GetString(1884950252)
        If Nuevo Then
            IO.File.WriteAllText(strArchivo, strInfo)
        Else
            ' Appending a name that is already stored adds a second record, but
            ' LeerPropiedadVentana returns the first match, so the new value is read only after a
            ' rewrite with Nuevo.
            IO.File.AppendAllText(strArchivo, strInfo)
        End If
    End Sub

    Public Function LeerPropiedadVentana(ByVal Nombre As String, ByVal Empresa As Int64, ByVal Indice As Int64, ByVal NombrePropiedad As String, Optional ByVal ValorDefault As String = "") As String
        Dim strArchivo As String = IO.Path.GetTempPath & ResourceStringDecoder.GetString(1884970501) & Nombre & ResourceStringDecoder.GetString(1884948887) & Empresa & ResourceStringDecoder.GetString(1884948887) & Indice & ResourceStringDecoder.GetString(1884970516)
        Dim strLista() As String = New String() {}
        Dim strElemento() As String
        If My.Computer.FileSystem.FileExists(strArchivo) Then
            ' Splits the file on the terminator that GuardarPropiedadVentana writes after each
            ' record, then decodes every piece in the reverse order of how it was written.
            strLista = Split(IO.File.ReadAllText(strArchivo), ResourceStringDecoder.GetString(1884950252))
            For Each strItem As String In strLista
                strElemento = Split(System.Text.Encoding.Default.GetString(Convert.FromBase64String(SecurityProbe.DecodeText(strItem))), Chr(255))
                ' A record needs both a name and a value, and matching stops at the first record
                ' with that name.
                If strElemento.Length > 1 AndAlso strElemento(0) = NombrePropiedad Then
                    Return strElemento(1)
                End If
            Next
            Return ValorDefault
        End If
        ' ValorDefault is returned both when the file is missing and when no record carries the
        ' name.
        Return ValorDefault
    End Function

    ''' <summary>
    ''' Restores what GuardarImagenVentana saved. Each record holds the parent name, control name,
    ''' text, tag or placeholder, and a fixed marker; only direct children of every control named as
    ''' the parent are updated.
    ''' </summary>
    Public Sub LeerImagenVentana(ByVal Forma As System.Windows.Forms.Control, ByVal Nombre As String, ByVal Empresa As Int64, ByVal Indice As Int64, ByVal SubNombre As String, ByVal SubIndice As Int64)
        Dim strArchivo As String = IO.Path.GetTempPath & ResourceStringDecoder.GetString(1884970501) & Nombre & ResourceStringDecoder.GetString(1884948887) & Empresa & ResourceStringDecoder.GetString(1884948887) & Indice & ResourceStringDecoder.GetString(1884948887) & SubNombre & ResourceStringDecoder.GetString(1884948887) & SubIndice & ResourceStringDecoder.GetString(1884970516)
        Dim strLista() As String = New String() {}
        If My.Computer.FileSystem.FileExists(strArchivo) Then
            Dim strInfo As String = IO.File.ReadAllText(strArchivo)
            Try
                strLista = Split(System.Text.Encoding.Default.GetString(Convert.FromBase64String(SecurityProbe.DecodeText(strInfo))), ResourceStringDecoder.GetString(1884950252))
            Catch ex As Exception
                ' If the file cannot be decoded, the method returns and leaves the form unchanged;
                ' a missing file leaves strLista empty, so nothing changes either.
                Exit Sub
            End Try
        End If
        Dim strElemento() As String
        For Each strItem As String In strLista
            strElemento = Split(strItem, Chr(255))
            If strElemento.Length > 1 Then

                For Each xControl As Control In Forma.Controls.Find(strElemento(0), True)
                    ' Searches only the direct children, since verPropiedadesCampos stored each
                    ' TextBox's immediate Parent.Name.
                    Dim cElemento() As Control = xControl.Controls.Find(strElemento(1), False)
                    For Each rControl As Control In cElemento
                        ' Find's key match ignores case, so this check on Name keeps only the
                        ' control whose name equals the stored field, and only records carrying
                        ' the marker that verPropiedadesCampos writes are applied.
                        If rControl.Name = strElemento(1) AndAlso strElemento(4) = ResourceStringDecoder.GetString(1884970987) Then
                            rControl.Text = strElemento(2)
                            ' The placeholder stands for a Tag that was Nothing or began with a
                            ' fixed prefix, so such controls keep their current Tag.
                            If strElemento(3) <> ResourceStringDecoder.GetString(1884971001) Then
                                rControl.Tag = strElemento(3)
                            End If
                        End If
                    Next
                Next

            End If
        Next
    End Sub


    ''' <summary>
    ''' Walks the container recursively, except into UserControls, and for each TextBox that is not
    ''' ReadOnly appends a separator and five Chr(255)-joined fields to vsDatos; other controls add
    ''' nothing, but their children are still visited.
    ''' </summary>
    Private Sub verPropiedadesCampos(ByVal enControl As System.Windows.Forms.Control, ByRef vsDatos As String)
        ' The same five-slot array is reused, and every slot is rewritten for each TextBox, so no
        ' field carries over from the previous one.
        Dim strDatos(4) As String
        Dim rControl As Control
        For Each rControl In enControl.Controls

            If TypeOf rControl Is TextBox Then

                If Not CType(rControl, TextBox).ReadOnly Then
                    strDatos(0) = rControl.Parent.Name
                    strDatos(1) = rControl.Name

                    strDatos(2) = rControl.Text
                    ' A Tag that is Nothing or starts with the fixed prefix is saved as the
                    ' placeholder; any other Tag goes through CStr, so 5 is saved as "5".
                    If rControl.Tag Is Nothing OrElse CStr(rControl.Tag).StartsWith(ResourceStringDecoder.GetString(1884954053)) Then
                        strDatos(3) = ResourceStringDecoder.GetString(1884971001)
                    Else
                        strDatos(3) = CStr(rControl.Tag)
                    End If

                    strDatos(4) = ResourceStringDecoder.GetString(1884970987)
                    vsDatos &= ResourceStringDecoder.GetString(1884950252) & Join(strDatos, Chr(255))
                End If
            End If

            If (rControl.HasChildren) Then
                If Not TypeOf rControl Is UserControl Then verPropiedadesCampos(rControl, vsDatos)
            End If
        Next
    End Sub

#End Region

#Region "Búsqueda"

    Public Function CadenaBuscarCliente(ByVal CadenaOriginal As String, ByVal BuscarPrincipal As Boolean, ByVal BuscarContacto As Boolean, ByVal BuscarGeneral As Boolean, Optional ByVal Tabla As String = "a.") As String
        ' Tabla, "a." by default, is passed to FormatAddress together with the three search flags.
        Return AppUtilities.FormatAddress(CadenaOriginal, BuscarPrincipal, BuscarContacto, BuscarGeneral, Tabla)
    End Function

    Public Function CadenaBuscarProducto(ByVal CadenaOriginal As String) As String
        Return AppUtilities.FormatLocationText(CadenaOriginal)
    End Function

#End Region

#Region "Sumarizar Datos"

    ''' <summary>
    ''' Suma de columnas de un DataGridView
    ''' </summary>
    ''' <param name="Columnas">Columnas a procesar.</param>
    ''' <param name="LineaDestino">Línea destino a procesar.</param>
    ''' <param name="ColumnaCondicion">Columna que valida tipo de fila.</param>
    ''' <remarks>El ColumnaCondicion debe de detectar un Tag con valor 1.</remarks>
    Public Sub ProcesarColumnaSuma(ByVal Objeto As DataGridView, ByVal Columnas() As String, ByVal LineaDestino As Integer, ByVal ColumnaCondicion As String, Optional ByVal TotalRegistros As Integer = 0, Optional ByVal ColumnasTag() As String = Nothing)
        ' Row 0 is never treated as a totals row, so a LineaDestino of 0 returns without changes.
        If LineaDestino = 0 Then Exit Sub
        Dim intCiclo1, intCiclo2, intTotales, intTotal2 As Integer
        Dim decTotales() As Decimal = {}, decTotales2() As Decimal = {}
        ' ReDim with Length gives one slot more than there are columns; the extra last slot stays
        ' 0 and is never written out.
        ReDim decTotales(Columnas.Length)
        If ColumnasTag IsNot Nothing Then ReDim decTotales2(ColumnasTag.Length)

        ' Obtener Totales
        For Each xRenglon As DataGridViewRow In Objeto.Rows
            ' The grid's last row is never summed, since AgregarLineaSuma appends the totals row
            ' there.
            If xRenglon.Index = Objeto.RowCount - 1 Then Exit For
            ' Only rows whose condition cell has Tag 1 are counted; a Nothing Tag converts to 0
            ' and is skipped. Example: values 10 (Tag 1), 5 (Tag 0) and 2.5 (Tag 1) total 12.5.
            If CByte(xRenglon.Cells(ColumnaCondicion).Tag) = 1 Then
                For intCiclo1 = 0 To Columnas.Length - 1
                    Try
                        ' CDec turns Nothing into 0, and a value that cannot be converted throws
                        ' inside the Try, so that cell adds nothing.
                        decTotales(intCiclo1) += CDec(xRenglon.Cells(Columnas(intCiclo1)).Value)
                    Catch ex As Exception
                    End Try
                Next

                If ColumnasTag IsNot Nothing Then
                    For intCiclo2 = 0 To ColumnasTag.Length - 1
                        Try
                            ' ColumnasTag columns are totaled from their cells' Tag rather than
                            ' their Value.
                            decTotales2(intCiclo2) += CDec(xRenglon.Cells(ColumnasTag(intCiclo2)).Tag)
                        Catch ex As Exception
                        End Try
                    Next
                End If
            End If
        Next

        ' Mostrar Totales
        For intTotales = 0 To Columnas.Length - 1
            Try
                ' A missing column name or an out-of-range LineaDestino is swallowed here, so the
                ' other totals are still written.
                Objeto.Rows(LineaDestino).Cells(Columnas(intTotales)).Value = decTotales(intTotales)
                Objeto.Rows(LineaDestino).Cells(Columnas(intTotales)).Tag = 0
            Catch ex As Exception
            End Try
        Next
        If ColumnasTag IsNot Nothing Then
            For intTotal2 = 0 To ColumnasTag.Length - 1
                Try
                    Objeto.Rows(LineaDestino).Cells(ColumnasTag(intTotal2)).Value = decTotales2(intTotal2)
                    Objeto.Rows(LineaDestino).Cells(ColumnasTag(intTotal2)).Tag = 0
                Catch ex As Exception
                End Try
            Next
        End If

        ' Incluir Numeros de Registro
        If TotalRegistros = 0 Then
            ' Requires a prior AgregarLineaSuma, because vbColumnaTotalizar names the label cell.
            ' With TotalRegistros 0 the count is Rows.Count - 1, every row but one, whatever their
            ' tags: 5 rows give 4. Each call extends the label rather than replacing it.
            Objeto.Rows(LineaDestino).Cells(vbColumnaTotalizar).Value = CStr(Objeto.Rows(LineaDestino).Cells(vbColumnaTotalizar).Value) & ResourceStringDecoder.GetString(1884948380) & Objeto.Rows.Count - 1
        Else
            Objeto.Rows(LineaDestino).Cells(vbColumnaTotalizar).Value = CStr(Objeto.Rows(LineaDestino).Cells(vbColumnaTotalizar).Value) & ResourceStringDecoder.GetString(1884948380) & TotalRegistros
        End If
    End Sub

    ''' <summary>
    ''' Agregar línea al final del Datagridview para procesar Totales
    ''' </summary>
    ''' <param name="Objeto">DataGridView</param>
    ''' <param name="NombreColumnaTotal">Nombre de la columna.</param>
    ''' <param name="mDecimales">Decimales a mostrar.</param>
    Public Sub AgregarLineaSuma(ByVal Objeto As DataGridView, ByVal NombreColumnaTotal As String, ByVal mDecimales As Integer)
        ' Setting RowCount adds the row, which is only possible on a grid without a DataSource.
        ' Image cells get an IconosEstado image, disable-checkbox cells are unchecked and hidden,
        ' and every other cell shares one bold right-aligned style.
        Dim objColumna As DataGridViewColumn
        Dim objCelda As DataGridViewCell
        With Objeto
            .RowCount += 1
            Dim objEstilo As New DataGridViewCellStyle
            objEstilo.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The bold font is derived from the grid's own default cell font, so the totals row
            ' keeps its family and size.
            objEstilo.Font = New Font(Objeto.DefaultCellStyle.Font, FontStyle.Bold)
            ' The number format is a fixed prefix followed by mDecimales, so 2 appends "2".
            objEstilo.Format = ResourceStringDecoder.GetString(1884970950) & mDecimales

            For Each objColumna In Objeto.Columns
                objCelda = Objeto.Rows(Objeto.RowCount - 1).Cells(objColumna.Name)
                If TypeOf Objeto.Rows(Objeto.RowCount - 1).Cells(objColumna.Name) Is DataGridViewImageCell Then
                    objCelda.Value = AppUtilities.Icons.IconosEstado.Images(ResourceStringDecoder.GetString(1884970958))
                ElseIf TypeOf Objeto.Rows(Objeto.RowCount - 1).Cells(objColumna.Name) Is DataGridViewDisableCheckBoxCell Then
                    objCelda.Value = False
                    CType(Objeto.Rows(Objeto.RowCount - 1).Cells(objColumna.Name), DataGridViewDisableCheckBoxCell).Mostrado = False
                Else
                    objCelda.Style = objEstilo
                    objCelda.Value = String.Empty
                End If
                objCelda = Nothing
            Next

            objCelda = .Rows(Objeto.RowCount - 1).Cells(NombreColumnaTotal)
            ' The label comes from AppUtilities.GetMessage; when that yields an empty string, a
            ' fixed fallback text is used instead.
            objCelda.Value = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 37, String.Empty)
            If CStr(objCelda.Value) = String.Empty Then objCelda.Value = ResourceStringDecoder.GetString(1884970921)
            ' Tag 0 on the label cell keeps this row out of ProcesarColumnaSuma when its condition
            ' column is this label column.
            objCelda.Tag = 0
            objCelda = Nothing
            ' Stored so that ProcesarColumnaSuma knows where to append the record count.
            vbColumnaTotalizar = NombreColumnaTotal
        End With
    End Sub

    ''' <summary>
    ''' Agregar línea al final del Datagridview para procesar Totales
    ''' </summary>
    ''' <param name="Objeto">DataGridView</param>
    ''' <param name="NombreColumnaTotal">Nombre de la columna a totalizar</param>
    ''' <param name="mDecimales">Decimales a mostrar.</param>
    ''' <param name="Estilo">Estilo de la línea de suma.</param>
    Public Sub AgregarLineaSuma(ByVal Objeto As DataGridView, ByVal NombreColumnaTotal As String, ByVal mDecimales As Integer, ByVal Estilo As DataGridViewCellStyle)
        ' Same as the other overload, but the plain cells take Estilo's back and fore colors,
        ' image cells take Estilo itself, and the label has no fallback text and an empty-string
        ' Tag.
        Dim objColumna As DataGridViewColumn
        Dim objCelda As DataGridViewCell
        With Objeto
            .RowCount += 1
            Dim objEstilo As New DataGridViewCellStyle
            objEstilo.BackColor = Estilo.BackColor
            objEstilo.ForeColor = Estilo.ForeColor
            objEstilo.Alignment = DataGridViewContentAlignment.MiddleRight
            objEstilo.Font = New Font(Objeto.DefaultCellStyle.Font, FontStyle.Bold)
            objEstilo.Format = ResourceStringDecoder.GetString(1884970950) & mDecimales

            For Each objColumna In Objeto.Columns
                objCelda = Objeto.Rows(Objeto.RowCount - 1).Cells(objColumna.Name)
                If TypeOf Objeto.Rows(Objeto.RowCount - 1).Cells(objColumna.Name) Is DataGridViewImageCell Then
                    objCelda.Value = AppUtilities.Icons.IconosEstado.Images(ResourceStringDecoder.GetString(1884970958))
                    objCelda.Style = Estilo
                ElseIf TypeOf Objeto.Rows(Objeto.RowCount - 1).Cells(objColumna.Name) Is DataGridViewDisableCheckBoxCell Then
                    objCelda.Value = False
                    CType(Objeto.Rows(Objeto.RowCount - 1).Cells(objColumna.Name), DataGridViewDisableCheckBoxCell).Mostrado = False
                Else
                    objCelda.Style = objEstilo
                    objCelda.Value = String.Empty
                End If
                objCelda = Nothing
            Next

            objCelda = .Rows(Objeto.RowCount - 1).Cells(NombreColumnaTotal)
            objCelda.Value = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 37, String.Empty)
            objCelda.Tag = String.Empty
            objCelda = Nothing
            vbColumnaTotalizar = NombreColumnaTotal
        End With
    End Sub

#End Region

#Region "Horarios Hábiles"

    ''' <summary>
    ''' Captura de los horarios hábiles.
    ''' </summary>
    ''' <param name="Empresa">Empresa.</param>
    ''' <returns>Colección de horarios válidos.</returns>
    Public Function IniciarHorariosHabil(ByVal intConexion As clsConexion, ByVal Empresa As Int64, ByVal TipoObjeto As dcTipoObjeto, ByVal IndiceObjeto As Int64) As Collection
        Return AppUtilities.LoadWorkSchedules(intConexion, Empresa, TipoObjeto, IndiceObjeto)
    End Function


    ''' <summary>
    ''' Termina la carga de horarios hábiles del sistema.
    ''' </summary>
    Public Sub TerminarHorariosHabil(ByVal Horarios As Collection)
        AppUtilities.ClearWorkSchedules(Horarios)
    End Sub

    ''' <summary>
    ''' Calcula la suma de Horarios Hábiles.
    ''' </summary>
    ''' <param name="Horarios">Colección de horarios definidos.</param>
    ''' <param name="FechaIni">Fecha de inicio.</param>
    ''' <param name="FechaFin">Fecha de fin.</param>
    ''' <returns>Tiempo efectivo.</returns>
    Public Function CalcularHorarioHabil(ByVal Horarios As Collection, ByVal FechaIni As Date, ByVal FechaFin As Date) As Int64
        ' Adds SumarTiempo of every schedule; each item in Horarios must be a celHorarioHabil, or
        ' the For Each cast fails, and an empty collection gives 0.
        Dim xHorario As celHorarioHabil
        Dim Tiempo As Int64 = 0
        For Each xHorario In Horarios
            Tiempo += xHorario.SumarTiempo(FechaIni, FechaFin)
        Next
        ' The sum is divided by 10,000,000 and truncated: a sum of 25,000,000 returns 2.
        Return CLng(Int(Tiempo / 10000000))
    End Function


#End Region

    Public Sub CentrarForma(ByVal FormaOrigen As Form, ByVal FormaDialogo As Form)
        AppUtilities.CenterFormOver(FormaOrigen, FormaDialogo)
    End Sub

    Public Function RFCValido(ByVal Var As String) As Boolean
        ' Passes False as the second argument of IsValidRfc.
        Return AppUtilities.IsValidRfc(Var, False)
    End Function

    Public Sub SerieFolio(ByVal SerieFolio As String, ByRef Serie As String, ByRef Folio As Int64)
        ' Serie and Folio are filled by ParseNumericPart from the combined text.
        AppUtilities.ParseNumericPart(SerieFolio, Serie, Folio)
    End Sub

    Public Function CodigoNumeroIdentificador(ByVal Valor As Int64, Optional ByVal CodigoBarras As Boolean = False) As String
        Return AppUtilities.FormatFolio(Valor, CodigoBarras)
    End Function

    Public Sub MarcarBoton(ByVal sender As Object, ByVal Valor As Boolean)
        AppUtilities.SetControlColors(sender, Valor)
    End Sub

    Public Function Comprimir(ByVal Cadena As String) As Byte()
        Return AppUtilities.CompressString(Cadena)
    End Function

    Public Function Comprimir(ByVal Datos() As Byte) As Byte()
        Return AppUtilities.CompressBytes(Datos)
    End Function

    Public Function Descomprimir(ByVal Cadena() As Byte) As String
        Return AppUtilities.DecompressToString(Cadena)
    End Function

    Public Function Descomprimir(ByVal Datos() As Byte, ByVal TamOriginal As Int64) As Byte()
        Return AppUtilities.DecompressBytes(Datos, TamOriginal)
    End Function

    Public Function EjecutarPrograma(ByVal Programa As String, ByVal Argumento As String, Optional ByVal Esperar As Boolean = True) As String
        Return AppUtilities.RunProcess(Programa, Argumento, Esperar)
    End Function

    Public Sub BotonFecha(ByVal Objeto As Button, ByVal Valor As Object, ByVal TipoCampo As tvTipoCampo)
        AppUtilities.SetButtonDate(Objeto, Valor, TipoCampo)
    End Sub

    Public Function AbrirCarpeta(ByVal Llave As String) As String
        Return AppUtilities.ShowFolderBrowser(Llave)
    End Function

    Public Function DecimalSinCero(ByVal Valor As Decimal) As String
        ' Rounds to 6 decimal places with midpoint values away from zero, so 1.0000005 becomes
        ' 1.000001, then applies a fixed format string.
        Return Decimal.Round(Valor, 6, MidpointRounding.AwayFromZero).ToString(ResourceStringDecoder.GetString(1884970880))
    End Function

    ''' <summary>
    ''' Obtiene el codigo numerico de un id del cliente con prefijo 0
    ''' </summary>
    ''' <param name="value">Valor a procesar.</param>
    ''' <returns>Codigo númerico del cliente.</returns>
    Public Function ObtenerCodigoCliente(ByVal value As String) As Int64
        Dim strNumero As New System.Text.StringBuilder
        ' The leading "0" makes a value with no digits return 0 instead of failing CLng on an
        ' empty string.
        strNumero.Append("0"c)
        For intCiclo As Integer = 0 To value.Length - 1
            If IsNumeric(value(intCiclo)) Then
                strNumero.Append(value(intCiclo))
            End If
        Next
        ' Only digit characters are kept, in order: "AB-0123" gives "00123", so 123. More digits
        ' than an Int64 can hold make CLng throw OverflowException.
        Return CLng(strNumero.ToString)
    End Function

End Class
