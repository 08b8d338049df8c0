''' <summary>
''' A form whose Cargar call applies stored window options and a caption looked up by the Nombre
''' text, then has Lista_MDI load objects for the given company, entity, product, owner type and
''' technician or warehouse value. On closing, the options are saved under the same index 1 and
''' Abierto is set False.
''' </summary>
Public Class frm_alDetalleMovimiento
    '----------------------------------------------------------------------------------
    'PROPIEDADES
    '----------------------------------------------------------------------------------
    Public Abierto As Boolean = True
    '----------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        InitializeComponent()    '   Required by the Windows Form Designer
    End Sub
    '----------------------------------------------------------------------------------
    '   Rutina para cargar los datos del formulario al iniciarse
    '----------------------------------------------------------------------------------
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceEntidad As Long, ByVal mIndiceProducto As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mTecnicoAlmacen As Byte)
        ' Index 1 here must match the one passed to GuardarOpcionesVentana when the form closes.
        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, True, Nothing)
        Titulo()
        Lista_MDI.LoadObjects(mEmpresa, mIndiceEntidad, mIndiceProducto, mTipoObjetoPropietario, mTecnicoAlmacen)
    End Sub
    '----------------------------------------------------------------------------------
    Private Sub Titulo()
        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "", 1, String.Empty)
    End Sub
    '----------------------------------------------------------------------------------
    Private Sub frm_alDetalleMovimiento_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        AppGlobals.Languages.GuardarOpcionesVentana(Me, 1)
        ' Abierto starts True when the form is created and is cleared here after the options are
        ' saved.
        Me.Abierto = False
    End Sub
    '----------------------------------------------------------------------------------
    Public ReadOnly Property Nombre() As String
        Get
            ' Both the options load and the caption lookup receive this text, so editing it
            ' changes what both are given.
            Return "Detalle del movimiento"
        End Get
    End Property
End Class
