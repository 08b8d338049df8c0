' Helper routines for the client form: show a footer section whose records are filtered by
' equality to a value, launch a program for the current record while the form is disabled, open at
' most one modeless documentation window, and flag a modify button.
Imports DrataLor.Estructuras

Partial Public Class frm_clCliente
    Inherits frmDatos

    Private Sub ShowFilteredClients(ByVal filterValue As String)
        ' The same decoded name selects the section and finds or creates its panel, so the loaded
        ' panel is the one shown; CType throws if that panel is not a ColumnSetupControl.
        GetSectionSelector().SelectByName(StringDecoder.GetString(-943622117), False)
        Dim o As ColumnSetupControl = CType(GetOrAddSectionPanel(GetFooterPanel2(), StringDecoder.GetString(-943622117)), ColumnSetupControl)
        o.LoadRecords(grTipoFiltro.grFiltroIgualA, filterValue)
    End Sub

    Private Sub OpenClientPicker()
        ' A new or zero-index record has nothing to launch for.
        If Nuevo Or Indice = 0 Then
            Exit Sub
        End If
        Using dlBitacora As New ProgramLauncher()
            GeneralHabilitado(False)
            Call dlBitacora.LaunchProgram(Indice, Me, 1)
            GeneralHabilitado(True)
        End Using
    End Sub

    Private Sub OpenDocumentation()
        ' An existing live window is reused, so repeated calls never open duplicates.
        If _documentationForm Is Nothing OrElse _documentationForm.IsDisposed Then
            _documentationForm = New frm_clDocumentacionGeneral()
            Call _documentationForm.Cargar(Empresa, Indice, dcTipoObjeto.Clientes)
            Call AppGlobals.Functions.CentrarForma(Me, _documentationForm)
            _documentationForm.ShowInTaskbar = False
            _documentationForm.Show(Me)
        End If
    End Sub

    Private Sub UpdateModifyButton(ByVal sender As Object, ByVal cambiado As Boolean)
        ' Both arguments are ignored; any change event sets the index-1 flag.
        ObtenerFichas().BotonModificando(1) = True
    End Sub
End Class
