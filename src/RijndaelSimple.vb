' Encrypts a string to Base64 text and back with Rijndael in CBC mode, deriving the key from a
' pass phrase and salt with Rfc2898DeriveBytes. Encrypt and Decrypt must get the same pass phrase,
' salt, iteration count, init vector and key size, or decryption uses a different key and fails or
' returns wrong text. Salt and init vector are read as ASCII and the text as UTF-8.
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Module crypto
	Public Class RijndaelSimple

		Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

			Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)

			Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)

			Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)

			Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

			' keySize is in bits, and dividing by 8 gives the key length in bytes: a keySize of
			' 256 gives 32 key bytes.
			Dim keyBytes As Byte() = password.GetBytes(keySize / 8)

			Dim symmetricKey As New RijndaelManaged()
			symmetricKey.Mode = CipherMode.CBC

			Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

			Dim memoryStream As New MemoryStream()
			Dim cryptoStream As New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)
			cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
			' Writes the padded last block; without this call ToArray would return a ciphertext
			' missing its final block.
			cryptoStream.FlushFinalBlock()
			Dim cipherTextBytes As Byte() = memoryStream.ToArray()
			memoryStream.Close()
			cryptoStream.Close()

			Dim cipherText As String = Convert.ToBase64String(cipherTextBytes)
			Return cipherText

		End Function

		Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

			Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)

			Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)

			Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

			Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

			Dim keyBytes As Byte() = password.GetBytes(keySize / 8)

			Dim symmetricKey As New RijndaelManaged()
			symmetricKey.Mode = CipherMode.CBC

			Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

			Dim memoryStream As New MemoryStream(cipherTextBytes)

			Dim cryptoStream As New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

			' VB sizes arrays by upper bound, so this buffer holds Length+1 bytes. Padded
			' plaintext is never longer than its ciphertext, so the plaintext fits.
			Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length) {}

			Dim decryptedByteCount As Integer = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

			memoryStream.Close()
			cryptoStream.Close()

			' Only the bytes that Read returned are decoded, so the unused tail of the buffer is
			' ignored.
			Dim plainText As String = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

			Return plainText

		End Function


	End Class
End Module
