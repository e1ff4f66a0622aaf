Imports Microsoft.Data.SqlClient
Imports WfpDALCore

''' <summary>
''' Settings kept in the table OPTIONEN by PROPERTY_NAME (procedures of Schema.sql); the row with the
''' highest ID is read, a write changes every row of the name and adds one when there is none.
''' </summary>
Public Class C_Optionen
    Public Shared Function GetText(ByVal PropertyName As String) As String
        Dim Tab As DataTable = C_Data.Table("wfp_OPTIONEN_SEL", {C_Data.ParBindNVarCh("PROPERTY_NAME", 100, PropertyName)})
        Return If(Tab.Rows.Count = 0, "", Tab.Rows(0).Item("TEXT_VALUE").ToString)
    End Function

    Public Shared Sub SetText(ByVal PropertyName As String, ByVal Value As String)
        C_Data.ExecuteSQL("wfp_OPTIONEN_TEXT_UPD", C_Data.ParBindNVarCh("PROPERTY_NAME", 100, PropertyName), C_Data.ParBindNVarCh("TEXT_VALUE", -1, Value))
    End Sub

    Public Shared Sub SetDate(ByVal PropertyName As String, ByVal Value As Date)
        C_Data.ExecuteSQL("wfp_OPTIONEN_DATE_UPD", C_Data.ParBindNVarCh("PROPERTY_NAME", 100, PropertyName), New SqlParameter("@DATE_VALUE", SqlDbType.DateTime) With {.Value = Value})
    End Sub
End Class
