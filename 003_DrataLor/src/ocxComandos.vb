' Hosts a strip of command buttons, kept by name in a Collection, where a button can be paired
' with a hidden panel that holds an ocxListaComando listing. Iniciar must run first: it stores the
' entity number, the container name used to look up labels and the host control that receives the
' panels, runs the assembly check and creates the collection. AgregarComando builds each button
' through CrearComando and, in the listing overload, links the list's GeneralHabilitado handler.
' Clicking a button raises OcultarTodo and then BotonAplicado, and Posicion computes where a
' listing should open under its button. Other members look buttons up by name to enable, relabel,
' show or remove them.
Imports System.Windows.Forms
Imports DrataLor.Estructuras
Imports objContenidos

Partial Public Class ocxComandos

    Partial Public Class celBotonComando
        Implements IDisposable
        Private celInstanciaAceptada As Boolean
        Private celContenedor As ocxComandos
        ''' <summary>
        ''' Holds the handler that EnlazarListaComando attached to celListaComando's
        ''' GeneralHabilitado event.
        ''' </summary>
        Private celEventoGenerealHabilitado As ocxListaComando.GeneralHabilitadoEventHandler
        Private celListaComando As ocxListaComando

        ''' <summary>
        ''' BotonMostrado shows or hides this panel together with Boton and the Visible flag.
        ''' </summary>
        Public Division As Panel
        Public Boton As Button
        Public Visible As Boolean

        ''' <summary>
        ''' Hover colours come from the application palette, and Fuera puts the button back to plain
        ''' white and black.
        ''' </summary>
        Private Sub Encima(ByVal sender As System.Object, ByVal e As System.EventArgs)

            With CType(sender, Button)
                .BackColor = AppUtilities.Colors.FondoMarco
                .ForeColor = AppUtilities.Colors.TextoMarco
            End With
        End Sub

        Private Sub Fuera(ByVal sender As System.Object, ByVal e As System.EventArgs)
            With CType(sender, Button)
                .BackColor = System.Drawing.Color.White
                .ForeColor = System.Drawing.Color.Black
            End With
        End Sub

        ''' <summary>
        ''' Keeps both the list and the handler, then subscribes the handler to the list's
        ''' GeneralHabilitado event.
        ''' </summary>
        Public Sub EnlazarListaComando(ByVal mListaComando As ocxListaComando, ByVal mEventoGenerealHabilitado As ocxListaComando.GeneralHabilitadoEventHandler)
            celListaComando = mListaComando
            celEventoGenerealHabilitado = mEventoGenerealHabilitado
            AddHandler celListaComando.GeneralHabilitado, mEventoGenerealHabilitado
        End Sub

        ''' <summary>
        ''' Reads and writes the width of the underlying Button directly, so Boton must already
        ''' exist.
        ''' </summary>
        Public Property AnchoBoton() As Integer
            Get
                With Me
                    Return .Boton.Width
                End With
            End Get
            Set(ByVal value As Integer)
                With Me
                    .Boton.Width = value
                End With
            End Set
        End Property

        Public ReadOnly Property Location() As Point
            Get
                With Me
                    Return .Boton.Location
                End With
            End Get
        End Property

        Public ReadOnly Property Size() As Size
            Get
                With Me
                    Return .Boton.Size
                End With
            End Get
        End Property

        ''' <summary>
        ''' Runs the Boolean Dispose(True) overload and then stops the finalizer from running for
        ''' this instance.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class

    ''' <summary>
    ''' Carries the Name of the clicked Button, which CrearComando registers as the collection key.
    ''' </summary>
    Public Event BotonAplicado(ByVal Nombre As String)
    Public Event OcultarTodo()


    ''' <summary>
    ''' Created by Iniciar. Keys are button names, and a positional index starts at 1, as in any VB
    ''' Collection.
    ''' </summary>
    Private codListaComando As Collection
    ''' <summary>
    ''' Becomes True only when ComprobarPermisoEjecucion reaches its end, and Etiqueta reads or
    ''' writes nothing until then.
    ''' </summary>
    Private cntInstanciaAceptada As Boolean = False


    Private ArgumentoEntidadActual As Long
    Private NombreContenedor As String
    Dim contenedorAlojador As Control

    ''' <summary>
    ''' Name of the last button whose click raised BotonAplicado. Clicking that same button again
    ''' clears it.
    ''' </summary>
    Public UltimoMostrado As String

    Private mayMensajeAyuda As clsMensajeAyuda = Nothing

    Public Sub New()
        ' Turns on user painting and double buffering before the designer controls are built.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub

    Public Sub Iniciar(ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mNombreContendor As String, ByVal mContenedor As Control, ByVal mintAyuda As clsMensajeAyuda)
        ArgumentoEntidadActual = mEmpresa
        contenedorAlojador = mContenedor
        NombreContenedor = mNombreContendor
        mayMensajeAyuda = mintAyuda
        ComprobarPermisoEjecucion(mAplicacion)
        ' The collection is created only once, so calling Iniciar again keeps the buttons already
        ' registered.
        If codListaComando Is Nothing Then codListaComando = New Collection
    End Sub

    ''' <summary>
    ''' Casts the argument to AssemblyInfo and compares its name, version, company and trademark
    ''' with fixed values. Each failed check reports a different number through MensajeError.
    ''' </summary>
    Private Sub ComprobarPermisoEjecucion(ByVal mEnsamblado As Object)

        Dim DatosAplicacion As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = CType(mEnsamblado, Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)

        If DatosAplicacion.AssemblyName <> "velrovioContable" And _
           DatosAplicacion.AssemblyName <> "velrovioConsumos" And _
           DatosAplicacion.AssemblyName <> "velrovioFacturación" And _
           DatosAplicacion.AssemblyName <> "velrovioDistribuciónPedidos" And _
           DatosAplicacion.AssemblyName <> "velrovioStock" And _
           DatosAplicacion.AssemblyName <> "velrovioGestor" And _
           DatosAplicacion.AssemblyName <> "velrovioInstalador" And _
           DatosAplicacion.AssemblyName <> "velrovioMaestros" And _
           DatosAplicacion.AssemblyName <> "velrovioInformes" Then
            MensajeError(62)
            Exit Sub
        End If

        ' The Else branch is taken unless the major version differs from 4 and the minor version
        ' also differs from 0.
        If DatosAplicacion.Version.Major <> 4 And _
           DatosAplicacion.Version.Minor <> 0 Then
            MensajeError(63)
            Exit Sub
        Else

            If DatosAplicacion.CompanyName <> "Pritavel" Then
                MensajeError(64)
                Exit Sub
            End If

            If DatosAplicacion.Trademark <> "©Pritavel" Then
                MensajeError(65)
                Exit Sub
            End If

            DatosAplicacion = Nothing

        End If

        cntInstanciaAceptada = True

    End Sub

    ''' <summary>
    ''' Shows only the numeric code in an OK-only message box.
    ''' </summary>
    Private Sub MensajeError(ByVal Numero As Long)
        MsgBox(CStr(Numero), MsgBoxStyle.OkOnly)
        Do
        Loop
    End Sub


    ''' <summary>
    ''' Collection.Add throws an ArgumentException when Nombre is already a key, so button names
    ''' must be unique.
    ''' </summary>
    Private Function CrearComando(ByVal Nombre As String, ByVal Etiqueta As String, ByVal Ancho As Integer, ByVal Mensaje As String) As celBotonComando

        Dim Producto As New celBotonComando(Me, Nombre, Etiqueta, Ancho, Mensaje)

        codListaComando.Add(Producto, Nombre)

        Return Producto

    End Function

    ''' <summary>
    ''' Overwritten by each call to the listing overload of AgregarComando and passed to that list's
    ''' Cargar.
    ''' </summary>
    Private mostrarInactivos As Boolean


    ''' <summary>
    ''' Nombre must be a registered key, because the Collection indexer throws for an unknown one.
    ''' The entry is then removed from codListaComando.
    ''' </summary>
    Public Sub QuitarBoton(ByVal Nombre As String)
        With Me
            CType(.codListaComando(Nombre), celBotonComando).Dispose()
            .codListaComando.Remove(Nombre)
        End With
    End Sub

    ''' <summary>
    ''' Raises OcultarTodo first so open listings can close. A repeated click on the same button
    ''' then only resets UltimoMostrado, which makes it a toggle.
    ''' </summary>
    Private Sub Clic(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent OcultarTodo()
        If Me.UltimoMostrado = DirectCast(sender, Button).Name Then
            Me.UltimoMostrado = String.Empty
        Else
            RaiseEvent BotonAplicado(CType(sender, Button).Name)
            Me.UltimoMostrado = DirectCast(sender, Button).Name
        End If
    End Sub

    ''' <summary>
    ''' Disposes and removes from the last index down to 1, so each Remove drops the current last
    ''' item and the Count check ends the loop.
    ''' </summary>
    Public Sub BorrarTodo()
        With Me
            If Not codListaComando Is Nothing Then
                Do While .codListaComando.Count > 0
                    With CType(.codListaComando.Item(.codListaComando.Count), celBotonComando)
                        .Dispose()
                    End With
                    .codListaComando.Remove(.codListaComando.Count)
                Loop
            End If
        End With
    End Sub

    ''' <summary>
    ''' Starts the menu at the button's left edge and places it 3 pixels below the button's bottom
    ''' edge, pulling it left if it would run past the right side.
    ''' </summary>
    Default Public ReadOnly Property Posicion(ByVal Nombre As String, ByVal AnchoListado As Integer) As Point
        Get
            Dim Boton As celBotonComando = codListaComando(Nombre)
            Dim posX As Integer = Boton.Location.X + Me.Location().X + Divider.Left
            Dim posY As Integer

            If Me.ClientRectangle.Width >= posX + AnchoListado + 5 Then

            Else
                ' Example: button X 50, control X 10, Divider.Left 5 gives 65, and 65+260+5
                ' exceeds a width of 300, so posX becomes 300-260-5, which is 35.
                posX = Me.ClientRectangle.Width - AnchoListado - 5
            End If

            ' With button Y 4, control Y 20, height 23 and Divider.Top 2, the returned Y is
            ' 4+20+23+2+3, which is 52.
            posY = CType(Boton.Location, Point).Y + Me.Location().Y

            Dim RetornoMenu As Point
            With Boton
                RetornoMenu = New Point(posX, CType(posY + CType(.Size, Size).Height + _
                                                     Divider.Top + 3, Integer))
            End With

            Return RetornoMenu

        End Get
    End Property

    Public Function AgregarComando(ByVal mEventoGenerealHabilitado As ocxListaComando.GeneralHabilitadoEventHandler, _
                                   ByVal Nombre As String, ByVal Index As Integer, ByVal TipoSeleccion As Estructuras.tsgTipoSeleccion, _
                                   ByVal FiltroGeneral As String, ByVal mNinguno As Boolean, ByVal mPerfilReporte As frmPerfilreporte, _
                                   Optional ByVal Ancho As Integer = 100, Optional ByVal mPropietario As String = "", _
                                   Optional ByVal mMostrarInactivos As Boolean = False) As ocxListaComando

        Dim Propiedad As String = String.Empty
        ' GetMessage returns the label and fills Propiedad through its argument, and Propiedad
        ' becomes the button's message.
        Dim Etiqueta As String = AppUtilities.GetMessage(NombreContenedor, "Comandos", Index, Propiedad)
        Dim Boton = CrearComando(Nombre, Etiqueta, Ancho, Propiedad)
        Dim Panel As New Panel
        mostrarInactivos = mMostrarInactivos

        ''Preparar el panel contenedor del listado
        With Panel
            ' The panel starts hidden. The button click handling is left to show it.
            .Size = New Size(260, 350)
            .Name = "Pnl" & Nombre
            .Hide()
            .BackColor = AppUtilities.Colors.FondoMarco
            .Padding = New Padding(3)
        End With

        ''Definir-cargar el listado asociado al comando
        Dim CtrlLista As New ocxListaComando

        With CtrlLista
            .Dock = DockStyle.Fill
            .Name = Nombre
            ' The list receives the same entity number that Iniciar stored, and uses Nombre as its
            ' name.
            .Iniciar(ServiceAccessors.Application.Info, ArgumentoEntidadActual, TipoSeleccion, Nombre, mPerfilReporte, mPropietario)
            .Cargar(FiltroGeneral, mNinguno, mostrarInactivos)

        End With

        ''Hacemos invisible el listado. Será el evento en el botón correspondiente
        ''el que lo hace visible
        Panel.Controls.Add(CType(CtrlLista, Control))
        Panel.BringToFront()

        ''El contenedor deberá estar alojado en el control contenedor del subproceso actual
        contenedorAlojador.Controls.Add(Panel)

        ' Linking happens after the panel is attached to the host, so the handler is subscribed on
        ' a list that is already placed.
        Boton.EnlazarListaComando(CtrlLista, mEventoGenerealHabilitado)

        Return CtrlLista

    End Function


    Public Sub AgregarComando(ByVal Nombre As String, ByVal Index As Integer,
                              Optional ByVal Ancho As Integer = 100, Optional ByVal Mensaje As String = "")

        Dim Propiedad As String = String.Empty
        Dim Etiqueta As String = AppUtilities.GetMessage(NombreContenedor, "Comandos", Index, Propiedad)

        ' Mensaje is used only as a fallback label. The button message still comes from Propiedad.
        If Etiqueta.Length = 0 Then Etiqueta = Mensaje
        CrearComando(Nombre, Etiqueta, Ancho, Propiedad)

    End Sub

    Public Sub BotonHabilitado(ByVal Nombre As String, ByVal Valor As Boolean)
        With Me
            ' Names that are not registered are ignored silently, unlike QuitarBoton.
            If .codListaComando.Contains(Nombre) Then
                CType(.codListaComando(Nombre), celBotonComando).Boton.Enabled = Valor

                ' Disabled buttons are also greyed through their background, because the hover
                ' handlers change only the colours.
                If Valor = True Then
                    CType(.codListaComando(Nombre), celBotonComando).Boton.BackColor = System.Drawing.Color.White
                Else
                    CType(.codListaComando(Nombre), celBotonComando).Boton.BackColor = System.Drawing.Color.Gainsboro
                End If
            End If
        End With
    End Sub

    Public Sub BotonMostrado(ByVal Nombre As String, ByVal Valor As Boolean)
        With Me
            If .codListaComando.Contains(Nombre) Then
                CType(.codListaComando(Nombre), celBotonComando).Boton.Visible = Valor
                CType(.codListaComando(Nombre), celBotonComando).Division.Visible = Valor
                CType(.codListaComando(Nombre), celBotonComando).Visible = Valor
            End If
        End With
    End Sub

    ''' <summary>
    ''' Obtiene/asigna la etiqueta de un box
    ''' </summary>
    ''' <param name="Nombre">Nombre de la caja de texto</param>
    ''' <value>Asigna la nueva etiqueta a la vez que localiza un box en la CODIcol</value>
    ''' <returns>Devuelve el texto de la etiqueta</returns>
    Public Property Etiqueta(ByVal Nombre As String) As String
        Get
            ' Returns an empty string both before the assembly check has passed and when Nombre is
            ' unknown.
            If Not cntInstanciaAceptada Then Return String.Empty

            If codListaComando.Contains(Nombre) Then
                Return CType(codListaComando(Nombre), celBotonComando).Boton.Text
            End If
            Return String.Empty
        End Get
        Set(ByVal value As String)

            If Not cntInstanciaAceptada Then Exit Property


            If codListaComando.Contains(Nombre) Then
                CType(codListaComando(Nombre), celBotonComando).Boton.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unknown names report False rather than throwing, so callers can test names that may not be
    ''' registered.
    ''' </summary>
    Public Function BotonMostrado(ByVal Nombre As String) As Boolean

        With Me
            If Not .codListaComando.Contains(Nombre) Then
                Return False
            End If


            Return CType(.codListaComando(Nombre), celBotonComando).Boton.Visible
        End With
    End Function

End Class
