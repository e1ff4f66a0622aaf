Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public NotInheritable Class C_Simple3Des
    Private tripleDesAlg As TripleDES

    Public Sub New(key As String)
        ' Initialize the crypto provider.
        tripleDesAlg = TripleDES.Create() ' Erzeugen einer Instanz von TripleDES
        tripleDesAlg.Key = TruncateHash(key, tripleDesAlg.KeySize \ 8) ' Truncate wird weiter unten in dieser Datei definiert
        tripleDesAlg.IV = TruncateHash("", tripleDesAlg.BlockSize \ 8) 'IV = Initialization Vector = Initialisierungsvektor, in Byte (daher \8)
    End Sub

    ' Hash a string and return the hash as a byte() array.
    Private Function TruncateHash(key As String, length As Integer) As Byte()

        Dim hashAlg As SHA1 = SHA1.Create() ' Erforderlich für Hash-Berechnungen

        ' Konvertierung des Strings key in Byte-Folge
        Dim keyBytes As Byte() =
            Encoding.Unicode.GetBytes(key)

        Dim hash As Byte() = hashAlg.ComputeHash(keyBytes) ' Der eigentliche Hash-Wert wird hier berechnet

        ' Hash auf die vorgegebene Länge [length] reduzieren. Mit 0 auffüllen, falls Hashcode zu kurz ausfällt.
        ReDim Preserve hash(length - 1)
        Return hash 'Das Rückgabe-Array [hash] wurde entweder gekürzt oder mit Nullen aufgefüllt
    End Function


    'Der eigentliche Encrypt-Vorgang
    Public Function EncryptData(plaintext As String) As String

        ' Konvertierung des Strings in Byte-Folge
        Dim plaintextBytes As Byte() = Encoding.Unicode.GetBytes(plaintext)


        ' Aufgabe, Encrypt-Vorgang
        '------------------Anfang------------------'
        Dim ms As New MemoryStream() ' Der Output-Stream (enthält verschlüsselte Daten)
        Dim encStream As New CryptoStream(ms, tripleDesAlg.CreateEncryptor(),
                                          CryptoStreamMode.Write)
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length) ' Byte-Folge wird über den Strom [encStream] an den Output-Stream [ms] übergeben
        encStream.FlushFinalBlock()
        '-------------------Ende-------------------'

        ' Der Output-Stream wird in einen String umgewandelt und zurück gegeben.
        Return Convert.ToBase64String(ms.ToArray())
    End Function

    ' Decrypts a string and returns the plaintext as a string.
    Public Function DecryptData(encryptedtext As String) As String

        Try

            ' Der String wird in eine Byte-Folge verwandelt, damit er leichter in den Input-Stream [decStream] übergeben werden kann.
            Dim encryptedBytes As Byte() = Convert.FromBase64String(encryptedtext)

            ' Aufgabe, Decrypt-Vorgang
            '------------------Anfang------------------'
            Dim ms As New MemoryStream() ' Der Output-Stream (enthält entschlüsselte Daten)
            Dim decStream As New CryptoStream(ms, tripleDesAlg.CreateDecryptor(),
                                              CryptoStreamMode.Write)
            decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
            decStream.FlushFinalBlock()
            '-------------------Ende-------------------'

            ' Der Output-Stream wird in einen String umgewandelt und zurück gegeben.
            Return Encoding.Unicode.GetString(ms.ToArray())

        Catch e As System.Exception
            Throw New CryptographicException("The data could not be decrypted !!!", e)
        End Try
    End Function
End Class
