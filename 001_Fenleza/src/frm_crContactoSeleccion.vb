''' <summary>
''' Shows a contact view that the user picks contacts from and forwards the picked collection to
''' whoever listens. Cargar must be called before the form is used. It stores the company and owner
''' type, passes the form to the language loader, works out the insert and delete permissions, and
''' loads the contact view with them. The view's selection is raised again as Seleccionados. On
''' closing, the form marks itself closed and empties Coleccion.
''' </summary>
Public Class frm_crContactoSeleccion

    Private activado As Boolean = False
    Private tipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto
    Private empresa As Long

    Public Abierto As Boolean = True
    Public Coleccion As Collection

    Public Delegate Sub SelectionHandler(ByVal p0 As Collection)

    Public Event Seleccionados As SelectionHandler

    Sub New()
        Call InitializeComponent()
    End Sub

    'Inicializacion Idioma
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal VerificarPermisos As Boolean)
        Dim DentroHerramientas As Control


        tipoObjetoPropietario = mTipoObjetoPropietario
        empresa = mEmpresa
        DentroHerramientas = Me

        AppGlobals.Languages.CargarOpcionesVentana(DentroHerramientas, DrataLor.Estructuras.btnCategoria.GestionContactoPersona, Me.Nombre, False, True, Nothing, True, Nothing)

        Dim permisoinsertar As Boolean = False
        Dim permisoborrar As Boolean = False
        ' When VerificarPermisos is False, both permissions are granted without consulting
        ' LicenseManager. Otherwise each one is checked for the given company.
        If VerificarPermisos Then
            permisoinsertar = LicenseManager.HasPermission(StringDecoder.GetString(-943608727), mEmpresa)
            permisoborrar = LicenseManager.HasPermission(StringDecoder.GetString(-943608695), mEmpresa)
        Else
            permisoinsertar = True
            permisoborrar = True
        End If

        Me.GetContactView.LoadView(permisoinsertar, permisoborrar, DrataLor.Estructuras.dcTipoObjeto.EMP_Contacto)
    End Sub


    Private Sub frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Me.activado = False Then
            Me.activado = True
        End If
    End Sub

    Private Sub frm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

    End Sub


    Private Sub frm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Coleccion is emptied in place, so any caller holding the same Collection reference sees
        ' it cleared as well.
        Abierto = False
        If Not Coleccion Is Nothing Then
            Coleccion.Clear()
        End If
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943608682)
        End Get
    End Property

    ''' <summary>
    ''' Passes on the view's collection unchanged.
    ''' </summary>
    Private Sub GetContactView_Seleccionados(ByVal p0 As Collection) Handles GetContactView.TratarReferenciasELDETOR
        RaiseEvent Seleccionados(p0)
    End Sub


    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' 256 and 260 are WM_KEYDOWN and WM_SYSKEYDOWN, so Escape also closes the form with Alt
        ' held. Returning True marks the key as handled. Other keys go to the base class.
        If ((msg.Msg = 256) Or (msg.Msg = 260)) Then
            Select Case keyData
                Case System.Windows.Forms.Keys.Escape
                    Me.Close()
                    Return True
            End Select

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function
End Class
