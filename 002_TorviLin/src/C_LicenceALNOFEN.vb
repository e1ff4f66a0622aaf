' Handles the application licence: requesting it from a web service, storing the company data
' encrypted in the user XML configuration, and checking it on later runs. AddLicence collects
' company data and service login through dialogs, then calls LizenzAnfordern. That method builds
' an XML request, sends it through the WCF client from getNGService and parses the status reply.
' On success, AddLicence encrypts the data with a new GUID as key and saves it. Lizenz reverses
' this: it decrypts the stored fields with the saved LizenzKey and compares the company name with
' the one Lizenz_App recovers from AppKey. Both keys come from the same GUID, so all these values
' must be written together, as AddLicence does.
Imports System.IO
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Xml
Imports System.Xml.Linq
Imports WfpCommCore
Imports WfpOpenXMLCore

Public Class C_LicenceALNOFEN

    ''' <summary>
    ''' Returns True both for a valid licence and when no key or company name is stored, in which
    ''' case all outputs are "". It returns False only after a decryption failure or a name
    ''' mismatch, and then the stored licence entries are wiped. A caller has to check Key or Name
    ''' as well as the result to know whether a licence exists.
    ''' </summary>
    Public Function Lizenz(ByRef Key As String, ByRef Name As String, ByRef Strasse As String, ByRef PLZ As String, ByRef ORT As String) As Boolean

        Lizenz = True
        If C_XML.IniXmlConfigUser("LizenzKey") = "" Or C_XML.IniXmlConfigUser("FirmaName") = "" Then
            Key = ""
            Name = ""
            Strasse = ""
            PLZ = ""
            ORT = ""
        Else

            Key = C_XML.IniXmlConfigUser("LizenzKey")
            ' All four fields are decrypted with the full GUID stored in LizenzKey, the same key
            ' Lizenz_Crypt was given in AddLicence.
            Dim cDES As New C_Simple3Des(Key)

            Try
                ' Daten aus XML entschlüsseln
                Name = cDES.DecryptData(C_XML.IniXmlConfigUser("FirmaName"))
                Strasse = cDES.DecryptData(C_XML.IniXmlConfigUser("FirmaStrasse"))
                PLZ = cDES.DecryptData(C_XML.IniXmlConfigUser("FirmaPLZ"))
                ORT = cDES.DecryptData(C_XML.IniXmlConfigUser("FirmaOrt"))
            Catch ex As CryptographicException
                Name = "The data could not be decrypted."
                Strasse = "The data could not be decrypted."
                PLZ = "The data could not be decrypted."
                ORT = "The data could not be decrypted."
                Lizenz = False
            End Try

            If Lizenz Then
                ' AppKey holds the plain company name encrypted under a second, derived key (see
                ' Lizenz_App_Crypt); a match shows that both values come from the same licence
                ' save.
                If Name <> Lizenz_App() Then
                    Lizenz = False
                End If
            End If

            If Not Lizenz Then

                ' After these six entries are cleared, the next call takes the empty-key branch
                ' and returns True with empty outputs.
                C_XML.SaveXmlConfigUser("AppKey", "")
                C_XML.SaveXmlConfigUser("LizenzKey", "")
                C_XML.SaveXmlConfigUser("FirmaName", "")
                C_XML.SaveXmlConfigUser("FirmaStrasse", "")
                C_XML.SaveXmlConfigUser("FirmaPLZ", "")
                C_XML.SaveXmlConfigUser("FirmaOrt", "")

            End If
        End If

    End Function

    ''' <summary>
    ''' Encrypts in place through ByRef, so the caller's variables are replaced by ciphertext;
    ''' AddLicence therefore passes copies and keeps the plain name for Lizenz_App_Crypt.
    ''' </summary>
    Public Sub Lizenz_Crypt(Password As String, ByRef Name As String, ByRef Strasse As String, ByRef PLZ As String, ByRef ORT As String)

        Dim cDES As New C_Simple3Des(Password)
        ' Daten in XML verschlüsselt zu speichern
        Name = cDES.EncryptData(Name)
        Strasse = cDES.EncryptData(Strasse)
        PLZ = cDES.EncryptData(PLZ)
        ORT = cDES.EncryptData(ORT)

    End Sub

    Public Function Lizenz_App_Crypt(password As String, Firma As String) As String

        If Firma = "" Then
            Return ""
        End If

        ' The key is three characters starting at position 6 of the password, followed by a fixed
        ' suffix. Mid is 1-based, so for a GUID starting "1234abcd" it takes "bcd". A password
        ' shorter than six characters contributes nothing, leaving just the suffix.
        Dim cDES As New C_Simple3Des(Mid(password, 6, 3) & "ALNOFEN")
        Return cDES.EncryptData(Firma)

    End Function

    Public Function Lizenz_App() As String

        Lizenz_App = ""

        Dim strLizeKey As String = C_XML.IniXmlConfigUser("LizenzKey")
        ' This must use the same derivation as Lizenz_App_Crypt, or the AppKey written there
        ' cannot be decrypted here.
        Dim cDES As New C_Simple3Des(Mid(strLizeKey, 6, 3) & "ALNOFEN")

        ' An AppKey that can't be decrypted gives "", which no company name matches.
        Try
            Return cDES.DecryptData(C_XML.IniXmlConfigUser("AppKey"))
        Catch ex As CryptographicException
        End Try

    End Function

    ''' <summary>
    ''' Builds the binding in code. URLs with the HTTPS scheme get transport security without client
    ''' credentials; any other scheme uses no security.
    ''' </summary>
    Private Function getNGService(strServiceUrl As String) As MidetorNGWebService.ServiceClient

        Dim url As New System.Uri(strServiceUrl)
        Dim endpAdress As New System.ServiceModel.EndpointAddress(url)
        Dim binding As New System.ServiceModel.BasicHttpBinding

        binding.Name = "BasicHttpBinding_IService"

        If url.Scheme = System.Uri.UriSchemeHttps Then
            binding.Security.Mode = System.ServiceModel.BasicHttpSecurityMode.Transport
            binding.Security.Transport.ClientCredentialType = System.ServiceModel.HttpClientCredentialType.None
        Else
            binding.Security.Mode = System.ServiceModel.BasicHttpSecurityMode.None
        End If

        ' All four timeouts are set to 30 minutes, and the message and reader quota sizes (apart
        ' from MaxDepth) are raised to Int32.MaxValue, so large replies are not rejected by the
        ' default limits.
        Dim t As New System.TimeSpan(0, 30, 0)
        binding.OpenTimeout = t
        binding.CloseTimeout = t
        binding.SendTimeout = t
        binding.ReceiveTimeout = t

        binding.MaxBufferPoolSize = 2147483647
        binding.MaxBufferSize = 2147483647
        binding.MaxReceivedMessageSize = 2147483647

        With binding.ReaderQuotas
            .MaxDepth = 32
            .MaxStringContentLength = 2147483647
            .MaxArrayLength = 2147483647
        End With

        ' On failure a message is shown and Nothing is returned; Debug = "1" in the ini file shows
        ' the full exception text instead of only its message.
        Try
            getNGService = New MidetorNGWebService.ServiceClient(binding, endpAdress)
        Catch ex As Exception
            If WfpOpenXMLCore.C_XML.IniXmlConfigKey("Debug", C_SharedData.IniFilePath) = "1" Then
                C_MssgBox.ucMssgBox("WCF Verbindung nicht möglich [" & strServiceUrl & "]" & vbCrLf & ex.ToString, ucMssgBoxTyp.Critical, "", "")
            Else
                C_MssgBox.ucMssgBox("WCF Verbindung nicht möglich [" & strServiceUrl & "]" & vbCrLf & ex.Message, ucMssgBoxTyp.Critical, "", "")
            End If
            getNGService = Nothing
        End Try

    End Function

    ''' <summary>
    ''' arr must hold at least six entries, in the order AddLicence builds them: key GUID, company,
    ''' street, postcode, city, company key. A reply whose status is not OK returns False with
    ''' strError set to the server's ERR_NR; other failures return False and leave strError
    ''' unchanged.
    ''' </summary>
    Public Function LizenzAnfordern(User As String, Psw As String, arr() As String, ByRef strError As String) As Boolean
        LizenzAnfordern = True
        Dim strLogPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        If strLogPath <> "" AndAlso Not Microsoft.VisualBasic.Right(strLogPath, 1) = "\" Then
            strLogPath = strLogPath & "\"
        End If

        If strLogPath = "" Or Not IO.Directory.Exists(strLogPath) Then
            LizenzAnfordern = False
            C_MssgBox.ucMssgBox("Pfad [ " & strLogPath & " ] existiert nicht oder es wird falsch definiert.", ucMssgBoxTyp.Critical, "", "")
            Exit Function
        Else
            ' The file is only a scratch copy: the XML helpers write to it, it is read back into a
            ' string, and then it is deleted.
            strLogPath = strLogPath & "\LizenzAnfordern_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".xml"
        End If

        Dim xd As New XDocument

        Call WfpOpenXMLCore.C_XML.CreateXMLHead(xd, strLogPath, "TorviLin", "LIZENZ_KEY", "Lizenz_Anfordern", "TorviLin", String.Empty)
        Call WfpOpenXMLCore.C_XML.CreateXMLLizenz_KEY(xd, strLogPath, "TorviLin", arr(0), arr(1), arr(2), arr(3), arr(4), arr(5))

        xd = XDocument.Load(strLogPath)
        Dim strKeys As String = xd.ToString

        IO.File.Delete(strLogPath)

        Dim strResult As String = ""
        Dim strServiceUrl As String = WfpOpenXMLCore.C_XML.IniXmlConfigKey("WfpNGWebService", C_SharedData.IniFilePath)

        If strServiceUrl = "" Then
            LizenzAnfordern = False
            C_MssgBox.ucMssgBox("Keine uri Adresse zum MidetorNGWeb Service.", ucMssgBoxTyp.Critical, "", "")
            Exit Function
        Else

            Try

                ' If getNGService returns Nothing, the service call below throws and ends up in
                ' the same Catch as a service failure.
                Dim tmpService As MidetorNGWebService.ServiceClient = getNGService(strServiceUrl)

                ' The request's x_status field is sent as "", and the x_status of the reply
                ' carries the result XML that is parsed below.
                strResult = tmpService.LizenzKeyAnfordern(New MidetorNGWebService.LizenzKeyAnfordernRequest() With {.x_user = User, .x_pwd = Psw, .x_localData = strKeys, .x_status = strResult}).x_status
                tmpService.Close()

            Catch ex As Exception
                C_MssgBox.ucMssgBox("Lizenzierung fehlgeschlagen! " & vbCrLf & " Bitte wenden Sie sich an Ihren Vertriebspartner oder office@vertrieb.example.:" & vbCrLf & ex.Message, ucMssgBoxTyp.Critical, "", "")
                LizenzAnfordern = False
                Exit Function
            End Try

            Dim DOC As XDocument = XDocument.Parse(strResult)
            ' The reply is read as STATUS/DATA/STAT. An ERR_TEXT of "OK" means success; any other
            ' value shows ERR_INFO and ERR_TEXT and hands ERR_NR back to the caller.
            Dim DATA = From STAT In DOC.<STATUS>.<DATA>.<STAT> Select STAT

            If Not DATA.<ERR_TEXT>.Value = "OK" Then
                C_MssgBox.ucMssgBox("Fehler:" & vbCrLf & DATA.<ERR_INFO>.Value & vbCrLf & DATA.<ERR_TEXT>.Value, ucMssgBoxTyp.Critical, "", "")
                strError = DATA.<ERR_NR>.Value
                LizenzAnfordern = False
            Else
                C_MssgBox.ucMssgBox("Lizenzierung erfolgreich", ucMssgBoxTyp.Information, "", "")
            End If
        End If

    End Function

    Public Sub AddLicence()

        Dim User As String = ""
        Dim Password As String = ""

        Dim strFirma As String = ""
        Dim strStrasse As String = ""
        Dim strPLZ As String = ""
        Dim strOrt As String = ""
        Dim strKeyFirma As String = ""

        If F_LizenzFirma.Run(strFirma, strStrasse, strPLZ, strOrt, strKeyFirma) Then
            ' One new GUID per licence serves both as the request key sent to the service and as
            ' the local encryption key.
            Dim strKey As String = Guid.NewGuid().ToString()
            Dim strArray As String() = New String() {strKey, strFirma, strStrasse, strPLZ, strOrt, strKeyFirma}

            Dim strError As String = ""

            ' The login is retried only for error numbers "001" and "002". Any other failure, or
            ' cancelling the login dialog, leaves without storing anything.
            Do
                If Not F_LoginService.Run(User, Password) Then
                    Exit Sub
                End If
                If LizenzAnfordern(User, Password, strArray, strError) Then
                    Exit Do
                End If
                If strError = "001" Or strError = "002" Then
                    'nicht vorhanden
                Else
                    Exit Sub
                End If
            Loop

            Dim strFirmaCrypt As String = strFirma
            Dim strStrasseCrypt As String = strStrasse
            Dim strPLZCrypt As String = strPLZ
            Dim strOrtCrypt As String = strOrt

            Call Lizenz_Crypt(strKey, strFirmaCrypt, strStrasseCrypt, strPLZCrypt, strOrtCrypt)
            ' AppKey is encrypted from the plain strFirma rather than the encrypted copy, so that
            ' Lizenz can compare it with the decrypted FirmaName.
            C_XML.SaveXmlConfigUser("AppKey", Lizenz_App_Crypt(strKey, strFirma))

            C_XML.SaveXmlConfigUser("LizenzKey", strKey)
            C_XML.SaveXmlConfigUser("FirmaName", strFirmaCrypt)
            C_XML.SaveXmlConfigUser("FirmaStrasse", strStrasseCrypt)
            C_XML.SaveXmlConfigUser("FirmaPLZ", strPLZCrypt)
            C_XML.SaveXmlConfigUser("FirmaOrt", strOrtCrypt)
        End If

    End Sub


End Class
