Public Class C_Licence
    ''' <summary>
    ''' The SQL of the licensed modules that C_SharedData.LizenzFill reads: one row per module with
    ''' MODULE, CAP, MODULE_ID and its key and count (NULL when the module has no licence row).
    ''' </summary>
    Public Function Lizenz_Modul() As String
        Return "SELECT M.MODULE, M.CAP, M.ID AS MODULE_ID, L.MODULE_KEY, L.ANZAHL " &
               "FROM LIZENZ_MODULE M LEFT JOIN LIZENZ L ON L.ID_LIZENZ_MODULE = M.ID ORDER BY M.ID"
    End Function
End Class
