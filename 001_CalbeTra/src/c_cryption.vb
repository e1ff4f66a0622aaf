Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Legacy "simple" encryption: AES-CBC with a key and vector derived (SHA-256) from a password and a
''' vector text, Base64 coded. Without a password or vector the fixed ones are used.
''' </summary>
Public Class c_cryption
	Private Const FIXED_PASSWORD As String = "Midetor"
	Private Const FIXED_VECTOR As String = "Midetor_vector"

	Public Shared Function encrypt(ByVal key As String, ByVal iv As String, ByVal text As String) As String
		Using aes As Aes = CreateAes(key, iv), ms As New MemoryStream
			Using cs As New CryptoStream(ms, aes.CreateEncryptor(), CryptoStreamMode.Write)
				Dim data As Byte() = Encoding.UTF8.GetBytes(text)
				cs.Write(data, 0, data.Length)
			End Using
			Return Convert.ToBase64String(ms.ToArray())
		End Using
	End Function

	'Returns "---" when the text can't be decrypted (e.g. it was never encrypted)
	Public Shared Function decrypt(ByVal key As String, ByVal iv As String, ByVal text As String) As String
		Try
			Using aes As Aes = CreateAes(key, iv), ms As New MemoryStream
				Using cs As New CryptoStream(ms, aes.CreateDecryptor(), CryptoStreamMode.Write)
					Dim data As Byte() = Convert.FromBase64String(text)
					cs.Write(data, 0, data.Length)
				End Using
				Return New UTF8Encoding(False, True).GetString(ms.ToArray())
			End Using
		Catch ex As Exception
			Return "---"
		End Try
	End Function

	'Legacy stored form of a user's password: BASE64(SHA256(username + encrypted password))
	Public Shared Function encryptPassword(ByVal username As String, ByVal password As String) As String
		Using sha As SHA256 = SHA256.Create()
			Return Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(username & encrypt(FIXED_PASSWORD, FIXED_VECTOR, password))))
		End Using
	End Function

	Private Shared Function CreateAes(ByVal key As String, ByVal iv As String) As Aes
		Dim aes As Aes = Aes.Create()
		Using sha As SHA256 = SHA256.Create()
			aes.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(If(String.IsNullOrEmpty(key), FIXED_PASSWORD, key)))
			aes.IV = sha.ComputeHash(Encoding.UTF8.GetBytes(If(String.IsNullOrEmpty(iv), FIXED_VECTOR, iv))).Take(16).ToArray()
		End Using
		Return aes
	End Function
End Class
