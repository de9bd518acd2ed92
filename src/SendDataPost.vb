Imports System.IO
Imports System.Net

Module SendDataPost

	''' <summary>
	''' Senden eines Strings mit data als POST im xwww-form-urlencodes fomat an die Adresse 'url', liefert die Antwort (oder String.Empty) bei Fehler zurück
	''' </summary>
	''' <param name="url">Web-Endpunkt</param>
	''' <param name="data">zu sendender String</param>
	''' <returns>Antwort (oder String.Empty) bei Fehler</returns>
	Function sendString(url As String, data As String) As String

		' The string is sent as its UTF-8 bytes with no further encoding, so it must already be
		' form-url-encoded.
		Dim arr As Byte() = System.Text.Encoding.UTF8.GetBytes(data)
		Return send(url, arr)

	End Function

	''' <summary>
	''' Senden eines Bytearrays mit data als POST im xwww-form-urlencodes fomat an die Adresse 'url'
	''' </summary>
	''' <param name="url">Web-Endpunkt</param>
	''' <param name="data">zu sendendes Bytearray</param>
	''' <returns>Antwort (oder String.Empty) bei Fehler</returns>
	Function sendByteArray(url As String, data As Byte()) As String

		Return send(url, data)

	End Function

	Private Function send(url As String, data As Byte()) As String

		' Any failure returns String.Empty, so callers cannot tell an error from an empty response
		' body. This includes an invalid url, a timeout, or a non-success HTTP status, which makes
		' GetResponse throw.
		Try
			' Create a request using a URL that can receive a post. 
			Dim request As WebRequest = WebRequest.Create(url)
			' Set the Method property of the request to POST.
			request.Method = "POST"
			' Create POST data and convert it to a byte array.
			Dim postData As [Byte]() = data
			' Set the ContentType property of the WebRequest.
			request.ContentType = "application/x-www-form-urlencoded"
			' Set the ContentLength property of the WebRequest.
			request.ContentLength = postData.Length
			' Set Timeout to 10 s
			request.Timeout = 10000
			' Get the request stream.
			Dim dataStream As Stream = request.GetRequestStream()
			' Write the data to the request stream.
			dataStream.Write(postData, 0, postData.Length)
			' Close the Stream object.
			dataStream.Close()
			' Get the response.
			Dim response As WebResponse = request.GetResponse()
			' Get the stream containing content returned by the server.
			dataStream = response.GetResponseStream()
			' Open the stream using a StreamReader for easy access.
			Dim reader As New StreamReader(dataStream)
			' Read the content.
			Dim responseFromServer As String = reader.ReadToEnd()
			' Clean up the streams.
			reader.Close()
			dataStream.Close()
			response.Close()
			Debug.WriteLine("HTTP-Response: " + responseFromServer)
			Return responseFromServer
		Catch ex As Exception
			Return String.Empty
		End Try

	End Function
End Module
