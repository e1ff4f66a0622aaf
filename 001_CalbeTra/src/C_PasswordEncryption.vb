Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Handles password encryption/decryption using AES-256-GCM with a SHA-256 key derived from the Master Password.
''' Also provides Windows DPAPI wrapping for Master Password protection at rest.
''' </summary>
''' <remarks>
'''<para>
''' Encryption Format: BASE64(nonce[12] + tag[16] + ciphertext[n])
''' - Algorithm: AES-256-GCM (provides authenticated encryption)
''' - Key Derivation: SHA-256 of the Master Password
''' - Key Storage: Master Password from Credential Vault (never stored)
''' - Unique Nonce: A 12-Byte number used ONLY ONCE, for each encryption (never reuse a nonce!), 
'''   stored as prefix of non-BASE64 encryption
''' - The password is stored as ENC2: prefixed {BASE64-string}
''' </para>
'''<para>
''' Master Password Protection Format: BASE64(entropy[32] + encryptedBlob[n])
''' - Algorithm: Windows DPAPI (current user scope)
''' - Additional entropy: 32 random bytes, generated for each encryption
''' </para>
''' </remarks>
Public Class C_PasswordEncryption
	'Master-Password check CONSTANT:
	Private Const VERIFICATION_CONSTANT As String = "VERIFICATION_OK"
	Private Const DPAPI_ENTROPY_SIZE As Integer = 32 'Size of additional entropy for DPAPI (random bytes)
	Private Const AES_GCM_TAG_SIZE As Integer = 16 'Size of GCM authentication tag
	Private Const AES_GCM_NONCE_SIZE As Integer = 12 'Size of GCM nonce/IV
	Public Const EncryptionCode_DPAPI As String = "ENC2" 'when stored, we need to know how it is encrypted + a delimiter, like DPAPI:<encrypted text>

#Region "Master Password DPAPI Protection"

	''' <summary>
	''' Encrypts the Master Password for safe in-memory storage using Windows DPAPI.
	''' The encrypted blob can only be decrypted by the current Windows user.
	''' </summary>
	''' <param name="pMasterPassword">Plain text Master Password to protect</param>
	''' <returns>Base64-encoded blob: BASE64(entropy[32] + encryptedBlob[n])</returns>
	''' <exception cref="ArgumentNullException">If password is null or empty</exception>
	''' <exception cref="System.Security.Cryptography.CryptographicException">If DPAPI encryption fails</exception>
	Public Shared Function EncryptMasterPassword(pMasterPassword As String) As String
		If String.IsNullOrEmpty(pMasterPassword) Then Throw New ArgumentNullException(NameOf(pMasterPassword), "Master Password cannot be empty.")

		'1. Generate random entropy for additional security
		Dim entropy(DPAPI_ENTROPY_SIZE - 1) As Byte
		Using rng = RandomNumberGenerator.Create()
			rng.GetBytes(entropy)
		End Using

		'2. Encrypt with DPAPI (exceptions are handled by the caller):
		Dim plainBytes As Byte() = Encoding.UTF8.GetBytes(pMasterPassword)
		Dim encryptedBlob As Byte() = ProtectedData.Protect(plainBytes, entropy, DataProtectionScope.CurrentUser)

		'3. Combine entropy + encryptedBlob
		Dim combined(entropy.Length + encryptedBlob.Length - 1) As Byte
		Buffer.BlockCopy(entropy, 0, combined, 0, entropy.Length)
		Buffer.BlockCopy(encryptedBlob, 0, combined, entropy.Length, encryptedBlob.Length)

		'4. Base64 encode
		Return Convert.ToBase64String(combined)
	End Function

	''' <summary>
	''' Decrypts a Master Password blob that was encrypted with DPAPI.
	''' </summary>
	''' <param name="pEncryptedBlob">Base64-encoded blob from EncryptMasterPassword</param>
	''' <returns>Plain text Master Password</returns>
	''' <exception cref="ArgumentNullException">If blob is null or empty</exception>
	''' <exception cref="System.Security.Cryptography.CryptographicException">If DPAPI decryption fails (wrong user or corrupted)</exception>
	Public Shared Function DecryptMasterPassword(pEncryptedBlob As String) As String
		If String.IsNullOrEmpty(pEncryptedBlob) Then Throw New ArgumentNullException(NameOf(pEncryptedBlob), "Encrypted blob cannot be empty.")

		'1. Decode Base64
		Dim combined() As Byte = Convert.FromBase64String(pEncryptedBlob)

		'2. Extract entropy and encrypted blob
		Dim entropy(DPAPI_ENTROPY_SIZE - 1) As Byte
		Dim encryptedBlob(combined.Length - DPAPI_ENTROPY_SIZE - 1) As Byte
		Buffer.BlockCopy(combined, 0, entropy, 0, DPAPI_ENTROPY_SIZE)
		Buffer.BlockCopy(combined, DPAPI_ENTROPY_SIZE, encryptedBlob, 0, encryptedBlob.Length)

		'3. Decrypt with DPAPI
		Dim decryptedBytes() As Byte = ProtectedData.Unprotect(encryptedBlob, entropy, DataProtectionScope.CurrentUser)

		'4. Convert to string
		Return Encoding.UTF8.GetString(decryptedBytes)
	End Function

#End Region

#Region "Password Encryption/Decryption"

	''' <summary>
	''' Returns a password in plain text format (not encrypted).
	''' </summary>
	''' <param name="pEncryptedText">if DPAPI is activated: Handles ENC2-format (AES + DPAPI); else: Handles plain text or simple/legacy encryption format</param>
	'''	<param name="pDPAPIEnabled">Flag if DPAPI is active</param>
	'''	<param name="pMasterPassword">The decrypted Master Password</param>
	''' <returns>Decrypted password (and decrypts if necessary)</returns>
	Public Shared Function getPasswordDecrypt(pEncryptedText As String, pDPAPIEnabled As Boolean, pMasterPassword As String,
			Optional pLegacyKey As String = "Midetor", Optional pLegacyIv As String = "Midetor_vector") As String
		'1. already encrypted?
		If pEncryptedText.StartsWith("ENC2:") Then Return DecryptPassword(pEncryptedText.Substring(5), pMasterPassword)

		'2. DPAPI not active: password is plain text or simple (legacy) encrypted:
		If pDPAPIEnabled = False Then
			Dim s = DecryptSimple(pEncryptedText, pLegacyKey, pLegacyIv)
			If s = "---" Then Return pEncryptedText 'if it was plain text not encrypted
			Return s

		Else
			Return pEncryptedText
		End If
	End Function


	''' <summary>
	''' Returns a password in encrypted format suitable for secure storage.
	''' </summary>
	'''	<param name="pPlainText">The password in the format used in-memory.</param>
	'''	<param name="pDPAPIEnabled">Flag if DPAPI is active</param>
	'''	<param name="pMasterPassword">The decrypted Master Password</param>
	''' <returns>Encrypted password</returns>
	''' <remarks>
	''' DPAPI active = "ENC2:" + AES encryption with the Master Password
	''' Missing DPAPI = return simple (legacy) encryption
	''' </remarks>
	Public Shared Function setPasswordEncrypt(pPlainText As String, pDPAPIEnabled As Boolean, pMasterPassword As String,
			Optional pLegacyKey As String = "Midetor", Optional pLegacyIv As String = "Midetor_vector") As String
		If pDPAPIEnabled = True Then
			Return EncryptionCode_DPAPI & ":" & EncryptPassword(pPlainText, pMasterPassword)
		Else
			Return EncryptSimple(pPlainText, pLegacyKey, pLegacyIv)
		End If
	End Function


	''' <summary>
	''' Encrypts a password using AES-256-GCM with a SHA-256-derived key.
	''' </summary>
	''' <param name="pPlainText">Plaintext password to encrypt</param>
	''' <param name="pMasterPassword">Master Password for key derivation (retrieved from Credential Vault)</param>
	''' <returns>Base64-encoded encrypted data: BASE64(nonce[12] + tag[16] + ciphertext[n])</returns>
	''' <exception cref="ArgumentNullException">If password is null or empty</exception>
	''' <exception cref="System.Security.Cryptography.CryptographicException">If encryption fails</exception>
	Public Shared Function EncryptPassword(pPlainText As String, pMasterPassword As String) As String
		If String.IsNullOrEmpty(pPlainText) Then Throw New ArgumentNullException(NameOf(pPlainText), "Password cannot be empty.")
		If String.IsNullOrEmpty(pMasterPassword) Then Throw New ArgumentNullException(NameOf(pMasterPassword), "Master Password cannot be empty.")

		'1. Derive AES-256 key from master password using SHA-256
		Dim derivedKey As Byte() = DeriveKey(pMasterPassword)

		'2. Generate random nonce (12 bytes for GCM)
		Dim nonce(AES_GCM_NONCE_SIZE - 1) As Byte
		Using rng = RandomNumberGenerator.Create()
			rng.GetBytes(nonce)
		End Using

		'3. Encrypt using AES-GCM
		Dim plainBytes As Byte() = Encoding.UTF8.GetBytes(pPlainText)
		Dim ciphertext(plainBytes.Length - 1) As Byte
		Dim tag(AES_GCM_TAG_SIZE - 1) As Byte
		Using gcm As New AesGcm(derivedKey, AES_GCM_TAG_SIZE)
			gcm.Encrypt(nonce, plainBytes, ciphertext, tag)
		End Using

		'4. Combine nonce + tag + ciphertext
		Dim combined(nonce.Length + tag.Length + ciphertext.Length - 1) As Byte
		Buffer.BlockCopy(nonce, 0, combined, 0, nonce.Length)
		Buffer.BlockCopy(tag, 0, combined, nonce.Length, tag.Length)
		Buffer.BlockCopy(ciphertext, 0, combined, nonce.Length + tag.Length, ciphertext.Length)

		'5. Return Base64-encoded string
		Return Convert.ToBase64String(combined)
	End Function

	''' <summary>
	''' Decrypts a password encrypted with EncryptPassword.
	''' </summary>
	''' <param name="pEncryptedText">Base64-encoded encrypted data from EncryptPassword</param>
	''' <param name="pMasterPassword">Master Password for key derivation (retrieved from Credential Vault)</param>
	''' <returns>Decrypted plaintext password</returns>
	''' <exception cref="ArgumentNullException">If encrypted text or password is null or empty</exception>
	''' <exception cref="System.Security.Cryptography.CryptographicException">If decryption fails (wrong key or corrupted data)</exception>
	Public Shared Function DecryptPassword(pEncryptedText As String, pMasterPassword As String) As String
		If String.IsNullOrEmpty(pEncryptedText) Then Throw New ArgumentNullException(NameOf(pEncryptedText), "Encrypted text cannot be empty.")
		If String.IsNullOrEmpty(pMasterPassword) Then Throw New ArgumentNullException(NameOf(pMasterPassword), "Master Password cannot be empty.")

		'1. Derive AES-256 key from master password using SHA-256
		Dim derivedKey As Byte() = DeriveKey(pMasterPassword)

		'2. Decode Base64
		Dim combined As Byte() = Convert.FromBase64String(pEncryptedText)

		'3. Extract nonce, tag, and ciphertext
		Dim nonce(AES_GCM_NONCE_SIZE - 1) As Byte
		Dim tag(AES_GCM_TAG_SIZE - 1) As Byte
		Dim ciphertext(combined.Length - AES_GCM_NONCE_SIZE - AES_GCM_TAG_SIZE - 1) As Byte
		Buffer.BlockCopy(combined, 0, nonce, 0, AES_GCM_NONCE_SIZE)
		Buffer.BlockCopy(combined, AES_GCM_NONCE_SIZE, tag, 0, AES_GCM_TAG_SIZE)
		Buffer.BlockCopy(combined, AES_GCM_NONCE_SIZE + AES_GCM_TAG_SIZE, ciphertext, 0, ciphertext.Length)

		'4. Decrypt using AES-GCM
		Dim decryptedBytes(ciphertext.Length - 1) As Byte
		Using gcm As New AesGcm(derivedKey, AES_GCM_TAG_SIZE)
			gcm.Decrypt(nonce, ciphertext, tag, decryptedBytes)
		End Using

		'5. Convert to string
		Return Encoding.UTF8.GetString(decryptedBytes)
	End Function

	''' <summary>
	''' Creates a Verification-Token and ENCRYPTED it with the Master Password for storage in the Credential Vault.
	''' </summary>
	''' <param name="pMasterPassword">Master Password (NEVER stored, only kept in memory)</param>
	''' <returns>Encrypted constant string (VERIFICATION_CONSTANT = "VERIFICATION_OK") for later verification</returns>
	''' <exception cref="ArgumentNullException">If password is null or empty</exception>
	Public Shared Function CreateVerificationToken(pMasterPassword As String) As String
		'to verify the Master Password, we encrypt a constant string
		'=> by this we can check for the correct Master Password, even after restart = before creating the 1st password
		Return EncryptPassword(VERIFICATION_CONSTANT, pMasterPassword)
	End Function

	''' <summary>
	''' Verifies a Master Password against a stored verification token.
	''' </summary>
	''' <param name="pMasterPassword">Master Password to verify</param>
	''' <param name="pVerificationToken">Stored verification token from Credential Vault</param>
	''' <returns>True if password is correct, False otherwise</returns>
	Public Shared Function VerifyMasterPassword(pMasterPassword As String, pVerificationToken As String) As Boolean
		Try
			Dim decryptedConstant As String = DecryptPassword(pVerificationToken, pMasterPassword)
			Return (decryptedConstant = VERIFICATION_CONSTANT)
		Catch ex As System.Security.Cryptography.CryptographicException
			Return False
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Decrypts a simple-encrypted password (without master password).
	''' Used for fallback when MasterPassword is not set.
	''' WARNING: Only uses hardcoded password and IV - not secure for production use!
	''' </summary>
	Public Shared Function DecryptSimple(pEncryptedText As String, Optional pKey As String = "Midetor", Optional pIv As String = "Midetor_vector") As String
		Return c_cryption.decrypt(pKey, pIv, pEncryptedText)
	End Function

	''' <summary>
	''' Encrypts a simple-encrypted password (without master password). 
	''' Used for fallback when MasterPassword is not set.
	''' WARNING: Only uses hardcoded password and IV - not secure for production use!
	''' </summary>
	Public Shared Function EncryptSimple(pPlainTextPassword As String, Optional pKey As String = "Midetor", Optional pIv As String = "Midetor_vector") As String
		Return c_cryption.encrypt(pKey, pIv, pPlainTextPassword)
	End Function

	''' <summary>
	''' Migrates a password from old format to new format.
	''' </summary>
	''' <param name="pEncryptedText">
	''' if pIsPlainText = True: plainText to encrypt
	''' otherwise, a simple-encrypted password
	''' </param>
	''' <param name="pMasterPassword">Master Password to use for new encryption</param>
	''' <param name="pIsPlainText">True if old password is already in plain text, False if it should be decrypted</param>
	''' <param name="pLegacyKey">Key for simple decryption (default: Nothing)</param>
	''' <param name="pLegacyIv">IV for simple decryption (default: Nothing)</param>
	''' <returns>Newly encrypted password with Master Password</returns>
	Public Shared Function MigratePassword(pEncryptedText As String, pMasterPassword As String,
										   Optional pIsPlainText As Boolean = False,
										   Optional pLegacyKey As String = Nothing, Optional pLegacyIv As String = Nothing) As String
		'1. Decrypt old password
		Dim plainText As String
		If pIsPlainText = True Then
			plainText = pEncryptedText
		Else
			plainText = DecryptSimple(pEncryptedText, pLegacyKey, pLegacyIv)
		End If

		'2. Encrypt with Master Password
		Return EncryptPassword(plainText, pMasterPassword)
	End Function

	''' <summary>
	''' Derives a 256-bit encryption key from the Master Password using SHA-256.
	''' </summary>
	''' <param name="pMasterPassword">Master Password</param>
	''' <returns>32-byte derived key</returns>
	Private Shared Function DeriveKey(pMasterPassword As String) As Byte()
		Dim masterPwdBytes As Byte() = Encoding.UTF8.GetBytes(pMasterPassword)

		Using sha As SHA256 = SHA256.Create()
			Return sha.ComputeHash(masterPwdBytes)
		End Using
	End Function
#End Region


End Class
