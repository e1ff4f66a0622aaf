' Exercises the password helpers through their public calls. A policy validator reports an error
' code for each broken rule, and a hasher checks version 1 hashes and hands back a version 2 hash
' for the caller to store. Stored passwords are encrypted under a master password, and the master
' password is itself protected for the current user. Each test builds its inputs inline and shares
' no state, so the tests can run in any order. Failure cases are asserted as specific exception
' types, which makes those types part of the contract.
Imports System.Security.Cryptography
Imports CalbeTra
Imports Xunit

Public Class PasswordTests

    ' C2: each rule of the policy gives its code
    <Theory>
    <InlineData("", "FE-PW-04")>
    <InlineData("Ab1!", "FE-PW-05")>
    <InlineData("ABCDEFG1!", "FE-PW-06")>
    <InlineData("abcdefg1!", "FE-PW-07")>
    <InlineData("Abcdefgh!", "FE-PW-08")>
    <InlineData("Abcdefg12", "FE-PW-09")>
    <InlineData("Abcdef1!", Nothing)>
    Public Sub C2_ValidatorGivesTheCodeOfEachBrokenRule(password As String, code As String)
        ' The default PasswordConfig is used, and each InlineData password breaks exactly one
        ' rule; for example, "Ab1!" has upper, lower, digit and special characters but only 4
        ' characters, so only FE-PW-05 appears.
        Dim result = New C_PasswordValidator(New C_PasswordValidator.PasswordConfig()).Validate(password)
        Assert.Equal(code Is Nothing, result.IsValid)
        ' Exactly one error per failing case is required, so the empty string must give FE-PW-04
        ' alone rather than also tripping the length and character rules.
        Assert.Equal(If(code Is Nothing, 0, 1), result.Errors.Count)
        ' The full message text serves as the assertion's failure message, so a wrong code shows
        ' every error that was found.
        If code IsNot Nothing Then Assert.True(result.HasError(code), result.GetErrorMessage())
        ' Parameter carries the rule's limit; 8 is the default minimum length, which "Abcdef1!" (8
        ' characters) just meets.
        If code = "FE-PW-05" Then Assert.Equal(8, result.GetError(code).Parameter)
    End Sub

    <Fact>
    Public Sub C2_RulesSwitchedOffAreNotChecked()
        ' Only the length rule stays active, at 3, so a three-letter lowercase word must pass.
        Dim policy As New C_PasswordValidator.PasswordConfig With {.MinimumLength = 3, .RequireUppercase = False, .RequireDigits = False, .RequireSpecialCharacters = False}
        Assert.True(New C_PasswordValidator(policy).Validate("abc").IsValid)
    End Sub

    ' C3: a legacy (version 1) hash checks and is upgraded to Argon2, which then checks as version 2
    <Fact>
    Public Sub C3_LegacyHashChecksAndIsUpgradedToArgon2()
        ' The user name goes into the legacy hash, which is why the same password under another
        ' user fails below.
        Dim legacy = c_cryption.encryptPassword("anna", "Geheim#1")
        ' The last argument is the version stored with the hash; a match on version 1 returns
        ' NewHash and NewVersion for the caller to save.
        Dim result = C_PasswordHasher.CheckPassword("anna", "Geheim#1", legacy, 1)
        Assert.True(result.IsValid)
        Assert.Equal(2, result.NewVersion)
        ' A version 2 hash needs no upgrade, so NewHash comes back null.
        Dim again = C_PasswordHasher.CheckPassword("anna", "Geheim#1", result.NewHash, 2)
        Assert.True(again.IsValid)
        Assert.Null(again.NewHash)
        Assert.False(C_PasswordHasher.CheckPassword("anna", "Geheim#2", result.NewHash, 2).IsValid)
    End Sub

    <Fact>
    Public Sub C3_WrongLegacyPasswordOrUserMalformedHashAndUnknownVersion()
        Dim legacy = c_cryption.encryptPassword("anna", "Geheim#1")
        ' Only the first letter's case differs, so the check is case-sensitive.
        Dim wrong = C_PasswordHasher.CheckPassword("anna", "geheim#1", legacy, 1)
        Assert.False(wrong.IsValid)
        ' A failed check offers no upgrade.
        Assert.Null(wrong.NewVersion)
        Assert.False(C_PasswordHasher.CheckPassword("bert", "Geheim#1", legacy, 1).IsValid)
        ' A legacy hash checked as version 2 just fails; only an unknown version such as 3 throws.
        Assert.False(C_PasswordHasher.CheckPassword("anna", "Geheim#1", legacy, 2).IsValid)
        Assert.Throws(Of NotSupportedException)(Function() C_PasswordHasher.CheckPassword("anna", "Geheim#1", legacy, 3))
    End Sub

    ' C4: AES-GCM with the master password
    <Fact>
    Public Sub C4_EncryptPasswordRoundTripsWithTheMasterPassword()
        Dim enc = C_PasswordEncryption.EncryptPassword("db-pass", "Master!1")
        Assert.NotEqual(enc, C_PasswordEncryption.EncryptPassword("db-pass", "Master!1")) ' a new nonce each time
        Assert.Equal("db-pass", C_PasswordEncryption.DecryptPassword(enc, "Master!1"))
        ' A wrong master password surfaces as some CryptographicException subtype, hence ThrowsAny
        ' rather than Throws.
        Assert.ThrowsAny(Of CryptographicException)(Function() C_PasswordEncryption.DecryptPassword(enc, "Master!2"))
        ' Empty strings are rejected with ArgumentNullException, not ArgumentException.
        Assert.Throws(Of ArgumentNullException)(Function() C_PasswordEncryption.EncryptPassword("", "Master!1"))
        Assert.Throws(Of ArgumentNullException)(Function() C_PasswordEncryption.DecryptPassword(enc, ""))
    End Sub

    <Fact>
    Public Sub C4_VerificationTokenAcceptsOnlyTheRightMasterPassword()
        Dim token = C_PasswordEncryption.CreateVerificationToken("Master!1")
        Assert.True(C_PasswordEncryption.VerifyMasterPassword("Master!1", token))
        Assert.False(C_PasswordEncryption.VerifyMasterPassword("Master!2", token))
        ' A malformed token yields False instead of throwing.
        Assert.False(C_PasswordEncryption.VerifyMasterPassword("Master!1", "broken"))
    End Sub

    <Fact>
    Public Sub C4_StoredFormWithDpapiOnAndOff()
        ' With the flag on, the stored form carries the "ENC2:" prefix, and reading it back works
        ' whichever flag is passed, as the next two lines show.
        Dim stored = C_PasswordEncryption.setPasswordEncrypt("db-pass", True, "Master!1")
        Assert.StartsWith("ENC2:", stored)
        Assert.Equal("db-pass", C_PasswordEncryption.getPasswordDecrypt(stored, True, "Master!1"))
        Assert.Equal("db-pass", C_PasswordEncryption.getPasswordDecrypt(stored, False, "Master!1"))
        ' off: legacy simple encryption; plain text passes through
        Dim legacy = C_PasswordEncryption.setPasswordEncrypt("db-pass", False, Nothing)
        ' With the flag off and no master password, the legacy routine is used with a fixed key
        ' and vector, so the output is deterministic and can be compared directly.
        Assert.Equal(c_cryption.encrypt("Midetor", "Midetor_vector", "db-pass"), legacy)
        Assert.Equal("db-pass", C_PasswordEncryption.getPasswordDecrypt(legacy, False, Nothing))
        Assert.Equal("plain-pass", C_PasswordEncryption.getPasswordDecrypt("plain-pass", False, Nothing))
        ' A value without the prefix is returned as stored when the flag is on; it is not
        ' decrypted.
        Assert.Equal(legacy, C_PasswordEncryption.getPasswordDecrypt(legacy, True, "Master!1"))
        ' another legacy key can't read it
        Assert.Equal(legacy, C_PasswordEncryption.getPasswordDecrypt(legacy, False, Nothing, "Other"))
    End Sub

    <Fact>
    Public Sub C4_MigratePasswordFromLegacyOrPlainText()
        Dim legacy = C_PasswordEncryption.EncryptSimple("db-pass")
        ' MigratePassword re-encrypts a legacy value under the master password; True marks the
        ' input as plain text, and extra arguments name a non-default legacy key and vector.
        Assert.Equal("db-pass", C_PasswordEncryption.DecryptPassword(C_PasswordEncryption.MigratePassword(legacy, "Master!1"), "Master!1"))
        Assert.Equal("db-pass", C_PasswordEncryption.DecryptPassword(C_PasswordEncryption.MigratePassword("db-pass", "Master!1", True), "Master!1"))
        Dim own = C_PasswordEncryption.EncryptSimple("db-pass", "Key2", "Vector2")
        Assert.Equal("db-pass", C_PasswordEncryption.DecryptPassword(C_PasswordEncryption.MigratePassword(own, "Master!1", False, "Key2", "Vector2"), "Master!1"))
    End Sub

    ' C5: the master password protected for the current user
    <Fact>
    Public Sub C5_MasterPasswordRoundTripsForTheCurrentUser()
        ' The blob is Base64; because new entropy is added on each call, two calls give different
        ' blobs.
        Dim blob = C_PasswordEncryption.EncryptMasterPassword("Master!1")
        Assert.NotEqual(blob, C_PasswordEncryption.EncryptMasterPassword("Master!1")) ' new entropy each time
        Assert.Equal("Master!1", C_PasswordEncryption.DecryptMasterPassword(blob))
        Dim bytes = Convert.FromBase64String(blob)
        ' Flipping one bit of the last byte must make decryption fail, so the blob is
        ' integrity-checked.
        bytes(bytes.Length - 1) = bytes(bytes.Length - 1) Xor CByte(1)
        Assert.ThrowsAny(Of CryptographicException)(Function() C_PasswordEncryption.DecryptMasterPassword(Convert.ToBase64String(bytes)))
        Assert.Throws(Of ArgumentNullException)(Function() C_PasswordEncryption.EncryptMasterPassword(""))
        Assert.Throws(Of ArgumentNullException)(Function() C_PasswordEncryption.DecryptMasterPassword(Nothing))
    End Sub

End Class
