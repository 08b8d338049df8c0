' Prepares the invoice-import form for one company and client by clearing its entry fields,
' putting today's date on the browse button and loading a supplier key and folio type onto the
' save button from the first matching DocumentoMov row.
Partial Public Class frmImportarFactura
  Inherits System.Windows.Forms.Form

  Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceCliente As Long)
    Dim tipoFolio As DrataLor.Estructuras.dcTipoFolio
    CompanyId = mEmpresa
    ClientIndex = mIndiceCliente

    InitializeForm()

    TaxLabel.Text = String.Empty
    CodeLabel.Text = String.Empty
    ConceptLabel.Text = String.Empty
    NoteLabel.Text = String.Empty
    StatusLabel.Text = String.Empty

    DescriptionTextBox.Text = String.Empty
    DueDateLabel.Text = String.Empty
    ReferenceTextBox.Text = String.Empty
    ExchangeRateTextBox.Text = String.Empty

    BrowseButton.Text = Functions.Formato(Now.Date, DrataLor.Estructuras.tvTipoCampo.Fecha, 0, True, False)
    ' Tag keeps the unformatted date, while Text only holds its display form.
    BrowseButton.Tag = Now.Date

    PaymentMethodControl.MostrarGuardar(False)
    PaymentMethodControl.IndiceFormaPago = 0

    Using dtsDatos As DataTable = Connection.Consultar("Select * From DocumentoMov Where Empresa=" & CompanyId &
                                                " And Llave=" & DrataLor.Estructuras.dcTipoObjeto.Proveedor, True)
      ' Rows(0) needs the query to return at least one row, since an empty table throws here.
      SaveButton.Text = CStr(ReadKeyValue("ClaveActual", CStr(dtsDatos.Rows(0)("Proveedor"))))
      Connection.CodigoEntidad(DrataLor.Estructuras.dcTipoObjeto.Proveedor, CompanyId, False, String.Empty, SaveButton.Text, 0, tipoFolio, 0)
      ' Holds tipoFolio as it stands after the CodigoEntidad call.
      SaveButton.Tag = tipoFolio
    End Using
  End Sub
End Class
