Imports Microsoft.Win32

Module modRegistry

	''' <summary>
	''' This returns the InstallLocation of the first subkey whose DisplayName equals name exactly,
	''' or "" if none matches. A subkey without InstallLocation throws in ToString and is skipped.
	''' </summary>
	Private Function FindByDisplayName(parentKey As RegistryKey, name As String) As String
		For Each subKeyName As String In parentKey.GetSubKeyNames()
			Dim subKey As RegistryKey = parentKey.OpenSubKey(subKeyName)
			Try
				Dim displayName As String = subKey.GetValue("DisplayName", "").ToString()
				If (displayName = name) Then
					Return subKey.GetValue("InstallLocation").ToString()
				End If
			Catch
			Finally
				subKey?.Close()
			End Try
		Next
		Return ""
	End Function

	''' <summary>
	''' Lokale Installation isbanking 4.x suchen und Pfad der .exe zurückgeben
	''' </summary>
	''' <returns>Vollständigen Pfad des Exe oder ""</returns>
	Function FindBankingExePath() As String

		Dim resPath As String = ""
		Dim parentKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall")
		If parentKey Is Nothing Then
			' We could try other possibilities here
			Return ""
		End If

		' The native Uninstall view is searched first. Only when nothing matches there is the
		' Wow6432Node view tried.
		Dim res As String = FindByDisplayName(parentKey, "BankingZV")
		parentKey.Close()
		If (String.IsNullOrEmpty(res)) Then
			parentKey = Registry.LocalMachine.OpenSubKey("Software\Wow6432Node\Microsoft\Windows\CurrentVersion\Uninstall")
			' We could try other possibilities here
			If parentKey Is Nothing Then
				Return ""
			End If
			res = FindByDisplayName(parentKey, "BankingZV")
			parentKey.Close()
			If (Not String.IsNullOrEmpty(res)) Then
				resPath = res
			End If
		Else
			resPath = res
		End If

		resPath = resPath & "\" & "TopBanking.exe"

		' The path is only returned if the file exists there; otherwise the result is "".
		If My.Computer.FileSystem.FileExists(resPath) Then
			Return resPath
		End If

		Return ""
	End Function

	''' <summary>
	''' Suchen des zuletzt verwendeten Tresors in der TopBanking Registry
	''' </summary>
	''' <returns>Pfad oder ""</returns>
	Function FindBankingTresorPath() As String
		Try
			Dim TKey As Microsoft.Win32.RegistryKey
			Dim TValue As String
			' A missing TopBanking key or LastWallet value throws here and ends in the catch,
			' giving "".
			TKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Subsembly\TopBanking")
			Using TKey
				TValue = TKey.GetValue("LastWallet").ToString
			End Using
			If My.Computer.FileSystem.FileExists(TValue) Then
				Return TValue
			End If
		Catch ex As Exception

		End Try
		Return ""
	End Function

	''' <summary>
	''' Kontextmenüeintrag anlegen: HKEY_CLASSES_ROOT\SystemFileAssociations\extension\shell\menuText\command
	''' </summary>
	Sub AddToExplorerContextMenuSystem(extension As String, menuText As String, command As String)
		Registry.ClassesRoot.CreateSubKey("SystemFileAssociations\" & extension & "\shell\" & menuText & "\command").SetValue("", command)
	End Sub

	''' <summary>
	''' Kontextmenüeintrag unter SystemFileAssociations samt Unterschlüsseln entfernen
	''' </summary>
	Sub RemoveFromExplorerContextMenuSystem(extension As String, menuText As String)
		Registry.ClassesRoot.DeleteSubKeyTree("SystemFileAssociations\" & extension & "\shell\" & menuText, False)
	End Sub

	''' <summary>
	''' Kontextmenüeintrag an der veralteten Stelle HKEY_CLASSES_ROOT\progId\shell entfernen
	''' </summary>
	Sub RemoveFromExplorerContextMenu(progId As String, menuText As String)
		Registry.ClassesRoot.DeleteSubKeyTree(progId & "\shell\" & menuText, False)
	End Sub

End Module
