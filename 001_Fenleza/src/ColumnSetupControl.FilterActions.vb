' Part of ColumnSetupControl that drives the results grid and the forms it opens: it reloads or
' restores rows according to the current filter, adds new movement rows at the top, opens forms
' linked to the selected movement or to the owning document, and runs the invoice import window.
' The methods share the fields _documentType, _objectType, _contextId and _documentNumber.
' LoadRecords and RefreshRowDetails do the actual reloading and redrawing.
Imports System.Text
Imports System.Windows.Forms
Imports DrataLor.Estructuras
Imports System.Data.OleDb

Partial Public NotInheritable Class ColumnSetupControl
    Inherits System.Windows.Forms.UserControl

#Region "Delegados"
#End Region

#Region "Variables"
#End Region

#Region "Constructor"

#End Region

#Region "Métodos"

    Public Sub ApplyFilter(ByVal showAll As Boolean)

        ' For an invoice document opened from one of the listed object types, the unpaid-invoice
        ' filter is always applied and showAll is ignored.
        Select Case _documentType
            Case dcTipoObjeto.tcFacturas
                Select Case _objectType
                    Case dcTipoObjeto.tcContratos, dcTipoObjeto.tcPagos, dcTipoObjeto.tcPagosDespositos, dcTipoObjeto.tcTesoreria, dcTipoObjeto.tcTelefoniaFijaPago, dcTipoObjeto.tcFacturasContrato
                        LoadRecords(grTipoFiltro.tfFacturaSinPago, String.Empty)
                        Exit Sub
                End Select
        End Select

        If showAll Then
            LoadRecords(grTipoFiltro.tfSinFiltro, String.Empty)
        Else
            ' When showAll is False, each visible row whose first cell Tag is 0 gets the id that
            ' was parked in the row Tag. For example, row Tag 57 with cell Tag 0 becomes cell Tag
            ' 57 with row Tag 0. The details are then redrawn without reloading.
            For Each vwFila As DataGridViewRow In ResultsGrid.Rows
                'mostramos el elemento quitado
                If CLng(vwFila.Cells(0).Tag) = 0 And vwFila.Visible = True Then
                    vwFila.Cells(0).Tag = CLng(vwFila.Tag)
                    vwFila.Tag = 0
                End If
            Next

            RefreshRowDetails(False)
        End If

    End Sub

    Public Sub InsertTopRow(ByVal movementId As Long)
        Dim vaColActiva As DataGridViewCell

        ' An id of 0 adds nothing, so the grid holds only rows with a real movement id.
        If movementId = 0 Then Exit Sub
        ' Resulta obvio que si no hay alguna columna visible no se debe continuar.
        If ResultsGrid.ColumnCount < 2 Then Exit Sub

        ' añadimos la fila
        Call ResultsGrid.Rows.Insert(0, 1)
        ' colocamos su ID del movimiento en el Tag.
        ResultsGrid.Rows(0).Cells(0).Tag = movementId

        ' obtenemos el id de la columna visible actualmente para establecerla en la nueva
        For Each vaColActiva In ResultsGrid.Rows(0).Cells
            ' Only the first visible cell is used, and the loop ends there. Any error from
            ' scrolling it into view is ignored.
            If vaColActiva.Visible Then
                ' nos posicionamos en la primera columna visible.
                Try
                    ResultsGrid.FirstDisplayedCell = ResultsGrid.Rows(0).Cells.Item(vaColActiva.ColumnIndex)
                Catch
                    ' no se lanza ningún error.
                End Try
                Exit Sub
            End If
        Next

    End Sub

    Private Sub SaveSelectedItem()
        Dim vgJaId As Long

        ' A result of 0 means no row is selected or the grid is empty.
        vgJaId = AppGlobals.Functions.ItemID(ResultsGrid)
        ' no hay fila seleccionada o ninguna fila
        If vgJaId = 0 Then Exit Sub

        ' The query is built from a decoded string followed by the id. Two fields of the first
        ' returned row are converted to Long and Integer and passed to the form being opened.
        Using dtMovimiento = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943716913) & vgJaId.ToString, True)
            With dtMovimiento.Rows(0)
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), _contextId, CLng(.Item(StringDecoder.GetString(-943716875))), CType(.Item(StringDecoder.GetString(-943716869)), Integer))
            End With
        End Using

    End Sub

    Private Sub OnFilterRadioChecked(sender As Object, e As System.EventArgs) Handles _firstRadio.CheckedChanged, SecondRadio.CheckedChanged, ThirdRadio.CheckedChanged, _fourthRadio.CheckedChanged, _fifthRadio.CheckedChanged, SixthRadio.CheckedChanged, SeventhRadio.CheckedChanged, _eighthRadio.CheckedChanged, _ninthRadio.CheckedChanged
        ' verificamos que se creó el formulario.
        If Not _filterEnabled Then Exit Sub
        ' CheckedChanged also fires on the radio that was unchecked. Acting only on the checked
        ' one loads the records once per change of choice.
        Select Case CType(sender, RadioButton).Checked
            Case True
                ' mostramos todos los elementos del filtro
                LoadRecords(grTipoFiltro.tfSinFiltro, String.Empty)
        End Select
    End Sub

    Private Sub OpenDocument()

        ' Only contract and business invoices open a form, each with its own mode argument (2 or
        ' 3). Other document types do nothing.
        Select Case _documentType
            Case dcTipoObjeto.tcFacturasContrato
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943478246), _contextId, _documentNumber, 2, , , , dcTipoObjeto.tcContratos, , FindForm)
            Case dcTipoObjeto.tcFacturasNegocio
                Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943478211), _contextId, _documentNumber, 3, , , , dcTipoObjeto.tcNegocios, , FindForm)
        End Select
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' WM_KEYDOWN o WM_SYSKEYDOWN
        If msg.Msg = &H100 Or msg.Msg = &H104 Then
            Select Case keyData

                ' Returning True consumes Escape, so the key is not passed to the parent form.
                Case Keys.Escape
                    HideNamedControls(True)
                    Return True

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Sub ImportInvoices()
        Using vaFrm As New frmImportarFactura
            With vaFrm
                Call .Cargar(_contextId, _documentNumber)
                Call .Show(FindForm)

                SetControlsEnabled(False)
                ' The loop polls .Ready, pumping messages and sleeping between checks, so the
                ' window stays responsive while the toolbar and grid stay disabled. The form is
                ' disposed only after this loop ends.
                While .Ready
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                SetControlsEnabled(True)
            End With
        End Using
    End Sub

    Private Sub SetControlsEnabled(ByVal enabled As Boolean)
        ' el control ya ha sido destruido.
        If Me.IsDisposed Then Exit Sub
        GetToolBar().Enabled = enabled
        ResultsGrid.Enabled = enabled
    End Sub
#End Region


End Class
