''' <summary>
''' Names shared by the menu and the list pages. The toolbar commands are the hidden button names
''' that BaseForm gives its new, edit, delete and refresh buttons; the other keys carry their own
''' names, as their texts are not in the sources.
''' </summary>
Friend NotInheritable Class CTES_MENU
    Friend Const TITULO As String = "TITULO"
    Friend Const ListadoCONFIGURACION As String = "ListadoCONFIGURACION"
    Friend Const ConfiguracionDefecto As String = "ConfiguracionDefecto"
    Friend Shared ReadOnly ConfiguracionCuentaNueva As String = StringResolver.Decode(-2072617754)
    Friend Shared ReadOnly ConfiguracionModificar As String = StringResolver.Decode(-2072617155)
    Friend Shared ReadOnly ImpuestoModificar As String = StringResolver.Decode(-2072617155)
    Friend Shared ReadOnly DatosActualizarLista As String = StringResolver.Decode(-2072583286)
End Class

Friend NotInheritable Class clsConstantesGlobales
    Friend Shared ReadOnly ACCION_BARRAHERRAMIENTA_Nuevo As String = StringResolver.Decode(-2072617754)
    Friend Shared ReadOnly ACCION_BARRAHERRAMIENTA_Modificar As String = StringResolver.Decode(-2072617155)
    Friend Shared ReadOnly ACCION_BARRAHERRAMIENTA_Borrar As String = StringResolver.Decode(-2072617195)
    Friend Shared ReadOnly ACCION_BARRAHERRAMIENTA_Refrescar As String = StringResolver.Decode(-2072583286)
    Friend Const CLAVE_DICCIONARIO_IDIOMAS_TIPOFICHADATO As String = "CLAVE_DICCIONARIO_IDIOMAS_TIPOFICHADATO"
    Friend Const CLAVE_DICCIONARIO_IDIOMAS_CORREOS_ELECTRONICOS As String = "CLAVE_DICCIONARIO_IDIOMAS_CORREOS_ELECTRONICOS"
End Class

''' <summary>Commands of the list pages' toolbars (RecordListForm); duplicate has no button of BaseForm.</summary>
Friend NotInheritable Class OP
    Friend Shared ReadOnly Nuevo As String = StringResolver.Decode(-2072617754)
    Friend Shared ReadOnly Eliminar As String = StringResolver.Decode(-2072617195)
    Friend Shared ReadOnly Actualizar As String = StringResolver.Decode(-2072583286)
    Friend Const Duplicar As String = "Duplicar"
End Class

''' <summary>Colour of a status text of MostrarSistema: 9 is the one shown while saving (frmFlujoTrabajoLaborVenta).</summary>
Friend Enum dcColores As Byte
    coGuardandoInfo = 9
End Enum

''' <summary>
''' The list pages' toolbar buttons by the role DataListForm gives them, each with the command name
''' (Nombre) BaseForm's button of that role sends: add, edit, reference (the delete button), refresh.
''' </summary>
Friend NotInheritable Class ObjectToolbar
    Friend NotInheritable Class ToolbarButton
        Friend ReadOnly Nombre As String
        Friend Sub New(ByVal nombre As String)
            Me.Nombre = nombre
        End Sub
    End Class
    Friend ReadOnly tbbObjetoEditar As New ToolbarButton(StringResolver.Decode(-2072617754))
    Friend ReadOnly tbbObjetoEliminar As New ToolbarButton(StringResolver.Decode(-2072617155))
    Friend ReadOnly tbbReferencia As New ToolbarButton(StringResolver.Decode(-2072617195))
    Friend ReadOnly tbbCalcularEspacio As New ToolbarButton(StringResolver.Decode(-2072583286))
End Class

''' <summary>What a workflow view opens with; the capture views of frmFlujoTrabajoLaborVenta open with 1.</summary>
Friend Enum flObjContenido As Byte
    flcntCaptura = 1
End Enum

''' <summary>Where the activity viewer keeps the activity's content: frmActividad reads it at 1 and writes it back here.</summary>
Friend NotInheritable Class ucCodigoQR
    Friend Enum TipoDeCodigo
        QR = 1
    End Enum
End Class
