' Validates and normalizes form field values, copies them from tagged Windows Forms controls into
' the first row of a DataTable, and computes the next sequential code or folio for an entity.
' ValidarCampo and GuardarCamposVentana are expected to run in sequence: values are normalized per
' field type first, then the already-validated values stored in the Campos collection are written,
' not the controls' own text. CodigoEntidad combines the highest code already stored with the
' configured last folio to pick the next number. For fiscal document types it also enforces the
' configured folio range, and it returns -100 when no range fits.
Imports MySql.Data.MySqlClient
Imports System.Management

Partial Public Class clsConexion : Implements IDisposable

    ''' <summary>
    ''' Valida y normaliza el valor de un campo según su tipo.
    ''' </summary>
    ''' <param name="Valor">Valor a validar. Se regresa normalizado.</param>
    ''' <param name="TipoCampo"> Indica el tipo de validación a realizar en el campo.</param>
    Public Function ValidarCampo(ByRef Valor As Object, ByVal TipoCampo As Estructuras.tvTipoCampo) As Estructuras.ValidacionCampo

        ' Valor is ByRef, so the caller sees the normalized value. On early failure returns from
        ' the text-based branches, Valor has already been cleaned before the result comes back.
        Return CheckFieldValue(Valor, TipoCampo)

    End Function

    Private Function CheckFieldValue(ByRef Valor As Object, TipoCampo As Estructuras.tvTipoCampo) As Estructuras.ValidacionCampo

        ' The result starts as valid. Each failing check sets MensajeError, clears Valido and
        ' returns at once. Only a fully passing value reaches the final Return.
        Dim ValidacionRegreso As New Estructuras.ValidacionCampo

        ValidacionRegreso.Valido = True

        Select Case TipoCampo

            Case Estructuras.tvTipoCampo.Fecha

                ' IsDate accepts either a Date or a string that parses as one, and on success
                ' Valor is replaced by the Date. A bad Fecha reports FechaInvalida, while a bad
                ' Hora below reports the generic ValorInvalido.
                If IsDate(Valor) Then

                    Valor = CDate(Valor)

                Else

                    ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.FechaInvalida
                    ValidacionRegreso.Valido = False

                    Return ValidacionRegreso

                End If


            Case Estructuras.tvTipoCampo.Hora
                If IsDate(Valor) Then

                    Valor = CDate(Valor)

                Else

                    ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                    ValidacionRegreso.Valido = False

                    Return ValidacionRegreso

                End If


            ' Single quotes, Chr(34), ChrW(8217) and tabs are removed, and backslashes become "/".
            ' vbCrLf is replaced before vbCr and vbLf so that a CR+LF pair yields one "<br>"
            ' instead of two.
            Case Estructuras.tvTipoCampo.CuadroTexto

                Valor = CType(Valor, String). _
                    Trim. _
                    Replace("'", String.Empty). _
                    Replace(ChrW(8217), String.Empty). _
                    Replace(vbTab, String.Empty). _
                    Replace("\"c, "/"c). _
                    Replace(Chr(34), String.Empty). _
                    Replace(vbCrLf, "<br>"). _
                    Replace(vbCr, "<br>"). _
                    Replace(vbLf, "<br>")

            ' Unlike CuadroTexto, this branch also strips "|" and "/" and keeps ChrW(8217).
            ' Slashes are removed before backslashes are turned into "/", so "a/b\c" becomes
            ' "ab/c".
            Case Estructuras.tvTipoCampo.Texto

                Valor = CType(Valor, String). _
                    Trim. _
                    Replace("'", String.Empty). _
                    Replace(vbTab, String.Empty). _
                    Replace("|", String.Empty). _
                    Replace("/", String.Empty). _
                    Replace("\"c, "/"c). _
                    Replace(Chr(34), String.Empty). _
                    Replace(vbCrLf, "<br>"). _
                    Replace(vbCr, "<br>"). _
                    Replace(vbLf, "<br>")


            ' The cleaning also drops "-", so " 55-1234 " becomes "551234". Inner spaces are kept,
            ' and no length or digit check is made.
            Case Estructuras.tvTipoCampo.Telefono

                Valor = CType(Valor, String). _
                    Trim. _
                    Replace("'", String.Empty). _
                    Replace(ChrW(8217), String.Empty). _
                    Replace(vbTab, String.Empty). _
                    Replace("-", String.Empty). _
                    Replace("\"c, "/"c). _
                    Replace(Chr(34), String.Empty). _
                    Replace(vbCrLf, "<br>"). _
                    Replace(vbCr, "<br>"). _
                    Replace(vbLf, "<br>")

            Case Estructuras.tvTipoCampo.CorreoElectronico

                ' Email cleaning leaves backslashes and line breaks untouched. An empty result
                ' skips both checks and is returned as valid.
                Valor = CType(Valor, String). _
                    Trim. _
                    Replace("'", String.Empty). _
                    Replace(ChrW(8217), String.Empty). _
                    Replace(vbTab, String.Empty). _
                    Replace(Chr(34), String.Empty)

                If CType(Valor, String).Length > 0 Then
                    Dim Arroba As Integer = InStr(CType(Valor, String), "@")

                    If Arroba = 0 Then

                        ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.CorreoElectronicoInvalido
                        ValidacionRegreso.Valido = False

                        Return ValidacionRegreso


                    End If

                    If InStr(Arroba, CType(Valor, String), ".") = 0 Then

                        ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.CorreoElectronicoInvalido
                        ValidacionRegreso.Valido = False
                        Return ValidacionRegreso

                    End If

                End If

            ' CURP gets the same cleaning as Telefono and no format check at all.
            Case Estructuras.tvTipoCampo.CURP

                Valor = CType(Valor, String). _
                    Trim. _
                    Replace("'", String.Empty). _
                    Replace(ChrW(8217), String.Empty). _
                    Replace(vbTab, String.Empty). _
                    Replace("-", String.Empty). _
                    Replace("\"c, "/"c). _
                    Replace(Chr(34), String.Empty). _
                    Replace(vbCrLf, "<br>"). _
                    Replace(vbCr, "<br>"). _
                    Replace(vbLf, "<br>")

            Case Estructuras.tvTipoCampo.RFC, Estructuras.tvTipoCampo.RFCCorto

                Valor = CType(Valor, String). _
                    Trim. _
                    Replace("'", String.Empty). _
                    Replace(ChrW(8217), String.Empty). _
                    Replace(vbTab, String.Empty). _
                    Replace("-", String.Empty). _
                    Replace("\"c, "/"c). _
                    Replace(Chr(34), String.Empty). _
                    Replace(vbCrLf, "<br>"). _
                    Replace(vbCr, "<br>"). _
                    Replace(vbLf, "<br>")

                ' Only a non-empty RFC is checked. IsValidRfc receives False for RFC and True for
                ' RFCCorto, and both failures report RFCInvalido.
                If CType(Valor, String).Length > 0 Then

                    If (TipoCampo = Estructuras.tvTipoCampo.RFC And Not AppUtilities.IsValidRfc(CType(Valor, String), False)) Or _
                            (TipoCampo = Estructuras.tvTipoCampo.RFCCorto And Not AppUtilities.IsValidRfc(CType(Valor, String), True)) Then
                        ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.RFCInvalido
                        ValidacionRegreso.Valido = False
                        Return ValidacionRegreso


                    End If

                End If
            'Arreglando problema con los tipo de de campo numericos
            Case Else

                ' Every remaining field type lands here. Text that CDbl rejects is read by Val up
                ' to the first non-numeric character, so "12abc" gives 12 and "abc" gives 0, which
                ' then faces the range checks below.
                Try
                    Valor = CDbl(CType(Valor, String))
                Catch

                    Valor = Val(CType(Valor, String))

                End Try

                'Y acá los validamos...
                Select Case TipoCampo

                    Case Estructuras.tvTipoCampo.NumeroEnteroLargo

                        ' Math.Round rounds half to even, so 2.5 checks and is stored as 2
                        ' and 3.5 as 4. When the range check fails, Valor is left as the Double
                        ' from the conversion above.
                        If Math.Round(CDbl(Valor)) > 2147483647 Or (Math.Round(CDbl(Valor)) < -2147483648) Then

                            ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                            ValidacionRegreso.Valido = False

                            Return ValidacionRegreso

                        End If
                        Valor = CType(Valor, Integer)

                    Case Estructuras.tvTipoCampo.NumeroEnteroMedio

                        ' The bounds are those of Short and are tested after rounding: 32767.4
                        ' rounds to 32767 and is accepted, while 32767.6 rounds to 32768 and is
                        ' rejected.
                        If Math.Round(CDbl(Valor)) > 32767 Or (Math.Round(CDbl(Valor)) < -32768) Then
                            ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                            ValidacionRegreso.Valido = False
                            Return ValidacionRegreso
                        End If

                        Valor = CType(Valor, Short)

                    Case Estructuras.tvTipoCampo.NumeroEnteroPequeño

                        ' The bounds are those of Byte, 0 to 255 after rounding, so -0.4 rounds to
                        ' 0 and is accepted.
                        If Math.Round(CDbl(Valor)) > 255 Or (Math.Round(CDbl(Valor)) < 0) Then

                            ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                            ValidacionRegreso.Valido = False
                            Return ValidacionRegreso

                        End If
                        Valor = CType(Valor, Byte)

                    Case Estructuras.tvTipoCampo.Moneda

                        ' The comparison is made as Double against the Decimal limits, before CDec
                        ' runs, so the conversion below is not reached with a value outside those
                        ' limits.
                        If CDbl(Valor) >= Decimal.MaxValue Or CDbl(Valor) <= Decimal.MinValue Then

                            ValidacionRegreso.MensajeError = Estructuras.evErroresValidacion.ValorInvalido
                            ValidacionRegreso.Valido = False
                            Return ValidacionRegreso

                        End If

                        ' Decimal rounding to 6 places uses Math.Round's default midpoint rule,
                        ' which sends ties to the even digit.
                        Valor = Math.Round(CDec(Valor), 6)

                End Select

        End Select

        ' Reached only when every applicable check passed. Valido is True and MensajeError is left
        ' at its default.
        Return ValidacionRegreso

    End Function

    ''' <summary>
    ''' Copia los valores de los campos del contenedor especificado al primer renglón de la tabla de datos.
    ''' </summary>
    ''' <param name="Objeto">Especifica el contenedor de los objetos que serán guardados.</param>
    ''' <param name="Campos">Colección con las propiedades de los campos, indexada por la etiqueta de cada control.</param>
    ''' <param name="mDatos">DataTable cuyo primer renglón recibe los datos.</param>
    ''' <param name="mTabla">Tabla de la base de datos donde se guardaran los datos.</param>
    ''' <param name="mCifrar">Determina si los datos guardados deben de ser cifrados al momento de la inserción
    '''                       El valor es predeterminado a falso.</param>
    Public Sub GuardarCamposVentana(ByVal Objeto As Control, ByRef Campos As Collection, ByVal mDatos As DataTable,
                                    Optional ByVal mTabla As String = "", Optional ByVal mCifrar As Boolean = False)
        ' Thin public entry point. The recursive walk is done by FillTableFromControls.
        FillTableFromControls(Objeto, Campos, mDatos, mTabla, mCifrar)
    End Sub
    ''' <summary>
    ''' Walks the control tree depth-first. For each matching control it writes into mDatos.Rows(0),
    ''' so the table must already contain at least one row with the target columns.
    ''' </summary>
    Private Sub FillTableFromControls(ByVal Objeto As Control, ByRef Campos As Collection, ByVal mDatos As DataTable,
                                            ByVal mTabla As String, ByVal mCifrar As Boolean)

        For Each Contenedor As Control In Objeto.Controls

            ' Controls without a Tag, or with a Tag of two characters or fewer, are skipped for
            ' writing but are still descended into below.
            If Contenedor.Tag IsNot Nothing AndAlso CType(Contenedor.Tag, String).Length > 2 Then

                Dim Etiqueta As String = CType(Contenedor.Tag, String), TipoObjeto As String

                ' The Tag is read as "ID", then four characters compared with mTabla, then the
                ' column name. For example, Tag "IDClieNombre" with mTabla "Clie" writes column
                ' "Nombre". With the default empty mTabla a four-character slice never matches, so
                ' nothing is written.
                If Etiqueta.Substring(0, 2) = "ID" AndAlso Etiqueta.Substring(2, 4) = mTabla Then

                    ' Only the first three letters of the control's Name decide whether it is
                    ' written. A tagged control with any other prefix is ignored.
                    TipoObjeto = Contenedor.Name.Substring(0, 3)

                    If TipoObjeto = "txt" OrElse TipoObjeto = "num" OrElse TipoObjeto = "dsl" _
                        OrElse TipoObjeto = "cal" OrElse TipoObjeto = "dat" OrElse TipoObjeto = "neu" Then

                        ' Campos must hold an entry under the exact Tag text. The value written is
                        ' that entry's Valor, so the collection has to be filled, for example via
                        ' ValidarCampo, before this runs.
                        Dim Propiedades As Estructuras.celCampo = CType(Campos.Item(Etiqueta), Estructuras.celCampo)

                        Select Case Propiedades.Mensaje.TipoCampo

                            Case Estructuras.tvTipoCampo.CuadroTexto, Estructuras.tvTipoCampo.Texto, Estructuras.tvTipoCampo.Telefono,
                                Estructuras.tvTipoCampo.CorreoElectronico,
                                Estructuras.tvTipoCampo.RFC, Estructuras.tvTipoCampo.RFCCorto, Estructuras.tvTipoCampo.CURP

                                ' Text-type fields are trimmed again. When mCifrar is set they
                                ' pass through SecurityProbe.EncodeText. Otherwise the only change
                                ' is that ChrW(8217) becomes Chr(252).
                                If mCifrar Then

                                    mDatos.Rows(0).Item(Etiqueta.Substring(6)) = SecurityProbe.EncodeText(CType(Propiedades.Valor, String).Trim)

                                Else

                                    mDatos.Rows(0).Item(Etiqueta.Substring(6)) = CType(Propiedades.Valor, String). _
                                        Trim.Replace(ChrW(8217), Chr(252))

                                End If

                            Case Else
                                ' Non-text types such as the numeric, date and currency values
                                ' produced by CheckFieldValue are stored without further
                                ' conversion.
                                mDatos.Rows(0).Item(Etiqueta.Substring(6)) = Propiedades.Valor

                        End Select

                    End If

                End If

            End If

            ' This recursion does not depend on the Tag test above, so untagged panels and group
            ' boxes are still searched. Children of a UserControl are never visited.
            If Contenedor.HasChildren Then
                If TypeOf (Contenedor) IsNot UserControl Then
                    FillTableFromControls(Contenedor, Campos, mDatos, mTabla, mCifrar)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Obtiene el código correspondiente a la siguiente entidad a agregar.
    ''' </summary>
    ''' <param name="mTipoObjeto"> Código de tipo de entidad.</param>
    ''' <param name="mEmpresa">Identificador de empresa.</param>
    ''' <param name="mAuto">Referencia a variable que determina si la asignación es automática o manual.</param>
    ''' <param name="mCodigo">Valor regresado donde es colocado el código.</param>
    ''' <param name="mSerie">Serie de la entidad a asignarle un código.</param>
    ''' <param name="mIndiceFolio">Identificador de <see cref="Estructuras.dcTipoFolio" /> del <see cref="Estructuras.dcTipoObjeto" /></param>
    ''' <param name="mTipoFolio">Por referencia. Valor de tipo <see cref="Estructuras.dcTipoFolio" /> del folio encontrado.</param>
    ''' <param name="mIndiceProveedor">Valor opcional que señala la asignación de un proveedor para asignar correctamente el folio.</param>
    Public Function CodigoEntidad(ByVal mTipoObjeto As Estructuras.dcTipoObjeto,
                                  ByVal mEmpresa As Long,
                                  ByRef mAuto As Boolean, ByRef mCodigo As String,
                                  Optional ByRef mSerie As String = "", Optional ByRef mIndiceFolio As Long = 0,
                                  Optional ByRef mTipoFolio As Estructuras.dcTipoFolio = Nothing,
                                  Optional ByRef mIndiceProveedor As Long = 0) As Long

        ' mSerie is passed ByVal to NextFolioNumber, so it is never changed by this call. mAuto,
        ' mCodigo, mIndiceFolio, mTipoFolio and mIndiceProveedor receive what NextFolioNumber
        ' assigns.
        Return NextFolioNumber(mTipoObjeto, mEmpresa, mAuto, mCodigo, mSerie, mIndiceFolio, mTipoFolio, mIndiceProveedor)

    End Function

    ''' <summary>
    ''' Obtiene el último folio asignado a la entidad.
    ''' </summary>
    Public Function ObtenerUltimoFolio(ByVal mTipoObjeto As Estructuras.dcTipoObjeto, ByVal mEmpresa As Long,
                                       ByVal mSerie As String, ByVal IndiceFolio As Long) As Long

        ' Delegates directly and returns its result unchanged.
        Return intObtenerUltimoFolio(mTipoObjeto, mEmpresa, mSerie, IndiceFolio)

    End Function

    ''' <summary>
    ''' Guarda el folio asignado a la entidad.
    ''' </summary>
    Public Function GuardarCodigoEntidad(ByVal mTipoObjeto As Estructuras.dcTipoObjeto, ByVal mEmpresa As Long,
                                         ByVal mSerie As String, ByVal mFolio As Long) As Boolean

        ' Delegates directly with the same four arguments and returns its Boolean result.
        Return ExecuteCommand(mTipoObjeto, mEmpresa, mSerie, mFolio)

    End Function

    ''' <summary>
    ''' Runs in two steps. It first finds the highest code already stored and adds one, then reads
    ''' the folio configuration and takes the larger of the two. It returns -100 when no folio range
    ''' exists or the range is exhausted; otherwise it returns the last used number and puts the
    ''' formatted next number in mCodigo.
    ''' </summary>
    Private Function NextFolioNumber(ByVal mTipoObjeto As Estructuras.dcTipoObjeto,
                                          ByVal mEmpresa As Long,
                                          ByRef mAuto As Boolean, ByRef mCodigo As String,
                                          ByVal mSerie As String, ByRef mIndiceFolio As Long,
                                          ByRef mTipoFolio As Estructuras.dcTipoFolio,
                                          ByRef mIndiceProveedor As Long) As Long

        Dim ConsultaSQL As String, Largo As Integer, CodigoRegreso As Long = 0
        ' The serie is escaped with MySqlHelper.EscapeString before being embedded in the quoted
        ' SQL literal. A Nothing serie stays Nothing.
        Dim SerieSQL As String = If(mSerie Is Nothing, mSerie, MySqlHelper.EscapeString(mSerie))

        Select Case mTipoObjeto

            Case Estructuras.dcTipoObjeto.Cliente

                ' The column name is built from the company id, so mEmpresa 3 queries CodigoEst3.
                ConsultaSQL = "SELECT MAX(CodigoEst" & mEmpresa & ") FROM " & gc_db & ".Cliente"

            Case Estructuras.dcTipoObjeto.Proveedor

                ConsultaSQL = "SELECT MAX(CodigoEst" & mEmpresa & ") FROM " & gc_db & ".Proveedo"

            Case Estructuras.dcTipoObjeto.Personal

                ConsultaSQL = "SELECT MAX(CodigoEst" & mEmpresa & ") FROM " & gc_db & ".Personal"

            Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.NotaCreditoCliente, _
                Estructuras.dcTipoObjeto.NotaCargoCliente, Estructuras.dcTipoObjeto.DevolucionCliente, _
                Estructuras.dcTipoObjeto.FolioFiscal, Estructuras.dcTipoObjeto.ComprobanteFiscalPago,
                Estructuras.dcTipoObjeto.ReciboNomina, Estructuras.dcTipoObjeto.AnticipoCliente

                ' All eight document types in this group query Folios with the literal TipoObjeto
                ' 52 instead of mTipoObjeto. They therefore share one maximum per company column
                ' and serie.
                Dim CodigoEstado() As String = {"SELECT MAX(CodigoEst", CStr(mEmpresa),
                                                ") FROM " & gc_db & ".Folios WHERE TipoObjeto = ", CStr(52),
                                                " AND Serie = '", SerieSQL, gc_CadenaCierre}

                ConsultaSQL = String.Concat(CodigoEstado)

            Case Estructuras.dcTipoObjeto.ServicioNumeroSerie

                ' Serial number codes are filtered by company only, and the serie plays no part.
                ConsultaSQL = "SELECT MAX(Codigo) FROM " & gc_db & ".numeroserie WHERE ClaveEmpresa = " & mEmpresa

            Case Else

                Dim CodigoEstado() As String = {"SELECT MAX(CodigoEst", CStr(mEmpresa),
                                                ") FROM " & gc_db & ".Folios WHERE TipoObjeto = ", CStr(mTipoObjeto),
                                                " AND Serie = '", SerieSQL, gc_CadenaCierre}

                ConsultaSQL = String.Concat(CodigoEstado)

        End Select

        Dim mIndicador As Long = 0

        'Buscamos el codigo más alto
        Using dBCodigo As DataTable = FillDataTable(ConsultaSQL, True)

            With dBCodigo.Rows(0)

                ' MAX over no matching rows yields NULL, which starts numbering at 1.
                If .Item(0) Is System.DBNull.Value Then

                    mIndicador = 1

                Else

                    mIndicador = CType(.Item(0), Long) + 1

                End If

            End With

        End Using
        Dim dbcMySql As clsConexion
        Dim CodigoFolio As Long = 0

        'Obtenemos el código del último folio...
        Select Case mTipoObjeto

            Case Estructuras.dcTipoObjeto.Factura, Estructuras.dcTipoObjeto.NotaCreditoCliente, _
                Estructuras.dcTipoObjeto.NotaCargoCliente, Estructuras.dcTipoObjeto.DevolucionCliente, _
                 Estructuras.dcTipoObjeto.FolioFiscal, Estructuras.dcTipoObjeto.ComprobanteFiscalPago,
                Estructuras.dcTipoObjeto.ReciboNomina, Estructuras.dcTipoObjeto.AnticipoCliente

                ' The range lookup runs on this same connection object.
                dbcMySql = Me

                ' Only ranges whose FolioFinal is at least the candidate number qualify. Ordering
                ' by FolioFinal makes the first row the smallest such range.
                Dim CodigoEstado() As String = {"SELECT * FROM " & gc_db & ".Operacio WHERE ClaveEmpresa = ", CStr(mEmpresa),
                                                " AND Serie = '", SerieSQL, "' AND FolioFinal >= ", CStr(mIndicador),
                                                " ORDER BY FolioFinal"}

                Using dBCodigoFolio As DataTable = dbcMySql.FillDataTable(String.Concat(CodigoEstado), True)

                    If dBCodigoFolio.Rows.Count = 0 Then

                        Return (CLng(-100))

                    End If

                    With dBCodigoFolio.Rows(0)

                        ' mAuto becomes True only when TipoAsignacion equals 2. The range's
                        ' FolioFinal is kept in CodigoRegreso for the exhaustion check below.
                        mAuto = CType(.Item("TipoAsignacion"), Byte) = 2
                        CodigoFolio = CType(.Item("FolioActual"), Long) + 1
                        CodigoRegreso = CType(.Item("FolioFinal"), Long)
                        mIndiceFolio = CType(.Item("IndiceFolio"), Long)
                        mTipoFolio = CType(CType(.Item("TipoFolio"), Byte), Estructuras.dcTipoFolio)
                        mIndiceProveedor = CType(.Item("IndiceProveedor"), Long)

                    End With

                End Using

            Case Else

                'Determinamos el Folio Actual
                Using dBCodigoFolio As DataTable = FillDataTable("SELECT * FROM " & gc_db & ".Folios WHERE ClaveEmpresa = " & mEmpresa &
                                                                 " AND TipoObjeto = " & CStr(mTipoObjeto), True)

                    ' Non-range types read their settings from the first Folios row for the
                    ' company and type. mIndiceFolio and mIndiceProveedor are reset to 0, and
                    ' mTipoFolio is left as the caller passed it.
                    With dBCodigoFolio.Rows(0)

                        mAuto = CType(.Item("TipoAsignacion"), Byte) = 2
                        Largo = CType(.Item("LargoFolio"), Byte)
                        CodigoFolio = CType(.Item("UltimoFolio"), Long) + 1
                        mIndiceFolio = 0
                        mIndiceProveedor = 0

                    End With

                End Using

        End Select

        ' The larger candidate wins. For example, a stored maximum of 41 gives 42, but an
        ' UltimoFolio of 45 gives 46, so 46 is used.
        If (CodigoFolio > mIndicador) Then
            mIndicador = CodigoFolio
        End If

        If CodigoRegreso > 0 Then

            ' Only range-based types set CodigoRegreso. For example, MAX 40 gives 41, which
            ' selects a range ending at 50; if FolioActual is already 50, the candidate becomes 51
            ' and exceeds 50, so -100 is returned.
            If mIndicador > CodigoRegreso Then

                Return (CLng(-100))

            End If

        End If

        ' The number is zero-padded to Largo digits, so 46 with LargoFolio 6 becomes "000046". In
        ' the range branch Largo stays 0, StrDup gives an empty format and no padding is applied.
        mCodigo = Format(mIndicador, StrDup(Largo, "0"))

        ' The return value is one below the assigned number, 45 in the example above, while
        ' mCodigo holds the number itself.
        Return (mIndicador - 1)

    End Function

End Class
