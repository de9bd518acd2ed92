' Tests internet reachability by sending one HTTP request to a fixed URL.
Imports System.Net

Public Class internetConnection
	Public Shared Function isAvailable() As Boolean
        Dim url As String = "http://www.connection-test.example"

        If String.IsNullOrEmpty(url) Then 'If no URL was specified
            Return False
        ElseIf url.Equals("about:blank") Then
            Return False
        End If

        Dim HttpWebRequest As HttpWebRequest = HttpWebRequest.Create(url)

        'Set request timeout.
        HttpWebRequest.Timeout = 5000

        ' Any exception, including a timeout after 5000 ms or an HTTP error status, makes the
        ' check report offline.
        Try
            Dim fileResp As HttpWebResponse = HttpWebRequest.GetResponse()

            'Close the response
            fileResp.Close()
        Catch e As Exception
            Return False
        End Try

        Return True
    End Function

End Class
