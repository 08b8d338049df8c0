' Shows a payment plan summary as a grid of amounts plus labels for term, rate, advance,
' commission, interest and total. ApplyDecimalDigits must run before ShowPaymentDetails: it stores
' the number of decimals and, on its first call only, loads the window's language texts and builds
' the grid columns through Cargar. ShowPaymentDetails then chooses a layout from the payment form.
' A TipoFormaPago of 1 gives a single amount row. A TipoCredito of 1 gives the term, the interest
' and one financed row. Any other credit type lists every installment with its balance before and
' after.
Imports DrataLor.Estructuras

Public NotInheritable Class PaymentSummaryControl

    ''' <summary>
    ''' Double buffering with user painting stops the control flickering while the grid is refilled.
    ''' </summary>
    Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.DoubleBuffer Or _
                        ControlStyles.UserPaint, True)
        UpdateStyles()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Keeps the language load and column build to one run, so columns made on the first call keep
    ''' the decimals they were built with.
    ''' </summary>
    Dim bControlCargado As Boolean = False

    Dim iNoDecimalesEnPrecios As Integer

    Public Sub ApplyDecimalDigits(ByVal iNoDecimalesEnPreciosParam As Integer)
        iNoDecimalesEnPrecios = iNoDecimalesEnPreciosParam
        If Not bControlCargado Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, DrataLor.clsIdiomas.tvTipoVentana.enUserControl, Nombre, False, True, Nothing, True, Nothing)
            Cargar()
            bControlCargado = True
        End If
    End Sub
    ''' <summary>
    ''' Grid cells are later addressed by the same numbers given here, so a changed number must be
    ''' changed in ShowPaymentDetails as well.
    ''' </summary>
    Private Sub Cargar()
        AdvanceCaption.Text = AppGlobals.Variables.MostrarSistema(9850, 11)

        Dim oDgv As DataGridView

        oDgv = DataGrid
        oDgv.Columns.Clear()

        AppGlobals.AddGridColumn(Nombre, oDgv, 9854, 1, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.N, 0, String.Empty)
        DataGrid = oDgv

        AppGlobals.AddGridColumn(Nombre, DataGrid, 9845, 2, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimal, iNoDecimalesEnPrecios, String.Empty)
        AppGlobals.AddGridColumn(Nombre, DataGrid, 9846, 3, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimal, iNoDecimalesEnPrecios, String.Empty)
        AppGlobals.AddGridColumn(Nombre, DataGrid, 9116, 4, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimal, iNoDecimalesEnPrecios, String.Empty)

        oDgv = Nothing
    End Sub
    ReadOnly Property Nombre() As String
        Get
            Return "hf_formas_de_pago"
        End Get
    End Property

    Public Sub ShowPaymentDetails(ByVal oMonto1 As Decimal, ByVal oPorcentajeIVA As Decimal, ByVal oFormaPago As DrataLor.ocxFormaPago)
        Dim i As Integer

        With DataGrid
            .SuspendLayout()

            ' In this layout only the payment column stays visible, and it holds the amount as
            ' given, with no interest added.
            If oFormaPago.TipoFormaPago = 1 Then
                CreditTypeLabel.Text = AppGlobals.Variables.MostrarSistema(8812, 1)

                TermRatePanel.Visible = False
                DetailsPanel.Visible = False

                .Columns("9854").Visible = False
                .Columns("9845").Visible = False
                .Columns("9116").Visible = False

                .RowCount = 1
                .Rows(0).Cells("9846").Value = oMonto1
            Else

                CreditTypeLabel.Text = AppGlobals.Variables.MostrarSistema(8815, oFormaPago.TipoCredito)

                If oFormaPago.TipoCredito = 1 Then
                    TermRatePanel.Visible = True
                    DetailsPanel.Visible = False
                Else
                    TermRatePanel.Visible = False
                    DetailsPanel.Visible = True

                End If

                ' Clears the previous plan so values from a longer plan cannot survive into a
                ' shorter one.
                .Rows.Clear()

                If oFormaPago.TipoCredito = 1 Then
                    .Columns("9854").Visible = False
                    .Columns("9845").Visible = False
                    .Columns("9116").Visible = False

                    Me.TermLabel.Text = oFormaPago.TiempoDePago & " " & AppGlobals.Variables.MostrarSistema(1312, oFormaPago.TipoTiempoUnPago)
                    Me.RateLabel.Text = Format(oFormaPago.ValorIntereses(oMonto1, oPorcentajeIVA), "c" & iNoDecimalesEnPrecios)

                    .RowCount = 1
                    .Rows(0).Cells("9846").Value = oFormaPago.ValorFinanciadoConIntereses(oMonto1, oPorcentajeIVA)

                Else
                    .Columns("9854").Visible = True
                    .Columns("9116").Visible = True
                    .Columns("9845").Visible = True

                    ' The text number is offset by the period type, and its %1 placeholder is
                    ' replaced with the period value.
                    PeriodValueLabel.Text = AppGlobals.Variables.MostrarSistema(8822, oFormaPago.TipoPeriodo + 10).Replace("%1", oFormaPago.ValorPeriodo)
                    AdvanceLabel.Text = Format(oFormaPago.ValorAnticipo(oMonto1), "c" & iNoDecimalesEnPrecios)
                    CommissionLabel.Text = Format(oFormaPago.ValorComision(oMonto1), "c" & iNoDecimalesEnPrecios)
                    InterestLabel.Text = Format(oFormaPago.ValorIntereses(oMonto1, oPorcentajeIVA), "c" & iNoDecimalesEnPrecios)
                    ' The total is the financed amount with interest, plus the advance, plus the
                    ' commission.
                    TotalLabel.Text = Format(((oFormaPago.ValorFinanciadoConIntereses(oMonto1, oPorcentajeIVA) + oFormaPago.ValorAnticipo(oMonto1)) + oFormaPago.ValorComision(oMonto1)), "c" & iNoDecimalesEnPrecios)

                    Dim iMontoParaPrimerPago, iMontoParcialidad, iMontoPrimerPago As Decimal

                    Dim iMontoGtosPago As Decimal
                    Dim iResto As Decimal

                    iMontoGtosPago = Decimal.Round(oFormaPago.ValorAnticipo(oMonto1) + oFormaPago.ValorComision(oMonto1), iNoDecimalesEnPrecios)
                    iMontoParcialidad = Decimal.Round(oFormaPago.ValorParcialidad(oMonto1, oPorcentajeIVA), iNoDecimalesEnPrecios)

                    iMontoPrimerPago = Decimal.Round(oFormaPago.ValorFinanciadoConIntereses(oMonto1, oPorcentajeIVA), iNoDecimalesEnPrecios)
                    iMontoParaPrimerPago = iMontoParcialidad

                    ' The charges are added here and again on the next line, so they cancel out,
                    ' and the rounding difference lands on the first installment. With 100
                    ' financed, 3 installments and 2 decimals, an installment of 33.333 rounds to
                    ' 33.33. The first payment becomes 33.33 + round(100 - 99.99) = 33.34.
                    iResto = (iMontoParcialidad * oFormaPago.TotalParcialidades) + iMontoGtosPago

                    iMontoParaPrimerPago = iMontoParaPrimerPago + (Decimal.Round((oFormaPago.ValorFinanciadoConIntereses(oMonto1, oPorcentajeIVA) + iMontoGtosPago) - iResto, iNoDecimalesEnPrecios))

                    .RowCount = oFormaPago.TotalParcialidades

                    ' Column 9845 holds the balance before the payment and 9116 the balance after
                    ' it. For 100 over 3 installments the rows run 100.00/33.34/66.66, then
                    ' 66.66/33.33/33.33, then 33.33/33.33/0.00.
                    For i = 0 To .RowCount - 1
                        .Rows(i).Cells("9854").Value = i + 1
                        .Rows(i).Cells("9845").Value = iMontoPrimerPago

                        If i = 0 Then
                            .Rows(i).Cells("9846").Value = iMontoParaPrimerPago
                            iMontoPrimerPago = iMontoPrimerPago - iMontoParaPrimerPago
                        Else
                            .Rows(i).Cells("9846").Value = iMontoParcialidad
                            iMontoPrimerPago = iMontoPrimerPago - iMontoParcialidad

                        End If

                        .Rows(i).Cells("9116").Value = iMontoPrimerPago
                    Next
                End If
            End If

            .ResumeLayout()

        End With
    End Sub

End Class
