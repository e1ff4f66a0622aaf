' Sends one mail described by a C_MailData through one of four transports chosen in the
' C_MailConfigaration: Microsoft Graph, MailKit SMTP, Exchange Web Services or System.Net.Mail.
' SendEmail validates both inputs and lets an OnBeforeEmailSending handler cancel. It then builds
' a System.Net.Mail.MailMessage with CreateMailContent and hands it to the chosen Send_Client_*
' method. When MaxEmailSize is set, it first cuts the attachments into several mails and sends
' them in turn. The transports report failure through the inherited error list and an
' OnEmailSended event with False, and after a successful send they can write an EML copy through
' SaveMsgFile. SMTP OAuth2 tokens come from the nested token cache, while the Graph path fetches
' an application token on every send.
Imports System.Net.Mail
Imports MailKit
Imports MailKit.Net.Smtp
Imports MailKit.Security
Imports Microsoft.Exchange.WebServices.Data
Imports Microsoft.Identity.Client
Imports System.Net
Imports System.Net.Http
Imports System.Net.Security
Imports System.Text
Imports System.Text.Json
Imports System.IO


''' <summary>
''' AddErrorMsg, CleaErrors, ErrorMessage and IsValid come from C_ValidData and act as the shared
''' error state that the send paths write to and SendEmail resets.
''' </summary>
Public Class C_MailClient
    Inherits C_ValidData

    ''' <summary>
    ''' Token-Cache-Manager basierend auf MailKit Beispiel
    ''' </summary>
    Private Class C_MailTokenManager
        ''' <summary>
        ''' The cache is Shared across all client instances and keyed by CreateCacheKey, so clients
        ''' with the same user, client id and tenant reuse one token. Every read and write of the
        ''' dictionary goes through _lockObject.
        ''' </summary>
        Private Shared _tokenCache As New Dictionary(Of String, CachedToken)
        Private Shared _lockObject As New Object

        Private Class CachedToken
            Public AccessTokenString As String
            Public Property ExpiryTime As DateTime
            ''' <summary>
            ''' Validity is checked against local time. An expired entry stays in the dictionary but
            ''' is treated as absent, and the next fetch overwrites it.
            ''' </summary>
            Public ReadOnly Property IsValid As Boolean
                Get
                    Return Not String.IsNullOrEmpty(AccessTokenString) AndAlso DateTime.Now < ExpiryTime
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Lade neues Token mit Cache-Management
        ''' </summary>
        Public Shared Async Function GetValidTokenAsync(_mailSettings As C_MailConfigaration) As Task(Of SaslMechanismOAuth2)

            ' Cache-Key erstellen
            Dim cacheKey As String = CreateCacheKey(_mailSettings)

            ' The token stays Nothing when the key is missing or its entry has expired, and that
            ' is what triggers a fresh request below.
            Dim accessTokenString As String = Nothing

            ' Prüfe Cache
            SyncLock _lockObject
                ' ContainsKey and the indexer run under the same lock, so no other thread can
                ' remove the entry between the check and the read.
                If _tokenCache.ContainsKey(cacheKey) AndAlso _tokenCache(cacheKey).IsValid Then
                    accessTokenString = _tokenCache(cacheKey).AccessTokenString
                End If
            End SyncLock

            ' Neues Token anfordern wenn nötig
            If String.IsNullOrEmpty(accessTokenString) Then
                ' The request runs outside the lock, so two callers with the same key may both
                ' fetch a token, and the later one overwrites the cache entry. A failure throws
                ' from here and leaves the cache untouched.
                accessTokenString = Await getTokenAuthenticateOAuth2Async(_mailSettings)

                ' Im Cache speichern
                SyncLock _lockObject
                    _tokenCache(cacheKey) = New CachedToken With {
                    .AccessTokenString = accessTokenString,
                    .ExpiryTime = DateTime.Now.AddMinutes(10)  ' OAuth tokens typically last 1 hour, but setting to 10 min for safety
                }
                End SyncLock
            End If
            ' The SASL mechanism pairs the SMTP user name with the bearer token, and MailKit sends
            ' it as XOAUTH2 during Authenticate.
            Dim oaAuth As New SaslMechanismOAuth2(_mailSettings.SmtpUserName, accessTokenString)

            Return oaAuth
        End Function

        Private Shared Function CreateCacheKey(_mailSettings As C_MailConfigaration) As String
            ' Example: user U, client id C and tenant T give "U|C|T". A change to any of the three
            ' values makes a separate cache entry.
            Return $"{_mailSettings.SmtpUserName}|{_mailSettings.AplicationClientId}|{_mailSettings.AplicationTenantId}"
        End Function

        ''' <summary>
        ''' Invalidate cache for a specific connection
        ''' </summary>
        Public Shared Sub InvalidateCache(Optional cacheKey As String = Nothing)
            SyncLock _lockObject
                ' Without a key every cached token is dropped. With a key only that entry goes,
                ' and Dictionary.Remove ignores a key that is not in the cache.
                If String.IsNullOrEmpty(cacheKey) Then
                    _tokenCache.Clear()
                Else
                    _tokenCache.Remove(cacheKey)
                End If
            End SyncLock
        End Sub



        ''' <summary>
        ''' ROPC Auth
        ''' </summary>
        Private Shared Async Function getTokenAuthenticateOAuth2RequestAsync(_mailSettings As C_MailConfigaration) As Task(Of String)
            Dim accessToken As String

            Try
                Dim username As String = _mailSettings.SmtpUserName
                Dim password As String = _mailSettings.SmtpPassword

                ' Posts the resource owner password grant straight to the tenant's v2.0 token
                ' endpoint with HttpClient and returns only the access_token field of the JSON
                ' reply.
                Dim tokenEndpoint As String = $"https://login.microsoftonline.com/{_mailSettings.AplicationTenantId}/oauth2/v2.0/token"
                Dim scope As String = "openid;offline_access;https://outlook.office365.com/IMAP.AccessAsUser.All;https://outlook.office365.com/POP.AccessAsUser.All;https://outlook.office365.com/SMTP.Send"

                ' Request token using ROPC: WICHTIG ist hier die richtige Konsolen
                Dim requestData As New Dictionary(Of String, String) From {
                    {"client_id", _mailSettings.AplicationClientId},
                    {"scope", scope.Replace(";", " ")},
                    {"username", username},
                    {"password", password},
                    {"grant_type", "password"}
                }
                ' A client secret is added only when one is configured, so the same request also
                ' serves registrations without a secret.
                If Not String.IsNullOrEmpty(_mailSettings.AplicationSecret) Then
                    requestData.Add("client_secret", _mailSettings.AplicationSecret)
                End If
                ' The 30 second timeout turns a hung endpoint into an exception, which the outer
                ' Catch wraps.
                Using tokenHttpClient As New HttpClient
                    tokenHttpClient.Timeout = TimeSpan.FromSeconds(30)

                    Dim response = Await tokenHttpClient.PostAsync(tokenEndpoint, New FormUrlEncodedContent(requestData))
                    Dim responseContent = Await response.Content.ReadAsStringAsync()

                    If response.IsSuccessStatusCode Then
                        Using jsonDoc = JsonDocument.Parse(responseContent)
                            Dim root = jsonDoc.RootElement
                            Dim tokenElement As JsonElement
                            ' A success reply that lacks access_token is raised as an error
                            ' instead of returning Nothing.
                            If root.TryGetProperty("access_token", tokenElement) Then
                                accessToken = tokenElement.GetString()
                            Else
                                Throw New Exception("Access token not found in OAuth2 response")
                            End If
                        End Using
                    Else
                        ' The status code is the fallback text. An error_description in a JSON
                        ' error body replaces it, and the empty Catch ignores a body that is not
                        ' JSON.
                        Dim errorMsg As String = $"Status: {response.StatusCode}"
                        Try
                            Using errorDoc = JsonDocument.Parse(responseContent)
                                Dim errorRoot = errorDoc.RootElement
                                Dim errorDescElement As JsonElement
                                If errorRoot.TryGetProperty("error_description", errorDescElement) Then
                                    errorMsg = errorDescElement.GetString()
                                End If
                            End Using
                        Catch
                        End Try
                        Throw New Exception($"OAuth2 authentication failed: {errorMsg}")
                    End If
                End Using

            Catch ex As Exception
                ' Every failure in the Try, including the two exceptions thrown above, is rethrown
                ' with a "Mail - OAuth2" prefix and the original as InnerException, so its message
                ' ends up nested one level deeper.
                Throw New Exception($"Mail - OAuth2 authentication error{vbCrLf}{ex.Message}", ex)

            End Try
            Return accessToken
        End Function

        ''' <summary>
        ''' get Tooken für OAuth2 Authentication
        ''' </summary>
        Private Shared Async Function getTokenAuthenticateOAuth2Async(_mailSettings As C_MailConfigaration) As Task(Of String)
            Dim accessTokenString As String

            ' Use MSAL to get access token for Resource Owner Password Credentials (ROPC) flow
            Try
                Dim username As String = _mailSettings.SmtpUserName
                Dim password As String = _mailSettings.SmtpPassword
                ' Create confidential client application
                Dim opt As New PublicClientApplicationOptions
                ' Builds an MSAL public client from client id, tenant and redirect URI. The token
                ' then comes from AcquireTokenByUsernamePassword with the SMTP user name and
                ' password.
                opt.ClientId = _mailSettings.AplicationClientId
                opt.TenantId = _mailSettings.AplicationTenantId
                opt.RedirectUri = _mailSettings.OAuthRedirectUri
                ConfidentialClientApplicationBuilder.Create(_mailSettings.AplicationClientId).WithAuthority(AzureCloudInstance.AzurePublic, _mailSettings.AplicationTenantId, True).Build()

                Dim app = PublicClientApplicationBuilder.CreateWithApplicationOptions(opt).Build()

                ' OAuthScopes is a semicolon list, so "a;b" becomes two scopes. VB Split on an
                ' empty string still yields one empty entry.
                Dim scopes As String() = Split(_mailSettings.OAuthScopes, ";")

                Dim authResult = Await app.AcquireTokenByUsernamePassword(scopes, username, password).ExecuteAsync()
                accessTokenString = authResult.AccessToken
            Catch ex As Exception
                ' MSAL errors are wrapped with the original as InnerException. GetValidTokenAsync
                ' lets this propagate, so a failed fetch caches nothing.
                Throw New Exception($"Mail - OAuth AcquireTokenByUsernamePassword{vbCrLf}{ex.Message}", ex)
            End Try
            Return accessTokenString
        End Function

    End Class

#Region "Events"
    ''' <summary>
    ''' Raised with sended True once per successful SendEmail. It is raised with False and a message
    ''' by each failing transport step and by ShowError.
    ''' </summary>
    Public Delegate Sub EmailSendedEventHandler(mailValues As C_MailData, sended As Boolean, ReturnErrorMsg As String)
    Public Event OnEmailSended As EmailSendedEventHandler

    ''' <summary>
    ''' Handlers may set AllowSend to False through ByRef. SendEmail then returns False without
    ''' sending and without raising OnEmailSended.
    ''' </summary>
    Public Delegate Sub EmailSendingEventHandler(mailValues As C_MailData, ByRef AllowSend As Boolean)
    Public Event OnBeforeEmailSending As EmailSendingEventHandler
#End Region


#Region "Properties and Variables"
    Private ReadOnly _mailSettings As C_MailConfigaration
    Private _mailData As C_MailData
    ''' <summary>
    ''' Size limit for splitting, where 0 means no splitting. SplitEmailSize multiplies it by 1024
    ''' and compares the result with file sizes in KB, so a value of 2 allows about 2048 KB of
    ''' attachments per mail.
    ''' </summary>
    Private _mailMaxEmailSize As Decimal

    Public Property MaxEmailSize As Decimal
        Get
            Return _mailMaxEmailSize
        End Get
        Set(value As Decimal)
            _mailMaxEmailSize = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The settings are fixed for the life of the client, while the mail data can be swapped
    ''' through EmailData between sends. MaxEmailSize starts at 0, so splitting is off until it is
    ''' set.
    ''' </summary>
    Sub New(pMailSettings As C_MailConfigaration, pMailData As C_MailData)
        _mailSettings = pMailSettings
        _mailData = pMailData
        _mailMaxEmailSize = 0

    End Sub

    Public Property EmailData As C_MailData
        Get
            Return _mailData
        End Get
        Set(value As C_MailData)
            _mailData = value
        End Set
    End Property
    Public ReadOnly Property SmtpSettings As C_MailConfigaration
        Get
            Return _mailSettings
        End Get
    End Property


    Public Sub ShowError()
        ' Hands the current error text to the OnEmailSended handlers as a failure. Nothing is
        ' raised while IsValid is True.
        If Not IsValid Then
            RaiseEvent OnEmailSended(_mailData, False, ErrorMessage)
        End If
    End Sub


    Public Function SendEmail() As Boolean
        ' The return value starts as False, so paths that reach no Return, such as failed
        ' validation or a cancelled send, report False.
        SendEmail = False

        ' Errors from an earlier call are cleared first. ValidData here checks only that settings
        ' and data exist, and each of them then validates itself.
        CleaErrors()
        If ValidData() Then
            If Not _mailSettings.ValidData() Then
                AddErrorMsg(_mailSettings.ErrorMessage)
            ElseIf Not _mailData.ValidData() Then
                AddErrorMsg(_mailData.ErrorMessage)
            Else
                Dim AllowSendEmail As Boolean = True
                RaiseEvent OnBeforeEmailSending(EmailData, AllowSendEmail)
                If AllowSendEmail Then
                    Dim sended As Boolean = False
                    ' Transport priority is Graph, then MailKit SMTP, then EWS, with
                    ' System.Net.Mail when none of the three flags is set. Each call builds a
                    ' fresh MailMessage from the current _mailData.
                    If _mailMaxEmailSize = 0 Then
                        If _mailSettings.UseSendClientGraph Then
                            sended = Send_Client_Graph(CreateMailContent)
                        ElseIf _mailSettings.UseSendClientSMTP Then
                            sended = Send_Client_MailKit(CreateMailContent)
                        ElseIf _mailSettings.UseSendClientEWS Then
                            sended = Send_Client_EWS(CreateMailContent)
                        Else
                            sended = Send_Client_Net(CreateMailContent)
                        End If
                        ' Failures raise OnEmailSended inside the Send_Client_* methods, so only
                        ' success is announced here.
                        If sended Then
                            RaiseEvent OnEmailSended(_mailData, True, "")
                        End If
                        Return sended
                    Else
                        ' In split mode each part goes out as a separate mail through the same
                        ' transport choice. _mailData temporarily points at the part, because
                        ' CreateMailContent and the transports read _mailData.
                        Dim dataList As List(Of C_MailData) = SplitEmailSize(EmailData)
                        If dataList.Count = 0 Then
                            Return False
                        Else
                            ' save all attachments to allow all emails ro be send
                            Dim allAttachments As New List(Of String)
                            Dim wholeMailData As C_MailData = _mailData

                            For index = 0 To dataList.Count - 1
                                _mailData = dataList.Item(index)
                                allAttachments.AddRange(_mailData.MailAttachment)
                                If _mailSettings.UseSendClientGraph Then
                                    sended = Send_Client_Graph(CreateMailContent)
                                ElseIf _mailSettings.UseSendClientSMTP Then
                                    sended = Send_Client_MailKit(CreateMailContent)
                                ElseIf _mailSettings.UseSendClientEWS Then
                                    sended = Send_Client_EWS(CreateMailContent)
                                Else
                                    sended = Send_Client_Net(CreateMailContent)
                                End If
                                ' The first failed part stops the loop. Earlier parts have already
                                ' gone out, and _mailData is set back to the whole mail.
                                If Not sended Then
                                    _mailData = wholeMailData
                                    Return False
                                End If
                            Next
                            'refresh attachment list
                            _mailData.MailAttachment = allAttachments

                            ' Here _mailData is still the last part, now holding the attachments
                            ' of all parts, and handlers receive that object.
                            If sended Then
                                RaiseEvent OnEmailSended(_mailData, True, "")
                            End If
                            ' The whole mail is set back, so a later SendEmail splits it again.
                            _mailData = wholeMailData
                            Return sended
                        End If
                    End If

                End If
            End If
        End If
    End Function

    Private Function SplitEmailSize(pDataItem As C_MailData) As List(Of C_MailData)
        Dim newList As New List(Of C_MailData)
        ' Splitting is off, so the data itself is the single item. Otherwise the parts are
        ' CopyValues copies, each with a fresh attachment list and its own subject.
        If _mailMaxEmailSize = 0 Then
            newList.Add(pDataItem)
            Return newList
        End If
        ' The first part is always added. It takes the first existing file even when that file
        ' reaches the limit alone.
        Dim firstData As C_MailData = pDataItem.CopyValues
        firstData.MailAttachment = New List(Of String)
        newList.Add(firstData)

        ' The limit is held in KB to match attFilesize below.
        Dim MaxSize As Int64 = _mailMaxEmailSize * 1024

        Dim currenttotsize As Int64 = 0

        For index = 0 To pDataItem.MailAttachment.Count - 1
            Dim attFilesize As Int64 = 0
            Dim fileName As String = pDataItem.MailAttachment.Item(index)
            ' An attachment whose file does not exist is left out of every part.
            If File.Exists(fileName) Then
                ' FileLen / 1024 is a Double that is rounded when stored in Int64, so sizes count
                ' in whole KB. For example, a 1500-byte file counts as 1 KB.
                attFilesize = FileLen(fileName) / 1024
                Dim bandleEmail As Boolean = False
                ' A file that reaches the limit on its own starts a new part (unless the current part
                ' is still empty), and that part holds only this file unless later files still fit.
                If attFilesize >= MaxSize Then
                    bandleEmail = True
                ElseIf currenttotsize + attFilesize >= MaxSize Then
                    bandleEmail = True
                End If
                ' Example with MaxEmailSize 2 (2048 KB) and files of 1500, 400 and 300 KB: the
                ' first two fill part 1 to 1900 KB. The third would bring it to 2200 KB, so part 2
                ' starts with it and its total restarts at 300.
                If bandleEmail AndAlso newList.Item(newList.Count - 1).MailAttachment.Count > 0 Then
                    Dim newData As C_MailData = pDataItem.CopyValues
                    newData.MailAttachment = New List(Of String)
                    newList.Add(newData)
                    currenttotsize = 0
                End If
                currenttotsize += attFilesize
                newList.Item(newList.Count - 1).AddAttachemnt(fileName)
            End If
        Next

        'updateb Headers
        If newList.Count > 1 Then
            ' The subjects get a prefix only when there is more than one part, for example "Mail
            ' 1/2 : Report" and "Mail 2/2 : Report".
            For index = 0 To newList.Count - 1
                Dim posStr = String.Format("Mail {0}/{1} : ", index + 1, newList.Count)
                newList.Item(index).MailSubject = posStr & newList.Item(index).MailSubject
            Next
        End If


        Return newList
    End Function

#Region "GraphContent"
    ''' <summary>
    ''' Builds the Graph sendMail request body from anonymous objects. SendMailViaGraphApiAsync
    ''' serializes it with camelCase names and omits Nothing values, so empty CC, BCC and attachment
    ''' lists drop out of the JSON.
    ''' </summary>
    Private Function CreateGraphMailContent()
        ' To recipients
        Dim toRecipients As New List(Of Object)
        ' Recipients come from the address strings in _mailData, not from the MailMessage, so both
        ' builders go through SplitAddresses.
        Dim mails As List(Of String) = SplitAddresses(_mailData.MailTo)
        For i As Integer = 0 To mails.Count - 1
            If Trim(mails(i)) <> "" Then
                toRecipients.Add(New With {.emailAddress = New With {.address = Trim(mails(i))}})
            End If
        Next

        ' CC recipients
        Dim ccRecipients As New List(Of Object)
        Dim ccs = SplitAddresses(_mailData.MailCC)
        For i As Integer = 0 To ccs.Count - 1
            If Trim(ccs(i)) <> "" Then
                ccRecipients.Add(New With {.emailAddress = New With {.address = Trim(ccs(i))}})
            End If

        Next

        ' BCC recipients
        Dim bccRecipients As New List(Of Object)
        Dim bccs = SplitAddresses(_mailData.MailBCC)
        For i As Integer = 0 To bccs.Count - 1
            If Trim(bccs(i)) <> "" Then
                bccRecipients.Add(New With {.emailAddress = New With {.address = Trim(bccs(i))}})
            End If

        Next

        ' Attachments
        Dim attachments As New List(Of Object)
        For i As Integer = 0 To _mailData.MailAttachment.Count - 1
            If File.Exists(_mailData.MailAttachment(i)) Then
                Try
                    Dim fileBytes As Byte()
                    Using FileStream As New FileStream(_mailData.MailAttachment(i), FileMode.Open, FileAccess.Read)
                        Using memStream As New MemoryStream()
                            FileStream.CopyTo(memStream)
                            fileBytes = memStream.ToArray()
                        End Using
                    End Using
                    Dim base64Content As String = Convert.ToBase64String(fileBytes)
                    Dim fileName As String = System.IO.Path.GetFileName(_mailData.MailAttachment(i))

                    ' A dictionary is used because "@odata.type" cannot be an anonymous property
                    ' name. The serializer's property naming policy does not rename dictionary
                    ' keys, so the key is written as is.
                    Dim attachmentObj As New Dictionary(Of String, Object) From {
                        {"@odata.type", "#microsoft.graph.fileAttachment"},
                        {"name", fileName},
                        {"contentBytes", base64Content}
                    }

                    attachments.Add(attachmentObj)

                Catch ex As Exception
                    ' A file that cannot be read is written to the console and skipped, and the
                    ' mail is still sent without it.
                    Console.WriteLine($"Chyba pri načítaní attachmentu {_mailData.MailAttachment(i)}: {ex.Message}")
                End Try
            End If
        Next

        ' The body is always sent as HTML. With IsBodyView it is the content of MailBodyView, as
        ' for EWS. For plain text only CRLF pairs become <br>, and lone LF characters stay as they are.
        Dim graphBodyType As String = "HTML"
        Dim bodyContent As String = _mailData.MailBody
        If _mailData.IsBodyView Then
            ' The reader is not disposed and the stream is rewound, so pMsg can still write the view
            ' for the EML copy.
            _mailData.MailBodyView.ContentStream.Position = 0
            bodyContent = New StreamReader(_mailData.MailBodyView.ContentStream).ReadToEnd
            _mailData.MailBodyView.ContentStream.Position = 0
        Else
            bodyContent = Replace(_mailData.MailBody, vbCrLf, "<br>")
        End If

        ' saveToSentItems keeps a copy in the sending mailbox, and IsUrgent maps to importance
        ' "high".
        Return New With {
            .message = New With {
                .subject = _mailData.MailSubject,
                .body = New With {
                    .contentType = graphBodyType,
                    .content = bodyContent
                },
                .toRecipients = toRecipients.ToArray,
                .ccRecipients = If(ccRecipients.Count > 0, ccRecipients.ToArray, Nothing),
                .bccRecipients = If(bccRecipients.Count > 0, bccRecipients.ToArray, Nothing),
                .importance = If(_mailData.IsUrgent, "high", "normal"),
                .attachments = If(attachments.Count > 0, attachments.ToArray, Nothing)
            },
            .saveToSentItems = True
        }
    End Function


#End Region

    ''' <summary>
    ''' create the mail 
    ''' </summary>
    ''' <returns></returns>
    Private Function CreateMailContent() As MailMessage
        ' Sender precedence is the mail data's MailFrom, then the configured SmtpFrom, then a
        ' fixed default. An invalid address makes the MailAddress constructor throw. Because this
        ' method runs as an argument before any transport's Try, that exception leaves SendEmail.
        Dim MailFrom As New Mail.MailAddress("noreply@mailsender.example")
        If _mailData.MailFrom <> "" Then
            MailFrom = New Mail.MailAddress(_mailData.MailFrom)
        ElseIf _mailSettings.SmtpFrom <> "" Then
            MailFrom = New Mail.MailAddress(_mailSettings.SmtpFrom)
        End If

        Dim msg As New MailMessage With {
            .From = MailFrom
        }
        msg.Subject = _mailData.MailSubject

        Dim mails As List(Of String) = SplitAddresses(_mailData.MailTo)
        For i As Integer = 0 To mails.Count - 1
            If Trim(mails(i)) <> "" Then
                Dim item As MailAddress = New Mail.MailAddress(mails(i))
                msg.To.Add(item)
            End If
        Next

        mails = SplitAddresses(_mailData.MailCC)
        For i As Integer = 0 To mails.Count - 1
            If Trim(mails(i)) <> "" Then
                Dim item As MailAddress = New Mail.MailAddress(mails(i))
                msg.CC.Add(item)
            End If
        Next
        mails = SplitAddresses(_mailData.MailBCC)
        For i As Integer = 0 To mails.Count - 1
            If Trim(mails(i)) <> "" Then
                Dim item As MailAddress = New Mail.MailAddress(mails(i))
                msg.Bcc.Add(item)
            End If
        Next

        For i As Integer = 0 To _mailData.MailAttachment.Count - 1
            If File.Exists(_mailData.MailAttachment(i)) Then
                Using fs As New IO.FileStream(_mailData.MailAttachment(i), IO.FileMode.Open, IO.FileAccess.Read)
                    ' The MemoryStream is not disposed here, because the Attachment reads it when
                    ' the message is sent or saved. The file stream can close once its bytes are
                    ' copied.
                    Dim m As New IO.MemoryStream

                    fs.CopyTo(m)
                    m.Position = 0
                    Dim Attachment As New System.Net.Mail.Attachment(m, IO.Path.GetFileName(_mailData.MailAttachment(i)))
                    msg.Attachments.Add(Attachment)
                End Using
            End If
        Next

        ' With SmtpNotifyEmail, a delivery notification on success is requested and the sender is
        ' added to the reply-to list.
        msg.DeliveryNotificationOptions = If(_mailSettings.SmtpNotifyEmail, DeliveryNotificationOptions.OnSuccess, DeliveryNotificationOptions.Never)
        If _mailSettings.SmtpNotifyEmail Then
            msg.ReplyToList.Add(MailFrom)
        End If

        ' The body is HTML in both cases. An AlternateView is attached as it is, while plain text
        ' has its CRLF pairs turned into <br> so the line breaks show.
        msg.IsBodyHtml = True
        If _mailData.IsBodyView Then
            msg.AlternateViews.Add(_mailData.MailBodyView)
        Else
            msg.Body = Replace(_mailData.MailBody, vbCrLf, "<br>")
        End If

        Return msg
    End Function

#Region "eml geen netmailer"

    Private Function Send_Client_Net(pMsg As MailMessage) As Boolean
        Send_Client_Net = False

        Dim emailClient As New System.Net.Mail.SmtpClient()
        Dim netCredential As New System.Net.NetworkCredential()

        netCredential.UserName = _mailSettings.SmtpUserName
        netCredential.Password = _mailSettings.SmtpPassword
        If _mailSettings.SmtpDomain <> "" Then
            netCredential.Domain = _mailSettings.SmtpDomain
        End If

        ' Default Windows credentials are used unless UseUserCredentials is set. In that case the
        ' configured user, password and optional domain replace them.
        emailClient.UseDefaultCredentials = True
        If _mailSettings.UseUserCredentials Then
            emailClient.UseDefaultCredentials = False
            emailClient.Credentials = netCredential
        End If

        emailClient.Host = _mailSettings.SmtpHost
        emailClient.Port = _mailSettings.SmtpPort
        ' SmtpSSL switches System.Net.Mail to STARTTLS on the configured port.
        emailClient.EnableSsl = _mailSettings.SmtpSSL

        If _mailData.IsUrgent Then
            pMsg.Priority = System.Net.Mail.MailPriority.High
        End If

        Try
            emailClient.Send(pMsg)
            ' Earlier errors are cleared on success. An EML export failure after this adds a new
            ' error, but the method still returns True.
            CleaErrors()
            If _mailData.MailEmlFilePath <> "" Then
                SaveMsgFile(pMsg, _mailData.MailEmlFilePath, False)
            End If
            Send_Client_Net = True

        Catch exSMTP As SmtpException
            AddErrorMsg("Net.Smtp Fehler: " & vbCrLf & vbCrLf & exSMTP.ToString())
            RaiseEvent OnEmailSended(_mailData, False, exSMTP.Message)

        Catch ex As Exception
            AddErrorMsg("Net. Fehler: " & vbCrLf & vbCrLf & ex.ToString())
            RaiseEvent OnEmailSended(_mailData, False, ex.Message)

        Finally
            ' The message and the client are disposed whatever the outcome, which also releases
            ' the attachment streams.
            pMsg.Dispose()
            emailClient.Dispose()
        End Try


        Return Send_Client_Net
    End Function
#End Region

    ''' <summary>
    ''' Send Email using Microsoft EWS
    ''' </summary>
    ''' <param name="pMsg"></param>
    Function Send_Client_EWS(pMsg As MailMessage) As Boolean
        Dim ewsService As Microsoft.Exchange.WebServices.Data.ExchangeService = Nothing
        ' --- 1. Verbinde zu Exchange via EWS ---
        Try
            ' EWS benötigt meist Exchange 2010 SP1 oder höher. Setze ggf. die Version explizit!
            Dim ewsVersion As Microsoft.Exchange.WebServices.Data.ExchangeVersion = Microsoft.Exchange.WebServices.Data.ExchangeVersion.Exchange2016
            ' MailServerVersion must name an ExchangeVersion member, for example
            ' "Exchange2013_SP1". Any text that fails to parse leaves Exchange2016 in place.
            If Not _mailSettings.MailServerVersion = "" Then
                Try
                    ewsVersion = [Enum].Parse(GetType(Microsoft.Exchange.WebServices.Data.ExchangeVersion), _mailSettings.MailServerVersion)
                Catch
                End Try
            End If

            ' For EWS, SmtpHost holds the full service URL, not a host name. A value that is not
            ' an absolute URI makes the Uri constructor throw into the Catch below.
            ewsService = New Microsoft.Exchange.WebServices.Data.ExchangeService(ewsVersion) With {
                    .Url = New Uri(_mailSettings.SmtpHost)
                }

            ' The domain is passed only when it has text. Otherwise the credential is a plain user
            ' and password.
            If String.IsNullOrWhiteSpace(_mailSettings.SmtpDomain) Then
                ewsService.Credentials = New System.Net.NetworkCredential(_mailSettings.SmtpUserName, _mailSettings.SmtpPassword)
            Else
                ewsService.Credentials = New System.Net.NetworkCredential(_mailSettings.SmtpUserName, _mailSettings.SmtpPassword, _mailSettings.SmtpDomain)
            End If

            ' Autodiscover deaktivieren, da interne URL benutzt wird
            ewsService.Url = New Uri(_mailSettings.SmtpHost)

            ' Serverzertifikat prüfen
            ewsService.ServerCertificateValidationCallback = Function(sender, cert, chain, errors) errors = SslPolicyErrors.None

        Catch ex As Exception
            AddErrorMsg("EWS - ExchangeService Fehler: " & vbCrLf & vbCrLf & ex.ToString())
            RaiseEvent OnEmailSended(_mailData, False, ex.Message)
            Return False
        End Try

        ' --- 2. Erstelle und sende die Mail ---
        If ewsService Is Nothing Then Return False

        Try
            ' The EWS message is built from _mailData directly, and pMsg is used only for the EML
            ' copy after sending.
            Dim message As New EmailMessage(ewsService)
            message.Subject = _mailData.MailSubject

            ' Body als HTML oder Text
            Dim bodyText As String = _mailData.MailBody
            If _mailData.IsBodyView Then
                ' If the view cannot be read, the body falls back to the plain text with CRLF
                ' turned into <br>.
                Try
                    Dim view As System.Net.Mail.AlternateView = _mailData.MailBodyView
                    Dim reader As New System.IO.StreamReader(view.ContentStream)
                    view.ContentStream.Position = 0
                    bodyText = reader.ReadToEnd
                    view.ContentStream.Position = 0

                Catch
                    bodyText = Replace(_mailData.MailBody, vbCrLf, "<br>")
                End Try
            Else
                bodyText = Replace(_mailData.MailBody, vbCrLf, "<br>")
            End If
            message.Body = New MessageBody(Microsoft.Exchange.WebServices.Data.BodyType.HTML, bodyText)

            ' Empfänger
            If Not String.IsNullOrWhiteSpace(_mailData.MailTo) Then
                ' Each entry is added as a bare SMTP address, and SplitAddresses has already
                ' dropped empty entries.
                For Each [to] In SplitAddresses(_mailData.MailTo)
                    message.ToRecipients.Add([to])
                Next
            End If
            If Not String.IsNullOrWhiteSpace(_mailData.MailCC) Then
                For Each cc In SplitAddresses(_mailData.MailCC)
                    message.CcRecipients.Add(cc)
                Next
            End If
            If Not String.IsNullOrWhiteSpace(_mailData.MailBCC) Then
                For Each bcc In SplitAddresses(_mailData.MailBCC)
                    message.BccRecipients.Add(bcc)
                Next
            End If

            ' Anhänge
            For Each filePath In _mailData.MailAttachment
                If File.Exists(filePath) Then
                    Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read)
                        Dim ms As New MemoryStream()
                        fs.CopyTo(ms)
                        ms.Position = 0
                        ' Files are attached as byte arrays under their file name, and missing
                        ' files are skipped.
                        message.Attachments.AddFileAttachment(IO.Path.GetFileName(filePath), ms.ToArray())
                    End Using
                End If
            Next

            If _mailData.IsUrgent Then
                message.Importance = Importance.High
            End If

            ' Senden
            message.Send()
            If _mailData.MailEmlFilePath <> "" Then
                ' The EML copy comes from pMsg through SaveMsgFile, so its content follows
                ' CreateMailContent rather than the EWS message.
                SaveMsgFile(pMsg, _mailData.MailEmlFilePath, False)
            End If

            Return True
        Catch ex As Exception
            AddErrorMsg("EWS - Fehler: " & vbCrLf & vbCrLf & ex.ToString())
            RaiseEvent OnEmailSended(_mailData, False, ex.Message)
            Return False
        End Try
    End Function


    Private Function SplitAddresses(pMailAddresses As String) As List(Of String)
        Dim result As New List(Of String)

        ' The input first passes through C_MailChecking.ValidEmailAddress, and its result is split
        ' on semicolons and commas. For example, a result of "p1; p2,," gives the two entries p1
        ' and p2.
        Dim validatedAddresses As String = C_MailChecking.ValidEmailAddress(pMailAddresses, "")
        Dim addresses As String() = validatedAddresses.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
        For Each address As String In addresses
            ' Trim whitespace from each address
            Dim trimmedAddress As String = address.Trim()
            If trimmedAddress <> "" Then
                result.Add(trimmedAddress)
            End If
        Next

        Return result
    End Function

    Private Sub SaveMsgFile(pMessage As MailMessage, ByRef pFilename As String, Optional pAddUnsentHeader As Boolean = True)
        Try
            ' Temporärer Ordner für den PickupDirectory-Mode, um eine EML sicher zu erstellen
            Dim tempFolder As String = Path.Combine(Path.GetDirectoryName(pFilename), "WfpEMLTemp")
            If Not Directory.Exists(tempFolder) Then
                Directory.CreateDirectory(tempFolder)
            End If

            ' Variante: Mit PickupDirectory und System.Net.Mail
            Using smtp As New System.Net.Mail.SmtpClient()
                ' Pickup mode writes the message as a .eml file with a generated name instead of
                ' contacting a server, which is why the newest file has to be looked up
                ' afterwards.
                smtp.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                smtp.PickupDirectoryLocation = tempFolder
                smtp.Send(pMessage)
            End Using

            ' Die erzeugte .eml Datei finden (nimmt die neueste im Ordner)
            Dim files = Directory.GetFiles(tempFolder, "*.eml")
            If files.Length > 0 Then
                ' Die zuletzt erstellte .eml Datei auswählen
                Dim emlFile As String = files.OrderByDescending(Function(f) File.GetCreationTime(f)).First()

                ' Endgültige Datei speichern und temp-Datei löschen
                File.Copy(emlFile, pFilename, True)
                ' The target is overwritten if it exists and the temp file is removed, while the
                ' temp folder itself stays in place.
                File.Delete(emlFile)
            End If

            ' Wenn gewünscht, Header X-Unsent ergänzen
            If pAddUnsentHeader Then
                ' The header becomes the first line in front of the existing headers, so a file
                ' that started with "From: ..." then starts with "X-Unsent: 1".
                Dim content As String = File.ReadAllText(pFilename, Encoding.UTF8)
                content = "X-Unsent: 1" & Environment.NewLine & content
                File.WriteAllText(pFilename, content, Encoding.UTF8)
            End If

        Catch ex As Exception
            AddErrorMsg("Error: Exporting EML" & vbCrLf & ex.Message)
            ' pFilename is ByRef, so the value the caller passed, such as
            ' _mailData.MailEmlFilePath, is set to an empty string on failure, and later sends
            ' skip the export.
            pFilename = ""
        End Try
    End Sub


#Region "Graph Client sende Mails"
    ''' <summary>
    ''' Ruft ein OAuth2-Token für Microsoft Graph unter Verwendung von Anwendungsberechtigungen ab.
    ''' </summary>
    ''' <returns>Den Zugriffstoken als Zeichenfolge oder Nothing bei einem Fehler.</returns>
    Private Async Function GetGraphAccessTokenAsync() As Task(Of String)
        ' Diese Methode verwendet den Client Credentials Grant Flow (Application Permissions),
        ' der für serverseitige Prozesse geeignet ist, die nicht auf einen bestimmten Benutzer beschränkt sind.
        ' Für den Benutzernamen und das Passwort, die in der XML hinterlegt sind,
        ' wird hier angenommen, dass sie für die Authentifizierung bei Anwendungsberechtigungen verwendet werden
        ' oder dass die Anwendung so konfiguriert ist, dass sie ohne explizite Benutzeranmeldung im Kontext
        ' einer bestimmten technischen oder Dienstkonto-Identität arbeitet. In vielen Fällen bei Graph API
        ' mit Application Permissions wird der Benutzername nicht direkt im Tokenabruf verwendet.
        ' Wir konzentrieren uns auf Client ID und Secret für den OAuth2-Grant.
        Try
            Using tokenHttpClient As New HttpClient()
                Dim tokenEndpoint As String = $"https://login.microsoftonline.com/{_mailSettings.AplicationTenantId}/oauth2/v2.0/token"
                Dim requestData As New Dictionary(Of String, String) From {
                        {"client_id", _mailSettings.AplicationClientId},
                        {"client_secret", _mailSettings.AplicationSecret},
                        {"scope", "https://graph.microsoft.com/.default"}, ' .default für Application-Permissions
                        {"grant_type", "client_credentials"}
                    }
                Dim content As New FormUrlEncodedContent(requestData)
                Dim response = Await tokenHttpClient.PostAsync(tokenEndpoint, content)
                Dim responseBody = Await response.Content.ReadAsStringAsync()

                ' Any failure, including a missing access_token that makes GetProperty throw, is
                ' written to the console and returned as Nothing, which Send_Client_Graph reports
                ' as a token error.
                If response.IsSuccessStatusCode Then
                    ' Token aus der JSON-Antwort parsen
                    Dim root = JsonDocument.Parse(responseBody).RootElement
                    Dim accessToken = root.GetProperty("access_token").GetString()
                    Return accessToken
                Else
                    Console.WriteLine("Token Error: " & responseBody)
                    Return Nothing
                End If
            End Using
        Catch ex As Exception
            Console.WriteLine("GetAccessToken Error: " & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns "" on success. Otherwise returns the error body (the status when the body is empty)
    ''' or the exception message, after adding it to the errors.
    ''' </summary>
    Private Async Function SendMailViaGraphApiAsync(accessToken As String, messageObject As Object) As Task(Of String)
        Try
            Using client As New HttpClient()
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " & accessToken)

                ' The mail is sent from the mailbox that SmtpFrom names, which must be a user id
                ' or principal name that Graph accepts. MailFrom in the mail data does not enter
                ' the Graph request.
                Dim endpoint As String = $"https://graph.microsoft.com/v1.0/users/{_mailSettings.SmtpFrom}/sendMail"

                Dim jsonOptions As New JsonSerializerOptions() With {
                    .PropertyNamingPolicy = JsonNamingPolicy.CamelCase,
                    .WriteIndented = False,
                    .DefaultIgnoreCondition = Json.Serialization.JsonIgnoreCondition.WhenWritingNull
                }

                ' Nothing values are skipped, so the optional recipient and attachment arrays
                ' appear in the JSON only when they have entries.
                Dim jsonBody = JsonSerializer.Serialize(messageObject, jsonOptions)
                Dim content As New StringContent(jsonBody, Encoding.UTF8, "application/json")

                Dim response = Await client.PostAsync(endpoint, content)

                If response.IsSuccessStatusCode Then
                    Return ""
                Else
                    Dim body = Await response.Content.ReadAsStringAsync()
                    Console.WriteLine($"SendMail Error ({response.StatusCode}): {body}")
                    AddErrorMsg($"Graph API Error ({response.StatusCode}): {body}")
                    Return If(body <> "", body, response.StatusCode.ToString())
                End If
            End Using
        Catch ex As Exception
            Console.WriteLine("SendMail Error: " & ex.Message)
            AddErrorMsg("SendMail Error: " & ex.Message)
            Return ex.Message
        End Try
    End Function

    Private Function Send_Client_Graph(pMsg As MailMessage) As Boolean
        Try
            Dim accessToken As String = Nothing
            Try
                ' Task.Run moves the async call to the thread pool and .Result blocks until it
                ' ends, so a synchronization context on the calling thread cannot deadlock the
                ' await. Exceptions arrive wrapped in an AggregateException.
                accessToken = System.Threading.Tasks.Task.Run(Async Function() Await GetGraphAccessTokenAsync()).Result
                If String.IsNullOrEmpty(accessToken) Then
                    AddErrorMsg("Graph-Token Fehler: Could not obtain access token")
                    RaiseEvent OnEmailSended(_mailData, False, "Could not obtain access token")
                    Return False
                End If
            Catch ex As Exception
                AddErrorMsg("Graph-Token Fehler: " & vbCrLf & vbCrLf & ex.ToString())
                RaiseEvent OnEmailSended(_mailData, False, ex.Message)
                Return False
            End Try

            ' 2. Prepare email message object for Graph API
            Dim msgGraph As Object = Nothing
            Try
                msgGraph = CreateGraphMailContent()
            Catch ex As Exception
                AddErrorMsg("Graph-CreateContent Fehler: " & vbCrLf & vbCrLf & ex.ToString())
                RaiseEvent OnEmailSended(_mailData, False, ex.Message)
                Return False
            End Try

            ' 3. Send the email via Graph API
            Try
                Dim returnString As String = System.Threading.Tasks.Task.Run(Async Function() Await SendMailViaGraphApiAsync(accessToken, msgGraph)).Result
                ' An empty string from SendMailViaGraphApiAsync means success, and any other text
                ' is the error passed on to the event.
                Send_Client_Graph = (returnString = "")

                If Send_Client_Graph Then
                    CleaErrors()
                    If _mailData.MailEmlFilePath <> "" Then
                        SaveMsgFile(pMsg, _mailData.MailEmlFilePath, False)
                    End If
                Else
                    AddErrorMsg("Graph-Send Fehler: Email could not be sent")
                    RaiseEvent OnEmailSended(_mailData, False, $"Graph-Send Fehler: {returnString}")
                End If
            Catch ex As Exception
                AddErrorMsg("Graph-Send Fehler: " & vbCrLf & vbCrLf & ex.ToString())
                RaiseEvent OnEmailSended(_mailData, False, ex.Message)
                Return False
            End Try

        Catch ex As Exception
            AddErrorMsg("Graph Fehler: " & vbCrLf & vbCrLf & ex.ToString())
            RaiseEvent OnEmailSended(_mailData, False, ex.Message)
            Return False
        End Try
        Return Send_Client_Graph
    End Function
#End Region

#Region "MailKit"
    Private Function Send_Client_MailKit(pMsg As MailMessage) As Boolean
        Send_Client_MailKit = False

        ' The System.Net message is converted to MIME once, and pMsg is kept for the EML copy.
        Dim mailkitMsg As MimeKit.MimeMessage = MimeKit.MimeMessage.CreateFromMailMessage(pMsg)


        Using mailkitClient As New MailKit.Net.Smtp.SmtpClient()
            ' The server certificate is accepted only when there are no SSL policy errors.
            mailkitClient.ServerCertificateValidationCallback = Function(s, c, h, e) e = SslPolicyErrors.None

            If _mailSettings.SmtpDomain <> "" Then
                ' LocalDomain is the name MailKit announces in its EHLO greeting.
                mailkitClient.LocalDomain = _mailSettings.SmtpDomain
            End If

            ' With Auto, MailKit chooses implicit TLS or STARTTLS from the port and the server's
            ' capabilities.
            Dim SecureSocketOptions As SecureSocketOptions = SecureSocketOptions.Auto
            Try
                mailkitClient.Connect(_mailSettings.SmtpHost, _mailSettings.SmtpPort, SecureSocketOptions)
                If Not mailkitClient.IsConnected Then
                    AddErrorMsg("Connection-Fehler: The connection to the server is not established")
                    RaiseEvent OnEmailSended(_mailData, False, "The connection to the server is not established")
                    Return False
                End If

            Catch exSMTP As SmtpCommandException
                AddErrorMsg("MailKit.Smtp-Connect Fehler: " & vbCrLf & vbCrLf & exSMTP.ToString())
                RaiseEvent OnEmailSended(_mailData, False, exSMTP.Message)
                Return False

            Catch exSMTP As SmtpProtocolException
                AddErrorMsg("MailKit.Protocol-Connect Fehler: " & vbCrLf & vbCrLf & exSMTP.ToString())
                RaiseEvent OnEmailSended(_mailData, False, exSMTP.Message)
                Return False

            Catch ex As Exception
                AddErrorMsg("MailKit-Connect Fehler: " & vbCrLf & vbCrLf & ex.ToString())
                RaiseEvent OnEmailSended(_mailData, False, ex.Message)
                Return False

            End Try


            Try
                ' Note: only needed if the SMTP server requires authentication
                ' Disable our default authentication for basic the server
                ' connection, as we'll be wanting to use OAuth2 mechanism below.
                If _mailSettings.UseUserCredentials Then
                    If _mailSettings.SendAuthType = C_MailConfigaration.AuthType.OAuth2 Then
                        ' Get access token from Azure AD for OAuth2 authentication
                        Dim oauth2 As SaslMechanismOAuth2 = Nothing

                        ' Blocks on the cached token lookup as the Graph path does. A token fetch
                        ' failure comes back as an AggregateException and the general Catch below
                        ' handles it.
                        oauth2 = System.Threading.Tasks.Task.Run(Async Function() Await C_MailTokenManager.GetValidTokenAsync(_mailSettings)).Result
                        mailkitClient.Authenticate(oauth2)
                    Else
                        mailkitClient.Authenticate(_mailSettings.SmtpUserName, _mailSettings.SmtpPassword)
                    End If

                    If Not mailkitClient.IsAuthenticated Then
                        AddErrorMsg("Authenticate-Fehler: User is not authenticated")
                        RaiseEvent OnEmailSended(_mailData, False, "User is not authenticated")
                        Return False
                    End If
                End If

            Catch exSMTP As SmtpCommandException
                AddErrorMsg("MailKit.Smtp-Authenticate Fehler: " & vbCrLf & vbCrLf & exSMTP.ToString())
                RaiseEvent OnEmailSended(_mailData, False, exSMTP.Message)
                Return False

            Catch exSMTP As SmtpProtocolException
                AddErrorMsg("MailKit.Protocol-Authenticate Fehler: " & vbCrLf & vbCrLf & exSMTP.ToString())
                RaiseEvent OnEmailSended(_mailData, False, exSMTP.Message)
                Return False

            Catch ex As Exception
                AddErrorMsg("MailKit-Authenticate Fehler: " & vbCrLf & vbCrLf & ex.ToString())
                RaiseEvent OnEmailSended(_mailData, False, ex.Message)
                Return False

            End Try

            If _mailData.IsUrgent Then
                ' Urgent maps to the highest MIME priority header for urgent mail.
                mailkitMsg.Priority = MimeKit.MessagePriority.Urgent
            End If

            Try

                ' The EML copy is written before the clean disconnect. An exception anywhere in
                ' this block leaves through the Using, which disposes the client, and the return
                ' value stays False.
                mailkitClient.Send(mailkitMsg)
                CleaErrors()
                If _mailData.MailEmlFilePath <> "" Then
                    SaveMsgFile(pMsg, _mailData.MailEmlFilePath, False)
                End If
                mailkitClient.Disconnect(True)
                Return True

            Catch exSMTP As SmtpCommandException
                AddErrorMsg("MailKit.Smtp Fehler: " & vbCrLf & vbCrLf & exSMTP.ToString())
                RaiseEvent OnEmailSended(_mailData, False, exSMTP.Message)

            Catch exSMTP As SmtpProtocolException
                AddErrorMsg("MailKit.Protocol Fehler: " & vbCrLf & vbCrLf & exSMTP.ToString())
                RaiseEvent OnEmailSended(_mailData, False, exSMTP.Message)

            Catch ex As Exception
                AddErrorMsg("MailKit Fehler: " & vbCrLf & vbCrLf & ex.ToString())
                RaiseEvent OnEmailSended(_mailData, False, ex.Message)

            End Try

        End Using

    End Function
#End Region


    ''' <summary>
    ''' Only checks that settings and data exist, and their own ValidData runs in SendEmail. Returns
    ''' the base IsValid after clearing errors and adding any messages.
    ''' </summary>
    Public Overrides Function ValidData() As Boolean
        CleaErrors()
        If _mailSettings Is Nothing Then
            AddErrorMsg("Mail Einstellungen sind nicht vorhanden.")
        End If
        If _mailData Is Nothing Then
            AddErrorMsg("Mail Data sind nicht vorhanden.")
        End If

        Return IsValid
    End Function

End Class
