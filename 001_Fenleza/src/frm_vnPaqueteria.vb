' Prices a parcel from a fixed origin to a destination supplied by LoadPackageData, and turns a
' chosen tariff into one shipping label per requested copy. The user types dimensions, weight,
' copies and contents, and ValidateParcelData checks and rounds them before either button builds a
' ShippingClient request. QuotesButton fills the grid with plain quotes, while RatesButton fills
' it with tariffs whose ids ride in the objetivo cell's Tag. Clicking that cell requests each
' label, stores a batch row and the PDF bytes in chunks inside the Fenleza database, opens the
' PDF, and finally raises GeneroGuia. The busy state returned by SetFormBusy is kept in a local
' and handed back on the early exits and at the end.
Imports System.IO
Imports DrataLor.Estructuras

Public Class frm_vnPaqueteria
    ''' <summary>
    ''' Origin address, filled with fixed values by LoadPackageData; QuotesButton reads only its
    ''' zip, RatesButton sends it whole.
    ''' </summary>
    Private _fromAddress As ShippingClient.Address = New ShippingClient.Address()
    ''' <summary>
    ''' Destination address; it starts empty, so a request made before LoadPackageData carries empty
    ''' fields.
    ''' </summary>
    Private _toAddress As ShippingClient.Address = New ShippingClient.Address()
    ''' <summary>
    ''' Order id from LoadPackageData, written to loteguiaPedido on the batch row and on every chunk
    ''' row this form adds.
    ''' </summary>
    Dim _batchId As Long

    '<summary>
    'La ventana está abierta
    '</summary>
    Friend _isOpen As Boolean

    Friend Delegate Sub LabelsGeneratedHandler()
    ''' <summary>
    ''' Raised once after every requested copy has been generated and stored; not raised when the
    ''' user declines or a label request or save fails.
    ''' </summary>
    Friend Event GeneroGuia As LabelsGeneratedHandler

    Public Sub New()
        InitializeComponent()
        ' Takes the icon of the main form, so AppGlobals.MainForm must already exist when this
        ' window is built.
        Icon = AppGlobals.MainForm.Icon

        'ventana abierta
        _isOpen = True
    End Sub

    '<summary>
    'Marcar la ventana como cerrada
    '</summary>
    Private Sub frm_vnPaqueteria_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cleared on any close, including the one started by CloseButton.
        _isOpen = False
    End Sub

    Private Sub frm_vnPaqueteria_Load(sender As Object, e As EventArgs) Handles Me.Load
        ConfigureGridColumns()
    End Sub

    '<summary>
    'Establecer las columnas que no cambiarán durante la carga del catalogo
    '</summary>
    Private Sub ConfigureGridColumns()
        ' The handlers below reach cells by these names; objetivo, the fifth column added, is
        ' index 4 as long as the grid starts with no columns.
        AppGlobals.AddGridColumn(Name, RatesGrid, "proveedor", 0, 130, DataGridViewContentAlignment.NotSet, tvTipoCampo.TextoLibre, 0, "proveedor")
        AppGlobals.AddGridColumn(Name, RatesGrid, "servicio", 0, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.TextoLibre, 0, "servicio")
        AppGlobals.AddGridColumn(Name, RatesGrid, "dias", 0, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.TextoLibre, 0, "Días")
        AppGlobals.AddGridColumn(Name, RatesGrid, "costo", 0, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.TextoLibre, 0, "costo")
        AppGlobals.AddGridColumn(Name, RatesGrid, "objetivo", 0, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, 0, "objetivo")

        ' objetivo stays hidden until RatesButton loads tariffs, because only tariffs carry an id
        ' a label can be made from.
        RatesGrid.Columns(4).Visible = False
    End Sub

    ''' <summary>
    ''' Call before the buttons are used: it sets the fixed origin, keeps the destination and shows
    ''' the destination in SummaryLabel, one field per line.
    ''' </summary>
    Friend Sub LoadPackageData(batchId As Long,
                               destination As ShippingClient.Address)

        _batchId = batchId

        _fromAddress.name = "Centro de Servicio"
        _fromAddress.email = "no-responder@paqueteria.example"
        _fromAddress.phone = "0000000000"
        _fromAddress.company = "Empresa Ejemplo, S.A. de C.V."
        _fromAddress.address1 = "Avenida Ejemplo"
        _fromAddress.address2 = "No. 100"
        _fromAddress.zip = "01000"
        _fromAddress.city = "México"
        _fromAddress.province = "DF"
        _fromAddress.reference = "Edificio Ejemplo"
        _fromAddress.country = "MX"

        ' The object passed in becomes the destination; RatesButton later writes the typed
        ' contents into it.
        _toAddress = destination

        SummaryLabel.Text = _toAddress.company & vbNewLine &
                            _toAddress.name & vbNewLine &
                            _toAddress.email & vbNewLine &
                            _toAddress.phone & vbNewLine &
                            _toAddress.address1 & vbNewLine &
                            _toAddress.address2 & vbNewLine &
                            _toAddress.province & vbNewLine &
                            _toAddress.city & vbNewLine &
                            _toAddress.zip & vbNewLine &
                            _toAddress.reference

    End Sub

    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        ' Cancel is what ShowDialog returns when the form was shown modally.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    '<summary>
    'Verificar que se haya ingresado los datos necesarios para realizar la cotización
    '</summary>
    Private Function ValidateParcelData() As Boolean
        'largo
        If LengthBox.TextLength = 0 Then Return False
        ' Each measure must be present, numeric and not negative; zero passes. Val reads the same
        ' text, so "12.5" is accepted here as 12.5.
        If Not IsNumeric(LengthBox.Text) OrElse Val(LengthBox.Text) < 0 Then Return False

        'ancho
        If WidthBox.TextLength = 0 Then Return False
        If Not IsNumeric(WidthBox.Text) OrElse Val(WidthBox.Text) < 0 Then Return False

        'alto
        If HeightBox.TextLength = 0 Then Return False
        If Not IsNumeric(HeightBox.Text) OrElse Val(HeightBox.Text) < 0 Then Return False

        'peso
        If WeightBox.TextLength = 0 Then Return False
        If Not IsNumeric(WeightBox.Text) OrElse Val(WeightBox.Text) < 0 Then Return False

        'cantidad
        If CopiesBox.TextLength = 0 Then Return False
        ' At least one copy is required because this value is the upper bound of the label loop;
        ' it is not rounded here, so CInt later turns "2.6" into 3 copies.
        If Not IsNumeric(CopiesBox.Text) OrElse Val(CopiesBox.Text) < 1 Then Return False

        'contenido
        If ContentsBox.TextLength = 0 Then Return False

        'Corregir
        LengthBox.Text = CStr(CInt(Val(LengthBox.Text)))
        ' Measures are rewritten as whole numbers before any request is built; CInt rounds halves
        ' to even, so 12.5 becomes 12 and 13.5 becomes 14.
        WidthBox.Text = CStr(CInt(Val(WidthBox.Text)))
        HeightBox.Text = CStr(CInt(Val(HeightBox.Text)))
        WeightBox.Text = CStr(CInt(Val(WeightBox.Text)))

        'riesgoso?
        If Val(LengthBox.Text) * Val(WidthBox.Text) * Val(HeightBox.Text) / 5000 > 70 Then
            ' Reached when length × width × height / 5000 exceeds 70 on the rounded values:
            ' 100×70×50 gives 350000/5000 = 70 and passes, while 100×71×50 gives 71 and is refused
            ' with this notice.
            MsgBox("Este producto contiene propiedades riesgosas", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Cotizador de Paquetería")
            Return False
        End If

        ' Contents are trimmed only after every other check has passed, and RatesButton sends the
        ' trimmed text.
        ContentsBox.Text = ContentsBox.Text.Trim
        Return True
    End Function

    ''' <summary>
    ''' Asks for quotes between the two zip codes for the typed parcel; quotes hold no rate id, so
    ''' the grid shows them without the objetivo column.
    ''' </summary>
    Private Sub QuotesButton_Click(sender As Object, e As EventArgs) Handles QuotesButton.Click
        If Not ValidateParcelData() Then Exit Sub
        Dim size As ShippingClient.ParcelSize = New ShippingClient.ParcelSize()
        size.height = HeightBox.Text
        size.length = LengthBox.Text
        size.width = WidthBox.Text
        size.weight = WeightBox.Text

        Dim request As ShippingClient.QuoteRequest = New ShippingClient.QuoteRequest()
        request.parcel = size
        request.zip_from = _fromAddress.zip
        request.zip_to = _toAddress.zip

        ' The returned string is the state to restore; each exit below passes it back to
        ' SetFormBusy together with False.
        Dim busyState As String = AppGlobals.SetFormBusy(Me, True, String.Empty, "")
        Dim response As ShippingClient.QuoteResponse = ShippingClient.RequestQuotes(request)
        ' A Nothing response leaves the grid as it was and only ends the busy state.
        If response Is Nothing Then
            AppGlobals.SetFormBusy(Me, False, busyState, String.Empty)
            Exit Sub
        End If

        Dim rate As ShippingClient.QuoteRate
        Dim cells As DataGridViewCellCollection

        RatesGrid.Columns(4).Visible = False
        ' Setting RowCount to the response count adds or drops rows so they can be filled by
        ' index; zero quotes leaves the grid empty.
        RatesGrid.RowCount = response.Cotizaciones.Count

        Dim i As Integer = 0

        For Each rate In response.Cotizaciones
            cells = RatesGrid.Rows(i).Cells
            cells("proveedor").Value = rate.provider
            cells("servicio").Value = rate.service_level_name
            cells("dias").Value = rate.days
            cells("costo").Value = rate.total_pricing

            cells = Nothing
            i += 1
        Next

        AppGlobals.SetFormBusy(Me, False, busyState, String.Empty)
    End Sub


    Private Sub TextBox_GotFocus(sender As Object, e As EventArgs) Handles LengthBox.GotFocus, WidthBox.GotFocus, HeightBox.GotFocus, WeightBox.GotFocus, CopiesBox.GotFocus, ContentsBox.GotFocus
        'seleccionar todo el texto
        Dim box As TextBox = TryCast(sender, TextBox)
        If box Is Nothing Then Exit Sub
        ' Selects all the text on focus; a length past the end of the text is clamped, so
        ' MaxLength reaches the last character.
        box.Select(0, box.MaxLength)
    End Sub

    ''' <summary>
    ''' Asks for tariffs with both full addresses and the parcel in centimetres and kilograms; only
    ''' these rows can be turned into labels.
    ''' </summary>
    Private Sub RatesButton_Click(sender As Object, e As EventArgs) Handles RatesButton.Click
        If Not ValidateParcelData() Then Exit Sub
        Dim dimensions As ShippingClient.ParcelDimensions = New ShippingClient.ParcelDimensions()
        dimensions.height = HeightBox.Text
        dimensions.length = LengthBox.Text
        dimensions.width = WidthBox.Text
        dimensions.weight = WeightBox.Text
        dimensions.distance_unit = "CM"
        dimensions.mass_unit = "KG"

        ' The trimmed contents are stored on the destination address itself, so they stay set
        ' there for later requests.
        _toAddress.contents = ContentsBox.Text
        Dim request As ShippingClient.RateRequest = New ShippingClient.RateRequest(dimensions)
        request.address_to = _toAddress
        request.address_from = _fromAddress

        Dim busyState As String = AppGlobals.SetFormBusy(Me, True, String.Empty, "")
        Dim response As ShippingClient.TariffResponse = ShippingClient.RequestTariffs(request)

        If response Is Nothing Then
            AppGlobals.SetFormBusy(Me, False, busyState, String.Empty)
            Exit Sub
        End If

        Dim tariff As ShippingClient.TariffOption
        Dim cells As DataGridViewCellCollection

        ' Shown here because each tariff row now holds an id in its objetivo cell.
        RatesGrid.Columns(4).Visible = True
        RatesGrid.RowCount = response.Tarifas.Count

        Dim i As Integer = 0

        For Each tariff In response.Tarifas
            cells = RatesGrid.Rows(i).Cells
            cells("proveedor").Value = tariff.provider
            cells("servicio").Value = tariff.service_level_name
            cells("dias").Value = tariff.days
            cells("costo").Value = tariff.total_pricing
            cells("objetivo").Value = "local"

            ' The cell only displays local; the tariff id kept in the Tag is what the label
            ' request reads back.
            cells("objetivo").Tag = tariff.id

            cells = Nothing
            i += 1
        Next

        AppGlobals.SetFormBusy(Me, False, busyState, String.Empty)
    End Sub

    ''' <summary>
    ''' Acts only on a click in the objetivo column of a filled grid with a selected row; header
    ''' clicks give a negative row or column index and are ignored.
    ''' </summary>
    Private Sub RatesGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles RatesGrid.CellClick
        If RatesGrid.RowCount = 0 Then Exit Sub
        If RatesGrid.SelectedRows.Count = 0 Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub

        Dim selectedRow As DataGridViewRow = RatesGrid.Rows(e.RowIndex)
        Select Case RatesGrid.Columns(e.ColumnIndex).Name

            Case "objetivo"
                ' The default button is No, so pressing Enter declines and nothing is requested.
                If MsgBox("¿La información es correcta?" & vbNewLine & vbNewLine &
                          "Proveedor: " & CStr(selectedRow.Cells("proveedor").Value) & vbNewLine & vbNewLine &
                          "Costo: " & CStr(selectedRow.Cells("costo").Value) & vbNewLine & vbNewLine &
                          "Si acepta se generará la guia de envío",
                          MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, "Cotizador de Paquetería") = MsgBoxResult.No Then
                    Exit Sub
                End If


                Dim busyState As String = AppGlobals.SetFormBusy(Me, True, String.Empty, "")

                'Intentar generar las guias
                For i As Integer = 1 To CInt(CopiesBox.Text)

                    ' Each copy repeats the whole cycle: a new PDF label for the same rate id, a
                    ' new batch row, its chunks, and opening the file.
                    Dim request As ShippingClient.LabelRequest = New ShippingClient.LabelRequest()
                    request.label_format = "PDF"
                    request.rate_id = selectedRow.Cells("objetivo").Tag

                    Dim label As ShippingClient.LabelResult
                    label = ShippingClient.RequestLabel(request)
                    ' A failed label stops the remaining copies; copies already stored stay stored
                    ' and GeneroGuia is not raised.
                    If label Is Nothing Then
                        AppGlobals.SetFormBusy(Me, False, busyState, String.Empty)
                        Exit Sub
                    End If

                    Dim record As DataRow
                    Dim batchCode As Long

                    'registrar en la base de datos
                    Dim tableName As String = "GUIA" & Format(Int(Now.Month / 3), "00") & Now.Year

                    'verificar que exista la tabla de guias previa
                    Using existing As DataTable = AppGlobals.Connection.Consultar("SELECT top 1 * from Fenleza..sysobjects WHERE NAME='" & tableName & "'", True)
                        ' The table name is GUIA, Int(month / 3) padded to two digits, then the
                        ' year: month 5 gives Int(1.67) = 1, so GUIA01 plus the year, and the
                        ' middle part runs from 00 in January to 04 in December. This check runs
                        ' before the switch to Fenleza, hence the Fenleza.. prefix.
                        If existing.Rows.Count = 0 Then CreateLabelTable(AppGlobals.Connection, tableName)
                    End Using

                    ' Everything until the switch back to zFenlezaTB below runs in the Fenleza
                    ' database context.
                    Try
                    ' From here any failure restores the busy state and rethrows, while Finally
                    ' switches the connection back to zFenlezaTB whether or not it failed.
                    AppGlobals.Connection.Ejecutar("use Fenleza", False)

                    '<summary>
                    'Ubicar el registro
                    '</summary>
                    Using batch As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM paqueterialoteguias WHERE id=-1", "paqueterialoteguias", True, True)
                        ' With no row returned, a new row is added and given the connection's
                        ' default values; otherwise the first returned row is overwritten.
                        If batch.Rows.Count = 0 Then
                            record = batch.NewRow
                            batch.Rows.Add(record)
                            AppGlobals.Connection.ValoresPredeterminados(batch, record)
                        Else
                            record = batch.Rows(0)
                        End If

                        record("loteguiaPedido") = _batchId
                        record("consecutivo") = grTipoContenido.NA
                        record("fecha") = Now
                        record("probj") = dcTipoObjeto.FichaGuia

                        record("pqgunombre") = "Guia " & label.idGuia
                        record("pqgutamano") = 1
                        record("tabla") = tableName
                        record("propietarioUsuario") = AppGlobals.Connection.IndiceUsuario
                        ' pqgulotecodigo is read back from this same row right after the save, and
                        ' the chunk query depends on it.
                        AppGlobals.Connection.Guardar("paqueterialoteguias", True)

                        ' The batch code is read back after saving. The chunk query below uses
                        ' this value; every copy keeps the order passed to LoadPackageData.
                        batchCode = CLng(record("pqgulotecodigo"))
                    End Using

                    ' Rows already in the table for this batch code are reused in order and
                    ' further rows are added, so the chunks end up numbered from 1 in that table.
                    Using chunks As DataTable = AppGlobals.Connection.Consultar("select * from " & tableName & " with(NOLOCK) WHERE pqgulotecodigo = " & batchCode, "paqueterialoteguias", True, True)
                        Using stream As New MemoryStream(label.guia)
                            Dim buffer(-1) As Byte
                            Dim chunkSize As Integer
                            Dim chunkIndex As Integer = 0

                            ' Splits the PDF into 1,000,000-byte pieces: 2,500,000 bytes give
                            ' pieces of 1,000,000, 1,000,000 and 500,000 with consecutivo 1 to 3.
                            ' An empty label runs the loop zero times and stores no chunks.
                            For offset As Long = 0 To stream.Length - 1 Step 1000000
                                ' True while a full piece still fits before the end; the last
                                ' piece takes only the bytes that are left.
                                If offset + 1000000 - 1 <= stream.Length - 1 Then
                                    chunkSize = 1000000
                                Else
                                    chunkSize = CInt(stream.Length - offset)
                                End If

                                ' Sized exactly to the piece, so pqgutamano records the real
                                ' length of a shorter last piece.
                                ReDim buffer(0 To chunkSize - 1)

                                stream.Read(buffer, 0, chunkSize)

                                '<summary>
                                'C - crear fila 
                                '</summary>
                                If chunkIndex <= chunks.Rows.Count - 1 Then
                                    record = chunks.Rows(chunkIndex)
                                Else
                                    record = chunks.NewRow
                                    chunks.Rows.Add(record)
                                    AppGlobals.Connection.ValoresPredeterminados(chunks, record)
                                    record("loteguiaPedido") = _batchId
                                End If

                                record("pqgulotecodigo") = batchCode
                                record("pqgubytes") = buffer
                                record("pqgutamano") = buffer.Length
                                record("consecutivo") = chunkIndex + 1

                                ' Each piece is saved as soon as its row is set; the save after
                                ' the loop is made with True.
                                AppGlobals.Connection.Guardar("paqueterialoteguias", False)
                                chunkIndex += 1
                            Next
                        End Using

                        AppGlobals.Connection.Guardar("paqueterialoteguias", True)
                    End Using

                    Catch
                        AppGlobals.SetFormBusy(Me, False, busyState, String.Empty)
                        Throw
                    Finally
                        ' Runs on success and on failure, so later code and the next copy start
                        ' back in zFenlezaTB.
                        AppGlobals.Connection.Ejecutar("use zFenlezaTB", False)
                    End Try

                    ' Opened only after storage succeeded; ShowLabel reports its own errors in a
                    ' message box, so a display failure does not stop the remaining copies.
                    ShowLabel(label.guia)
                Next

                AppGlobals.SetFormBusy(Me, False, busyState, String.Empty)
                ' Raised only after the loop finished every copy.
                RaiseEvent GeneroGuia()
        End Select
    End Sub

    '<summary>
    'Mostrar la guía 
    '</summary>
    Private Shared Sub ShowLabel(data As Byte())

        Try
            ' GetTempFileName creates an empty .tmp file; the same name ending in .PDF is written
            ' instead so the shell opens it by extension, and the .tmp file is deleted.
            Dim baseFile As String = My.Computer.FileSystem.GetTempFileName
            Dim tempFile As String = baseFile.Replace(".tmp", ".PDF")
            Dim startInfo As ProcessStartInfo

            File.Delete(baseFile)
            File.WriteAllBytes(tempFile, data)

            startInfo = New ProcessStartInfo
            With startInfo
                .FileName = tempFile
                .WorkingDirectory = New FileInfo(tempFile).Directory.FullName
                .WindowStyle = ProcessWindowStyle.Normal
                .UseShellExecute = True
                .CreateNoWindow = False
                Process.Start(startInfo)
                ' The calling UI thread waits three seconds after each launch, once per copy.
                System.Threading.Thread.Sleep(3000)
            End With


            ' Deletion moves to another thread because the opened viewer may still be holding the
            ' file.
            Dim cleanupThread As System.Threading.Thread = New System.Threading.Thread(AddressOf DeleteWhenReleased)
            cleanupThread.Start(tempFile)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "Cotizador de Paquetería")
        End Try
    End Sub

    ''' <summary>
    ''' Retries every half second until File.Delete finishes without an exception; there is no limit
    ''' on the attempts.
    ''' </summary>
    Private Shared Sub DeleteWhenReleased(fileName As Object)
        Do While True
            Threading.Thread.Sleep(500)

            Try
                File.Delete(fileName)
                Exit Do
            Catch ex As Exception

            End Try
        Loop
    End Sub

    '<summary>
    'Crear la tabla de Guias
    '</summary>
    Private Sub CreateLabelTable(connection As DrataLor.clsConexion, tableName As String)
        ' Creates the label table with the columns the chunk loop writes and guiaid as an
        ' identity; the DATEFORMAT setting is sent in the same batch.
        Dim sql As String

        sql = "SET DATEFORMAT YMD " &
              "CREATE Table " & tableName & " " &
              "( " &
              "[guiaid]	[bigint]	IDENTITY(1,1)	NOT NULL,	" &
              "[loteguiaPedido]	[bigint]	NOT NULL,	" &
              "[pqgulotecodigo]	[bigint]	NOT NULL,	" &
              "[consecutivo]	[int]	NULL,	" &
              "[pqgucodigo]	[bigint]	NULL,	" &
              "[trackingid]	[bigint]	NULL,	" &
              "[asignado]	[bit]	NOT NULL,	" &
              "[ordenTrabajo]	[bigint]	NOT NULL,	" &
              "[fecha]	[smalldatetime]	NOT NULL,	" &
              "[pqgubytes]	[varbinary](max)	NULL,	" &
              "[pqgutamano]	[int]	NULL " &
              "); "

        connection.Ejecutar(sql, False)
    End Sub
End Class
