' Stand-in for the client of the licence web service (a WCF service reference "MidetorNGWebService"):
' the licence server can't be had, so this client contacts no address and refuses every request,
' answering in the service's STATUS/DATA/STAT form (ERR_NR, ERR_INFO, ERR_TEXT).
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Namespace MidetorNGWebService

    Public Class LizenzKeyAnfordernRequest
        Public x_user As String
        Public x_pwd As String
        Public x_localData As String
        Public x_status As String
    End Class

    Public Class LizenzKeyAnfordernResponse
        Public x_status As String
    End Class

    Public Class ServiceClient

        Private ReadOnly _address As EndpointAddress

        ''' <summary>Keeps the address only to name it in the refusal; nothing is opened.</summary>
        Public Sub New(ByVal binding As Binding, ByVal remoteAddress As EndpointAddress)
            _address = remoteAddress
        End Sub

        ''' <summary>Refuses the request: ERR_TEXT is never "OK", and no key is given.</summary>
        Public Function LizenzKeyAnfordern(ByVal request As LizenzKeyAnfordernRequest) As LizenzKeyAnfordernResponse
            Dim stat As New XElement("STAT",
                New XElement("ERR_NR", "999"),
                New XElement("ERR_INFO", $"Lizenzserver {_address?.Uri} nicht erreichbar (Benutzer: {request.x_user})"),
                New XElement("ERR_TEXT", "Lizenzanforderung abgelehnt"))
            Return New LizenzKeyAnfordernResponse With {.x_status = New XElement("STATUS", New XElement("DATA", stat)).ToString}
        End Function

        Public Sub Close()
        End Sub

    End Class

End Namespace
