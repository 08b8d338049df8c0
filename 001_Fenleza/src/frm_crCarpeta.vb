' A Windows Forms dialog that creates a new folder record in the Carpetas table or renames an
' existing one. Cargar must be called first: it stores the record index and parent index, applies
' window options, clears the fields, builds the toolbar and, for a nonzero index, loads the name.
' Toolbar clicks go through BarraBotonClick to either GuardarDatos or a plain close. Edits set a
' dirty flag that FormClosing checks before asking whether to save. GuardarDatos inserts a row
' when none matches the index, writes the name, reads back the key, updates the main form and
' closes the dialog.
Imports DrataLor.Estructuras

Public Class frm_crCarpeta

#Region "[ PROPIEDADES ]"
#End Region

#Region "[ CONSTRUCTOR ]"
    ' -------------------------------------------------------------------------------------------------------------------
    Public Sub New()
        ' -------------------------------------------------------------------------------------------------------------------
        ' Llamada necesaria para el Diseñador de Windows Forms.
        ' -------------------------------------------------------------------------------------------------------------------

        InitializeComponent()

        ' -------------------------------------------------------------------------------------------------------------------
    End Sub
#End Region

#Region "[ DECLARACIONES ]"
    ''' <summary>
    ''' Index of the edited folder row. Zero means a new folder, and GuardarDatos replaces it with
    ''' the saved row's key.
    ''' </summary>
    Private mvIndice As Int64
    ''' <summary>
    ''' Parent folder index. It is written only into newly created rows.
    ''' </summary>
    Private mvIndiceCP As Int64
    ''' <summary>
    ''' Dirty flag. It is set by any name edit and cleared after loading, saving or cancelling;
    ''' FormClosing prompts only while it is True.
    ''' </summary>
    Private mvDatosCambiados As Boolean
    ''' <summary>
    ''' Controls closing on Deactivate. It stays False until the form is first activated, so losing
    ''' focus before then does not close the form.
    ''' </summary>
    Private mvActivada As Boolean = False
#End Region

#Region "[ PROCEDIMIENTOS PUBLICOS ]"
    ' -------------------------------------------------------------------------------------------------------------------
    Public Sub Cargar(ByVal mIndice As Int64, _
                      ByVal mIndiceCarpetaPadre As Int64)
        ' -------------------------------------------------------------------------------------------------------------------
        Dim mQRY As String
        Dim mFila As DataRow
        Dim mDatos As DataTable

        ' Both indices are kept in fields because GuardarDatos needs them long after Cargar
        ' returns.
        mvIndice = mIndice
        mvIndiceCP = mIndiceCarpetaPadre

        With AppGlobals.Languages
            .CargarOpcionesVentana(Me, _
                                   1, Me.Nombre, _
                                   False, _
                                   True, _
                                   Nothing, _
                                   True, _
                                   Nothing)

            AppGlobals.Functions.LimpiarVentana(Me)

            ' CargarBarra adds buttons only when the toolbar is empty, so calling Cargar again on
            ' the same form does not duplicate them.
            CargarBarra()

            ' A zero index means a new folder: nothing is queried and the name box stays as
            ' cleared.
            If mvIndice <> 0 Then
                mQRY = "SELECT * FROM Carpetas WHERE Indice=" & mvIndice

                mDatos = AppGlobals.Connection.Consultar(mQRY, True)
                Try

                    With mDatos
                        ' Expects the query to return a row. With no match Rows(0) throws, and the
                        ' Finally only disposes the table.
                        mFila = .Rows(0)
                        txtNombre.Text = mFila(cNombre)
                        mFila = Nothing
                    End With

                Finally
                    If Not mDatos Is Nothing Then
                        mDatos.Dispose()
                    End If
                End Try
            End If
        End With

        ' Setting txtNombre.Text raises TextChanged. Resetting the flag here keeps a freshly
        ' loaded form from counting as changed.
        mvDatosCambiados = False

        ' -------------------------------------------------------------------------------------------------------------------
    End Sub
#End Region

#Region "[ PROCEDIMIENTOS DEL OBJETO ]"
    ' -------------------------------------------------------------------------------------------------------------------
    Private Sub CargarBarra()
        ' -------------------------------------------------------------------------------------------------------------------
        With BarraHerramientas
            If .Items.Count = 0 Then
                ' CREAR GRUPO DE GUARDAR
                AppGlobals.AddToolStripSeparator(BarraHerramientas, cGrpGuardar, String.Empty)

                ' Both buttons share BarraBotonClick as their handler, and the item name given
                ' here (cGuardar or cCancelar) is what that handler switches on.
                AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, _
                                              cGuardar, 6, cGuardar, _
                                              String.Empty, _
                                              0, _
                                              AddressOf BarraBotonClick, _
                                              String.Empty, 1)

                ' CREAR GRUPO DE CANCELAR
                AppGlobals.AddToolStripSeparator(BarraHerramientas, cGrpCrrDeFld, String.Empty)

                AppGlobals.AddToolStripButton(String.Empty, BarraHerramientas, _
                                              cCancelar, 7, cCancelar, _
                                              String.Empty, _
                                              0, _
                                              AddressOf BarraBotonClick, _
                                              String.Empty, 1)
            End If
        End With

        ' -------------------------------------------------------------------------------------------------------------------
    End Sub

    ' -------------------------------------------------------------------------------------------------------------------
    Protected Sub BarraBotonClick(ByVal sender As Object, _
                                  ByVal e As System.EventArgs)
        ' -------------------------------------------------------------------------------------------------------------------
        Select Case DirectCast(sender, ToolStripItem).Name
            ' On success GuardarDatos closes the form itself. With an empty name it returns False
            ' and the form stays open.
            Case cGuardar
                GuardarDatos()

            Case cCancelar
                ' Clearing the flag first lets Close pass through FormClosing without the save
                ' prompt.
                mvDatosCambiados = False
                Me.Close()
        End Select

        ' -------------------------------------------------------------------------------------------------------------------
    End Sub

    ' -------------------------------------------------------------------------------------------------------------------
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                                                  Handles txtNombre.TextChanged
        ' -------------------------------------------------------------------------------------------------------------------
        mvDatosCambiados = True

        ' -------------------------------------------------------------------------------------------------------------------
    End Sub
    ' -------------------------------------------------------------------------------------------------------------------
    Private Sub frm_crCarpeta_Activated(ByVal sender As Object, _
                                        ByVal e As System.EventArgs) _
                                                    Handles Me.Activated
        ' -------------------------------------------------------------------------------------------------------------------
        mvActivada = True

        ' -------------------------------------------------------------------------------------------------------------------
    End Sub
    ' -------------------------------------------------------------------------------------------------------------------
    Private Sub frm_crCarpeta_Deactivate(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) _
                                                      Handles Me.Deactivate
        ' -------------------------------------------------------------------------------------------------------------------
        If mvActivada Then
            ' Losing focus after activation closes the form, which still runs the FormClosing
            ' prompt when data has changed.
            Me.Close()
        End If

        ' -------------------------------------------------------------------------------------------------------------------
    End Sub
    ' -------------------------------------------------------------------------------------------------------------------
    Private Sub frm_crCarpeta_FormClosing(ByVal sender As Object, _
                                          ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' -------------------------------------------------------------------------------------------------------------------
        If mvDatosCambiados Then
            ' The prompt takes focus from the form, so closing on Deactivate is held off while it
            ' is shown.
            mvActivada = False
            ' Yes saves, No lets the close go ahead and drops the edits, and Cancel keeps the form
            ' open. DefaultButton3 makes Cancel the default choice.
            AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Variables.MostrarSistema(cXMSG_DATOS_PUESTOS_OTRA_PARTE, _
                                                                                     12), _
                                                 MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3)
            Select Case AppGlobals.LastMsgBoxResult
                Case MsgBoxResult.Cancel
                    e.Cancel = True

                Case MsgBoxResult.Yes
                    ' A failed save, such as an empty name, cancels the close so the user can
                    ' correct it.
                    If Not GuardarDatos() Then
                        e.Cancel = True
                    End If
            End Select
            ' Turns close-on-Deactivate back on once the prompt has been answered.
            mvActivada = True
        End If

        ' -------------------------------------------------------------------------------------------------------------------
    End Sub
    ' -------------------------------------------------------------------------------------------------------------------
    Private Function GuardarDatos() As Boolean
        ' -------------------------------------------------------------------------------------------------------------------
        Dim mQRY As String
        Dim mDatos As DataTable
        Dim mFila As DataRow
        Dim mEsNuevo As Boolean = False

        ' The default result of False covers the early exit for an empty name.
        GuardarDatos = False

        With AppGlobals.Functions
            ' Formats the name as a varchar field of length 80 before the empty check, so the
            ' check sees the formatted text.
            .FormatoTexto(txtNombre, tvTipoCampo.Varchar, 80, False)
        End With

        ' An empty name aborts without touching the database; the caller leaves the form open.
        If txtNombre.Text.Length = 0 Then
            Exit Function
        End If

        ' For a new folder mvIndice is 0, so this query is expected to match no row and the branch
        ' below creates one.
        mQRY = "SELECT * FROM Carpetas" & _
               " WHERE Indice=" & mvIndice

        ' The table is opened under the cGuardar name, the same name later passed to
        ' Connection.Guardar.
        mDatos = AppGlobals.Connection.Consultar(mQRY, cGuardar, True, True)
        Try

            With mDatos
                If .Rows.Count = 0 Then
                    ' Only new rows get the current user, the parent index and order 0. Existing
                    ' rows keep these values and only their name changes.
                    mFila = .NewRow
                    .Rows.Add(mFila)
                    mFila(cUsuario) = LicenseManager.CurrentUser.ID
                    mFila(cCarpetaPadre) = mvIndiceCP
                    mFila(cOrden) = 0

                    mEsNuevo = True
                Else
                    mFila = .Rows(0)
                End If

                ' The name is written in both the new and existing cases.
                mFila(cNombre) = txtNombre.Text

                ' GUARDAR
                AppGlobals.Connection.Guardar(cGuardar, True)
                ' ------------------------------------------------------------------

                ' OBTENER EL NUMERO DE REGISTRO
                mvIndice = mFila(cKey)
                ' ------------------------------------------------------------------
            End With

        Finally
            If Not mDatos Is Nothing Then
                mDatos.Dispose()
            End If
        End Try

        ' Cleared before Close so FormClosing does not ask again about data that was just saved.
        mvDatosCambiados = False

        ' For a new folder the main form gets the name, the new key and the parent so it can add
        ' the entry. Otherwise only the new name is passed.
        If mEsNuevo Then
            AppGlobals.MainForm.AgregarCarpeta(txtNombre.Text, mvIndice, mvIndiceCP)
        Else
            AppGlobals.MainForm.ModificarCarpeta(txtNombre.Text)
        End If

        ' Closing here means every successful save ends the dialog.
        Me.Close()

        Return True
        ' -------------------------------------------------------------------------------------------------------------------
    End Function
#End Region

#Region "[ PROPIEDADES PUBLICAS ]"
    ' -------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property Nombre() As String
        ' -------------------------------------------------------------------------------------------------------------------
        Get
            ' Fixed identifier that Cargar passes to CargarOpcionesVentana. It does not follow the
            ' form's Name property.
            Return "frm_crCarpeta"
        End Get
        ' -------------------------------------------------------------------------------------------------------------------
    End Property
#End Region

End Class
