Imports System.Net.Mail

''' <summary>
''' One mail for C_MailClient: sender, recipients (separated by ";" or ","), subject, body (or an
''' alternate view when IsBodyView), attachment files and where to keep an EML copy.
''' </summary>
Public Class C_MailData
    Inherits C_ValidData

    Public Property MailFrom As String = ""
    Public Property MailTo As String = ""
    Public Property MailCC As String = ""
    Public Property MailBCC As String = ""
    Public Property MailSubject As String = ""
    Public Property MailBody As String = ""
    Public Property IsBodyView As Boolean
    Public Property MailBodyView As AlternateView
    Public Property IsUrgent As Boolean
    Public Property MailAttachment As New List(Of String)
    Public Property MailEmlFilePath As String = ""

    Public Sub AddAttachemnt(pFileName As String)
        MailAttachment.Add(pFileName)
    End Sub

    ''' <summary>
    ''' A copy with its own attachment list.
    ''' </summary>
    Public Function CopyValues() As C_MailData
        Dim copy As C_MailData = DirectCast(MemberwiseClone(), C_MailData)
        copy.MailAttachment = New List(Of String)(MailAttachment)
        copy.CleaErrors()
        Return copy
    End Function

    ''' <summary>
    ''' A mail cannot go without one valid recipient, nor without its alternate view when IsBodyView is set.
    ''' </summary>
    Public Overrides Function ValidData() As Boolean
        CleaErrors()
        If C_MailChecking.ValidEmailAddress(MailTo & ";" & MailCC & ";" & MailBCC, "") = "" Then AddErrorMsg("Kein gültiger Empfänger.")
        If IsBodyView AndAlso MailBodyView Is Nothing Then AddErrorMsg("Die Ansicht des Textes (MailBodyView) fehlt.")
        Return IsValid
    End Function

End Class
