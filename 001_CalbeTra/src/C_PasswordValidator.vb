''' <summary>
''' Checks a password against a PasswordConfig policy and reports every broken rule, not only the
''' first. Validate starts from a result that counts as valid, and for each failed check it clears
''' IsValid and adds an error with a code and a German message. A null or empty password stops at
''' once with a single error. Callers read IsValid, join the messages, or look up a specific error
''' by its code. The nested config defaults to a minimum length of 8 and requires every character
''' class.
''' </summary>
Public Class C_PasswordValidator

	Private ReadOnly _policy As PasswordConfig

	Public Sub New(policy As PasswordConfig)
		' Rejecting null here lets Validate read the policy without further checks.
		If policy Is Nothing Then Throw New ArgumentNullException(NameOf(policy))
		_policy = policy
	End Sub

	Public Function Validate(password As String) As PasswordValidationResult
		Dim result As New PasswordValidationResult()

		' leer
		If String.IsNullOrEmpty(password) Then
			result.IsValid = False
			result.AddError(code:="FE-PW-04", messageText:="Das Passwort darf nicht leer sein.")
			Return result
		End If

		' Länge
		If password.Length < _policy.MinimumLength Then
			result.IsValid = False
			' The length check does not return, so the checks below still run: under the defaults,
			' "abc" yields FE-PW-05, 07, 08 and 09. The minimum is stored as Parameter so a caller
			' can rebuild the message.
			result.AddError(code:="FE-PW-05", messageText:=$"Das Passwort muss mindestens {_policy.MinimumLength} Zeichen lang sein.", paramData:=_policy.MinimumLength)
		End If

		' Kleinbuchstaben
		If _policy.RequireLowercase AndAlso Not password.Any(AddressOf Char.IsLower) Then
			result.IsValid = False
			result.AddError(code:="FE-PW-06", messageText:="Das Passwort muss Kleinbuchstaben (a-z) enthalten.")
		End If

		' Großbuchstaben
		If _policy.RequireUppercase AndAlso Not password.Any(AddressOf Char.IsUpper) Then
			result.IsValid = False
			result.AddError(code:="FE-PW-07", messageText:="Das Passwort muss Großbuchstaben (A-Z) enthalten.")
		End If

		' Ziffern
		If _policy.RequireDigits AndAlso Not password.Any(AddressOf Char.IsDigit) Then
			result.IsValid = False
			result.AddError(code:="FE-PW-08", messageText:="Das Passwort muss Zahlen (0-9) enthalten.")
		End If

		' Sonderzeichen
		If _policy.RequireSpecialCharacters AndAlso Not HasSpecialCharacter(password) Then
			result.IsValid = False
			result.AddError(code:="FE-PW-09", messageText:="Das Passwort muss Sonderzeichen enthalten (!@#$%...).")
		End If

		Return result
	End Function

	''' <summary>
	''' Any character that is not a letter or digit counts, so a space or underscore meets the rule.
	''' </summary>
	Private Shared Function HasSpecialCharacter(password As String) As Boolean
		' Anpassbar je nach Policy
		Return password.Any(Function(c) Not Char.IsLetterOrDigit(c))
	End Function


	Public Class PasswordValidationResult
		''' <summary>
		''' Only explicit assignments clear this; AddError leaves it unchanged.
		''' </summary>
		Public Property IsValid As Boolean = True
		Public Property Errors As New List(Of C_ValidError)

		Public Function AddError(messageText As String) As C_ValidError
			Dim err As New C_ValidError("", messageText)
			Errors.Add(err)
			Return err
		End Function
		Public Function AddError(code As String, messageText As String, Optional paramData As Object = Nothing) As C_ValidError
			Dim err As New C_ValidError(code, messageText)
			err.Parameter = paramData
			Errors.Add(err)
			Return err
		End Function

		Public Function GetErrorMessage() As String
			Return String.Join(Environment.NewLine, Errors.Select(Function(e) e.Message))
		End Function

		Public Function HasError(code As String) As Boolean
			' Codes are compared exactly, and errors from the one-argument AddError carry an empty
			' code.
			Return Errors.Any(Function(e) e.Code = code)
		End Function

		Public Function GetError(code As String) As C_ValidError
			Return Errors.FirstOrDefault(Function(e) e.Code = code)
		End Function
	End Class

	Public Class PasswordConfig
		Public Property MinimumLength As Integer = 8
		Public Property RequireLowercase As Boolean = True
		Public Property RequireUppercase As Boolean = True
		Public Property RequireDigits As Boolean = True
		Public Property RequireSpecialCharacters As Boolean = True
	End Class
End Class
