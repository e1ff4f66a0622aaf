Imports System.Net.Mail

Public Class C_MailChecking

    ''' <summary>
    ''' Returns the valid addresses of pAddresses (separated by ";" or ","), joined by ";". The entries
    ''' that are no valid mail address are left out and given back in pInvalidAddresses.
    ''' </summary>
    Public Shared Function ValidEmailAddress(pAddresses As String, ByRef pInvalidAddresses As String) As String
        Dim valid As New List(Of String), invalid As New List(Of String)
        For Each entry As String In If(pAddresses, "").Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            If entry.Trim() = "" Then Continue For
            Try
                Dim address As New MailAddress(entry.Trim())
                valid.Add(entry.Trim())
            Catch ex As FormatException
                invalid.Add(entry.Trim())
            End Try
        Next
        pInvalidAddresses = String.Join(";", invalid)
        Return String.Join(";", valid)
    End Function

End Class
