Imports System.Net

''' <summary>
''' WebClient, mit dem die Dateien zu GARVETRA-LIVE hochgeladen werden.
''' </summary>
Public Class clsWebdownload
    Inherits WebClient

End Class
