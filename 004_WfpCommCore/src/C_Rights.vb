' Caches per-user lists of tree-node tags from two stored procedures and answers read-only and
' visibility queries for a node tag against them. Calling either function with an empty tag clears
' and reloads its list. A non-empty query fills the list on first use only and otherwise reuses
' the cache. Both loads pass the same user id and the shared ACL id.
Imports WfpDALCore

Public Class C_Rights
    ''' <summary>
    ''' Tags of nodes the user may write to, filled only by IsNodeReadOnly("").
    ''' </summary>
    Private Shared _arrlNodeWritable As New ArrayList
    Private Shared _arrlNodeVisible As New ArrayList
    ''' <summary>
    ''' These flags turn True once a fill has run, so later lookups reuse the cached lists.
    ''' </summary>
    Private Shared _bolFillarrlNodeWritable As Boolean = False
    Private Shared _bolFillarrlNodeVisible As Boolean = False
    ''' <summary>
    '''   IsNodeReadOnly("") -> Liste befüllen
    '''   IsNodeReadOnly(Node-Tag) -> Node in liste suchen
    ''' </summary>
    Public Shared Function IsNodeReadOnly(ByVal NodeTag As String) As Boolean
        ' Stays False on the fill path, so IsNodeReadOnly("") itself returns False.
        Dim functionReturnValue As Boolean = False
        If NodeTag = "" Then
            _bolFillarrlNodeWritable = True
            '   --- Menu-/Node-Table      (ACL)
            _arrlNodeWritable.Clear()
            Dim Prozedur As String = "wfp_USERS_ACL_TREEVIEW_READ"
            Dim Tab As Data.DataTable
            ' ID_USERS is the deputy id when it is nonzero, otherwise the current user; e.g.
            ' ID_USER_VERTRETER = 0 and ID_User = 7 gives 7.
            Dim SqlPar() As Microsoft.Data.SqlClient.SqlParameter = {
            C_Data.ParBindInt32("ID_USERS", IIf(C_SharedData.ID_USER_VERTRETER = 0, C_SharedData.ID_User, C_SharedData.ID_USER_VERTRETER)),
            C_Data.ParBindInt32("ID_ACL", C_SharedData.ID_ACL)}
            Tab = C_Data.Table(Prozedur, SqlPar)
            ' Only the first column of each row is kept, as a string.
            For ii As Integer = 0 To Tab.Rows.Count - 1
                _arrlNodeWritable.Add(Tab.Rows.Item(ii).Item(0).ToString)
            Next
            Tab = Nothing
        Else
            If Not _bolFillarrlNodeWritable Then IsNodeReadOnly("")
            ' Read-only means missing from the writable list, so an unknown tag counts as
            ' read-only, as does every tag when no rows came back.
            functionReturnValue = Not _arrlNodeWritable.Contains(NodeTag)
        End If
        Return functionReturnValue
    End Function
    ''' <summary>
    '''   IsNodeVisible("") -> Liste befüllen
    '''   IsNodeVisible(Node-Tag) -> Node in liste suchen
    ''' </summary>
    Public Shared Function IsNodeVisible(ByVal NodeTag As String) As Boolean
        ' As in IsNodeReadOnly, an empty tag only reloads the list and returns False.
        Dim functionReturnValue As Boolean = False
        If NodeTag = "" Then
            _bolFillarrlNodeVisible = True
            '   --- Menu-/Node-Table      (ACL)
            _arrlNodeVisible.Clear()
            Dim Prozedur As String = "wfp_USERS_ACL_TREEVIEW_VISIBLE"
            Dim Tab As Data.DataTable
            Dim SqlPar() As Microsoft.Data.SqlClient.SqlParameter = {
            C_Data.ParBindInt32("ID_USERS", IIf(C_SharedData.ID_USER_VERTRETER = 0, C_SharedData.ID_User, C_SharedData.ID_USER_VERTRETER)),
            C_Data.ParBindInt32("ID_ACL", C_SharedData.ID_ACL)}
            Tab = C_Data.Table(Prozedur, SqlPar)
            For ii As Integer = 0 To Tab.Rows.Count - 1
                _arrlNodeVisible.Add(Tab.Rows.Item(ii).Item(0).ToString)
            Next
            Tab = Nothing
        Else
            If Not _bolFillarrlNodeVisible Then IsNodeVisible("")
            ' True only when the tag is among the visible nodes this procedure returned; same exact,
            ' case-sensitive match.
            functionReturnValue = _arrlNodeVisible.Contains(NodeTag)
        End If
        Return functionReturnValue
    End Function
End Class
