' Drives the licence dialog and the licence class through an ini file that points at a licence
' service address. Each test prepares that ini with IniWithService, then answers each dialog
' window with a scripted action. It then checks the logged window captions and message texts, and
' which user keys are left stored. The cases are a refused request, a cancelled login, an empty
' service address, a stored licence that gets removed, and stored values that cannot be decrypted.
Imports WfpOpenXMLCore
Imports Xunit

''' <summary>T2: the licence dialog. The licence service's stand-in refuses every request, so nothing is ever stored.</summary>
Public Class LicenceTests

    ''' <summary>
    ''' The key is written before the path is shared and the file is opened, so the opened config
    ''' already holds the service address that the dialogs and error messages use.
    ''' </summary>
    Private Shared Function IniWithService() As String
        Dim ini = NewIni()
        C_XML.IniXmlConfigKey("WfpNGWebService", "http://ng-service.example/Service.svc", ini)
        WfpCommCore.C_SharedData.IniFilePath = ini
        C_XML.IniXmlConfigOpen(ini)
        Return ini
    End Function

    Private Shared Sub ShowDialog()
        Using f As New F_Lizenz
            f.Run()
        End Using
    End Sub

    <Fact>
    Public Sub Neu_AsksCompanyThenLogin_TheServiceRefuses_NothingIsStored()
        Dim ini = IniWithService()
        Dim shown As String = Nothing
        ' The answers follow the order of the asserted log: the first company dialog is confirmed
        ' empty, which raises the required-field warning for [Name], and only the second one is
        ' filled in before the login.
        Dim log = Run(AddressOf ShowDialog,
            Answer("F_Lizenz", Sub(f)
                                   shown = Label(f, "lcFirma_KEY") & "|" & Label(f, "lcFirma_Name") & "|" & Label(f, "lcFirma_PLZORT")
                                   Click(f, "bOK")
                               End Sub),
            Answer("F_LizenzFirma", Sub(f) Click(f, "bOK")),
            Answer("ucMssgBox", AddressOf Ok),
            Answer("F_LizenzFirma", Sub(f)
                                        Type(f, "uctFIRMA_NAME", "Muster GmbH")
                                        Click(f, "bOK")
                                    End Sub),
            Answer("F_LoginService", Sub(f)
                                         Type(f, "uctUserName", "anna")
                                         Type(f, "txtPassword", "geheim")
                                         Click(f, "bOK")
                                     End Sub),
            Answer("ucMssgBox", AddressOf Ok),
            Answer("F_Lizenz", Sub(f) Click(f, "bAbrechen")))

        ' No licence is stored yet, so all three labels are empty and the joined text is just the
        ' two separators.
        Assert.Equal("||", shown)
        Assert.Equal({"F_Lizenz: Lizenzierung", "F_LizenzFirma: Lizenziert für", "ucMssgBox: Warnung | Bitte füllen Sie das Pflichtfeld [Name] aus.",
                      "F_LizenzFirma: Lizenziert für", "F_LoginService: Web Service",
                      "ucMssgBox: Fehler | Fehler:" & vbCrLf & "Lizenzserver http://ng-service.example/Service.svc nicht erreichbar (Benutzer: anna)" & vbCrLf & "Lizenzanforderung abgelehnt",
                      "F_Lizenz: Lizenzierung"}, log)
        ' If(..., "") treats a missing key and an empty value alike, so either counts as nothing
        ' stored.
        For Each key In {"LizenzKey", "AppKey", "FirmaName"}
            Assert.Equal("", If(C_XML.IniXmlConfigUser(key), ""))
        Next
    End Sub

    <Fact>
    Public Sub CancelledLogin_AndMissingServiceAddress_StoreNothing()
        Dim ini = IniWithService()
        Dim company = Answer("F_LizenzFirma", Sub(f)
                                                  Type(f, "uctFIRMA_NAME", "Muster GmbH")
                                                  Click(f, "bOK")
                                              End Sub)
        Dim log = Run(AddressOf ShowDialog, Answer("F_Lizenz", Sub(f) Click(f, "bOK")), company,
                      Answer("F_LoginService", Sub(f) Click(f, "bAbrechen")), Answer("F_Lizenz", Sub(f) Click(f, "bAbrechen")))
        Assert.Equal({"F_Lizenz: Lizenzierung", "F_LizenzFirma: Lizenziert für", "F_LoginService: Web Service", "F_Lizenz: Lizenzierung"}, log)

        ' With the address emptied, LizenzAnfordern only shows the missing-address error and
        ' returns False; granted starts as True so the assertion proves the call really set it.
        C_XML.SaveXmlConfigKey("WfpNGWebService", "", ini)
        Dim granted As Boolean = True
        log = Run(Sub() granted = New C_LicenceALNOFEN().LizenzAnfordern("anna", "geheim", {"k", "Muster GmbH", "", "", "", ""}, ""), Answer("ucMssgBox", AddressOf Ok))
        Assert.Equal({"ucMssgBox: Fehler | Keine uri Adresse zum MidetorNGWeb Service."}, log)
        Assert.False(granted)
        Assert.Equal("", If(C_XML.IniXmlConfigUser("LizenzKey"), ""))
    End Sub

    <Fact>
    Public Sub AStoredLicence_IsShown_AndRemovedWhenItsAppKeyDoesNotMatch()
        IniWithService()
        Dim n = "Muster GmbH", st = "Hauptstr. 1", plz = "4020", ort = "Linz"
        ' The test stores no AppKey itself; the dialog still shows the saved key and company
        ' values, and the loop below checks that they are cleared after it closes.
        Call New C_LicenceALNOFEN().Lizenz_Crypt("0123456789", n, st, plz, ort)
        C_XML.SaveXmlConfigUser("LizenzKey", "0123456789")
        C_XML.SaveXmlConfigUser("FirmaName", n) : C_XML.SaveXmlConfigUser("FirmaStrasse", st)
        C_XML.SaveXmlConfigUser("FirmaPLZ", plz) : C_XML.SaveXmlConfigUser("FirmaOrt", ort)
        Dim shown As String = Nothing
        Run(AddressOf ShowDialog, Answer("F_Lizenz", Sub(f)
                                                         shown = Label(f, "lcFirma_KEY") & "|" & Label(f, "lcFirma_Name") & "|" & Label(f, "lcFirma_Strasse") & "|" & Label(f, "lcFirma_PLZORT")
                                                         Click(f, "bAbrechen")
                                                     End Sub))
        ' PLZ and Ort share one label, joined by a space, as in "4020 Linz".
        Assert.Equal("0123456789|Muster GmbH|Hauptstr. 1|4020 Linz", shown)
        For Each key In {"LizenzKey", "FirmaName", "FirmaOrt"}
            Assert.Equal("", C_XML.IniXmlConfigUser(key))
        Next
    End Sub

    <Fact>
    Public Sub MadeUpStoredValues_ThatCannotBeDecrypted_FailTheCheck_AndAreCleared()
        IniWithService()
        ' None of these made-up values can be decrypted, so Lizenz returns False, passes the
        ' failure text back through its name argument, and clears the stored keys.
        C_XML.SaveXmlConfigUser("LizenzKey", "12345-678-MADEUP")
        C_XML.SaveXmlConfigUser("AppKey", "bm90IGEga2V5")
        C_XML.SaveXmlConfigUser("FirmaName", "bm90IGEgbmFtZQ==")
        Dim key = "", name = "", st = "", plz = "", ort = ""
        Assert.False(New C_LicenceALNOFEN().Lizenz(key, name, st, plz, ort))
        Assert.Equal("The data could not be decrypted.", name)
        For Each k In {"LizenzKey", "AppKey", "FirmaName"}
            Assert.Equal("", C_XML.IniXmlConfigUser(k))
        Next
    End Sub

End Class
