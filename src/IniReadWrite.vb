' Wraps the kernel32 profile API to read and write single key values in an INI file given by path.
Imports System.Runtime.InteropServices

Public Class INIReadWrite

    <DllImport("kernel32.dll", EntryPoint:="GetPrivateProfileString", SetLastError:=True)> _
    Private Shared Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WritePrivateProfileString", SetLastError:=True)> _
    Private Shared Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Boolean
    End Function

    Public Shared Function ReadINI(ByVal File As String, ByVal Section As String, ByVal Key As String) As String
        ' The 500-character buffer caps how much of a value is returned, and a missing key yields
        ' the empty default.
        Dim RetVal As New System.Text.StringBuilder(500)
        GetPrivateProfileString(Section, Key, "", RetVal, RetVal.Capacity, File)
        Return RetVal.ToString
    End Function

    Public Shared Sub WriteINI(ByVal File As String, ByVal Section As String, ByVal Key As String, ByVal Value As String)
        ' The Boolean result is not checked, so callers get no signal when a write fails.
        WritePrivateProfileString(Section, Key, Value, File)
    End Sub

End Class
