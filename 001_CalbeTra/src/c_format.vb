Public Class c_format

	'The value formatted with the format (VB format strings, e.g. "000000", "0.00"); Nothing gives ""
	Public Shared Function to_string(ByVal value As Object, ByVal format As String) As String
		Return Microsoft.VisualBasic.Format(value, format)
	End Function

End Class
