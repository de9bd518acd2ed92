Imports System.IO
Imports System.Net

Namespace AutoUpdate

    ''' <summary>
    ''' Aktualisiert die Dateien neben dem Programm. Die Datei UpdateFileName unter RemotePath
    ''' nennt je Zeile eine Datei mit ihrer Version: "GARVETRA-LIVE-Transfer.exe;1.0.1.0".
    ''' </summary>
    Public Class AutoUpdate

        Public Shared RemotePath As String = ""
        Public Shared UpdateFileName As String = "update.dat"
        Public Shared ErrorMessage As String = ""

        ''' <summary>
        ''' Die in der Update-Datei genannten Dateien, die neuer sind als die neben dem Programm;
        ''' leer, wenn die Update-Datei nicht abgerufen werden kann.
        ''' </summary>
        Public Shared Function NewerFiles(remotePath As String, updateFileName As String) As List(Of String)
            Dim result As New List(Of String)
            Dim updateList As String
            Try
                Using client As New WebClient()
                    updateList = client.DownloadString(remotePath & updateFileName)
                End Using
            Catch ex As Exception
                Return result
            End Try

            For Each row In updateList.Split(vbLf)
                Dim parts = row.Split(";"c)
                Dim fileName = parts(0).Trim
                If fileName <> "" AndAlso IsNewer(fileName, If(parts.Length > 1, parts(1).Trim, "")) Then
                    result.Add(fileName)
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' Neuer ist eine Datei, die neben dem Programm fehlt oder deren Dateiversion dort kleiner
        ''' ist; ohne Version auf einer der beiden Seiten nur, wenn sie fehlt.
        ''' </summary>
        Public Shared Function IsNewer(fileName As String, version As String) As Boolean
            Dim localFile = Path.Combine(My.Application.Info.DirectoryPath, fileName)
            If Not File.Exists(localFile) Then Return True

            Dim remoteVersion As System.Version = Nothing
            Dim localVersion As System.Version = Nothing
            If Not System.Version.TryParse(version, remoteVersion) Then Return False
            If Not System.Version.TryParse(FileVersionInfo.GetVersionInfo(localFile).FileVersion, localVersion) Then Return False
            Return localVersion < remoteVersion
        End Function

        ''' <summary>
        ''' Lädt alle neueren Dateien, legt die alten als .old beiseite, setzt die neuen ein und
        ''' startet das Programm mit den Argumenten neu. False, wenn nichts neuer ist oder ein
        ''' Fehler auftrat; dann bleiben die alten Dateien stehen.
        ''' </summary>
        Public Shared Function UpdateFiles(arguments As String) As Boolean
            Dim files = NewerFiles(RemotePath, UpdateFileName)
            If files.Count = 0 Then Return False

            Try
                Dim newFiles As New Dictionary(Of String, Byte())
                Using client As New WebClient()
                    For Each fileName In files
                        newFiles.Add(fileName, client.DownloadData(RemotePath & fileName))
                    Next
                End Using

                For Each item In newFiles
                    Dim target = Path.Combine(My.Application.Info.DirectoryPath, item.Key)
                    If File.Exists(target & ".old") Then File.Delete(target & ".old")
                    If File.Exists(target) Then File.Move(target, target & ".old")
                    File.WriteAllBytes(target, item.Value)
                Next

                Process.Start(Application.ExecutablePath, arguments)
                Return True
            Catch ex As Exception
                MessageBox.Show(ErrorMessage, AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Function

    End Class
End Namespace
