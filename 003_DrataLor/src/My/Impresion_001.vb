Namespace My.Resources
    ''' <summary>
    ''' The names of frmVistaPrevia's tool strip items, from the resource set Impresion_001 beside
    ''' Resources2 (the library's My.Resources). The set's file is missing; each name is its own key.
    ''' </summary>
    Friend NotInheritable Class Impresion_001
        Friend Const ip_01 As String = "ip_01"
        Friend Const ip_02 As String = "ip_02"
        Friend Const ip_03 As String = "ip_03"
        Friend Const ip_04 As String = "ip_04"
        Friend Const ip_05 As String = "ip_05"
        Friend Const ip_06 As String = "ip_06"
    End Class
End Namespace
