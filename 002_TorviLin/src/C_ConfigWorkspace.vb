' Stores per-workspace UI state (a display name plus the navigation bar's selected link, active
' group and collapsed flag) in a single JSON file, with entries keyed by workspace path.
' loadWorkspace reads the whole file and returns the first entry whose Path matches. saveWorkspace
' reloads the whole file, either appends the given entry or copies its Name and ConfigNavBar onto
' the matching one, then writes everything back. When the file or the entry is missing, loading
' returns a default FormWorkspace (empty strings, collapsed nav bar), so callers never receive
' Nothing.
Imports System.IO
Imports Newtonsoft.Json
Imports WfpCommCore

Public Class C_ConfigWorkspace

    Private pathConfigJson As String

    Public Sub New()
        ' The JSON file lives in a fixed subfolder of the startup path; nothing here creates that
        ' folder, so it must already exist for saveWorkspace to write the file.
        pathConfigJson = Path.Combine(Application.StartupPath, "Templates_Arbeitsbereich", "ConfigArbeitsbereich.json")
    End Sub

    ''' <summary>
    ''' Returns Nothing when the file does not exist; if the file content is not valid JSON, the
    ''' JsonConvert exception reaches the caller.
    ''' </summary>
    Private Function getConfiguration() As FormConfiguration
        If IO.File.Exists(pathConfigJson) Then
            Dim jsonValue As String = IO.File.ReadAllText(pathConfigJson)
            Return JsonConvert.DeserializeObject(Of FormConfiguration)(jsonValue)
        End If
        Return Nothing
    End Function

    Private Function getWorkspace(pathWorkspace As String) As FormWorkspace
        Dim configWorkspace = New FormWorkspace()
        If IO.File.Exists(pathConfigJson) Then
            Dim configuration = getConfiguration()
            If configuration IsNot Nothing Then
                configWorkspace = (From w In configuration.ConfigWorkspace Where w.Path = pathWorkspace).FirstOrDefault()
            End If
        End If
        If configWorkspace Is Nothing Then Return New FormWorkspace() Else Return configWorkspace
    End Function


    Public Function loadWorkspace(pathWorkspace As String) As FormWorkspace
        loadWorkspace = getWorkspace(pathWorkspace)
    End Function


    Public Function saveWorkspace(cfgWorkspace As FormWorkspace) As Boolean
        Dim result As Boolean

        Dim configWorkspace = New FormWorkspace()
        Dim configurationObjekt = getConfiguration()
        If IO.File.Exists(pathConfigJson) AndAlso configurationObjekt IsNot Nothing Then
            ' The entry of the configuration that is written below, so that the changes reach the file.
            configWorkspace = If(configurationObjekt.ConfigWorkspace.FirstOrDefault(Function(w) w.Path = cfgWorkspace.Path), New FormWorkspace())
        End If

        If configurationObjekt Is Nothing Then configurationObjekt = New FormConfiguration()
        If configWorkspace.Path = "" Then
            configurationObjekt.ConfigWorkspace.Add(cfgWorkspace)
        Else
            configWorkspace.ConfigNavBar = cfgWorkspace.ConfigNavBar
            configWorkspace.Name = cfgWorkspace.Name
        End If

        Dim jsonValue As String = JsonConvert.SerializeObject(configurationObjekt)

        ' Errors from Delete are swallowed; a real problem then shows up in WriteAllText, which
        ' reports it and makes the method return False.
        Try
            If IO.File.Exists(pathConfigJson) Then
                IO.File.Delete(pathConfigJson)
            End If
        Catch ex As Exception
        End Try

        Try
            IO.File.WriteAllText(pathConfigJson, jsonValue)
            result = True
        Catch ex As Exception
            C_MssgBox.ucMssgBox("Fehler [Speichern Arbeitsbereich ]" & vbCrLf & ex.Message, ucMssgBoxTyp.Critical, "", "")
            result = False
        End Try

        Return result
    End Function


    Public Class FormConfiguration
        Public Property ConfigWorkspace As List(Of FormWorkspace)

        Public Sub New()
            ConfigWorkspace = New List(Of FormWorkspace)
        End Sub
    End Class

    Public Class FormWorkspace
        Public Property ConfigNavBar As FrmConfigNavBar
        Public Property Name As String ' MUSS in NEW gesetzt werden [beim Serialisieren wird es vom JsonConvert aufgerufen]
        Public Property Path As String

        ''' <summary>
        ''' The Path default of "" is what saveWorkspace relies on to recognise "no match found".
        ''' </summary>
        Public Sub New()
            Name = ""
            Path = ""
            ConfigNavBar = New FrmConfigNavBar()
        End Sub
    End Class

    Public Class FrmConfigNavBar
        Public Property SelectedLinkName As String
        Public Property ActiveGroupName As String
        Public Property Collapsed As Boolean

        Public Sub New()
            SelectedLinkName = ""
            ActiveGroupName = ""
            ' New nav bars start out collapsed.
            Collapsed = True
        End Sub
    End Class

End Class
