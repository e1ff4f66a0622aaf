' Checks small helpers from the CalbeTra library: mail settings written to XML and read back,
' element lookup that ignores case, writing text to a temp file, culture-dependent number
' formatting and copying of MyList items. Each test stands alone. The formatting test switches the
' current culture and restores it in a Finally, so later tests still see the original culture.
Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq
Imports CalbeTra
Imports Xunit

Public Class HelperTests

    ' C1: settings kept as XML and read back
    <Fact>
    Public Sub C1_MailSettingsRoundTripThroughXml()
        Dim cfg As New C_MailConfigaration With {.SmtpHost = "mail.example.test", .SmtpPort = 587, .UseSendClientSMTP = True,
            .UseUserCredentials = True, .SmtpUserName = "anna", .SendAuthType = C_MailConfigaration.AuthType.OAuth2, .OAuthScopes = "a;b"}
        Dim doc = XMLHelper.Serialize(cfg)
        Assert.Equal("C_MailConfigaration", doc.Root.Name.LocalName)
        ' UseSendClientEWS is not set here, so the expected False in the next assertion checks
        ' that an unset value comes back unchanged.
        Dim back = XMLHelper.Deserialize(Of C_MailConfigaration)(doc)
        Assert.Equal({"mail.example.test", "587", "True", "True", "anna", "OAuth2", "a;b", "False"},
                     {back.SmtpHost, back.SmtpPort.ToString(), back.UseSendClientSMTP.ToString(), back.UseUserCredentials.ToString(),
                      back.SmtpUserName, back.SendAuthType.ToString(), back.OAuthScopes, back.UseSendClientEWS.ToString()})
    End Sub

    <Fact>
    Public Sub C1_ElementsCaseInsensitiveMatchesLocalNameInTheSameNamespace()
        ' The three SmtpHost elements differ only in case or namespace. The string lookup matches
        ' the two unprefixed ones whatever their case. The XName lookup matches only the one in
        ' the o namespace, so the namespace still counts while case does not.
        Dim x = XElement.Parse("<r xmlns:o='urn:o'><SMTPHOST>a</SMTPHOST><smtphost>b</smtphost><o:SmtpHost>c</o:SmtpHost><Other/></r>")
        Assert.Equal({"a", "b"}, XMLHelper.ElementsCaseInsensitive(x, "SmtpHost").Select(Function(e) e.Value).ToArray())
        Assert.Equal({"c"}, XMLHelper.ElementsCaseInsensitive(x, XName.Get("smtpHOST", "urn:o")).Select(Function(e) e.Value).ToArray())
    End Sub

    ' C12: helpers
    <Fact>
    Public Sub C12_WriteToTempFileWritesTheTextAsOneLine()
        Dim f = c_temp.writeToTempFile("SELECT 1")
        ' Text that is not empty gets one trailing line break, but empty text gives an empty file
        ' with no line break.
        Dim g = c_temp.writeToTempFile("")
        Try
            Assert.Equal("SELECT 1" & Environment.NewLine, File.ReadAllText(f))
            Assert.Equal("", File.ReadAllText(g))
        Finally
            File.Delete(f) : File.Delete(g)
        End Try
    End Sub

    <Fact>
    Public Sub C12_FormatToStringAndMyList()
        Dim culture = CultureInfo.CurrentCulture
        Try
            ' de-DE writes a comma as the decimal separator, so 12.345 formatted with "0.00"
            ' rounds to 12,35.
            CultureInfo.CurrentCulture = CultureInfo.GetCultureInfo("de-DE")
            Assert.Equal("12,35", c_format.to_string(12.345, "0.00"))
            Assert.Equal("000042", c_format.to_string(42, "000000"))
            ' An empty string with a six-digit zero pattern still gives six zeros instead of
            ' failing.
            Assert.Equal("000000", c_format.to_string("", "000000")) ' as AppMgr shows the error number
        Finally
            CultureInfo.CurrentCulture = culture
        End Try
        Dim item As New MyList("Karte", 7, "T", "P")
        ' The clone must carry the text, ID, Tag and TagParent; ToString returns the first
        ' constructor argument.
        Dim copy = item.Clone()
        Assert.Equal({"Karte", "7", "T", "P"}, {copy.ToString(), copy.ID.ToString(), copy.Tag, copy.TagParent})
        Assert.False(copy.IsEmpty)
        ' An item with empty text and ID 0 counts as empty.
        Assert.True(New MyList("", 0).IsEmpty)
    End Sub

End Class
