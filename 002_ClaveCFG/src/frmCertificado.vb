Partial Public Class frmCertificado
    Inherits frmDatos

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Both dates are set only by MuestraDatosCertificado from the certificate's Vigencia and
    ''' FechaVencimiento values. GuardarDatosBD writes them to FechaExpira and FechaVencimiento and
    ''' shows them, formatted, in the record list.
    ''' </summary>
    Private fechaExpiracion As DateTime
    Private fechaVencimiento As DateTime
    ''' <summary>
    ''' Assigned the NoSerie value read from the certificate in MuestraDatosCertificado.
    ''' </summary>
    Private PFX As String
    ''' <summary>
    ''' Starts as an empty array so its Length can be read before anything loads it. It is filled
    ''' from the unscrambled CertificadoACE column on load, or from ObtieneContenido in "Vencido"
    ''' mode. GuardarDatosBD scrambles it into CertificadoACE only when a new certificate file was
    ''' chosen.
    ''' </summary>
    Private contenidoUsuario As Byte() = {}

    ''' <summary>
    ''' The base class loads the record context first. FichaControl(0) then sets up the window and
    ''' its single data tab before TerminarCarga finishes the load.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        FichaControl(0)
        TerminarCarga()

    End Sub

    ''' <summary>
    ''' Cargando stays True while tab 1 is enabled, filled and focused. It is cleared before the
    ''' base handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        Cargando = True

        FichaControl(IndiceContenido)
        FichaDatos(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(pnlFichas, False)
        End Select

        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Index 0 sets up the window chrome; any other index only makes sure that tab is enabled.
    ''' </summary>
    Private Sub FichaControl(ByVal Indice As Long)

        Select Case Indice
            Case 0
                Me.Text = Me.Text.Replace(QRig & " " & My.Resources.Resources.FUNC_DE & " ", String.Empty)
                Me.BotonGeneral(smToolStrip)
                ' The DatosGenerales entry (id 1) is added only when the list is empty, so a
                ' second call to FichaControl(0) cannot add a duplicate tab.
                If (GetRecordList.GetItemCount() = 0) Then
                    Me.AgregarMenuConfig(My.Resources.Resources.DatosGenerales, 1, 1)
                End If
                FormManager.Functions.BotonVisible(smToolStrip, My.Resources.Resources.Favoritos, False, True)
                Me.MostrarGuardar(False)

            Case Else
                If Not GetRecordList.IsEnabledById(Indice) Then
                    GetRecordList.SetEnabledById(Indice, True)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' A locked tab has already been filled. Returning here keeps its unsaved edits from being
    ''' overwritten by a reload. Cancelar and Guardar unlock the tab first when they need a fresh
    ''' load.
    ''' </summary>
    Private Sub FichaDatos(ByVal Indice As Long)

        If GetRecordList.IsLockedById(Indice) Then Return

        ' A new record always works on tab 1 whatever Indice was passed. It clears both file Tags
        ' so GuardarDatos will demand a certificate and a key, and it leaves the tab unflagged
        ' until the user changes something.
        If Nuevo Then
            Me.FichaControl(1)
            Me.lblCtContacto.Text = "lblCtContacto_DS.Text"
            Me.lblCtCliente_DS.Text = FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Referencia", 1, String.Empty)
            Me.lblCertificado.Text = String.Empty
            Me.lblConfirmaClave.Text = String.Empty
            Me.cmdCertificado.Tag = String.Empty
            Me.cmdKey.Tag = String.Empty
            Me.rbdTipoConfirmacionNuevo.Checked = True
            GetRecordList.SetFlaggedById(1, False)
            GetRecordList.SetLockedById(1, True)
            Me.MostrarGuardar(True)
        Else
            Dim d As DataRow
            Dim fics As Byte()

            Select Case Indice
                Case 1
                    ' Rows(0) assumes the record with id Me.Indice exists.
                    Using Reg As DataTable = FormManager.Connection.Consultar("SELECT * FROM Certificado WHERE idCertificado = " & Me.Indice, True)
                        d = Reg.Rows(0)

                        Me.lblCtCliente_DS.Text = FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Referencia", 2, String.Empty)
                        ' The _3_PUNTOS placeholder in the password box and in both button Tags
                        ' means "keep the stored value". GuardarDatosBD rewrites only the columns
                        ' whose control no longer holds the placeholder, and VerificaDigitalmente
                        ' reads the stored data for them instead.
                        Me.txtCtClave.Text = My.Resources.Resources._3_PUNTOS
                        Me.cmdCertificado.Tag = My.Resources.Resources._3_PUNTOS
                        Me.cmdKey.Tag = My.Resources.Resources._3_PUNTOS

                        Me.lblCtContacto.Text = CStr(d.Item("UsuarioCTL"))
                        ' Stored blobs are unscrambled with the record id as key, which matches
                        ' the ScrambleBytes(…, Me.Indice) calls made on save.
                        Me.contenidoUsuario = SessionManager.UnscrambleBytes(d.Item("CertificadoACE"), CLng(d.Item(CampoId)))

                        fics = SessionManager.UnscrambleBytes(d.Item("FicheroAtestado"), CLng(d.Item(CampoId)))
                        SessionManager.UnscrambleBytes(d.Item("FicheroFirmadoATE"), CLng(d.Item(CampoId)))
                        SessionManager.DecodeText(System.Text.Encoding.Default.GetString(SessionManager.UnscrambleBytes(d.Item("Huella"), CLng(d.Item(CampoId)))))

                        ' The stored certificate bytes fill the labels and the two date fields,
                        ' just as when a file is picked.
                        Me.MuestraDatosCertificado(fics)

                        ' Tipo 1 is written for "Nuevo" on save; every other stored value shows as
                        ' "Vencido".
                        If CByte(d.Item("Tipo")) = 1 Then
                            Me.rbdTipoConfirmacionNuevo.Checked = True
                        Else
                            Me.rbdTipoConfirmacionVencido.Checked = True
                        End If

                        d = Nothing
                    End Using
            End Select

            ' This must follow the write to txtCtClave above. That write raises TextChanged, which
            ' flags the tab, and clearing the flag here makes a freshly loaded record count as
            ' unmodified.
            GetRecordList.SetFlaggedById(Indice, False)
            GetRecordList.SetLockedById(Indice, True)
        End If

    End Sub

    ''' <summary>
    ''' A new record that was never touched is refused. Otherwise validation runs before any
    ''' database write, and any failure stops the save.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        If Nuevo And Not GetRecordList.IsFlaggedById(1) Then Return False
        If Not GuardarDatos(1) Then Return False
        If Not GuardarDatosBD(1) Then Return False

        ' After creating a record the form is reset and reloaded as blank, with tab 1 unlocked so
        ' FichaDatos really runs, and then closed. An edited record just hides Save and clears the
        ' modified flag.
        If Me.Nuevo Then
            Me.Indice = 0
            FormManager.Functions.LimpiarVentana(Me)
            GetRecordList.SelectByNumber(1)
            GetRecordList.SetLockedById(1, False)
            FichaDatos(1)
            Me.Close()
        Else
            MostrarGuardar(False)
            GetRecordList.SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()
    End Function
    ''' <summary>
    ''' Checks the user's input for tab 1 and returns True at once when the tab is unflagged. The
    ''' checks run in order: confirmation type, password, certificate, key, duplicate user, and then
    ''' the type-specific key test. The first failure shows its message and returns False.
    ''' </summary>
    Private Function GuardarDatos(ByVal Indice As Long) As Boolean
        Dim p As System.Security.SecureString
        Dim Pwd As String
        Dim bytKey As Byte()
        Dim rsaK As System.Security.Cryptography.RSACryptoServiceProvider
        Dim PwdLetra As Char

        If Not GetRecordList.IsFlaggedById(Indice) Then Return True

        Select Case Indice
            Case 1
                If Me.rbdTipoConfirmacionNuevo.Checked = False And Me.rbdTipoConfirmacionVencido.Checked = False Then Return False
                If Me.txtCtClave.Text.Length = 0 Then
                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Certificado", 2, String.Empty), _
                                                     MsgBoxStyle.Information, _
                                                     My.Resources.Resources.msTITULO)

                    FormManager.Functions.DarFoco(txtCtClave, True)

                    Return False
                End If

                ' The placeholder is not empty, so an unchanged stored certificate or key passes
                ' these two checks; only a cleared Tag fails.
                If CStr(Me.cmdCertificado.Tag) = String.Empty Then
                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Certificado", 3, String.Empty), _
                                                     MsgBoxStyle.Information, _
                                                     My.Resources.Resources.msTITULO)

                    Return False
                End If

                If CStr(Me.cmdKey.Tag) = String.Empty Then
                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Certificado", 4, String.Empty), _
                                                     MsgBoxStyle.Information, _
                                                     My.Resources.Resources.msTITULO)

                    Return False
                End If

                ' The same UsuarioCTL may not appear twice for one Empresa. The current record is
                ' excluded by passing Me.Indice for the ? parameter, so saving an existing record
                ' does not count as a duplicate of itself.
                If FormManager.Connection.Duplicado("SELECT Empresa FROM Certificado WHERE Empresa = " & Me.Empresa & " AND UsuarioCTL = '" & Me.lblCtContacto.Text.Replace("'", "''") & "' AND IdCertificado <> ?", Me.Indice) Then
                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Certificado", 1, String.Empty), _
                                                 MsgBoxStyle.Information, _
                                                 My.Resources.Resources.msTITULO)

                    Return False
                End If

                If Me.rbdTipoConfirmacionNuevo.Checked Then
                    ' A changed password can only be checked against a newly chosen key file. With
                    ' the key still at its placeholder the save is refused with message 5.
                    If Me.txtCtClave.Text <> My.Resources.Resources._3_PUNTOS Then

                        If CStr(Me.cmdKey.Tag) = My.Resources.Resources._3_PUNTOS Then
                            MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Certificado", 5, String.Empty), _
                                                            MsgBoxStyle.Information, _
                                                            My.Resources.Resources.msTITULO)

                            Return False
                        Else
                            p = New System.Security.SecureString()
                            Pwd = Me.txtCtClave.Text

                            bytKey = System.IO.File.ReadAllBytes(CStr(Me.cmdKey.Tag))

                            ' DecodeEncryptedPrivateKeyInfo takes the password as a SecureString,
                            ' so it is copied in one character at a time.
                            For Each PwdLetra In Pwd.ToCharArray()
                                p.AppendChar(PwdLetra)
                            Next

                            rsaK = DrataLor.clsSSLKey.DecodeEncryptedPrivateKeyInfo(bytKey, p)

                            ' A Nothing result means the key file could not be decrypted with this
                            ' password.
                            If rsaK Is Nothing Then
                                MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Certificado", 6, String.Empty), _
                                                             MsgBoxStyle.Information)

                                Return False
                            End If
                        End If
                    End If

                    ' This runs whether or not the password changed. With the placeholder still in
                    ' place, VerificaDigitalmente takes the stored key and password from the
                    ' database.
                    If Not VerificaDigitalmente() Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Certificado", 6, String.Empty), _
                                                             MsgBoxStyle.Information)
                        Return False
                    End If
                End If

                ' In "Vencido" mode the key file is run through the external converter. A result
                ' shorter than 10 bytes is treated as failure, and this includes the one-byte {0}
                ' that ObtieneContenido returns when the converter prints anything.
                If Me.rbdTipoConfirmacionVencido.Checked Then
                    contenidoUsuario = ObtieneContenido(CStr(Me.cmdKey.Tag))
                    If contenidoUsuario.Length < 10 Then
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Certificado", 6, String.Empty), _
                                                             MsgBoxStyle.Information)
                        Return False
                    End If
                End If
        End Select
        Return True

    End Function

    ''' <summary>
    ''' Writes tab 1 in two passes. The record id is the scrambling key for every blob, and a new
    ''' row has no id until it is first saved. The row is therefore saved with 0 in each changed
    ''' blob column, its id is read back, and then the blobs are scrambled with that id and saved
    ''' again.
    ''' </summary>
    Private Function GuardarDatosBD(ByVal Indice As Long) As Boolean
        Dim TmpDr As DataRow
        Dim Fic As Byte()
        Dim FicPFX As Byte()
        Dim Pwd As Byte()

        TmpDr = Nothing
        If Not GetRecordList.IsFlaggedById(Indice) Then Return True

        Select Case Indice
            Case 1
                Using Reg As DataTable = FormManager.Connection.Consultar("SELECT * FROM Certificado WHERE idCertificado = " & Me.Indice, "Certificado", True, True)
                    If Nuevo Then
                        TmpDr = Reg.NewRow
                        TmpDr.Item("Empresa") = Me.Empresa
                        Reg.Rows.Add(TmpDr)

                        'Inicializo los ficheros para grabar despues los reales
                        TmpDr.Item("FicheroAtestado") = 0
                        TmpDr.Item("FicheroFirmadoATE") = 0
                        TmpDr.Item("Huella") = 0
                    Else
                        TmpDr = Reg.Rows(0)
                    End If

                    TmpDr.Item("FechaExpira") = fechaExpiracion
                    TmpDr.Item("FechaVencimiento") = fechaVencimiento
                    TmpDr.Item("UsuarioCTL") = Me.lblCtContacto.Text
                    If Me.rbdTipoConfirmacionNuevo.Checked Then
                        TmpDr.Item("Tipo") = 1
                    Else
                        TmpDr.Item("Tipo") = 2
                    End If
                    ' CTL is always written as 1.
                    TmpDr.Item("CTL") = 1

                    ' Only the items the user replaced (control no longer at the placeholder) are
                    ' reset here and refilled below. Unchanged blobs keep their stored values.
                    If CStr(Me.cmdCertificado.Tag) <> My.Resources.Resources._3_PUNTOS Then
                        TmpDr.Item("FicheroAtestado") = 0
                        TmpDr.Item("CertificadoACE") = 0
                    End If
                    If CStr(Me.cmdKey.Tag) <> My.Resources.Resources._3_PUNTOS Then
                        TmpDr.Item("FicheroFirmadoATE") = 0
                    End If
                    If Me.txtCtClave.Text <> My.Resources.Resources._3_PUNTOS Then
                        TmpDr.Item("Huella") = 0
                    End If

                    FormManager.Connection.Guardar("Certificado", False)

                    ' For a new row this is the first time the id exists; every ScrambleBytes call
                    ' below depends on it.
                    Me.Indice = CLng(TmpDr.Item(CampoId))

                    If CStr(Me.cmdCertificado.Tag) <> My.Resources.Resources._3_PUNTOS Then
                        Fic = SessionManager.ScrambleBytes(System.IO.File.ReadAllBytes(CStr(Me.cmdCertificado.Tag)), Me.Indice)
                        TmpDr.Item("FicheroAtestado") = Fic
                        TmpDr.Item("CertificadoACE") = SessionManager.ScrambleBytes(contenidoUsuario, Me.Indice)
                        ' Putting the placeholder back means a later save will not reread the file
                        ' and will treat the stored copy as current.
                        Me.cmdCertificado.Tag = My.Resources.Resources._3_PUNTOS
                    End If

                    If CStr(Me.cmdKey.Tag) <> My.Resources.Resources._3_PUNTOS Then
                        FicPFX = SessionManager.ScrambleBytes(System.IO.File.ReadAllBytes(CStr(Me.cmdKey.Tag)), Me.Indice)
                        TmpDr.Item("FicheroFirmadoATE") = FicPFX
                        Me.cmdKey.Tag = My.Resources.Resources._3_PUNTOS
                    End If
                    If Me.txtCtClave.Text <> My.Resources.Resources._3_PUNTOS Then
                        ' The password is kept as EncodeText output, turned into Default-encoding
                        ' bytes and scrambled with the id. FichaDatos and VerificaDigitalmente
                        ' undo these steps in reverse order.
                        Pwd = SessionManager.ScrambleBytes(System.Text.Encoding.Default.GetBytes(SessionManager.EncodeText(Me.txtCtClave.Text)), Me.Indice)
                        TmpDr.Item("Huella") = Pwd
                        ' This assignment raises TextChanged and re-flags the tab. Guardar clears
                        ' the flag again afterwards for an existing record.
                        Me.txtCtClave.Text = My.Resources.Resources._3_PUNTOS
                    End If

                    '+ Guardo
                    FormManager.Connection.Guardar("Certificado", True)
                    Me.Indice = CLng(TmpDr.Item(CampoId))
                    ' Refreshes this record's row in the list with the user and the two dates
                    ' formatted with FormatoFecha.
                    Me.ActualizarListaDatos(Me.Indice, Me.lblCtContacto.Text, Format(fechaExpiracion, FormatoFecha), Format(fechaVencimiento, FormatoFecha), String.Empty, String.Empty, String.Empty)
                    TmpDr = Nothing
                End Using
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Entering edit mode always shows Save; tab 1 also moves focus to the tab panel.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)

        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(pnlFichas, False)
        End Select
        MostrarGuardar(True)
    End Sub


    ''' <summary>
    ''' Unsaved changes are dropped by unlocking tab 1 and reloading it. For an existing record it
    ''' reloads from the database; for a new one it resets the blank form.
    ''' </summary>
    Protected Overrides Sub Cancelar()

        If GetRecordList.IsFlaggedById(1) Then
            GetRecordList.SetLockedById(1, False)
            Me.FichaDatos(1)
        End If

        MostrarGuardar(False)
    End Sub

    ''' <summary>
    ''' Reads the certificate details through InformacionCertificado. An empty AmbasLlaves result
    ''' counts as an unreadable certificate, and the emptied Tag then makes GuardarDatos refuse the
    ''' save with message 3.
    ''' </summary>
    Private Sub MuestraDatosCertificado(ByVal resCertificado As Byte())
        Dim resultado As String
        resultado = FormManager.General.InformacionCertificado(resCertificado, DrataLor.Estructuras.ctTipoDato.AmbasLlaves)
        If resultado = String.Empty Then
            MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "ReferenciaCertificado", 1, String.Empty), _
                                                             MsgBoxStyle.Information, _
                                                             My.Resources.Resources.msTITULO)
            Me.cmdCertificado.Tag = String.Empty
        Else
            Me.lblCtContacto.Text = FormManager.General.InformacionCertificado(resCertificado, DrataLor.Estructuras.ctTipoDato.LLave)
            ' These keep the text between the first two StrComillaSimple marks. InStr is 1-based,
            ' so its result used as a 0-based Substring start skips the mark itself. For example,
            ' with "ab'xyz'c", InStr gives 3, Substring(3) gives "xyz'c", the next InStr gives 4,
            ' and Substring(0, 3) gives "xyz".
            Me.lblCertificado.Text = resultado.Substring(InStr(resultado, My.Resources.Resources.StrComillaSimple, CompareMethod.Text))
            Me.lblCertificado.Text = Me.lblCertificado.Text.Substring(0, InStr(Me.lblCertificado.Text, My.Resources.Resources.StrComillaSimple, CompareMethod.Text) - 1)
            Me.lblCertificado.Text = Me.lblCertificado.Text.Replace(My.Resources.Resources.StrDiagonal, String.Empty)
            Me.lblConfirmaClave.Text = FormManager.General.InformacionCertificado(resCertificado, DrataLor.Estructuras.ctTipoDato.Vigencia) & " " & FormManager.General.InformacionCertificado(resCertificado, DrataLor.Estructuras.ctTipoDato.FechaVencimiento)
            ' CDate parses the returned text using the current culture's date rules.
            Me.fechaExpiracion = CDate(FormManager.General.InformacionCertificado(resCertificado, DrataLor.Estructuras.ctTipoDato.Vigencia))
            Me.fechaVencimiento = CDate(FormManager.General.InformacionCertificado(resCertificado, DrataLor.Estructuras.ctTipoDato.FechaVencimiento))
            Me.PFX = FormManager.General.InformacionCertificado(resCertificado, DrataLor.Estructuras.ctTipoDato.NoSerie)
        End If
    End Sub

    ''' <summary>
    ''' Proves that the private key and the certificate belong together. It signs a fixed payload
    ''' with the private key decrypted by the password, then verifies that signature with the
    ''' certificate's public key. Each input comes from the database when its control holds the
    ''' placeholder, or otherwise from the chosen file or the typed password.
    ''' </summary>
    Private Function VerificaDigitalmente() As Boolean
        Dim unField As String
        Dim Fic As Byte()
        Dim dr As DataRow
        Dim bytCert As Byte()
        Dim rsaK As System.Security.Cryptography.RSACryptoServiceProvider
        ' An unchanged password means the stored key and the stored password are used together.
        ' When the password has changed, GuardarDatos has already insisted on a new key file, so
        ' cmdKey.Tag holds a path here.
        If Me.txtCtClave.Text = My.Resources.Resources._3_PUNTOS Then
            Using dt As DataTable = FormManager.Connection.Consultar(My.Resources.Resources.SQL_VERIFICACIONDIGITAL & Me.Indice, True)
                dr = dt.Rows(0)
                Fic = SessionManager.UnscrambleBytes(dr.Item("FicheroFirmadoATE"), Me.Indice)
                unField = SessionManager.DecodeText(System.Text.Encoding.Default.GetString(SessionManager.UnscrambleBytes(dr.Item("Huella"), Me.Indice)))
                dr = Nothing
            End Using
        Else
            'tiene que transformarse el password a texto plano para la creación del certificado
            Fic = System.IO.File.ReadAllBytes(CStr(Me.cmdKey.Tag))
            unField = Me.txtCtClave.Text
        End If


        Dim p As System.Security.SecureString

        Dim PwdLetra As String
        Dim bytKey As Byte()
        Dim ss As Byte()

        If CStr(Me.cmdCertificado.Tag) = My.Resources.Resources._3_PUNTOS Then
            Using dt As DataTable = FormManager.Connection.Consultar(My.Resources.Resources.SQL_FICHEROCERTIFICADO & Me.Indice, True)
                dr = dt.Rows(0)
                bytCert = SessionManager.UnscrambleBytes(dr.Item("FicheroAtestado"), Me.Indice)
                dr = Nothing
            End Using
        Else
            bytCert = System.IO.File.ReadAllBytes(CStr(Me.cmdCertificado.Tag))
        End If

        'Mete a p el password para que lo procese, pues está en plano
        p = New System.Security.SecureString

        For Each PwdLetra In unField.ToCharArray()
            p.AppendChar(PwdLetra)
        Next

        ' The payload's content does not matter; signing and verifying only need the same bytes.
        bytKey = System.Text.Encoding.UTF8.GetBytes("5")
        ' Any exception gives False. That covers a Nothing key from a wrong password, an
        ' unreadable certificate, or a public key that is not an RSACryptoServiceProvider.
        Try
            'Lo decodifica y lo firma con datos binarios (bytKey)
            rsaK = DrataLor.clsSSLKey.DecodeEncryptedPrivateKeyInfo(Fic, p)

            'Firma digitalmente los datos binarios con el password de la llave privada
            ss = rsaK.SignData(bytKey, New System.Security.Cryptography.SHA1CryptoServiceProvider)
            unField = Space(unField.Length)
            Dim xcert As System.Security.Cryptography.X509Certificates.X509Certificate2 = New System.Security.Cryptography.X509Certificates.X509Certificate2(bytCert)
            rsaK = CType(xcert.PublicKey.Key, System.Security.Cryptography.RSACryptoServiceProvider)

            'verifica que con la firma puede ver las datos binarios con la llave pública
            VerificaDigitalmente = rsaK.VerifyData(bytKey, "SHA1", ss)
        Catch
            VerificaDigitalmente = False
        End Try


    End Function

    ''' <summary>
    ''' Cancelling the dialog returns an empty string and leaves everything as it was. Otherwise the
    ''' path replaces the placeholder, so the key is reread on save, and the tab is flagged.
    ''' </summary>
    Private Sub CertificadoKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKey.Click
        Dim na As String
        na = FormManager.Functions.AbrirArchivo(My.Resources.Resources.strCertFilter, My.Resources.Resources.SeleccionaArchivoKey, My.Resources.Resources.Clavecfg_KS, String.Empty)
        If na <> String.Empty Then
            cmdKey.Tag = na

            Me.lblCtCliente_DS.Text = FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Referencia", 3, String.Empty)

            GetRecordList.SetFlaggedById(1, True)
        End If
    End Sub

    ''' <summary>
    ''' The certificate is parsed as soon as it is picked. If MuestraDatosCertificado rejects it,
    ''' the Tag is emptied while the tab stays flagged, so the save stops with message 3.
    ''' </summary>
    Private Sub CertificadoCertificado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCertificado.Click
        Dim na As String
        na = FormManager.Functions.AbrirArchivo(My.Resources.Resources.strCertFilter, My.Resources.Resources.SeleccionaArchivoCertificado, My.Resources.Resources.Clavecfg_CS, String.Empty)
        If na <> String.Empty Then
            cmdCertificado.Tag = na
            Dim llaveBytes As Byte()
            llaveBytes = System.IO.File.ReadAllBytes(na)
            MuestraDatosCertificado(llaveBytes)
            GetRecordList.SetFlaggedById(1, True)
        End If
    End Sub

    ''' <summary>
    ''' Every change flags the tab, including changes made in code. FichaDatos and Guardar clear the
    ''' flag again after their own writes.
    ''' </summary>
    Private Sub txtCtClave_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCtClave.TextChanged
        GetRecordList.SetFlaggedById(1, True)
    End Sub

    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)

        MyBase.MostrarGuardar(Valor)

    End Sub

    ''' <summary>
    ''' Runs the external converter on the key file, passing the output temp path and the typed
    ''' password as arguments. It returns the bytes the converter wrote, or the one-byte array {0}
    ''' if the converter printed anything to standard output.
    ''' </summary>
    Private Function ObtieneContenido(ByVal fichero As String) As Byte()
        Dim ficheroTemporal As String = My.Computer.FileSystem.GetTempFileName()
        Dim contenido, relleno As Byte()
        Dim proceso As New Process()
        Dim i As Integer

        With proceso.StartInfo
            .FileName = FormManager.ActiveUserName & "CONVERTIDOR_EXE"
            .Arguments = "ARG_ENTRADA """ & fichero & """ ARG_SALIDA """ & ficheroTemporal & """ ARG_CLAVE " & Me.txtCtClave.Text
            .Arguments = .Arguments.Replace("TEXTO_ORIGEN", "TEXTO_DESTINO")
            .RedirectStandardError = True
            .RedirectStandardOutput = True
            .UseShellExecute = False
            .CreateNoWindow = True
        End With
        proceso.Start()
        ' Standard error is read in the background so the child cannot block on a full error pipe
        ' while standard output is read to its end.
        proceso.BeginErrorReadLine()

        contenido = New Byte() {0}
        Dim salida As String = proceso.StandardOutput.ReadToEnd()
        proceso.Dispose()
        ' Any standard output counts as failure. The temp file is deleted and the one-byte marker
        ' goes back to GuardarDatos, where the length check below 10 rejects it.
        If salida.Length > 0 Then
            Kill(ficheroTemporal)
            Return contenido
        End If

        contenido = System.IO.File.ReadAllBytes(ficheroTemporal)
        ' New Byte(n * 2) makes n * 2 + 1 zero bytes; for a 100-byte result, 201 zeros overwrite
        ' the temp file before it is deleted.
        relleno = New Byte(contenido.Length * 2) {}
        For i = 0 To contenido.Length
            relleno(i) = 0
        Next
        System.IO.File.WriteAllBytes(ficheroTemporal, relleno)
        Kill(ficheroTemporal)
        Return contenido
    End Function


End Class
