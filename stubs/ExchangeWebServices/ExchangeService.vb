' Stands in for Microsoft.Exchange.WebServices.Data (EWS Managed API), which is not served: only the
' members that CalbeTra's C_MailClient calls. EmailMessage.Send posts an EWS SOAP CreateItem request
' (MessageDisposition SendOnly) to the service Url with the service's credentials, and throws when the
' server answers with an HTTP error or a response class other than Success.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Security
Imports System.Xml.Linq

Public Enum ExchangeVersion
    Exchange2007_SP1
    Exchange2010
    Exchange2010_SP1
    Exchange2010_SP2
    Exchange2013
    Exchange2013_SP1
    Exchange2016
End Enum

Public Enum BodyType
    HTML
    Text
End Enum

Public Enum Importance
    Low
    Normal
    High
End Enum

Public Class ExchangeService
    Public Sub New(requestedServerVersion As ExchangeVersion)
        Version = requestedServerVersion
    End Sub
    Public ReadOnly Property Version As ExchangeVersion
    Public Property Url As Uri
    Public Property Credentials As ICredentials
    Public Property ServerCertificateValidationCallback As RemoteCertificateValidationCallback

    ' Posts one SOAP body to Url and returns the answer
    Friend Function PostSoap(body As XElement) As XDocument
        Dim soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim envelope As New XDocument(New XElement(soap + "Envelope",
            New XAttribute(XNamespace.Xmlns + "soap", soap.NamespaceName),
            New XAttribute(XNamespace.Xmlns + "t", EmailMessage.T.NamespaceName),
            New XAttribute(XNamespace.Xmlns + "m", EmailMessage.M.NamespaceName),
            New XElement(soap + "Header", New XElement(EmailMessage.T + "RequestServerVersion", New XAttribute("Version", Version.ToString()))),
            New XElement(soap + "Body", body)))
        Dim handler As New HttpClientHandler With {.Credentials = Credentials}
        If ServerCertificateValidationCallback IsNot Nothing Then
            handler.ServerCertificateCustomValidationCallback = Function(m, c, ch, e) ServerCertificateValidationCallback(m, c, ch, e)
        End If
        Using client As New HttpClient(handler)
            Dim content As New StringContent(envelope.Declaration?.ToString() & envelope.ToString(SaveOptions.DisableFormatting), Text.Encoding.UTF8, "text/xml")
            Dim response = client.PostAsync(Url, content).GetAwaiter().GetResult()
            Dim answer As String = response.Content.ReadAsStringAsync().GetAwaiter().GetResult()
            If Not response.IsSuccessStatusCode Then
                ' An HTTP error status throws HttpRequestException here, where the EWS Managed API
                ' raises ServiceRequestException.
                Throw New HttpRequestException($"The request failed with HTTP status {CInt(response.StatusCode)}: {response.ReasonPhrase}")
            End If
            Return XDocument.Parse(answer)
        End Using
    End Function
End Class

Public Class MessageBody
    Public Sub New(bodyType As BodyType, text As String)
        Me.BodyType = bodyType
        Me.Text = text
    End Sub
    Public Property BodyType As BodyType
    Public Property Text As String
End Class

''' <summary>
''' Recipients here are plain address strings, while the EWS Managed API collection holds
''' EmailAddress objects and only accepts a string as an Add overload.
''' </summary>
Public Class EmailAddressCollection
    Inherits List(Of String)
End Class

Public Class AttachmentCollection
    Inherits List(Of KeyValuePair(Of String, Byte()))
    ''' <summary>
    ''' This is a Sub that only records the name and bytes, whereas the EWS Managed API's
    ''' AddFileAttachment returns the FileAttachment it creates.
    ''' </summary>
    Public Sub AddFileAttachment(name As String, content As Byte())
        Add(New KeyValuePair(Of String, Byte())(name, content))
    End Sub
End Class

Public Class EmailMessage
    Friend Shared ReadOnly T As XNamespace = "http://schemas.microsoft.com/exchange/services/2006/types"
    Friend Shared ReadOnly M As XNamespace = "http://schemas.microsoft.com/exchange/services/2006/messages"
    Private ReadOnly _service As ExchangeService

    Public Sub New(service As ExchangeService)
        _service = service
    End Sub
    Public Property Subject As String
    Public Property Body As MessageBody
    Public Property Importance As Importance = Importance.Normal
    Public ReadOnly Property ToRecipients As New EmailAddressCollection
    Public ReadOnly Property CcRecipients As New EmailAddressCollection
    Public ReadOnly Property BccRecipients As New EmailAddressCollection
    Public ReadOnly Property Attachments As New AttachmentCollection

    ' Sends the message without keeping a copy (CreateItem, SendOnly); element order as the EWS schema wants it
    Public Sub Send()
        Dim msg As New XElement(T + "Message", New XElement(T + "Subject", If(Subject, "")))
        If Body IsNot Nothing Then msg.Add(New XElement(T + "Body", New XAttribute("BodyType", Body.BodyType.ToString()), If(Body.Text, "")))
        If Attachments.Count > 0 Then
            msg.Add(New XElement(T + "Attachments", Attachments.Select(Function(a) New XElement(T + "FileAttachment",
                New XElement(T + "Name", a.Key), New XElement(T + "Content", Convert.ToBase64String(a.Value))))))
        End If
        msg.Add(New XElement(T + "Importance", Importance.ToString()))
        For Each r In {("ToRecipients", ToRecipients), ("CcRecipients", CcRecipients), ("BccRecipients", BccRecipients)}
            If r.Item2.Count > 0 Then
                msg.Add(New XElement(T + r.Item1, r.Item2.Select(Function(a) New XElement(T + "Mailbox", New XElement(T + "EmailAddress", a)))))
            End If
        Next
        Dim answer = _service.PostSoap(New XElement(M + "CreateItem", New XAttribute("MessageDisposition", "SendOnly"),
                                                    New XElement(M + "Items", msg)))
        Dim result = answer.Descendants(M + "CreateItemResponseMessage").FirstOrDefault()
        If result Is Nothing Then Throw New InvalidOperationException("The EWS answer holds no CreateItemResponseMessage.")
        ' An answer whose ResponseClass is not Success throws InvalidOperationException here,
        ' where the EWS Managed API throws ServiceResponseException.
        If CStr(result.Attribute("ResponseClass")) <> "Success" Then
            Throw New InvalidOperationException($"EWS: {CStr(result.Element(M + "ResponseCode"))} {CStr(result.Element(M + "MessageText"))}".Trim())
        End If
    End Sub
End Class
