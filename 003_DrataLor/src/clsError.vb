''' <summary>
''' Shows unhandled application exceptions to the user, as a short notice or as the detail
''' window.
''' </summary>
Public Class clsError
    Implements IDisposable
    Public Class celMostrarVentana
        Public Sub Mostrar(ByVal mPadre As clsError, ByVal mMensaje As String)
            Using frErr As New frmError
                frErr.SetDetails(mMensaje)
                frErr.ShowDialog()
            End Using
            ' Setting this after the dialog closes releases the waiting loop in
            ' MostrarMensaje.
            mPadre.ModalCerrada = True
        End Sub
    End Class
    Private celMV As New celMostrarVentana
    Private mMen As String = String.Empty
    Private ModalCerrada As Boolean = False
#Region "Eventos BGW"
    Private WithEvents bgw As System.ComponentModel.BackgroundWorker = New System.ComponentModel.BackgroundWorker
    Public Sub MostrarMensaje(ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs)
        ' Inner exception messages, up to two levels deep, are prepended so the innermost
        ' cause reads first.
        mMen = e.Exception.Message & vbNewLine & "Exception type: " & e.Exception.GetType().ToString() & vbNewLine & "Stack Trace: " & vbNewLine & e.Exception.StackTrace
        If Not e.Exception.InnerException Is Nothing Then
            mMen = e.Exception.InnerException.Message & vbNewLine & "Stack Trace: " & mMen
            If Not e.Exception.InnerException.InnerException Is Nothing Then mMen = e.Exception.InnerException.InnerException.Message & vbNewLine & "Stack Trace: " & mMen
        End If
        'Este error ocurre cuando el SO tarda demasiado en responder a una tarea. Mostrar mensaje sin cerrar la aplicación o aún peor, perdiendo información reciente
        Dim mTx As String = e.Exception.Message.ToLower
        ' Known database and lock errors get a brief notice and return at once, so the
        ' application keeps running.
        If ((mTx.Contains("mysql") And mTx.Contains("deadlock")) Or (mTx.Contains("current transaction is aborted") And mTx.Contains("rollback")) Or mTx.Contains("lock wait timeout exceeded") Or mTx.Contains("this mysqldatareader is already closed") Or (mTx.Contains("conexión con la base de datos inválida")) Or mTx.Contains("connection must be valid and open")) Then
            MsgBox("ERROR MYSQL producido en la última operación realizada con la base de datos del servidor. Es posible que se hayan generado desincronizaciones", MsgBoxStyle.Information, AppUtilities.CurrentUserName)
        ElseIf mTx.Contains("object reference not set to an instance of an object") Or mTx.Contains("cannot find column") Or mTx.Contains("input array is longer than the number of columns in this table") Then
            MsgBox("ERROR POR REFERENCIA A OBJETO inexistente en la última operación realizada con la base de datos del servidor. Es posible que se haya generado desincronizaciones", MsgBoxStyle.Information, AppUtilities.CurrentUserName)
        ElseIf mTx.Contains("memory space") Then
            MsgBox("ERROR DE MEMORIA producido en la última operación realizada con la base de datos del servidor. Es posible que se haya generado desincronizaciones", MsgBoxStyle.Information, AppUtilities.CurrentUserName)
        Else
            ' Any other error opens frmError modally on a BackgroundWorker thread. This thread
            ' polls ModalCerrada, sleeping SessionNumber milliseconds between checks, and so
            ' blocks until the window closes or fails to open.
            bgw.RunWorkerAsync(New celMostrarVentana)   'Esto genera un nuevo thread en la aplicación
            Do While Not Me.ModalCerrada
                Threading.Thread.Sleep(AppUtilities.SessionNumber)
            Loop
        End If
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork
        Try
            Dim SucesoMostrar As celMostrarVentana = DirectCast(e.Argument, celMostrarVentana)   'Recogemos en atributo asociado al evento DoWork el búfer con sus datos
            SucesoMostrar.Mostrar(Me, Me.mMen)    'Llamamos a la función Mostrar del atributo
        Finally
            Me.ModalCerrada = True
        End Try
    End Sub
#End Region
#Region "IDisposable Support"
    '-------- Código Auxiliar para el patrón Dispose()---------------
    Private disposedValue As Boolean ' To detect redundant calls

    ''' <summary>
    ''' Only marks the instance as disposed; no resources are released here.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        'Si hay algún objeto que no tenga nada que ver con el anterior ni con los otros métodos porque no se usa continuamente, se deshabilita para liberar recurso. por ejemplo sock.dispose()
        Me.disposedValue = True

    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
