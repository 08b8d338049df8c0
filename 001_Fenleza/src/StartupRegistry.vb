''' <summary>
'''  Administra el valor del Programa almacenado en el Registro
''' </summary>
''' <remarks></remarks>
Friend NotInheritable Class StartupRegistry
    ''' <summary>
    ''' Enumerado donde se especifica el valor que se debe almacenar en el Registro
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum LicenseLevel
        ''' <summary>
        '''  Inicialización
        ''' </summary>
        ''' <remarks></remarks>
        NotSet = 0
        ''' <summary>
        '''  No se pudo leer el Registro
        ''' </summary>
        ''' <remarks></remarks>
        Unavailable = 1
        ' The program that should open a location, a GPS monitor or a work route; any value apart from the others serves.
        Test40 = 2
        MonitorGps = 3
        Generales = 4
        Version7 = 7000
        Version8 = 8000
        Version9 = 9000
        Version10 = 10000
        Version11 = 11000
    End Enum

    ''' <summary>
    '''   Devuelve la Clave del registro para el usuario
    ''' </summary>
    ''' <returns>El Valor almacenado en el registro o NotSet si no hay nada almacenado</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadStoredState() As LicenseLevel
        Dim key As Microsoft.Win32.RegistryKey
        Dim exeName As String
        Dim value As Object
        Dim level As LicenseLevel

        Try
            ' Abrimos la subrama para el usuario Actual
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringDecoder.GetString(-943694368), True)
            If key IsNot Nothing Then
                ' Obtenemos el nombre del ejecutable
                exeName = System.IO.Path.GetFileName(System.Environment.GetCommandLineArgs()(0))
                value = key.GetValue(exeName, Nothing)
                ' Only an existing value is converted. A missing subkey or value leaves level at
                ' NotSet (0).
                If value IsNot Nothing Then level = CType(Convert.ToInt32(value), LicenseLevel)
            End If
        Catch ex As System.Security.SecurityException
            ' Access errors return Unavailable rather than NotSet, so IsConfigured reports True
            ' when the registry cannot be read.
            level = LicenseLevel.Unavailable
        Catch ex As UnauthorizedAccessException
            level = LicenseLevel.Unavailable
        End Try
        Return level
    End Function

    ''' <summary>
    '''   Devuelve la versión instalada
    ''' </summary>
    ''' <returns>El número de versión, 0 si no se encontró</returns>
    ''' <remarks></remarks>
    Public Shared Function ReadInstalledVersion() As Integer
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        Dim value As Object = Nothing
        Dim firstValue As Object
        Dim text As String
        Dim dotIndex As Integer
        Dim version As Integer = 0

        Try
            key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(StringDecoder.GetString(-943694773))
            If key IsNot Nothing Then
                ' Obtenemos la versión instalada
                firstValue = key.GetValue(StringDecoder.GetString(-943694748), Nothing)
                ' The second value name is read only when the first one is absent.
                value = If(firstValue IsNot Nothing, firstValue, key.GetValue(StringDecoder.GetString(-943702120), Nothing))
                If value IsNot Nothing Then
                    text = value.ToString()
                    dotIndex = text.IndexOf("."c)
                    ' Only the text before the first dot is parsed, so "10.0.1" gives 10. Text
                    ' with no dot or a non-numeric major part leaves version at 0.
                    If dotIndex <> -1 Then Integer.TryParse(text.Substring(0, dotIndex), version)
                End If
            End If
        Catch ex As System.Security.SecurityException
        Catch ex As UnauthorizedAccessException
        End Try
        Return version
    End Function

    ''' <summary>
    '''   Determina si el Programa fue inicializado
    ''' </summary>
    ''' <returns>True si el Programa fue inicializado</returns>
    ''' <remarks></remarks>
    Public Shared Function IsConfigured() As Boolean
        Return ReadStoredState() <> LicenseLevel.NotSet
    End Function

    ''' <summary>
    '''   Almacena la clave en el registro para el usuario 
    ''' </summary>
    ''' <param name="enumValor">El valor del programa</param>
    ''' <returns>True si se realizó la operación, False en caso de haber un error</returns>
    ''' <remarks></remarks>
    Public Shared Function SaveState(ByVal enumValor As LicenseLevel) As Boolean
        Dim key As Microsoft.Win32.RegistryKey = Nothing
        Dim exeName As String
        Dim saved As Boolean = False

        Try
' After CreateSubKey the code jumps back here, so a new subkey is reopened writable and goes
' through the same write path as an existing one.
TratarDeNuevo:
            ' Abrimos la subrama en modo de escritura para el usuario Actual
            key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringDecoder.GetString(-943694368), True)
            If key IsNot Nothing Then
                exeName = System.IO.Path.GetFileName(System.Environment.GetCommandLineArgs()(0))
                ' NotSet is stored by deleting the value, so ReadStoredState reads NotSet again.
                ' DeleteValue with False does not throw when the value is absent.
                If enumValor <> LicenseLevel.NotSet Then
                    key.SetValue(exeName, CInt(enumValor), Microsoft.Win32.RegistryValueKind.DWord)
                Else
                    key.DeleteValue(exeName, False)
                End If

                saved = True
            Else
                ' Creamos el SubKey si no existe
                key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(StringDecoder.GetString(-943694368))
                If key IsNot Nothing Then GoTo TratarDeNuevo
            End If
        Catch ex As System.Security.SecurityException
        Catch ex As UnauthorizedAccessException
        End Try
        Return saved
    End Function

    ''' <summary>
    '''   Actualiza la clave en el registro
    ''' </summary>
    ''' <returns>True si se realizó la operación, False en caso de haber un error</returns>
    ''' <remarks></remarks>
    Public Shared Function WriteVersionFlag() As Boolean
        Dim level As LicenseLevel
        Dim version As Integer

        version = ReadInstalledVersion()
        ' Maps the major version to a level. 11 and above give Version11, and 8 to 10 map one to
        ' one. Anything lower, including 0 for not found, gives Version7. For example, "9.2" gives
        ' 9 and stores 9000.
        Select Case version
            Case Is >= 11
                level = LicenseLevel.Version11
            Case 10
                level = LicenseLevel.Version10
            Case 9
                level = LicenseLevel.Version9
            Case 8
                level = LicenseLevel.Version8
            Case Else
                level = LicenseLevel.Version7
        End Select

        ' Returns False when the registry write is denied.
        Return SaveState(level)
    End Function

End Class
