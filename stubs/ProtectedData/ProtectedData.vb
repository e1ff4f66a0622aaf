' Stands in for System.Security.Cryptography.ProtectedData (Windows DPAPI, current-user scope), whose
' package throws PlatformNotSupportedException on Linux. The data is protected with AES-GCM under a key
' derived from a random 32-byte key kept in a file in the user's profile (~/.dpapi/user.key) and from the
' optional entropy; wrong entropy, another user's key or changed data fail with a CryptographicException.
Imports System.IO

Namespace System.Security.Cryptography

    Public Enum DataProtectionScope
        CurrentUser = 0
    End Enum

    Public NotInheritable Class ProtectedData
        Private Sub New()
        End Sub

        Public Shared Function Protect(userData As Byte(), optionalEntropy As Byte(), scope As DataProtectionScope) As Byte()
            Dim nonce As Byte() = RandomNumberGenerator.GetBytes(12)
            Dim cipher(userData.Length - 1) As Byte, tag(15) As Byte
            Using gcm As New AesGcm(DeriveKey(optionalEntropy), 16)
                gcm.Encrypt(nonce, userData, cipher, tag)
            End Using
            Return nonce.Concat(tag).Concat(cipher).ToArray()
        End Function

        Public Shared Function Unprotect(encryptedData As Byte(), optionalEntropy As Byte(), scope As DataProtectionScope) As Byte()
            If encryptedData.Length < 28 Then Throw New CryptographicException("The data is invalid.")
            Dim plain(encryptedData.Length - 29) As Byte
            Using gcm As New AesGcm(DeriveKey(optionalEntropy), 16)
                gcm.Decrypt(encryptedData.AsSpan(0, 12), encryptedData.AsSpan(28), encryptedData.AsSpan(12, 16), plain)
            End Using
            Return plain
        End Function

        ' The user's key, made on first use and readable by the user alone
        Private Shared Function DeriveKey(entropy As Byte()) As Byte()
            Dim keyFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".dpapi", "user.key")
            If Not File.Exists(keyFile) Then
                Directory.CreateDirectory(Path.GetDirectoryName(keyFile))
                File.WriteAllBytes(keyFile, RandomNumberGenerator.GetBytes(32))
                If Not OperatingSystem.IsWindows() Then File.SetUnixFileMode(keyFile, UnixFileMode.UserRead Or UnixFileMode.UserWrite)
            End If
            Return HMACSHA256.HashData(File.ReadAllBytes(keyFile), If(entropy, Array.Empty(Of Byte)()))
        End Function
    End Class

End Namespace
