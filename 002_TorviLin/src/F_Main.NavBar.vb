' Builds and runs the main ribbon window. One shared form instance reads ribbon and group settings
' from the XML ini file and sets the status captions. It then fills the navigation bar with one
' item per .sql script found in the script directory and its direct subfolders. Clicking an item
' passes the script path, kept in the item Tag, to ucMain.RefreshData and rebuilds the report
' popup menu from matching .repx templates. EnableEditButtons switches ribbon, grid and nav bar
' between browse and edit state, and a custom action sends the grid row IDs to a configured stored
' procedure.
Imports System.ComponentModel
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraNavBar.ViewInfo
Imports Microsoft.Data.SqlClient
Imports WfpCommCore
Imports WfpCommCore.C_MssgBox
Imports WfpCommCore.C_SharedData
Imports WfpDALCore
Imports WfpDALCore.C_Data
Imports TorviLin.C_Main
Imports WfpOpenXMLCore.C_XML

Partial Public Class F_Main
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

#Region " Class Center "

    ''' <summary>
    ''' Creates the shared form on first call only; bolLoad is set only after Run has finished, and
    ''' later calls return the same instance without running setup again.
    ''' </summary>
    Public Shared Function GetMainForm() As F_Main

        If mainForm Is Nothing Then
            mainForm = New F_Main()
            mainForm.Run()
            mainForm.bolLoad = True
        End If
        Return mainForm

    End Function

    ''' <summary>
    ''' Gives other code the map control that lives inside ucMain.
    ''' </summary>
    Private ReadOnly Property MapControl As GMap.NET.WindowsForms.GMapControl
        Get
            Return ucMain.gmcGMap
        End Get
    End Property

#End Region 'Class Center

    Public Sub New()

        'This call is required by the designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Builds and collapses the nav bar first, then applies ribbon settings, the start state and
    ''' the status captions.
    ''' </summary>
    Private Sub Run()

        InitNavBarControl()
        nbcMain.OptionsNavPane.NavPaneState = NavPaneState.Collapsed

        '<RibbonStyle val="DEFAULT"></RibbonStyle>
        '<RibbonStyle val="OFFICE2007"></RibbonStyle>
        '<RibbonStyle val="OFFICE2010"></RibbonStyle>
        '<RibbonStyle val="MACOFFICE"></RibbonStyle>
        '<RibbonStyle val="TABLETOFFICE"></RibbonStyle>
        '<RibbonStyle val="OFFICEUNIVERSAL"></RibbonStyle>
        Select Case UCase(IniXmlConfigRibbonKey("RibbonStyle", IniFilePath))
            ' The key is compared in upper case, so "office2010" selects Office2010; an empty,
            ' missing or unknown value falls through to Office2013.
            Case "DEFAULT"
                rcMain.RibbonStyle = RibbonControlStyle.Default
            Case "OFFICE2007"
                rcMain.RibbonStyle = RibbonControlStyle.Office2007
            Case "OFFICE2010"
                rcMain.RibbonStyle = RibbonControlStyle.Office2010
            Case "MACOFFICE"
                rcMain.RibbonStyle = RibbonControlStyle.MacOffice
            Case "TABLETOFFICE"
                rcMain.RibbonStyle = RibbonControlStyle.TabletOffice
            Case "OFFICEUNIVERSAL"
                rcMain.RibbonStyle = RibbonControlStyle.OfficeUniversal
            Case Else
                rcMain.RibbonStyle = RibbonControlStyle.Office2013
        End Select

        ' Only the exact value "0" hides the expand button; an empty or missing key shows it.
        Dim bolShowExpButton As Boolean = (IniXmlConfigRibbonKey("ShowExpButton", IniFilePath) <> "0")

        ' The custom action group is shown only for the exact value "1".
        rpgCustAction.Visible = IniXmlConfigKey("CustomAction", IniFilePath) = "1"
        ' Enum values are compared by their names, so the action group appears only in edit mode.
        rpgAktionen.Visible = AlnofenActionMode.ToString = ActionMode.EditMode.ToString()

        rcMain.ShowExpandCollapseButton = If(bolShowExpButton, DefaultBoolean.True, DefaultBoolean.False)

        ' Starts in browse state: ribbon and nav bar items are enabled, while save and cancel are
        ' disabled.
        EnableEditButtons(True)

        Dim strLic As String = ""
        Dim strV As String = ""
        Dim strGV As String = ""
        Dim strKV As String = ""
        Dim L As New C_LicenceALNOFEN
        Dim P As String = ""
        L.Lizenz(P, strLic, strV, strGV, strKV)

        ' Joins only the non-empty parts with single spaces; for example "A", "", "B", "" gives "A
        ' B".
        bsiLicence.Caption = strLic & IIf(strV = "", "", " " & strV) & IIf(strGV = "", "", " " & strGV) & IIf(strKV = "", "", " " & strKV)

        bsiVersion.Caption = "ALNOFEN V.: " & Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString

    End Sub

    ''' <summary>
    ''' True sets browse state and False sets edit state; the items of rpgAktionen are left out of
    ''' the loop, and only the three buttons below are set by hand.
    ''' </summary>
    Sub EnableEditButtons(Value As Boolean)

        For A As Integer = 0 To rcMain.Pages.Count - 1
            For B As Integer = 0 To rcMain.Pages(A).Groups.Count - 1
                If rcMain.Pages(A).Groups(B).Name <> rpgAktionen.Name Then
                    For C As Integer = 0 To rcMain.Pages(A).Groups(B).ItemLinks.Count - 1
                        rcMain.Pages(A).Groups(B).ItemLinks.Item(C).Item.Enabled = Value
                    Next
                End If
            Next
        Next

        ' Edit needs a focused data row; with no row focused or a negative handle the button stays
        ' disabled even when Value is True.
        bbiBearbeiten.Enabled = Value And ucMain.gvMain.FocusedRowHandle >= 0
        bbiSpeichern.Enabled = Not Value
        bbiAbbrechen.Enabled = Not Value

        ' Browsing shows the find panel and filter row on a read-only grid; editing hides both and
        ' makes the grid editable.
        ucMain.gvMain.OptionsFind.AlwaysVisible = Value
        ucMain.gvMain.OptionsView.ShowAutoFilterRow = Value
        ucMain.gvMain.OptionsBehavior.ReadOnly = Not Value

        ' Disabling every nav bar item during editing means no link click can reload the grid
        ' while an edit is open.
        For A As Integer = 0 To nbcMain.Groups.Count - 1
            For B As Integer = 0 To nbcMain.Groups(A).ItemLinks.Count - 1
                nbcMain.Groups(A).ItemLinks.Item(B).Item.Enabled = Value
            Next
        Next

    End Sub

    ''' <summary>
    ''' Registers each .xml file in Templates_Arbeitsbereich as a workspace named after the file;
    ''' then, if configured, applies the default workspace with transition animation switched on
    ''' only for that call.
    ''' </summary>
    Private Sub LoadWorkspace()

        bwmSpace.WorkspacesPath = Application.StartupPath & "\Templates_Arbeitsbereich"

        If Directory.Exists(Application.StartupPath & "\Templates_Arbeitsbereich") Then
            Dim LoadedViews As String() = Directory.GetFiles(Application.StartupPath & "\Templates_Arbeitsbereich", "*.xml")
            For A As Integer = 0 To LoadedViews.Count - 1
                Dim f As FileInfo = New FileInfo(LoadedViews(A))
                ' Left drops the last four characters, so "Karte.xml" is registered as "Karte".
                wmGeo.LoadWorkspace(Strings.Left(f.Name, f.Name.Length - 4), LoadedViews(A))
            Next
        End If

        bwmSpace.WorkspacesPath = Application.StartupPath & "\Templates_Arbeitsbereich"
        Dim StandardMdl As String = IniXmlConfigKey("StandardArbeitsbereich", IniFilePath)
        If StandardMdl <> "" Then
            ' A configured name with no matching file changes nothing, and no caption text is
            ' added.
            If File.Exists(Path.Combine(bwmSpace.WorkspacesPath, StandardMdl & ".xml")) = True Then
                wmGeo.AllowTransitionAnimation = DefaultBoolean.True
                wmGeo.ApplyWorkspace(StandardMdl)
                wmGeo.AllowTransitionAnimation = DefaultBoolean.False
            End If
        Else
            ' The text is appended to the existing caption, not put in its place.
            bsiWorkspaceModel.Caption &= "Keine Modelle"
        End If

    End Sub

    ''' <summary>
    ''' Clears all groups and items first, so the nav bar can be rebuilt from disk; BeginUpdate and
    ''' EndUpdate batch the redraw.
    ''' </summary>
    Private Sub InitNavBarControl()

        nbcMain.Items.Clear()
        nbcMain.Groups.Clear()

        nbcMain.BeginUpdate()

        'NavBarGroup Main
        Dim nbgMain As NavBarGroup = New NavBarGroup("Auswertungen")
        ' The main group is always added, even when the script path is empty or missing; its Tag
        ' is the prefix for the names of its items.
        nbgMain.Name = "MAIN"
        nbcMain.Groups.Add(nbgMain)
        nbgMain.Tag = "GR_MAIN"

        If SqlScriptDirPath <> "" AndAlso Directory.Exists(SqlScriptDirPath) Then
            'Items 
            Call BuildItems(nbgMain, SqlScriptDirPath)
            nbgMain.Expanded = True

            'Sub NavBarGroups
            Dim gcDirs As String() = Directory.GetDirectories(SqlScriptDirPath)
            ' Subfolders are sorted by path and become groups in that order; folders nested deeper
            ' are not scanned.
            Array.Sort(gcDirs)
            For A As Integer = 0 To gcDirs.Count - 1
                Dim di1 As DirectoryInfo = New DirectoryInfo(gcDirs(A))

                Dim nbg As NavBarGroup = New NavBarGroup(di1.Name)
                nbg.Tag = "GR_" & di1.Name
                nbg.Name = di1.Name
                nbcMain.Groups.Add(nbg)
                ' A subfolder with no .sql files loses its group again, so empty groups never
                ' show.
                If Not BuildItems(nbg, gcDirs(A)) Then
                    nbcMain.Groups.Remove(nbg)
                End If

            Next
        End If
        ' One image from the configured file is shared by all groups, and a second by all items;
        ' if a path is missing, the default icons remain.
        Dim strSQLGroupsGrafDataPath As String = IniXmlConfigKey("PathSQLGroupIcon", IniFilePath)
        If File.Exists(strSQLGroupsGrafDataPath) Then

            ' Reading the bytes first means the image file is not held open while the image is in
            ' use.
            Dim bytes As Byte() = File.ReadAllBytes(strSQLGroupsGrafDataPath)

            Dim grundSQLGroupsGrafpic As Image = Image.FromStream(New MemoryStream(bytes))
            For Each ic As NavBarGroup In nbcMain.Groups
                ic.SmallImage = grundSQLGroupsGrafpic
            Next ic
        End If
        Dim strSQLGrafDataPath As String = IniXmlConfigKey("PathSQLFileIcon", IniFilePath)
        If File.Exists(strSQLGrafDataPath) Then

            Dim bytes As Byte() = File.ReadAllBytes(strSQLGrafDataPath)

            Dim grundSQLFilesGrafpic As Image = Image.FromStream(New MemoryStream(bytes))
            For Each ic As NavBarItem In nbcMain.Items
                ic.SmallImage = grundSQLFilesGrafpic
            Next ic
        End If

        nbcMain.EndUpdate()

    End Sub

    ''' <summary>
    ''' Returns True when the folder holds at least one .sql file. Each item shows the file name
    ''' without ".sql", is named after the group Tag and the file name, and keeps the full path in
    ''' Tag; for example, folder "Lager" and file "01_Bestand.sql" give caption "01_Bestand", name
    ''' "GR_Lager_01_Bestand.sql" and the full path as Tag.
    ''' </summary>
    Private Function BuildItems(nbg As NavBarGroup, strDirPath As String) As Boolean

        Dim gcItems As String() = Directory.GetFiles(strDirPath, "*.sql")
        BuildItems = gcItems.Count > 0
        ' Items are added in sorted path order.
        Array.Sort(gcItems)
        For A As Integer = 0 To gcItems.Count - 1
            Dim fi As FileInfo = New FileInfo(gcItems(A))
            Dim NavBarIt As NavBarItem = New NavBarItem(Strings.Left(fi.Name, fi.Name.Length - 4))
            NavBarIt.Name = nbg.Tag & "_" & fi.Name
            NavBarIt.Tag = fi.FullName
            nbg.ItemLinks.Add(NavBarIt)
        Next

    End Function

    Private Sub nbcMain_LinkClicked(sender As Object, e As NavBarLinkEventArgs) Handles nbcMain.LinkClicked
        ' The item Tag holds the full script path set in BuildItems.
        ucMain.RefreshData(CStr(e.Link.Item.Tag))
        Call ModifyReportsList()
    End Sub

    Private Sub nbcMain_SelectedLinkChanged(sender As Object, e As NavBarSelectedLinkChangedEventArgs) Handles nbcMain.SelectedLinkChanged
    End Sub

    ''' <summary>
    ''' Rebuilds the report popup for the selected script. The first entry has an empty Tag, and
    ''' each template "&lt;script&gt;_&lt;name&gt;.repx" adds an entry with the template path as
    ''' Tag; all entries are handled by bbiReportSQL_ItemClick.
    ''' </summary>
    Private Sub ModifyReportsList()

        ' The entries of the last script leave the bar manager with their links.
        For Each lnk As BarItemLink In pmReportSQL.ItemLinks
            ' Clearing the links alone would leave the items in the bar manager, so they would
            ' pile up with every click.
            rcMain.Manager.Items.Remove(lnk.Item)
        Next
        pmReportSQL.ItemLinks.Clear()

        Dim strSQLFullName As String = ""
        If nbcMain.SelectedLink IsNot Nothing Then
            strSQLFullName = CStr(nbcMain.SelectedLink.Item.Tag)
            ' If the script file no longer exists, the menu stays empty.
            If File.Exists(strSQLFullName) Then
                Dim strSQLFileName As String = Path.GetFileNameWithoutExtension(strSQLFullName)
                Dim biItem As BarItem = New BarButtonItem(rcMain.Manager, bbiReportSQL.Caption, bbiReportSQL.ImageIndex)
                biItem.Name = strSQLFileName
                biItem.Tag = ""
                pmReportSQL.ItemLinks.Add(biItem)
                AddHandler biItem.ItemClick, AddressOf bbiReportSQL_ItemClick
                Dim strReportTemplatesPath As String = IniXmlConfigKey("PathReportTemplates", IniFilePath)
                If Directory.Exists(strReportTemplatesPath) Then

                    Dim diReportTemplatesPath As DirectoryInfo = New DirectoryInfo(strReportTemplatesPath)
                    Dim fiListReportTemplates As FileInfo() = diReportTemplatesPath.GetFiles(strSQLFileName & "_*.repx")
                    For Each fnRepTemp As FileInfo In fiListReportTemplates
                        'Modify FileName And add to list 
                        Dim strRepTempName As String = Path.GetFileNameWithoutExtension(fnRepTemp.FullName)
                        ' Cuts off the script name and the underscore after it, so "Bestand_Monat"
                        ' shows as "Monat" for script "Bestand".
                        strRepTempName = strRepTempName.Substring(strSQLFileName.Length + 1)
                        Dim biItemRep As BarItem = New BarButtonItem(rcMain.Manager, strRepTempName, bbiReportSQL.ImageIndex)
                        biItemRep.Name = fnRepTemp.Name
                        biItemRep.Tag = fnRepTemp.FullName
                        pmReportSQL.ItemLinks.Add(biItemRep)
                        AddHandler biItemRep.ItemClick, AddressOf bbiReportSQL_ItemClick

                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks that the configured procedure exists before any work is done; single quotes in the
    ''' name are doubled because it is placed inside an SQL literal.
    ''' </summary>
    Private Sub bbiUbergabeIDs_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiUbergabeIDs.ItemClick

        Dim strSQLCustomAction As String = IniXmlConfigKey("spCustomAction", IniFilePath)
        If Table(" SELECT  COUNT(name) " &
              " FROM dbo.sysobjects " &
              " WHERE   id = OBJECT_ID(N'" & Replace(strSQLCustomAction, "'", "''") & "') " &
              " AND OBJECTPROPERTY(id, N'IsProcedure') = 1 ").Rows(0)(0) = 0 Then
            C_MssgBox.ucMssgBox("Die gespeicherte Prozedur [" & strSQLCustomAction & "] wurde nicht gefunden.", ucMssgBoxTyp.Err, "", "")
            Exit Sub
        End If

        Dim strIDs As String = ""
        With ucMain.gvMain
            ' Collects the ID column of every data row the view currently holds, for example
            ' "5,9,12"; this is every row after filtering, not only the highlighted ones.
            For A As Integer = 0 To .DataRowCount - 1
                strIDs &= IIf(strIDs = "", "", ",") & .GetDataRow(A).Item("ID").ToString
            Next
        End With

        If strIDs = "" Then
            C_MssgBox.ucMssgBox("Es sind keine Datensätze ausgewählt.", ucMssgBoxTyp.Err, "", "")
            Exit Sub
        End If

        Dim strGIZSQLName As String = ""
        If nbcMain.SelectedLink IsNot Nothing Then
            Dim fi As FileInfo = New FileInfo(CStr(nbcMain.SelectedLink.Item.Tag))
            ' Sends the file name with its extension; with no link selected, Nothing is passed
            ' instead.
            strGIZSQLName = fi.Name
        End If

        Try
            ' The call runs in its own transaction: it commits on success, and on any exception it
            ' rolls back and shows the procedure name together with the error text.
            C_Data.BeginTransaction()

            C_Data.ExecuteSQL(strSQLCustomAction,
                              C_Data.ParBindNVarCh("IDs", 4000, strIDs),
                              C_Data.ParBindNVarCh("GIZSQLNAME", 200, IIf(strGIZSQLName = "", Nothing, strGIZSQLName)))
            C_Data.Commit()
            C_MssgBox.ucMssgBox("Aktion erfolgreich beendet.", ucMssgBoxTyp.Info, "", "")
        Catch ex As Exception
            C_Data.Rollback()
            C_MssgBox.ucMssgBox("SQL Fehler: " & strSQLCustomAction & vbCrLf & vbCrLf & ex.Message, ucMssgBoxTyp.Err, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Runs the selected script again; with nothing selected it does nothing, and the report menu
    ''' is not rebuilt.
    ''' </summary>
    Private Sub bbiRefresh_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiRefresh.ItemClick

        Dim strSQLFullName As String = ""
        If nbcMain.SelectedLink IsNot Nothing Then
            strSQLFullName = CStr(nbcMain.SelectedLink.Item.Tag)

            ucMain.RefreshData(strSQLFullName)

        End If

    End Sub

End Class
