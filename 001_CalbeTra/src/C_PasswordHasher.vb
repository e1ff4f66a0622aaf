Imports System.Text
Imports System.Security.Cryptography
Imports Konscious.Security.Cryptography

Public Class PasswordResult
	Public Property IsValid As Boolean
	Public Property NewHash As String
	Public Property NewVersion As Integer?
End Class

Public Class C_PasswordHasher
	'Version 1 = Old password storage (encrypted with fix password/key + IV), Ver.2 = Argon2...

	Const VERSION_LEGACY As Integer = 1 'Version 1 = Old password storage (encrypted with fix password/key + IV)
	Const VERSION_ARGON2 As Integer = 2 'Version 2 = Argon2...

	Public Shared Function CheckPassword(username As String, plainPassword As String, storedHash As String, version As Integer) As PasswordResult
		Dim result As New PasswordResult()

		Select Case version
			Case VERSION_LEGACY ' Legacy: SHA256 + BASE64(encrypted PW)
				result.IsValid = storedHash = c_cryption.encryptPassword(username, plainPassword)

			Case VERSION_ARGON2 ' Argon2id Verification
				result.IsValid = CheckHashArgon2(plainPassword, storedHash)

			Case Else
				Throw New NotSupportedException($"Neznama verzia hashu: {version}")
		End Select

		' falls erfolgreich: direkt neu hashen (Upgrade)
		If result.IsValid AndAlso version = VERSION_LEGACY Then
			result.NewHash = HashPasswordArgon2(plainPassword)
			result.NewVersion = VERSION_ARGON2
		End If

		Return result
	End Function


	Private Shared Function CheckHashArgon2(plainPassword As String, storedHash As String) As Boolean
		Dim parts = storedHash.Split(":"c)
		If parts.Length <> 2 Then Return False

		Dim salt As Byte() = Convert.FromBase64String(parts(0))
		Dim hash As Byte() = Convert.FromBase64String(parts(1))

		Using argon = New Argon2id(Encoding.UTF8.GetBytes(plainPassword))
			argon.Salt = salt
			argon.Iterations = 3
			argon.MemorySize = 65536 ' KB
			argon.DegreeOfParallelism = 2

			Dim newHash = argon.GetBytes(32)

			' Timing-Falle vermeiden: zeitgleichen Vergleich nutzen
			Return CryptographicOperations.FixedTimeEquals(newHash, hash)
		End Using
	End Function

	Public Shared Function HashPasswordArgon2(plainPassword As String) As String
		Dim salt As Byte() = RandomNumberGenerator.GetBytes(16)
		Using argon = New Argon2id(Encoding.UTF8.GetBytes(plainPassword))
			argon.Salt = salt
			argon.Iterations = 3
			argon.MemorySize = 65536 ' KB (64 MB)
			argon.DegreeOfParallelism = 2

			Dim hash As Byte() = argon.GetBytes(32)

			' zusammenpacken für Speicherung in DB
			Return Convert.ToBase64String(salt) & ":" & Convert.ToBase64String(hash)
		End Using
	End Function
End Class
