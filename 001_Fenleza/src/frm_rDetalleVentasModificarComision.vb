''' <summary>
''' Edits the commission of one sales row taken from a grid, showing a live preview and saving the
''' result on acceptance. Cargar must be called first: it stores the row, picks the radio button
''' from the colValor tag and fills the text box. Typing restarts Timer1, and either its tick or a
''' radio change calls termimarCalculo to refresh lblFinal. The Accept button runs procAceptar,
''' which repeats the same calculation, updates the database inside a transaction, writes the
''' results back into the row and closes the form. Abierto turns False on closing so callers can
''' tell the form is gone.
''' </summary>
Public Class frm_rDetalleVentasModificarComision
    Private mvarEmpresa As Long
    ''' <summary>
    ''' Starts True and is cleared only in Me_FormClosing.
    ''' </summary>
    Public Abierto As Boolean = True
    ''' <summary>
    ''' Grid row being edited; importe and IVA are read from it, its Tag is the key in the UPDATE,
    ''' and procAceptar writes results back into its cells.
    ''' </summary>
    Private mvarFiltro As DataGridViewRow

    ''' <summary>
    ''' Must run before any other use, because every calculation reads mvarFiltro.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mFiltro As DataGridViewRow)
        mvarEmpresa = mEmpresa
        mvarFiltro = mFiltro

        '*********************************************
        'Evento de carga de opciones
        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)
        '*********************************************
        MenuEspecial()
        '*********************************************
        If CByte(mFiltro.Cells("colValor").Tag) = 2 Then Me.rbRef.Checked = True Else Me.rbVal.Checked = True

        ' Setting the text raises TextChanged, which restarts Timer1, so lblFinal is filled on the
        ' first tick.
        Me.TextBox1.Text = AppGlobals.Functions.Formato(mFiltro.Cells("colValor").Value, DrataLor.Estructuras.tvTipoCampo.Fecha, 6, True, False)
    End Sub
    ''' <summary>
    ''' Both toolbar buttons share one click handler, so their names must match the strings tested
    ''' in menuToolStripAcciones_Click.
    ''' </summary>
    Private Sub MenuEspecial()
        With AppGlobals.Languages
            Me.Text = .MensajePantallaReferencia(Me.Nombre, "1554", 4, String.Empty)
        End With

        AppGlobals.AddToolStripSeparator(ToolStrip1, "MnuACracion", String.Empty)

        '*********************************************************************************
        '***** IDIOMAS *******************************************************************
        AppGlobals.AddToolStripButton(String.Empty, ToolStrip1, "MnuAAceptar", 6, "MnuAAceptar", String.Empty, 0, AddressOf menuToolStripAcciones_Click, String.Empty, 1)
        '*********************************************************************************
        '*********************************************************************************

        AppGlobals.AddToolStripSeparator(ToolStrip1, "MnuACracion", String.Empty)

        '*********************************************************************************
        '***** IDIOMAS *******************************************************************
        AppGlobals.AddToolStripButton(String.Empty, ToolStrip1, "MnuASalir", 7, "MnuASalir", String.Empty, 0, AddressOf menuToolStripAcciones_Click, String.Empty, 1)
        '*********************************************************************************
        '*********************************************************************************
    End Sub

    ''' <summary>
    ''' Key passed to every language lookup on this form.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_rDetalleVentasModificarComision"
        End Get
    End Property

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Abierto = False
    End Sub
    Private Sub menuToolStripAcciones_Click(ByVal sender As Object, e As EventArgs)
        ' Items whose names match neither case do nothing.
        Select Case CType(sender, System.Windows.Forms.ToolStripItem).Name
            Case "MnuASalir"
                Me.Close()
            Case "MnuAAceptar"
                procAceptar()
        End Select
    End Sub
    ''' <summary>
    ''' Tipo 1 takes the percentage of colImporte and tipo 2 of colIva; for example, importe 200 at
    ''' 5 gives 10. A percentage of zero or less, or a base of zero or less, stores 0.
    ''' </summary>
    Private Sub procAceptar()
        If Not Me.rbVal.Checked And Not Me.rbRef.Checked Then Exit Sub

        ' DefaultButton2 makes No the default answer.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "1555", 2, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Mensaje")
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' Reformats the box first so the value parsed below matches what the user sees.
        AppGlobals.Functions.FormatoTexto(Me.TextBox1, DrataLor.Estructuras.tvTipoCampo.Fecha, 6, False)

        ' The update runs between this BEGIN and the COMMIT below, and the grid cells change only
        ' after the update call returns.
        AppGlobals.Connection.Ejecutar("BEGIN TRANSACTION", False)

        Dim mclave As Long = CLng(mvarFiltro.Cells("colClave").Tag)
        Dim mPersona As Long = CLng(mvarFiltro.Cells("colPersona").Tag)


        Dim mValVta As Decimal = 0

        Dim mImporte As Decimal = CDec(mvarFiltro.Cells("colImporte").Value)
        Dim mImpuesto As Decimal = CDec(mvarFiltro.Cells("colIva").Value)

        Dim mPorc As Decimal = CType(AppGlobals.Functions.FormatoValor(Me.TextBox1, DrataLor.Estructuras.tvTipoCampo.Fecha, 6), Decimal)
        Dim mTipo As Byte = 0

        If rbVal.Checked Then mTipo = 1 Else mTipo = 2

        If mPorc > 0 Then
            Select Case mTipo
                Case 1
                    If mImporte > 0 Then
                        mValVta = mImporte * (mPorc / 100)
                    End If
                Case 2
                    If mImpuesto > 0 Then
                        mValVta = mImpuesto * (mPorc / 100)
                    End If
            End Select
        End If

        ' Values are rounded to 6 decimals and written with the invariant culture, so the decimal
        ' separator is a period whatever the locale.
        AppGlobals.Connection.Ejecutar("UPDATE [TickVentas Serv Vendedores] SET ValVtaAEliminar = " & Decimal.Round(mPorc, 6).ToString(System.Globalization.CultureInfo.InvariantCulture) & ", ComVtaAEliminar =  " & Decimal.Round(mValVta, 6).ToString(System.Globalization.CultureInfo.InvariantCulture) & ", TipoCVta = " & mTipo & " WHERE Clave = " & CLng(mvarFiltro.Tag), False)

        With mvarFiltro.Cells
            .Item("colCalculado").Value = mValVta
            .Item("colValor").Value = mPorc
            ' Saving the type in the Tag lets a later Cargar on this row select the same radio
            ' button (2 selects rbRef).
            .Item("colValor").Tag = mTipo
        End With

        AppGlobals.Connection.Ejecutar("COMMIT TRANSACTION", False)

        Me.Close()
    End Sub


    Private Sub txtValor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Restarting the timer delays the recalculation until typing pauses for a full interval.
        Timer1.Stop()
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' A radio change recalculates at once instead of waiting for the timer.
    ''' </summary>
    Private Sub Radios_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbVal.CheckedChanged, rbRef.CheckedChanged
        termimarCalculo()
    End Sub
    ''' <summary>
    ''' Uses the same formula as procAceptar but only shows the result, so the two must stay in
    ''' step.
    ''' </summary>
    Private Sub termimarCalculo()
        'Acomodamos la mascara en el textbox
        AppGlobals.Functions.FormatoTexto(Me.TextBox1, DrataLor.Estructuras.tvTipoCampo.Fecha, 6, False)

        Dim mTipo As Byte = 0
        If Me.rbVal.Checked Then mTipo = 1 Else mTipo = 2

        Dim mResult As Decimal = 0

        Dim mImporte As Decimal = CDec(Me.mvarFiltro.Cells("colImporte").Value)
        Dim mImpuesto As Decimal = CDec(Me.mvarFiltro.Cells("colIva").Value)

        Dim mPorc As Decimal = CType(AppGlobals.Functions.FormatoValor(Me.TextBox1, DrataLor.Estructuras.tvTipoCampo.Fecha, 6), Decimal)

        If mPorc > 0 Then
            Select Case mTipo
                Case 1
                    If mImporte > 0 Then
                        mResult = mImporte * (mPorc / 100)
                    End If
                Case 2
                    If mImpuesto > 0 Then
                        mResult = mImpuesto * (mPorc / 100)
                    End If
            End Select
        End If
        Me.lblFinal.Text = AppGlobals.Functions.Formato(mResult, DrataLor.Estructuras.tvTipoCampo.Fecha, 6, True, False)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Returns before Stop, so the timer keeps ticking and tries again on the next tick.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        ' Stopping first makes one pause in typing trigger only one calculation.
        Me.Timer1.Stop()
        termimarCalculo()
    End Sub
End Class
