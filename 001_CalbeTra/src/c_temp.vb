Imports System.IO

Public Class c_temp

	'Writes the text into a new temporary file and returns the file name
	Public Shared Function writeToTempFile(ByVal str As String) As String
		Dim tempFileName As String = Path.GetTempFileName()
		Dim fs As New FileStream(tempFileName, FileMode.Append, FileAccess.Write)
		Dim sw As New StreamWriter(fs)
		sw.BaseStream.Seek(0, SeekOrigin.End)
		If str <> "" Then
			sw.WriteLine(str)
		End If
		sw.Flush()
		sw.Close()
		Return tempFileName
	End Function

End Class
