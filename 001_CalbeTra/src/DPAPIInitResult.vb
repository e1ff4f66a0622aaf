Public Enum DPAPIInitResult
	Success              ' DPAPI enabled and successfully unlocked
	DPAPIDisabled        ' DPAPI is disabled in settings
	NoRecordFound        ' DPAPI enabled, but no credential active yet in Vault / no Masterpassword found
	MasterPasswordInvalid ' DPAPI enabled, but Master Password could not be verified
	[Error]          		' An internal error occurred
End Enum
