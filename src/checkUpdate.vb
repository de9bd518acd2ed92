Public Class checkUpdate
    ''' <summary>
    ''' True, wenn die Update-Datei unter url eine neuere Datei nennt.
    ''' </summary>
    Public Shared Function isAvailable(url As String, fileName As String) As Boolean
        Return AutoUpdate.AutoUpdate.NewerFiles(url, fileName).Count > 0
    End Function
End Class
