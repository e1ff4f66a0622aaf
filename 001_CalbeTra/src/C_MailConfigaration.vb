''' <summary>
''' Mail settings read by C_MailClient, kept as XML with XMLHelper. SmtpHost is the SMTP server, or the
''' full EWS URL when UseSendClientEWS is set.
''' </summary>
Public Class C_MailConfigaration
    Inherits C_ValidData

    Public Enum AuthType
        UserPassword = 0
        OAuth2 = 1
    End Enum

    Public Property SmtpHost As String = ""
    Public Property SmtpPort As Integer
    Public Property SmtpSSL As Boolean
    Public Property SmtpDomain As String = ""
    Public Property SmtpFrom As String = ""
    Public Property SmtpNotifyEmail As Boolean
    Public Property UseUserCredentials As Boolean
    Public Property SmtpUserName As String = ""
    Public Property SmtpPassword As String = ""
    Public Property SendAuthType As AuthType = AuthType.UserPassword
    Public Property UseSendClientSMTP As Boolean
    Public Property UseSendClientEWS As Boolean
    Public Property UseSendClientGraph As Boolean
    Public Property MailServerVersion As String = ""
    Public Property AplicationClientId As String = ""
    Public Property AplicationTenantId As String = ""
    Public Property AplicationSecret As String = ""
    Public Property OAuthRedirectUri As String = ""
    Public Property OAuthScopes As String = ""

    ''' <summary>
    ''' Checks what a send with the chosen client (Graph, SMTP, EWS, else System.Net.Mail) cannot go without.
    ''' </summary>
    Public Overrides Function ValidData() As Boolean
        CleaErrors()
        If UseSendClientGraph Then
            If AplicationTenantId = "" OrElse AplicationClientId = "" OrElse AplicationSecret = "" Then AddErrorMsg("Graph: Tenant ID, Client ID und Secret sind nötig.")
            If SmtpFrom = "" Then AddErrorMsg("Graph: Absender (SmtpFrom) fehlt.")
        ElseIf UseSendClientEWS AndAlso Not UseSendClientSMTP Then ' SMTP goes before EWS in C_MailClient
            If Not Uri.IsWellFormedUriString(SmtpHost, UriKind.Absolute) Then AddErrorMsg("EWS: SmtpHost muss die URL des Dienstes sein.")
        Else
            If SmtpHost = "" Then AddErrorMsg("SMTP Server fehlt.")
            If SmtpPort < 1 OrElse SmtpPort > 65535 Then AddErrorMsg("SMTP Port ist ungültig.")
            If UseUserCredentials AndAlso SmtpUserName = "" Then AddErrorMsg("Benutzername fehlt.")
            If UseSendClientSMTP AndAlso UseUserCredentials AndAlso SendAuthType = AuthType.OAuth2 AndAlso
               (AplicationTenantId = "" OrElse AplicationClientId = "" OrElse OAuthScopes = "") Then AddErrorMsg("OAuth2: Tenant ID, Client ID und Scopes sind nötig.")
        End If
        Return IsValid
    End Function

End Class
