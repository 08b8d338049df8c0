''' <summary>
''' Edits one alternative unit (TIPOUNIDADALTERNATIVO) that belongs to the parent unit type passed
''' in as Opcion1, and keeps its fiscal code in the CodigoFiscal control. Cargar stores that parent
''' id, builds the general page and hides the record list, and page 1 is the only content page this
''' form fills. HerramientasGrid fills page 1 blank for a new record or from the database for
''' Indice, then clears the page's changed flag and locks it so it is not loaded again. Guardar runs
''' GuardarValidaTexto and then GuardarCarga, and both act only while page 1 is flagged as changed,
''' a flag the CodigoFiscal Modificado handler sets.
''' </summary>
Public Class frmTipoUnidadFactor

    '============================================================================================
    'Definiciones
    '============================================================================================
    Private mTipoUnidad As Long

    '============================================================================================
    'Eventos del formulario                                                                          
    '============================================================================================
    Public Overloads Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, _
            ByVal Opcion1 As Long, ByVal Opcion2 As Long, _
            ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)

        ' Base setup runs first; mTipoUnidad then holds the parent id that the visibility queries,
        ' the duplicate check and new rows all use.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        'Inicializar variables
        mTipoUnidad = Opcion1

        'Cargar datos 
        CargarFicha(0)

        'Terminar carga
        TerminarCarga()

        'Configuración manual
        TxtCodigo.CharacterCasing = CharacterCasing.Upper
        Me.TituloVentana(TxtNombre)
        ' The record list stays hidden, so page 1 is driven from code through SelectByNumber and
        ' the lock and flag calls.
        GetRecordList().Hide()
    End Sub


    ''' <summary>
    ''' Cargando stays True while the page is built and filled, and it is cleared before the base
    ''' FichaClick runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        'Encender bandera indicadora de cargando la ficha
        Cargando = True

        'Cargar la ficha
        CargarFicha(IndiceContenido)
        ' HerramientasGrid returns at once for a locked page, so clicking the page again does not
        ' query the database again.
        HerramientasGrid(IndiceContenido)

        'Configurar de acuerdo al contenido
        Select Case IndiceContenido

            Case 1
                'Texto
                AppGlobals.Functions.DarFoco(TxtCodigo, False)

        End Select

        'Apagar bandera indicadora de cargando la ficha
        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub CargarFicha(ByVal IndiceContenido As Long)
        'Dependiendo del contenido
        Select Case IndiceContenido

            Case 0
                'General
                'Ajustar controles de la barra de herramientas
                BotonGeneral(TBSuperior)
                ' When the list has no entries, a configuration entry with id 1 is added, the same
                ' page id used everywhere else here.
                If GetRecordList().GetItemCount() = 0 Then
                    AgregarMenuConfig("NO_IMPLEMENTADO", 1, 1)
                End If

                'Titulo
                CodigoFiscal.Iniciar(AppGlobals.Connection, "CODIGO_FISCAL_UNIDADES_ALT")

                ' Save controls start hidden; Modificar and the new-record path show them.
                MostrarGuardar(False)

            ' Any other page only has its list entry enabled the first time it is reached.
            Case Else
                'Si el contenido ya fue cargado, entonces no cargarlo nuevamente
                If Not GetRecordList().IsEnabledById(IndiceContenido) Then
                    GetRecordList().SetEnabledById(IndiceContenido, True)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Passes the CodigoFiscal control's GeneralHabilitado event on to the base handler.
    ''' </summary>
    Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean) Handles CodigoFiscal.GeneralHabilitado
        MyBase.GeneralHabilitado(Valor)
    End Sub


    ''' <summary>
    ''' The lock on a page works as a loaded marker; Guardar and Cancelar lift it to force a reload
    ''' from the database.
    ''' </summary>
    Private Sub HerramientasGrid(ByVal IndiceContenido As Long)

        If GetRecordList().IsLockedById(IndiceContenido) Then
            Exit Sub
        End If

        ' A new record ignores IndiceContenido and always prepares page 1 with an empty fiscal
        ' code.
        If Nuevo Then
            ' The parent's TU_IND_SISTEMA decides visibility: 1 shows the title label and
            ' abbreviation box, 0 hides both. Only the first returned row is read.
            Using mdt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM TIPOUNIDAD WHERE TU_ID_UNIDAD<>1 AND TU_IND_BAJA=0 AND TU_TUA_ID_ALTERNATIVO=" & CStr(mTipoUnidad), True)
                With mdt.Rows(0)
                    LblTitulo.Visible = (CByte(.Item("TU_IND_SISTEMA")) = 1)
                    TxtAbreviatura.Visible = (CByte(.Item("TU_IND_SISTEMA")) = 1)
                End With
            End Using

            CargarFicha(1)
            CodigoFiscal.CodigoFiscal() = String.Empty
            ' Clearing the flag after blanking the fiscal code means Guardar refuses a new record
            ' until the user changes something that sets the flag again.
            GetRecordList().SetFlaggedById(1, False)

            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)
        Else
            Select Case IndiceContenido

            Case 1
                'Texto
                    Using mdt As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM TIPOUNIDAD WHERE TU_ID_UNIDAD<>1 AND TU_IND_BAJA=0 AND TU_TUA_ID_ALTERNATIVO=" & CStr(mTipoUnidad), True)
                        'Ajustar controles de la barra de herramientas
                        With mdt.Rows(0)
                            'Configurar para todos los contenidos 
                            LblTitulo.Visible = (CByte(.Item("TU_IND_SISTEMA")) = 1)
                            TxtAbreviatura.Visible = (CByte(.Item("TU_IND_SISTEMA")) = 1)
                        End With
                    End Using

                    ' The LEFT JOIN brings the active TIPOUNIDAD row for the fiscal code; with no
                    ' such row TU_CODIGO_FISCAL is DBNull and ToString gives an empty code.
                    Using mdt As DataTable = AppGlobals.Connection.Consultar("SELECT TU_TUA_ID_ALTERNATIVO, TU_CODIGO_FISCAL, " & _
                                         "TUA_ID_ALTERNATIVO, TUA_TUA_ID_PADRE, TUA_ID_FACTOR_VALOR, TUA_CODIGO, TUA_NOMBRE, TUA_DESCRIPCION, " & _
                                         "TUA_IND_SISTEMA, TUA_IND_BAJA FROM TIPOUNIDADALTERNATIVO " & _
                                         "LEFT JOIN TIPOUNIDAD ON TU_TUA_ID_ALTERNATIVO = TUA_ID_ALTERNATIVO AND TU_IND_BAJA = 0 WHERE TUA_ID_ALTERNATIVO=" & CStr(Indice), True)
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, mdt, "TIPOUNIDADALTERNATIVO", False)
                        With mdt.Rows(0)
                            ' System records (TUA_IND_SISTEMA = 1) keep their abbreviation
                            ' read-only.
                            TxtAbreviatura.Enabled = (CByte(.Item("TUA_IND_SISTEMA")) = 0)
                            CodigoFiscal.CodigoFiscal = .Item("TU_CODIGO_FISCAL").ToString()
                        End With
                    End Using
            End Select

            ' The page now matches the database, so it is marked unchanged and locked against
            ' reloads.
            GetRecordList().SetFlaggedById(IndiceContenido, False)
            GetRecordList().SetLockedById(IndiceContenido, True)

        End If

    End Sub

    ''' <summary>
    ''' A new record that was never changed is not saved. Validation runs before writing, and either
    ''' step returning False stops the save.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        'Si se está agregando un registro, entonces
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then
            Return False
        End If

        'Validar contenidos
        If Not GuardarValidaTexto(1) Then
            Return False
        End If
        If Not GuardarCarga(1) Then
            Return False
        End If


        'Guardar la venta actual
        If Nuevo Then
            ' After a new record is written, Indice goes back to 0 and the fields are cleared.
            ' Page 1 is then unlocked and reloaded as a blank record so another one can be
            ' entered.
            Indice = 0
            AppGlobals.Functions.LimpiarVentana(Me)
            GetRecordList().SelectByNumber(1)
            GetRecordList().SetLockedById(1, False)
            HerramientasGrid(1)

        Else
            ' An existing record stays on screen; only the save controls and the changed flag are
            ' reset.
            MostrarGuardar(False)
            GetRecordList().SetFlaggedById(1, False)
        End If
        'En caso de ser un nuevo registro, enviar un 0 en vez de un indice

        Return MyBase.Guardar
    End Function


    ''' <summary>
    ''' Passes at once when page 1 has no changes. On the first failing check it shows a message,
    ''' focuses the offending control and returns False.
    ''' </summary>
    Private Function GuardarValidaTexto(ByVal IndiceContenido As Long) As Boolean
        'Validar
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then
            Return True
        End If

        'Validar
        Select Case IndiceContenido

            Case 1
                'Contenido Texto
                Dim mValidacion As DrataLor.Estructuras.ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, "TIPOUNIDADALTERNATIVO", False)
                If Not mValidacion.Valido Then
                    ' Switches to the page that holds the invalid field before focusing it.
                    GetRecordList().SelectByNumber(mValidacion.IndiceContenido)
                    MsgBox(AppGlobals.Variables.MostrarSistema("1186", mValidacion.MensajeError), MsgBoxStyle.Information, Caption)
                    AppGlobals.Functions.DarFoco(mValidacion.Objeto, True)
                    ModificandoCampo = False
                    Return False
                Else
                    ' Upper-casing here as well as through CharacterCasing makes the code that is
                    ' checked the same text as the code that is saved.
                    TxtCodigo.Text = TxtCodigo.Text.ToUpper

                    ' Duplicates are looked for only among active rows with the same parent.
                    ' Quotes are doubled, so a code O'K is searched as 'O''K'.
                    If AppGlobals.Connection.Duplicado("SELECT TUA_ID_ALTERNATIVO FROM TIPOUNIDADALTERNATIVO WHERE TUA_CODIGO='" & Replace(TxtCodigo.Text, "'", "''") & "' AND TUA_IND_BAJA=0 AND TUA_TUA_ID_PADRE=" & CStr(mTipoUnidad), Indice) Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "TIPOUNIDADALTERNATIVO", 1, String.Empty), MsgBoxStyle.Information, Caption)
                        AppGlobals.Functions.DarFoco(TxtCodigo, True)
                        Return False
                    End If

                    ' A fiscal code is required; an empty one fails even when every other field is
                    ' valid.
                    If CodigoFiscal.CodigoFiscal.Length = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "TIPOUNIDADALTERNATIVO", 2, String.Empty), MsgBoxStyle.Information, Caption)
                        AppGlobals.Functions.DarFoco(CodigoFiscal, True)
                        Return False
                    End If
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Returns True without writing when page 1 has no changes. Otherwise it writes the window
    ''' fields and the fiscal code through a DataTable for TIPOUNIDADALTERNATIVO.
    ''' </summary>
    Private Function GuardarCarga(ByVal IndiceContenido As Long) As Boolean
        'Validar
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then
            Return True
        End If


        'Cargar
        Select Case IndiceContenido
            Case 1
                'Contenido Texto
                Using mdt As DataTable = AppGlobals.Connection.Consultar("SELECT TU_TUA_ID_ALTERNATIVO, TU_CODIGO_FISCAL, TU_IND_SISTEMA, " & _
                                     "TUA_ID_ALTERNATIVO, TUA_TUA_ID_PADRE, TUA_ID_FACTOR_VALOR, TUA_CODIGO, TUA_NOMBRE, TUA_DESCRIPCION, " & _
                                     "TUA_IND_SISTEMA, TUA_IND_BAJA FROM TIPOUNIDADALTERNATIVO " & _
                                     "LEFT JOIN TIPOUNIDAD ON TU_TUA_ID_ALTERNATIVO = TUA_ID_ALTERNATIVO AND TU_IND_BAJA = 0 WHERE TUA_ID_ALTERNATIVO=" & CStr(Indice), "TIPOUNIDADALTERNATIVO", True, True)
                    Dim Registro As DataRow

                    'Configurar
                    If Nuevo Then
                        ' A new row takes its parent from mTipoUnidad and is never a system row;
                        ' the other columns come from the window fields below.
                        Registro = mdt.NewRow
                        Registro("TUA_TUA_ID_PADRE") = mTipoUnidad
                        Registro("TUA_IND_SISTEMA") = 0
                        mdt.Rows.Add(Registro)
                    Else
                        Registro = mdt.Rows(0)
                    End If

                    'Obtener datos
                    Registro("TU_CODIGO_FISCAL") = CodigoFiscal.CodigoFiscal()
                    ' Every saved row, new or existing, gets TU_IND_SISTEMA = 1 along with the
                    ' fiscal code.
                    Registro("TU_IND_SISTEMA") = 1
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, mdt, "TIPOUNIDADALTERNATIVO", False)
                    ' After the write the row holds TUA_ID_ALTERNATIVO, which becomes Indice. The
                    ' list text is the name plus a system suffix only when TUA_IND_SISTEMA is 1,
                    ' so a new row, set to 0, shows the plain name.
                    AppGlobals.Connection.Guardar("TIPOUNIDADALTERNATIVO", True)

                    'Actualizar el indice con el nuevo
                    Indice = Registro("TUA_ID_ALTERNATIVO")

                    'Actualizar la lista y objetos asociados
                    ActualizarListaDatos(Indice, TxtCodigo.Text, Format(Registro("TUA_ID_ALTERNATIVO"), "#"), CStr(Registro("TUA_NOMBRE")) & CStr(IIf(CByte(Registro("TUA_IND_SISTEMA")) = 1, " " & AppGlobals.Variables.MostrarSistema("1373", 8), String.Empty)), String.Empty, String.Empty, String.Empty)
                End Using
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Edit mode on page 1 focuses the code with all of its text selected, so typing replaces it.
    ''' </summary>
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(TxtCodigo, False)
                TxtCodigo.SelectAll()
        End Select
        MostrarGuardar(True)
    End Sub

    ''' <summary>
    ''' Edits are undone by unlocking page 1 and reloading it from the database; an unchanged page
    ''' skips the query.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        'Regresar los registros a su estado anterior
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            HerramientasGrid(1)
        End If
        MostrarGuardar(False)
    End Sub

    '============================================================================================
    'Propiedades
    '============================================================================================
    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' This name also selects the message texts that MensajePantallaReferencia returns for
            ' the duplicate-code and missing-fiscal-code errors.
            Return "TIPO_UNIDAD_FACTOR"
        End Get
    End Property

    ''' <summary>
    ''' A fiscal code change marks page 1 as changed so Guardar validates and writes it, then sends
    ''' an Escape keystroke to the active window.
    ''' </summary>
    Private Sub ModificadoCatalogoFiscal(ByVal Sender As Object, ByVal Cancelar As Boolean) _
    Handles CodigoFiscal.Modificado
        'Refrescar el tablero
        GetRecordList().SetFlaggedById(1, True)
        'Mandar el cambio al tablero
        SendKeys.Send("{ESC}")
    End Sub

    ''' <summary>
    ''' Keeps save visibility the same in the CodigoFiscal control and in the base form.
    ''' </summary>
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        CodigoFiscal.MostrarGuardar(Valor)
        MyBase.MostrarGuardar(Valor)
    End Sub

End Class
