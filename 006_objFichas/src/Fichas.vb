''' <summary>
''' A list of selectable named entries, each drawn as a panel holding a picture box and a label and
''' stacked vertically inside pnlContenido. Iniciar must run first: it stores the menu fonts and
''' runs checks on the caller's assembly info, and only when they pass does it set Cargado and
''' create Botones, so nearly every public member returns a default or does nothing until then. Each
''' entry's state lives in a celBotonFicha stored in Botones under the same key used as the Name of
''' its three controls, which is how clicks and lookups map back to the record. Selecting an entry
''' swaps its colors and font, and BotonAplicado is raised so the host can react or cancel.
''' </summary>
Public Class Fichas
    Inherits UserControl

#Region "Definiciones Variables Generales"

    ''' <summary>
    ''' Per-entry state record kept in Botones under the key Nombre; Campo is the entry's label,
    ''' whose font is switched between normal and bold on selection.
    ''' </summary>
    Public Class celBotonFicha
        Implements IDisposable
        Public Nombre As String
        Public Mensaje As String
        Public IndiceContenido As Long
        Public Modificando As Boolean
        Public Preparado As Boolean
        Public Seleccionado As Boolean
        Public Cargado As Boolean
        Public Objeto As Object
        Public Campo As Label

        Private disposedValue As Boolean = False        ' Para detectar llamadas redundantes

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' Only drops the two references; the label itself is disposed through its parent panel
            ' in QuitarBoton, not here.
            If Not Me.disposedValue Then
                ' Liberar otros estados (objetos administrados).

                Campo = Nothing
                Objeto = Nothing
            End If
            Me.disposedValue = True
        End Sub

#Region " IDisposable Support "
        Public Sub Dispose() Implements IDisposable.Dispose
            ' No cambie este código.  Coloque el código de limpieza en Dispose (disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region
    End Class

#End Region

#Region "Metodos Constructor y Privados"

    Public Sub New()
        MyBase.New()
        ' UserPaint, AllPaintingInWmPaint and DoubleBuffer together make the control paint
        ' off-screen to avoid flicker while entries are added and recolored.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()
    End Sub

#End Region

#Region "Variables Privadas Generales"

    Private mDibujar As Boolean = False
    Private mDefaultBackColor As New Color
    Private mDefaultForeColor As New Color
    ''' <summary>
    ''' The Ficha colors are used for entries that are not selected, while mDefaultBackColor and
    ''' mDefaultForeColor are applied to the selected one.
    ''' </summary>
    Private mFichaBackColor As Color = Color.Transparent
    Private mFichaForeColor As Color = Color.Black
    Private mFuenteSistema As Font
    Private mFuenteSistemaMenuNormal As Font = Nothing
    Private mFuenteSistemaMenuNormalNegrita As Font = Nothing
    ''' <summary>
    ''' Gate flag set only after the checks in VersionCompilacionControlFichas pass and cleared
    ''' again by BorrarTodo.
    ''' </summary>
    Public Cargado As Boolean = False

    Public Botones As Collection

#End Region

    ''' <summary>
    ''' Cancelar is honored only on the click path; the other places that raise this event pass a
    ''' literal False, so a handler's change there has no effect.
    ''' </summary>
    Public Event BotonAplicado(ByVal sender As Fichas, ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean, ByVal SinAccion As Boolean)

    ''' <summary>
    ''' The fonts are stored before the checks run, but Botones and mFuenteSistema are created only
    ''' if every check passes.
    ''' </summary>
    Public Sub Iniciar(ByVal mAplicacion As Object, ByVal mFuenteSistemaMenuNormal As Font, ByVal mFuenteSistemaMenuNormalNegrita As Font)
        Me.mFuenteSistemaMenuNormal = mFuenteSistemaMenuNormal
        Me.mFuenteSistemaMenuNormalNegrita = mFuenteSistemaMenuNormalNegrita
        VersionCompilacionControlFichas(mAplicacion)
    End Sub

#Region "Metodos Privados"


    Private Sub VersionCompilacionControlFichas(ByVal mAplicacion As Object)

        ' The argument must really be an AssemblyInfo; any other object makes this cast throw.
        Dim sInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = CType(mAplicacion, Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)

        'Comprobaciones
        If sInfo.AssemblyName <> "VisualGarbelia" And _
           sInfo.AssemblyName <> "VisualOftalmo" And _
           sInfo.AssemblyName <> "Garbelia" And _
           sInfo.AssemblyName <> "LANVERIX" And _
           sInfo.AssemblyName <> "LANVERIX_VS" Then MostrarMensajeErrores(8) : Exit Sub
        If sInfo.Version.Major <> 4 And sInfo.Version.Minor <> 0 Then MostrarMensajeErrores(2) : Exit Sub
        If sInfo.CompanyName <> "NUCLEO" Then MostrarMensajeErrores(4) : Exit Sub
        If sInfo.Trademark <> "NUCLEO" Then MostrarMensajeErrores(6) : Exit Sub
        sInfo = Nothing
        Cargado = True

        Botones = New Collection

        mFuenteSistema = New Font("Tahoma", 9.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

    End Sub

    ''' <summary>
    ''' Only the numeric code is shown to the user, with no descriptive text.
    ''' </summary>
    Private Sub MostrarMensajeErrores(ByVal ID As Long)
        MsgBox(CStr(ID), MsgBoxStyle.OkOnly)
        Do
        Loop
    End Sub

#End Region

#Region "Propiedades Publicas"

#Region "Propiedades Externas Generales"

    ''' <summary>
    ''' Reads False and ignores writes until Cargado is set.
    ''' </summary>
    Public Property Dibujar() As Boolean
        Get
            If Cargado = False Then Return False
            Return mDibujar
        End Get
        Set(ByVal value As Boolean)
            If Cargado = False Then Exit Property
            mDibujar = value
            ' Hiding the content panel and suspending layout lets many entries be added without
            ' repeated relayout; setting True reverses this and positions the entries.
            If mDibujar = False Then
                pnlContenido.Hide()
                SuspendLayout()
            Else

                pnlContenido.Show()
                ResumeLayout()
                Refresh()

                PrepararBotones()
            End If
        End Set
    End Property

#End Region

#End Region

#Region "Funciones Publicas Generales"


    ''' <summary>
    ''' Stores the unselected (Ficha) and selected (Marco) color pairs; existing entries pick them
    ''' up only when MarcarPredeterminado next recolors them.
    ''' </summary>
    Public Sub PropiedadesColor(ByVal colorFondo As Color, ByVal colorTexto As Color, _
                                ByVal colorFondoMarco As Color, ByVal colorTextoMarco As Color)
        mFichaBackColor = colorFondo
        mFichaForeColor = colorTexto
        mDefaultBackColor = colorFondoMarco
        mDefaultForeColor = colorTextoMarco

        BackColor = mFichaBackColor
        pnlContenido.BackColor = mFichaBackColor
    End Sub

#Region "Funciones Publicas de Objetos"

    ''' <summary>
    ''' Stacks every entry's panel in collection order starting at Top 15, so three entries of
    ''' height 40 land at 15, 55 and 95, and makes each visible.
    ''' </summary>
    Private Sub PrepararBotones()
        Dim objBFicha As celBotonFicha
        Dim objControl As Control
        Dim mTop As Integer = 15

        For Each objBFicha In Botones
            ' Looks up the panel by key; the panel is the only direct child of pnlContenido with
            ' that name.
            objControl = pnlContenido.Controls(objBFicha.Nombre)
            objControl.Top = mTop
            mTop += objControl.Height
            objControl.Visible = True
        Next

    End Sub

    ''' <summary>
    ''' Setting Cargado to False first makes the public members inert while the controls and records
    ''' are torn down.
    ''' </summary>
    Public Sub BorrarTodo()
        If Cargado = False Then Exit Sub
        Cargado = False
        ' Disposes every child control of this control recursively, including pnlContenido's entry
        ' panels.
        BorrarTodo(Me)

        pnlContenido.SuspendLayout()
        If Botones IsNot Nothing Then
            While Botones.Count > 0
                ' Each record is disposed and removed from the end, so the 1-based index
                ' Botones.Count stays valid on each pass.
                CType(Botones(Botones.Count), celBotonFicha).Dispose()
                Botones.Remove(Botones.Count)
            End While

            Botones.Clear()
        End If
        pnlContenido.ResumeLayout()
        GC.Collect()
        GC.WaitForFullGCComplete()
    End Sub

    ''' <summary>
    ''' Works from the last child backwards; disposing a control removes it from its parent's
    ''' Controls, which is what makes the While loop shrink and end.
    ''' </summary>
    Private Sub BorrarTodo(ByVal controlActual As Control)
        pnlContenido.SuspendLayout()
        While controlActual.Controls.Count > 0
            Dim ctl As Control = controlActual.Controls(controlActual.Controls.Count - 1)
            If ctl.HasChildren Then BorrarTodo(ctl)
            ' Called for every control name, so names that are not entry keys simply match no
            ' panel and do nothing.
            QuitarBoton(ctl.Name)
            ctl.Dispose()
        End While
    End Sub

    ''' <summary>
    ''' Every child of pnlContenido is cast to Panel by the For Each, so only panels may be added
    ''' there.
    ''' </summary>
    Public Sub QuitarBoton(ByVal mNombre As String)
        Dim mBoton As Panel
        Dim ctl As Control

        For Each mBoton In pnlContenido.Controls
            If mBoton.Name = mNombre Then
                ' Disposing each child detaches it from mBoton, so the loop ends when the picture
                ' box and label are gone.
                While mBoton.Controls.Count > 0
                    ctl = mBoton.Controls(mBoton.Controls.Count - 1)
                    RemoveHandler ctl.Click, AddressOf cFondo_Click
                    ctl.Dispose()
                End While
                mBoton.Dispose()
                RemoveHandler mBoton.Click, AddressOf cFondo_Click

                ' Leaving right after removing the record avoids continuing the enumeration of
                ' pnlContenido.Controls after the disposed panel left it; an unknown name leaves
                ' everything unchanged.
                Botones.Remove(mNombre)
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Relies on QuitarBoton removing the last record from Botones on each pass.
    ''' </summary>
    Public Sub BorrarBotones()
        While Botones.Count > 0
            QuitarBoton(CType(Botones.Item(Botones.Count), celBotonFicha).Nombre)
        End While
    End Sub

    Public Sub AgregarBoton(ByVal mMensaje As String, ByVal mNombre As String, ByVal mImagen As String, ByVal mIndiceContenido As Long, Optional ByVal Lugar As Object = Nothing, Optional ByVal tltMensaje As String = "")
        ' Because the image name is cleared here, the panel is always 40 high and the picture box
        ' takes the 0-wide, 35-high branch.
        mImagen = String.Empty

        Dim objBFicha As celBotonFicha
        Dim cFondo As Panel
        Dim cImagen As PictureBox
        Dim cMensaje As Label

        objBFicha = New celBotonFicha
        With objBFicha
            .Nombre = mNombre
            .Mensaje = mMensaje
            .IndiceContenido = mIndiceContenido
            .Modificando = False
            .Preparado = False
            .Cargado = False
            .Seleccionado = False
        End With

        Try
            ' The name is the collection key, so a duplicate name, or a Lugar that is not a valid
            ' position, throws and the entry is dropped with no controls created; Lugar goes into
            ' the After slot.
            Botones.Add(objBFicha, mNombre, , Lugar)
        Catch
            Exit Sub
        End Try

        cFondo = New Panel
        With cFondo
            .Width = pnlContenido.Width
            .Height = IIf(mImagen.Length > 0, 55, 40)
            .Left = 0
            .Name = mNombre
            .BackColor = Color.Transparent
            .ForeColor = mFichaForeColor
            ' Panels stay hidden until PrepararBotones runs when Dibujar is set to True.
            .Visible = False
        End With
        cImagen = New PictureBox
        With cImagen
            If mImagen.Length > 0 Then
                .Width = imgIconos.Images(mImagen).Width
                .Height = imgIconos.Images(mImagen).Height
                .Image = imgIconos.Images(mImagen)
            Else
                .Width = 0
                .Height = 35
                .Image = Nothing
            End If
            ' With the panel at 40 and the image at 35, CInt(20) - CInt(17.5) gives 20 - 18 = 2,
            ' because CInt rounds halves to even.
            .Top = CInt(cFondo.Height / 2) - CInt(.Height / 2)
            .Left = 5
            .Name = mNombre
            .BackColor = Color.Transparent
        End With
        cFondo.Controls.Add(cImagen)

        cMensaje = New Label
        With cMensaje
            .Text = mMensaje
            ' For a 200-wide content panel: label width is 200 - 0 - 20 = 180 and Left is 200 -
            ' 180 - 15 = 5, so the label starts where the empty picture box would.
            .Width = cFondo.Width - cImagen.Width - cImagen.Left * 4
            .Left = cFondo.Width - .Width - cImagen.Left * 3
            .Height = cImagen.Height
            .Top = CInt(cFondo.Height / 2) - CInt(.Height / 2)
            .Font = mFuenteSistemaMenuNormal
            .TextAlign = ContentAlignment.MiddleLeft
            .BackColor = Color.Transparent
            ' The panel, picture box and label all carry the same name so the shared click handler
            ' can find the record from whichever one was clicked.
            .Name = mNombre
            objBFicha.Campo = cMensaje
        End With
        ' The picture box is added before the label, which is why BotonMensaje reaches the label
        ' as Controls(1).
        cFondo.Controls.Add(cMensaje)


        pnlContenido.Controls.Add(cFondo)

        AddHandler cFondo.Click, AddressOf cFondo_Click
        AddHandler cMensaje.Click, AddressOf cFondo_Click
        AddHandler cImagen.Click, AddressOf cFondo_Click

        cMensaje = Nothing
        cImagen = Nothing
        cFondo = Nothing
        objBFicha = Nothing
    End Sub

    ''' <summary>
    ''' The sender's Name is the Botones key, set identically on all three controls of an entry.
    ''' </summary>
    Private Sub cFondo_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim objBFicha As celBotonFicha = CType(Botones(CType(sender, Control).Name), celBotonFicha)
        Dim Cancelar As Boolean = False

        If FindForm() IsNot Nothing Then
            FindForm.Cursor = Cursors.WaitCursor
        End If

        ' A handler that sets Cancelar to True keeps the current selection unchanged.
        RaiseEvent BotonAplicado(Me, objBFicha.Nombre, objBFicha.IndiceContenido, Cancelar, False)
        If Cancelar = False Then
            ' Lets pending messages be processed, so the handler's UI work is painted before the
            ' highlight moves.
            Application.DoEvents()
            MarcarPredeterminado(objBFicha.Nombre)
        End If

        If FindForm() IsNot Nothing Then
            FindForm.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The read returns the first selected entry's name, or its IndiceContenido when PorIndice is
    ''' True, and String.Empty when nothing is selected or the control is not loaded.
    ''' </summary>
    Public Property BotonSeleccionado(Optional ByVal SinAccion As Boolean = False, Optional ByVal PorIndice As Boolean = False) As Object
        Get
            If Cargado = False Then Return String.Empty
            Dim objBFicha As celBotonFicha

            Try
                For Each objBFicha In Botones
                    If objBFicha.Seleccionado = True Then
                        Return IIf(PorIndice = False, objBFicha.Nombre, objBFicha.IndiceContenido)
                    End If
                Next
            Catch
            End Try
            Return String.Empty
        End Get
        Set(ByVal value As Object)
            If Cargado = False Then Exit Property
            ' The value may be a name or an IndiceContenido; an index with no matching entry
            ' resolves to String.Empty and nothing changes.
            Dim mNombre As String = DevuelveNombre(value)
            If mNombre = String.Empty Then Exit Property
            MarcarPredeterminado(mNombre)
            If SinAccion = False Then
                Dim objBFicha As celBotonFicha = CType(Botones(mNombre), celBotonFicha)
                RaiseEvent BotonAplicado(Me, objBFicha.Nombre, objBFicha.IndiceContenido, False, SinAccion)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Keeps at most one entry marked: every selected entry is reset to the Ficha colors and normal
    ''' font before the chosen one gets the Marco colors and bold font.
    ''' </summary>
    Private Sub MarcarPredeterminado(ByVal mNombre As String)
        Dim objBFicha As celBotonFicha
        If mNombre = String.Empty Then Exit Sub

        For Each objBFicha In Botones
            If objBFicha.Seleccionado = True Then
                pnlContenido.Controls(objBFicha.Nombre).BackColor = mFichaBackColor
                pnlContenido.Controls(objBFicha.Nombre).ForeColor = mFichaForeColor
                objBFicha.Campo.Font = mFuenteSistemaMenuNormal

                objBFicha.Seleccionado = False
            End If
        Next

        ' An unknown name makes Botones.Item throw here, after the previous selection has already
        ' been cleared.
        pnlContenido.Controls(CType(Botones.Item(mNombre), celBotonFicha).Nombre).BackColor = mDefaultBackColor
        pnlContenido.Controls(CType(Botones.Item(mNombre), celBotonFicha).Nombre).ForeColor = mDefaultForeColor
        ' Focus is moved only while the control is loaded and drawing.
        If Cargado = True And mDibujar = True Then pnlContenido.Controls(CType(Botones.Item(mNombre), celBotonFicha).Nombre).Select()

        CType(Botones.Item(mNombre), celBotonFicha).Seleccionado = True
        CType(Botones.Item(mNombre), celBotonFicha).Campo.Font = mFuenteSistemaMenuNormalNegrita

    End Sub

    Public ReadOnly Property TotalBotones() As Integer
        Get
            If Cargado = False Then Return 0
            Return Botones.Count
        End Get
    End Property

    Public ReadOnly Property BotonIndiceContenido(ByVal mNombre) As Long
        Get
            If Cargado = False Then Return 0
            If CStr(mNombre) = String.Empty Then Return 0
            Return CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).IndiceContenido
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other per-entry properties, this one checks Contains first, so an unknown entry
    ''' reads as False and writes are ignored.
    ''' </summary>
    Public Property BotonModificando(ByVal mNombre) As Boolean
        Get
            If Cargado = False Then Return Nothing
            If Botones.Contains(DevuelveNombre(mNombre)) = False Then Return Nothing
            Return CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).Modificando
        End Get
        Set(ByVal value As Boolean)
            If Cargado = False Then Exit Property
            If Botones.Contains(DevuelveNombre(mNombre)) = True Then CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).Modificando = value
        End Set
    End Property

    ''' <summary>
    ''' No existence check here or in BotonCargado and Objeto: an unknown name or index makes
    ''' Botones.Item throw.
    ''' </summary>
    Public Property BotonPreparado(ByVal mNombre) As Boolean
        Get
            If Cargado = False Then Return Nothing
            Return CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).Preparado
        End Get
        Set(ByVal value As Boolean)
            If Cargado = False Then Exit Property
            CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).Preparado = value
        End Set
    End Property

    Public Property BotonCargado(ByVal mNombre) As Boolean
        Get
            If Cargado = False Then Return Nothing
            Return CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).Cargado
        End Get
        Set(ByVal value As Boolean)
            If Cargado = False Then Exit Property
            CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).Cargado = value
        End Set
    End Property

    Public Property Objeto(ByVal mNombre) As Object
        Get
            If Cargado = False Then Return Nothing
            Return CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).Objeto
        End Get
        Set(ByVal value As Object)
            If Cargado = False Then Exit Property
            CType(Botones.Item(DevuelveNombre(mNombre)), celBotonFicha).Objeto = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the IndiceContenido of the first entry being modified, or 0 when none is, so an
    ''' entry whose index is 0 cannot be told apart from none.
    ''' </summary>
    Public Function ComprobarBotones() As Long
        Dim objBFicha As celBotonFicha
        For Each objBFicha In Botones
            If objBFicha.Modificando = True Then Return objBFicha.IndiceContenido
        Next
        Return 0
    End Function

    Public Sub CancelarModificar()
        Dim objBFicha As celBotonFicha
        For Each objBFicha In Botones
            objBFicha.Modificando = False
        Next
    End Sub

    ''' <summary>
    ''' A String passes through as a key unchanged, even a numeric one such as "3"; any other value
    ''' is converted with CLng and matched against IndiceContenido, first match winning.
    ''' </summary>
    Private Function DevuelveNombre(ByVal nombre) As String
        If TypeOf nombre Is String = True Then Return CStr(nombre)
        Dim objBFicha As celBotonFicha
        For Each objBFicha In Botones
            If objBFicha.IndiceContenido = CLng(nombre) Then Return objBFicha.Nombre
        Next
        Return String.Empty
    End Function


    Public Function FichaSiguiente(Optional ByVal SaltarSiguiente As Boolean = False) As Boolean
        Dim mActiva As Integer
        Dim objBFicha As celBotonFicha = Nothing
        ' If nothing is selected the loop ends with mActiva = Count + 1, which the next check
        ' treats as no current entry.
        For mActiva = 1 To Botones.Count
            objBFicha = CType(Botones(mActiva), celBotonFicha)
            If objBFicha.Seleccionado = True Then
                Exit For
            End If
        Next

        If mActiva > Botones.Count Then Return False

        ' Wraps around: with 3 entries and the third selected, it moves to the first, or returns
        ' False when SaltarSiguiente is True.
        If mActiva + 1 > Botones.Count Then
            If SaltarSiguiente = True Then Return False
            mActiva = 1
        Else
            mActiva += 1
        End If

        objBFicha = CType(Botones(mActiva), celBotonFicha)
        Me.MarcarPredeterminado(objBFicha.Nombre)
        RaiseEvent BotonAplicado(Me, objBFicha.Nombre, objBFicha.IndiceContenido, False, False)
        Return True
    End Function

    Public Function FichaAnterior(Optional ByVal SaltarSiguiente As Boolean = False) As Boolean
        Dim mActiva As Integer
        Dim objBFicha As celBotonFicha = Nothing

        ' If nothing is selected the loop ends with mActiva = 0.
        For mActiva = Botones.Count To 1 Step -1
            objBFicha = CType(Botones(mActiva), celBotonFicha)
            If objBFicha.Seleccionado = True Then
                Exit For
            End If
        Next

        If mActiva < 1 Then Return False

        ' With the first entry selected it wraps to the last one, unless SaltarSiguiente is True,
        ' in which case it returns False.
        If mActiva - 1 < 1 Then
            If SaltarSiguiente = True Then Return False
            mActiva = Botones.Count
        Else
            mActiva -= 1
        End If

        objBFicha = CType(Botones(mActiva), celBotonFicha)
        MarcarPredeterminado(objBFicha.Nombre)
        RaiseEvent BotonAplicado(Me, objBFicha.Nombre, objBFicha.IndiceContenido, False, False)
        Return True
    End Function

    Public Property BotonMensaje(ByVal mNombre) As String
        Get
            ' Controls(1) is the label, since the picture box was added first; this property does
            ' not check Cargado.
            Return pnlContenido.Controls(DevuelveNombre(mNombre)).Controls(1).Text
        End Get
        Set(ByVal value As String)
            pnlContenido.Controls(DevuelveNombre(mNombre)).Controls(1).Text = value
        End Set
    End Property

    ''' <summary>
    ''' Linear scan over all records; returns True on the first match.
    ''' </summary>
    Public Function ExisteID(ByVal IndiceContenido As Long) As Boolean
        Dim objBFicha As celBotonFicha
        For Each objBFicha In Botones
            If objBFicha.IndiceContenido = IndiceContenido Then
                Return True
            End If
        Next
        Return False
    End Function


#End Region


#End Region


End Class
