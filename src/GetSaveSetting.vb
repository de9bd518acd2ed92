''' <summary>
''' Reads a named setting from settings.ini in the application's directory. If that file is missing
''' or the INI value is empty, it falls back to the Visual Basic registry store through GetSetting
''' under AppNameSetting, and returns defaultValue when that is empty too. Saving writes only to the
''' INI file through INIReadWrite, so a saved non-empty value takes precedence over the registry on
''' later reads.
''' </summary>
Module GetSaveSetting

    Function MyGetSetting(ByVal appName As String, ByVal section As String, ByVal valueName As String, Optional defaultValue As String = "") As Object
        Dim FilePath As String = My.Application.Info.DirectoryPath & "\settings.ini"
        Dim value As String

        If My.Computer.FileSystem.FileExists(FilePath) Then
            value = INIReadWrite.ReadINI(FilePath, section, valueName)
            If String.IsNullOrEmpty(value) Then
                Dim regValue As String = GetSetting(AppNameSetting, section, valueName, defaultValue)
                If String.IsNullOrEmpty(regValue) Then
                    Return defaultValue
                Else
                    Return regValue
                End If
            Else
                Return value
            End If
        Else
            Dim regValue As String = GetSetting(AppNameSetting, section, valueName, defaultValue)
            If String.IsNullOrEmpty(regValue) Then
                Return defaultValue
            Else
                Return regValue
            End If
        End If
    End Function

    Sub MySaveSetting(ByVal section As String, ByVal valueName As String, ByVal theValue As String)
        Dim FilePath As String = My.Application.Info.DirectoryPath & "\settings.ini"
        INIReadWrite.WriteINI(FilePath, section, valueName, theValue)
    End Sub

End Module
