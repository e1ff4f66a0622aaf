''' <summary>
''' The language of the user interface, as the ini's wfpLanguage gives it ("DE", "EN", "RO").
''' </summary>
Public Class C_Loc

    Private Shared _language As String = "DE"

    ''' <summary>
    ''' The code in upper case; an empty value keeps "DE". The thread's UI culture follows it.
    ''' </summary>
    Public Shared Sub SetLanguage(ByVal Language As String)
        _language = If(String.IsNullOrWhiteSpace(Language), "DE", Language.Trim.ToUpper)
        Try
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(_language.ToLower)
        Catch ex As Globalization.CultureNotFoundException
        End Try
    End Sub

    Public Shared ReadOnly Property Language As String
        Get
            Return _language
        End Get
    End Property

End Class
