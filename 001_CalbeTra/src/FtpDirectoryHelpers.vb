Public Enum FtpDirectoryFormat

	''' <summary>
	''' The line has a *nix-style format such as drwxr-xr-x.
	''' </summary>
	Unix

	''' <summary>
	''' The line has a windows-style format.
	''' </summary>
	Windows

	''' <summary>
	''' It is not possible to determine the format of the line
	''' </summary>
	Unknown
End Enum

Class FtpDirectoryHelpers
	Shared Public BackSlash As String = "\"
	Shared Public ForwardSlash As String = "/"

	Shared Protected _slashes() As Char = {"/"c, "\"c}


End Class
