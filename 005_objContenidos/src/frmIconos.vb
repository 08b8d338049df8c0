''' <summary>
''' Declares a form class that adds no members or behaviour in this code.
''' </summary>
Public Class frmIconos

End Class
