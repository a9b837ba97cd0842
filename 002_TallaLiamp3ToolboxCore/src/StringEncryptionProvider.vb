' Encrypts and decrypts strings with Rijndael in CBC mode. The key is the MD5 hash of the
' passphrase and the IV is the MD5 hash of the IV string, each 16 bytes. EncryptString returns the
' ciphertext as uppercase hex, two characters per byte. DecryptString parses that hex back into
' bytes, so the two methods are inverses only when both get the same passphrase and IV string.
' RegistryOperations uses the pair for the stored SQL password.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class StringEncryptionProvider

	''' <summary>
	''' DecryptString has no default for IVString. Text encrypted with the default here must be
	''' decrypted with that same IV string passed explicitly.
	''' </summary>
	Public Function EncryptString(ByVal InputString As String, _
                 ByVal PassPhrase As String, Optional ByVal IVString As String = "") _
                 As String

		Dim i As Integer
		Dim RM As New RijndaelManaged
		Dim HashProvider As New MD5CryptoServiceProvider
		Dim CryptoStream As CryptoStream
		Dim StringStream As MemoryStream
		Dim InputBytes() As Byte
		Dim OutputBytes() As Byte

		' The input is UTF-8, but the passphrase and IV are hashed as ASCII. Any non-ASCII
		' character in them becomes '?' before hashing.
		InputBytes = System.Text.Encoding.UTF8.GetBytes(InputString)

		RM.Key = HashProvider.ComputeHash( _
                      System.Text.Encoding.ASCII.GetBytes(PassPhrase))

		' CALCULATE INITIALIZATION VECTOR
		RM.IV = HashProvider.ComputeHash( _
                      System.Text.Encoding.ASCII.GetBytes(IVString))

		RM.Mode = CipherMode.CBC

		' ENCRYPT THE STRING
		StringStream = New IO.MemoryStream
		CryptoStream = New CryptoStream(StringStream, _
                          RM.CreateEncryptor, _
                          CryptoStreamMode.Write)
		With CryptoStream
			.Write(InputBytes, 0, InputBytes.Length)
			' FlushFinalBlock writes the padded last block. With the default PKCS7 padding, a
			' 5-byte input becomes 16 bytes, or 32 hex characters.
			.FlushFinalBlock()

			' RETURN AS A HEX STRING
			Dim HexBuilder As New StringBuilder

			OutputBytes = StringStream.ToArray()

			For i = 0 To UBound(OutputBytes)
				' X2 gives two uppercase hex digits per byte. For example, byte 10 becomes "0A",
				' which keeps every byte at a fixed width for DecryptString.
				HexBuilder.AppendFormat("{0:X2}", OutputBytes(i))

			Next i
			Return HexBuilder.ToString()

		End With

	End Function

    Public Function DecryptString(ByVal InputString As String, ByVal PassPhrase As String, _
            ByVal IVString As String) As String

        Dim RM As New RijndaelManaged
        Dim HashProvider As New MD5CryptoServiceProvider

        ' CONVERT STRING TO BYTE ARRAY
        Dim InputBytes(CInt(InputString.Length / 2 - 1)) As Byte

        ' CALCULATE DECRYPTION KEY
        RM.Key = HashProvider.ComputeHash( _
                System.Text.Encoding.ASCII.GetBytes(PassPhrase))

        ' CALCULATE INITIALIZATION VECTOR
        RM.IV = HashProvider.ComputeHash( _
                System.Text.Encoding.ASCII.GetBytes(IVString))

        RM.Mode = CipherMode.CBC

        Dim i As Integer
        ' Hex digits at positions 2i and 2i+1 become byte i, so "0A" becomes 10. The input length
        ' must be even.
        For i = 0 To CInt(InputString.Length / 2 - 1)
            Dim x As Integer = Convert.ToInt32(InputString.Substring(i * 2, 2), 16)
            InputBytes(i) = CByte(x)
        Next

        ' DECRYPT THE STRING
        Dim StringStream As New IO.MemoryStream
        Dim CryptoStream As New CryptoStream(StringStream, _
                RM.CreateDecryptor, _
                CryptoStreamMode.Write)
        With CryptoStream
            .Write(InputBytes, 0, InputBytes.Length)
            ' FlushFinalBlock strips the padding. A mismatched key or IV can make this throw
            ' CryptographicException.
            .FlushFinalBlock()
        End With

        ' RETURN AS PLAIN UTF8 STRING
        Dim OutputBytes() As Byte = StringStream.ToArray
        ' Decoded as UTF-8, matching how EncryptString turned the input into bytes.
        Return Encoding.UTF8.GetString(OutputBytes)
    End Function
End Class
