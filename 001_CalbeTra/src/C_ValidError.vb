''' <summary>
''' Holds one validation failure: a lookup code, the message text and an optional Parameter value,
''' such as a minimum length.
''' </summary>
Public Class C_ValidError
	Public Property Code As String
	Public Property Message As String
	Public Property Parameter As Object

	Public Sub New(code As String, message As String)
		Me.Code = code
		Me.Message = message
	End Sub
	Public Sub New(code As String, message As String, parameter As Object)
		Me.Code = code
		Me.Message = message
		Me.Parameter = parameter
	End Sub
End Class
