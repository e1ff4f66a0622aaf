Imports System.Net
Imports WfpOpenXMLCore.C_XML

Public Class C_WebService
    ''' <summary>
    ''' Sets the proxy of all web requests from the ini (ProxyActive = "1", ProxyUrl, ProxyPort,
    ''' ProxyUsername as DOMAIN\login or login, ProxyPassword). Without a user the Windows login is
    ''' used; ProxyActive other than "1" leaves the system's proxy.
    ''' </summary>
    Public Shared Sub SetProxy()
        Dim Ini = C_SharedData.IniFilePath
        If IniXmlConfigKey("ProxyActive", Ini) <> "1" OrElse IniXmlConfigKey("ProxyUrl", Ini) = "" Then Exit Sub
        Dim Url As String = IniXmlConfigKey("ProxyUrl", Ini)
        Dim Port As String = IniXmlConfigKey("ProxyPort", Ini)
        Dim User() As String = IniXmlConfigKey("ProxyUsername", Ini).Split("\"c)
        Dim Proxy As New WebProxy(If(Port = "", Url, Url.TrimEnd("/"c) & ":" & Port), True)
        If User(0) = "" Then
            Proxy.UseDefaultCredentials = True
        Else
            Proxy.Credentials = New NetworkCredential(User(User.Length - 1).Trim, IniXmlConfigKey("ProxyPassword", Ini), If(User.Length > 1, User(0).Trim, ""))
        End If
        WebRequest.DefaultWebProxy = Proxy
    End Sub
End Class
