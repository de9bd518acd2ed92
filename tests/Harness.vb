Imports System.Net
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The server stand-in, started once for the process tests with a data folder of its own that
''' knows the two tokens TokenA and TokenB.
''' </summary>
Public Class ServerFixture
    Implements IDisposable

    Public ReadOnly Data As String = Harness.NewFolder()
    Private ReadOnly server As Process

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Data, Harness.TokenA))
        Directory.CreateDirectory(Path.Combine(Data, Harness.TokenB))
        Directory.CreateDirectory(Path.Combine(Data, "updates"))
        server = Process.Start(New ProcessStartInfo("mono", Harness.Q(Path.Combine(Harness.Repo, "stubs/server/bin/out/garvetra-server.exe")) & " " & Harness.Q(Data)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        For i = 1 To 100
            Try
                Using client As New WebClient()
                    client.DownloadString("http://www.connection-test.example/")
                End Using
                Exit For
            Catch ex As WebException
                Thread.Sleep(200)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
    End Sub
End Class

''' <summary>A test that runs the program; what it leaves running is ended after it.</summary>
<Collection("server")>
Public MustInherit Class ProgramTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' only the copies in the folders made by NewFolder
        Process.Start("pkill", "-f " & Harness.Q(Path.Combine(Path.GetTempPath(), Harness.FolderPrefix) & "[0-9a-f]+/GARVETRA-LIVE-Transfer\.exe")).WaitForExit()
    End Sub
End Class

<CollectionDefinition("server")>
Public Class ServerCollection
    Implements ICollectionFixture(Of ServerFixture)
End Class

''' <summary>
''' Runs the built program as its own process in a folder of its own, as a user starts it, and
''' answers its windows under the X display with xdotool.
''' </summary>
Public Module Harness

    Public Const TokenA = "abcd1234-ab12-abc12-ab12-abcdef123456"
    Public Const TokenB = "bbbb1234-ab12-abc12-ab12-abcdef123456"
    Public Const AppTitle = "^GARVETRA-LIVE-Transfer$"
    Public Const LocalData = "GARVETRA-LIVE-Transfer"
    Public Const FolderPrefix = "garvetra-test-"

    Public ReadOnly Property Repo As String
        Get
            Dim folder = AppDomain.CurrentDomain.BaseDirectory
            While Not Directory.Exists(Path.Combine(folder, "stubs"))
                folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
            End While
            Return folder
        End Get
    End Property

    Public Function Q(text As String) As String
        Return """" & text & """"
    End Function

    Public Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), FolderPrefix & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>A folder with the program and a settings.ini of the given lines.</summary>
    Public Function Install(ParamArray settings As String()) As String
        Dim folder = NewFolder()
        For Each file In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            Dim name = Path.GetFileName(file)
            If name.StartsWith("GARVETRA-LIVE-Transfer.exe") OrElse (name.StartsWith("System.") AndAlso name.EndsWith(".dll")) Then
                IO.File.Copy(file, Path.Combine(folder, name))
            End If
        Next
        If settings.Length > 0 Then IO.File.WriteAllText(Path.Combine(folder, "settings.ini"), String.Join(vbCrLf, settings) & vbCrLf)
        Return folder
    End Function

    Public Function Start(folder As String, ParamArray args As String()) As Process
        Dim info As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(folder, "GARVETRA-LIVE-Transfer.exe")}.Concat(args).Select(AddressOf Q))) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim program = Process.Start(info)
        program.BeginErrorReadLine()
        Return program
    End Function

    ''' <summary>Waits for the program's end, killing it after a minute.</summary>
    Public Function Ended(program As Process) As Boolean
        If program.WaitForExit(60000) Then Return True
        program.Kill()
        Return False
    End Function

    Public Function Xdotool(args As String) As String
        Dim tool = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output = tool.StandardOutput.ReadToEnd()
        tool.WaitForExit()
        Return output
    End Function

    ''' <summary>The visible windows whose name matches the pattern, top to bottom.</summary>
    Public Function Windows(pattern As String) As List(Of String)
        Return Xdotool("search --onlyvisible --name " & Q(pattern)).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).
            OrderBy(Function(w) CInt(Xdotool("getwindowgeometry --shell " & w).Split(vbLf).First(Function(l) l.StartsWith("Y=")).Substring(2))).ToList()
    End Function

    ''' <summary>True once a window whose name matches appears within the seconds.</summary>
    Public Function Shows(pattern As String, Optional seconds As Integer = 30) As Boolean
        Dim until = Date.Now.AddSeconds(seconds)
        While Date.Now < until
            If Windows(pattern).Count > 0 Then Return True
            Thread.Sleep(300)
        End While
        Return False
    End Function

    ''' <summary>Waits for the window, then presses the keys (Return presses the focused button).</summary>
    Public Function Answer(pattern As String, Optional keys As String = "Return") As Boolean
        If Not Shows(pattern) Then Return False
        Thread.Sleep(500)
        Xdotool("key " & keys)
        Thread.Sleep(500)
        Return True
    End Function

    ''' <summary>Clicks the window, or x pixels right of its left edge (a text box beside its label).</summary>
    Public Sub Click(pattern As String, Optional index As Integer = 0, Optional x As Integer = 5)
        Assert.True(Shows(pattern), pattern)
        Xdotool("mousemove --window " & Windows(pattern)(index) & " " & x & " 5 click 1")
        Thread.Sleep(700)
    End Sub

    Public Sub Type(text As String)
        Xdotool("type --delay 20 " & Q(text))
    End Sub

    Public Function Ini(folder As String) As String
        Return IO.File.ReadAllText(Path.Combine(folder, "settings.ini"))
    End Function

End Module

''' <summary>Where Mono keeps a key of HKEY_CLASSES_ROOT: a folder of lower-case names.</summary>
Public Module ClassesRoot

    Public Function KeyFolder(key As String) As String
        Return Path.Combine("/etc/mono/registry/ClassesRoot", key.Replace("\", "/").ToLowerInvariant())
    End Function

    Public Sub Remove(key As String)
        If Directory.Exists(KeyFolder(key)) Then Directory.Delete(KeyFolder(key), True)
    End Sub

    Public Function DefaultValue(key As String) As String
        Dim values = Path.Combine(KeyFolder(key), "values.xml")
        Return If(IO.File.Exists(values), Xml.Linq.XElement.Load(values).Elements("value").First(Function(v) v.Attribute("name").Value = "").Value, Nothing)
    End Function

End Module
