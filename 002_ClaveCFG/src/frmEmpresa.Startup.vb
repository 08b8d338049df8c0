' Declares the form's controls and drives its startup and tab switching on top of frmDatos. Cargar
' lets the base class load first, then builds tab 0, finishes loading and sets the window title
' from TextBox3. FichaClick builds and restores the chosen tab while Cargando is True, sets focus
' or lock state for that tab, clears the flag, and only then passes the click to the base class.
' When Indice is 1, TextBox3 and TextBox5 are made read-only after the base handling.
Imports DrataLor.Estructuras
Imports DrataLor.dcenum
Partial Public Class frmEmpresa

#Region " Windows Form Designer generated code "

    Inherits frmDatos
    ''' <summary>
    ''' WithEvents fields keep any Handles-bound event handlers attached whenever a new control is
    ''' assigned to the field.
    ''' </summary>
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents headerPanel As System.Windows.Forms.Panel
    Friend WithEvents resultList As System.Windows.Forms.ListBox
    Friend WithEvents refreshTimer As System.Windows.Forms.Timer
    Friend WithEvents leftPanel As System.Windows.Forms.Panel
    Friend WithEvents rightPanel As System.Windows.Forms.Panel
    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents htmlViewer As DrataLor.ocxHTML
    Friend WithEvents codeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents codeLabel As System.Windows.Forms.Label
    Friend WithEvents descriptionLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Protected rather than Friend, so forms derived from this one can reach this button directly.
    ''' </summary>
    Protected WithEvents accBoton As System.Windows.Forms.Button
    Friend WithEvents filterPanel As System.Windows.Forms.Panel
    Friend WithEvents searchPanel As System.Windows.Forms.Panel
    Friend WithEvents gridPanel As System.Windows.Forms.Panel
    Friend WithEvents detailPanel As System.Windows.Forms.Panel
    Friend WithEvents resultGrid As System.Windows.Forms.DataGridView
    Friend WithEvents buttonPanel As System.Windows.Forms.Panel
    Friend WithEvents saveButton As System.Windows.Forms.Button
    Friend WithEvents nameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents addressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents addressLabel As System.Windows.Forms.Label
    Friend WithEvents contactLabel As System.Windows.Forms.Label
    Friend WithEvents optionsPanel As System.Windows.Forms.Panel
    Friend WithEvents typeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents firstOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents secondOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents thirdOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents checkPanel As System.Windows.Forms.Panel
    Friend WithEvents checkLabel As System.Windows.Forms.Label
    Friend WithEvents enabledCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents fiscalCatalog As DrataLor.ocxCatalogoFiscal
    Friend WithEvents catalogPanel As System.Windows.Forms.Panel
    Friend WithEvents catalogLabel As System.Windows.Forms.Label
    Friend WithEvents datePanel As System.Windows.Forms.Panel
    Friend WithEvents dateLabel As System.Windows.Forms.Label
    Friend WithEvents datePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents valueLabel As System.Windows.Forms.Label
    Friend WithEvents extraLabel As System.Windows.Forms.Label
    Friend WithEvents noteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents footerLabel As System.Windows.Forms.Label
#End Region


#Region " Inicializar "

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        ' Base loading runs first, so LoadTab, TerminarCarga and the title all run after whatever
        ' the base does with these arguments.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
        LoadTab(0)
        TerminarCarga()
        ' The window title is taken from TextBox3, after the first tab has been loaded.
        TituloVentana(TextBox3)
    End Sub

#End Region


#Region " Ficha Click "

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True through loading, restoring and focusing the tab, and is cleared
        ' before the base FichaClick runs.
        Cargando = True


        LoadTab(IndiceContenido)
        ' The tab is loaded before RestoreTab is called on the same index.
        RestoreTab(IndiceContenido)

        ' Only indices 1 to 4 do extra work; for example index 0 just loads and restores the tab
        ' with no focus change.
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(TextBox3, False)

            Case 2
                FormManager.Functions.DarFoco(CheckBox33, False)

            Case 3
                Documentation47.DarFoco()

            Case 4

                Dim o As RecordEditorControl2
                ' Each control in gridPanel is taken as a RecordEditorControl2 and locked or
                ' unlocked to match GuardarVisible.
                For Each o In gridPanel.Controls
                    o.SetLocked(GuardarVisible)
                Next


        End Select
        Cargando = False


        MyBase.FichaClick(mBoton, IndiceContenido)
        ' Checked after the base call, so these read-only settings are applied last when Indice is
        ' 1.
        If Indice = 1 Then
            TextBox3.ReadOnly = True
            TextBox5.ReadOnly = True
        End If

    End Sub

#End Region

End Class
