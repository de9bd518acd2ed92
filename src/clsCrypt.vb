''' <summary>
''' Wird beim Laden der Konfiguration angelegt; die Verschlüsselung selbst liegt in crypto.RijndaelSimple.
''' </summary>
Public Class clsCrypt

End Class
