' Holds application-wide shared state: a database capability flag that is detected lazily, a
' running flag, the SQL script folder and the current action mode. ActionMode is a string-backed
' mode type with three predefined shared instances.
Imports WfpCommCore
Imports WfpDALCore

Public Class C_Main


    Private Shared _strSqlDirPath As String
    Private Shared _alnofenActionMode As ActionMode

    ''' <summary>
    ''' -1 means not yet checked; the first IsWfpNG read queries the database once and caches 0 or 1
    ''' for all later reads.
    ''' </summary>
    Private Shared _isMidetorNg As Integer = -1
    Public Shared ReadOnly Property IsWfpNG As Boolean
        Get
            If _isMidetorNg < 0 Then
                ' Counts user tables (Type U) named T_GMAP_PROVIDER; a count of zero means the
                ' table is absent.
                If C_Data.Table(" SELECT  COUNT(name)  FROM dbo.sysobjects  WHERE   id = OBJECT_ID(N'T_GMAP_PROVIDER')  AND Type = N'U' ").Rows(0).Item(0) = 0 Then
                    _isMidetorNg = 0
                Else
                    _isMidetorNg = 1
                End If
            End If

            Return _isMidetorNg = 1
        End Get
    End Property

    Private Shared _isRunning As Boolean = False
    Public Shared Property IsAppRunning() As Boolean
        Get
            Return _isRunning
        End Get
        Set
            _isRunning = Value
        End Set
    End Property

    Public Shared Property SqlScriptDirPath() As String
        Get
            Return _strSqlDirPath
        End Get
        Set
            _strSqlDirPath = Value
        End Set
    End Property

    Public Shared Property AlnofenActionMode As ActionMode
        Get
            Return _alnofenActionMode
        End Get
        Set
            _alnofenActionMode = Value
        End Set
    End Property
End Class

Public Class ActionMode

    Private strAction As String
    Public Shared ReadOnly EditMode As ActionMode = New ActionMode("ACTION1")
    Public Shared ReadOnly ReadMode As ActionMode = New ActionMode("ACTION2")
    Public Shared ReadOnly StandartMode As ActionMode = New ActionMode("STANDART")

    Private Sub New(key As String)
        Me.strAction = key
    End Sub

    Public Overrides Function ToString() As String
        Return strAction
    End Function

    ''' <summary>
    ''' Always creates a new instance, and ActionMode does not override Equals, so
    ''' GetModeByName("ACTION1") has the same ToString as EditMode but is not the same object.
    ''' </summary>
    Public Shared Function GetModeByName(ActionName) As ActionMode
        Return New ActionMode(ActionName)
    End Function

End Class
