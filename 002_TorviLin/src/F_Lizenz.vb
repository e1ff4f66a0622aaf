''' <summary>
''' A modal dialog that shows the current license and lets the user request a new one. Run resets
''' the result flag, fills the display through RefreshLizenz and blocks until the dialog closes. The
''' OK button collects company data, repeats a service login until the license request succeeds,
''' then stores the new key and company data in the user configuration and redisplays it. bolRun
''' carries the outcome from the button handlers back to Run.
''' </summary>
Public Class F_Lizenz

    Dim glServiceUser As String = ""
    Dim glServicePassword As String = ""


    Dim glServiceName As String = ""
    Dim glServiceStrasse As String = ""
    Dim glServicePLZ As String = ""
    Dim glServiceORT As String = ""
    Dim glBemerkung As String = ""
    Dim bolRun As Boolean


    ''' <summary>
    ''' Returns True only if a license request in this dialog completed its save step.
    ''' </summary>
    Public Function Run() As Boolean
        bolRun = False
        RefreshLizenz()
        Me.ShowDialog()

        Return bolRun
    End Function

    Private Sub RefreshLizenz()
        Dim C_LicenceALNOFEN1 As New C_LicenceALNOFEN
        Dim PLZ As String = ""
        Call C_LicenceALNOFEN1.Lizenz(lcFirma_KEY.Text, lcFirma_Name.Text, lcFirma_Strasse.Text, PLZ, lcFirma_PLZORT.Text)
        ' The Tags keep the separate postal code and place, because the displayed text below
        ' merges them.
        lcFirma_Strasse.Tag = PLZ
        lcFirma_PLZORT.Tag = lcFirma_PLZORT.Text
        ' Example: PLZ "12345" and place "Berlin" display as "12345 Berlin"; with an empty place,
        ' just "12345".
        If PLZ <> "" Then lcFirma_PLZORT.Text = PLZ & IIf(lcFirma_PLZORT.Text = "", "", " ") & lcFirma_PLZORT.Text
    End Sub
    Private Sub bOK_Click(sender As Object, e As EventArgs) Handles bOK.Click
        Dim C_LicenceALNOFEN1 As New C_LicenceALNOFEN
        Dim Fehler As String
        Dim NeueLizenz As String
        If Not F_LizenzFirma.Run(glServiceName, glServiceStrasse, glServicePLZ, glServiceORT, glBemerkung) Then Exit Sub
        ' A fresh GUID becomes the license key sent to the server and saved below.
        NeueLizenz = System.Guid.NewGuid.ToString
        Dim ServerLicence() As String = {NeueLizenz, glServiceName, glServiceStrasse, glServicePLZ, glServiceORT, glBemerkung}

        Fehler = ""
        ' Errors "001" and "002" re-prompt for the login; cancelling the login or any other error
        ' leaves without saving.
        Do
            If Not F_LoginService.Run(glServiceUser, glServicePassword) Then Exit Sub

            If C_LicenceALNOFEN1.LizenzAnfordern(glServiceUser, glServicePassword, ServerLicence, Fehler) = True Then Exit Do
            If Fehler <> "001" And Fehler <> "002" Then Exit Sub

        Loop

        ' Copies are passed so that Lizenz_Crypt works on them while the gl fields stay as entered
        ' for the AppKey.
        Dim FirmenName As String = glServiceName
        Dim FirmaStrasse As String = glServiceStrasse
        Dim FirmaPLZ As String = glServicePLZ
        Dim FirmaOrt As String = glServiceORT
        C_LicenceALNOFEN1.Lizenz_Crypt(NeueLizenz, FirmenName, FirmaStrasse, FirmaPLZ, FirmaOrt)
        C_XML.SaveXmlConfigUser("AppKey", C_LicenceALNOFEN1.Lizenz_App_Crypt(NeueLizenz, glServiceName))
        C_XML.SaveXmlConfigUser("LizenzKey", NeueLizenz)
        C_XML.SaveXmlConfigUser("FirmaName", FirmenName)
        C_XML.SaveXmlConfigUser("FirmaStrasse", FirmaStrasse)
        C_XML.SaveXmlConfigUser("FirmaPLZ", FirmaPLZ)
        C_XML.SaveXmlConfigUser("FirmaOrt", FirmaOrt)
        RefreshLizenz()
        bolRun = True
    End Sub


    Private Sub bAbrechen_Click(sender As Object, e As EventArgs) Handles bAbrechen.Click

        ' Cancelling discards any earlier success in this dialog, so Run returns False.
        bolRun = False
        Me.Close()
    End Sub
End Class
