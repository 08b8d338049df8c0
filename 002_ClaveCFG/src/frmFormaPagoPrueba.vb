' Builds a payment schedule preview in a grid from an amount typed on this form and the terms held
' by the ocxConfigFormaPago control passed to Cargar. Cargar must run before calculating: it
' stores that control, applies the window options and creates the grid columns, while the text
' handler stays idle meanwhile. The calculate button reads the amount, the percentage, the term
' and whichever interest option is checked on the stored control, then fills one opening row plus
' one row per payment. Abierto turns False once the form closes.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frmFormaPagoPrueba
    Private mForma_de_Pago As ocxConfigFormaPago
    ''' <summary>
    ''' True only while Cargar runs, so Campo_TextChanged skips formatting during loading.
    ''' </summary>
    Private mInicializando As Boolean = False

    ''' <summary>
    ''' Set False in Me_FormClosing, so a caller holding this form can tell it has closed.
    ''' </summary>
    Public Abierto As Boolean = True

    Public ReadOnly Property Nombre As String
        Get
            ' The decoded value is the key passed to both CargarOpcionesVentana and
            ' AgregarColumna, so window options and column captions are looked up under the same
            ' name.
            Return StringDecoder.Decode(-2072580201)
        End Get
    End Property

    Public Sub Cargar(ByVal mFormaPago As ocxConfigFormaPago)
        mInicializando = True

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, Nothing, True, Nothing)

        ' Strips this suffix from the title that CargarOpcionesVentana may have set.
        Me.Text = Me.Text.Replace(" -  Propietario", String.Empty)

        ' Calcular reads every term from this control, so the button must not be clicked before
        ' Cargar has run.
        mForma_de_Pago = mFormaPago

        LimpiarGrid()

        mInicializando = False
    End Sub

#Region "users controls events"

    Private Sub LimpiarGrid()
        With Me.ScheduleGrid
            ' Columns are rebuilt only when the grid has exactly one column. Any other count
            ' leaves the grid as it is, so repeated calls add nothing.
            If .ColumnCount = 1 Then
                .Columns.Clear()
                AppGlobals.Languages.AgregarColumna(Me.Nombre, _
                    Me.ScheduleGrid, "col_No_Pago", 1, 80, _
                    DataGridViewContentAlignment.MiddleCenter, _
                    tvTipoCampo.Caracteres, 0, String.Empty)
                AppGlobals.Languages.AgregarColumna(Me.Nombre, _
                    Me.ScheduleGrid, "col_Importe", 2, 120, _
                    DataGridViewContentAlignment.MiddleRight, _
                    tvTipoCampo.Moneda, 4, String.Empty)
                AppGlobals.Languages.AgregarColumna(Me.Nombre, _
                    Me.ScheduleGrid, "col_Interes", 3, 120, _
                    DataGridViewContentAlignment.MiddleRight, _
                    tvTipoCampo.Moneda, 4, String.Empty)
                AppGlobals.Languages.AgregarColumna(Me.Nombre, _
                    Me.ScheduleGrid, "col_IVA_Interes", 4, 120, _
                    DataGridViewContentAlignment.MiddleRight, _
                    tvTipoCampo.Moneda, 4, String.Empty)
                AppGlobals.Languages.AgregarColumna(Me.Nombre, _
                    Me.ScheduleGrid, "col_Capital", 5, 120, _
                    DataGridViewContentAlignment.MiddleRight, _
                    tvTipoCampo.Moneda, 4, String.Empty)
                AppGlobals.Languages.AgregarColumna(Me.Nombre, _
                    Me.ScheduleGrid, "col_Saldo", 6, 120, _
                    DataGridViewContentAlignment.MiddleRight, _
                    tvTipoCampo.Moneda, 4, String.Empty)

                ' The interest columns start hidden. Only the second interest option in Calcular
                ' shows them.
                .Columns("col_Interes").Visible = False
                .Columns("col_IVA_Interes").Visible = False
            End If
        End With
    End Sub

    Private Sub Campo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AmountTextBox.TextChanged
        If mInicializando Then
            Exit Sub
        End If

        ' Reformats the amount as currency with four decimals on every edit made after loading.
        AppGlobals.Functions.FormatoTexto(Me.AmountTextBox, tvTipoCampo.Moneda, 4, False)
    End Sub

    Private Sub btnCalcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculateButton.Click
        Calcular()
    End Sub
#End Region

#Region "Functions"
    Private Sub Calcular()
        Dim Tasa As Decimal = CDec(AppGlobals.Functions.FormatoValor(Me.AmountTextBox, _
            tvTipoCampo.Moneda, 4))

        ' txtCampo_5 is a percentage of the amount. For example, an amount of 1000 and 20 give
        ' Prestamo 200 and Amortizacion 800.
        Dim Prestamo As Decimal = Tasa * (CDec(AppGlobals.Functions.FormatoValor(mForma_de_Pago.txtCampo_5, tvTipoCampo.Moneda, 4)) / 100)
        Dim Amortizacion As Decimal = Tasa - Prestamo
        ' Val yields 0 for non-numeric text, so the term is 0 and no payment rows are produced.
        Dim Plazo As Integer = CInt(Val(mForma_de_Pago.txtCampo_6.Text))

        With Me.ScheduleGrid
            .SuspendLayout()

            ' Row 0 is the opening row and rows 1 to Plazo hold the payments, so the term must be
            ' at least 0 for Rows(0) to exist.
            .RowCount = CInt(Val(mForma_de_Pago.txtCampo_6.Text)) + 1

            .Rows(0).Cells("col_No_Pago").Value = AppGlobals.Variables.MostrarSistema("4070", 11)
            .Rows(0).Cells("col_Importe").Value = Tasa
            .Rows(0).Cells("col_Capital").Value = Prestamo

            If mForma_de_Pago.opcTipoInteres_1.Checked Then
                .Columns("col_Interes").Visible = False
                .Columns("col_IVA_Interes").Visible = False

                'INTERÉS SIMPLE
                Dim Amortizacion_Simple As Decimal = If(Plazo > 0, Amortizacion / Plazo, 0D)

                .Rows(0).Cells("col_Saldo").Value = Amortizacion

                ' An 800 balance over 4 payments gives capital 200 per row and balances of 600,
                ' 400, 200 and 0.
                For Pago As Integer = 1 To Plazo
                    .Rows(Pago).Cells("col_No_Pago").Value = Pago
                    .Rows(Pago).Cells("col_Importe").Value = Amortizacion
                    .Rows(Pago).Cells("col_Capital").Value = Amortizacion_Simple
                    Amortizacion = Amortizacion - Amortizacion_Simple

                    .Rows(Pago).Cells("col_Saldo").Value = Amortizacion
                Next
            ElseIf mForma_de_Pago.opcTipoInteres_2.Checked Then
                .Columns("col_Interes").Visible = True
                .Columns("col_IVA_Interes").Visible = True

                'INTERÉS FIJO
                Dim Interes_Fijo As Decimal = CDec(AppGlobals.Functions.FormatoValor(mForma_de_Pago.txtCampo_8, tvTipoCampo.Moneda, 4)) / 100
                Dim Cuota_Fija As Decimal = AppGlobals.Functions.CalcularSaldoInsoluto(Amortizacion, Plazo, Interes_Fijo)

                ' Unlike the other branches, this opening balance is stored as a formatted
                ' currency string, not as a Decimal.
                .Rows(0).Cells("col_Saldo").Value = Format(Amortizacion, "Currency")

                For Pago As Integer = 1 To Plazo
                    .Rows(Pago).Cells("col_No_Pago").Value = Pago
                    .Rows(Pago).Cells("col_Importe").Value = Amortizacion
                    .Rows(Pago).Cells("col_Interes").Value = Amortizacion * Interes_Fijo
                    .Rows(Pago).Cells("col_IVA_Interes").Value = Cuota_Fija - Amortizacion * Interes_Fijo
                    .Rows(Pago).Cells("col_Capital").Value = Cuota_Fija
                    ' Each row charges interest on the current balance and subtracts the fixed
                    ' payment. For example, 800 at 0.02 gives interest 16, and with a payment of
                    ' 210 the next balance is 606.
                    Amortizacion = Amortizacion + (Amortizacion * Interes_Fijo - Cuota_Fija)

                    .Rows(Pago).Cells("col_Saldo").Value = Amortizacion
                Next
            ElseIf mForma_de_Pago.opcTipoInteres_3.Checked Then
                .Columns("col_Interes").Visible = False
                .Columns("col_IVA_Interes").Visible = False

                Dim Interes_Global As Decimal = CDec(AppGlobals.Functions.FormatoValor(mForma_de_Pago.txtCampo_9, tvTipoCampo.Moneda, 6))

                .Rows(0).Cells("col_Saldo").Value = Amortizacion

                ' The global percentage is applied once to the whole balance before it is split
                ' evenly. For example, 800 at 10 becomes 880, which gives 220 per payment over 4
                ' payments.
                Amortizacion = Amortizacion * (1D + Interes_Global / 100)
                Dim Amortizacion_Global As Decimal = If(Plazo > 0, Amortizacion / Plazo, 0D)

                For Pago As Integer = 1 To Plazo
                    .Rows(Pago).Cells("col_No_Pago").Value = Pago
                    .Rows(Pago).Cells("col_Importe").Value = Amortizacion
                    .Rows(Pago).Cells("col_Capital").Value = Amortizacion_Global
                    Amortizacion = Amortizacion - Amortizacion_Global

                    .Rows(Pago).Cells("col_Saldo").Value = Amortizacion
                Next
            ElseIf mForma_de_Pago.opcTipoInteres_4.Checked Then
                .Columns("col_Interes").Visible = False
                .Columns("col_IVA_Interes").Visible = False

                'CUOTA NIVELADA DE CAPITAL
                Dim IVA_Interes As Decimal = CDec(AppGlobals.Functions.FormatoValor(mForma_de_Pago.txtCampo_19, tvTipoCampo.Moneda, 6))

                .Rows(0).Cells("col_Saldo").Value = Amortizacion

                ' txtCampo_19 is used as a plain multiplier, not divided by 100. For example, 800
                ' × 0.05 gives 40 per payment, and over 4 payments the rows start at 160 and step
                ' down to 0.
                Dim Cuota_Fija As Decimal = Amortizacion * IVA_Interes
                Amortizacion = Cuota_Fija * Plazo

                For Pago As Integer = 1 To Plazo
                    .Rows(Pago).Cells("col_No_Pago").Value = Pago

                    .Rows(Pago).Cells("col_Importe").Value = Amortizacion
                    .Rows(Pago).Cells("col_Capital").Value = Cuota_Fija
                    Amortizacion = Amortizacion - Cuota_Fija

                    .Rows(Pago).Cells("col_Saldo").Value = Amortizacion
                Next
            End If

            ' The opening row is hidden when its capital (Prestamo) is zero, which happens when
            ' txtCampo_5 is 0. If no interest option is checked, only this row is filled and the
            ' payment rows stay empty.
            .Rows(0).Visible = (CDec(.Rows(0).Cells("col_Capital").Value) <> 0)

            .ResumeLayout()
        End With
    End Sub
#End Region

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Abierto = False
    End Sub
End Class
