' Handles the main window's commands for saving or discarding a map position and for keeping the
' navigation-pane layout per workspace. Saving takes the focused grid row's ID, finds the map
' marker tagged with that ID and sends its coordinates to a stored procedure whose name is read
' from the XML/INI configuration. Cancelling in edit mode sends only the ID to a second configured
' procedure. Both check that the procedure exists, run it in a transaction and then reload the
' grid for the selected navigation item. Workspace events store and restore the active group,
' collapsed state and selected link through C_ConfigWorkspace, and the Shown handler loads a
' workspace before choosing a start action by mode.
Imports System
Imports System.Drawing
Imports System.IO
Imports System.ComponentModel
Imports WfpCommCore
Imports WfpGeoCore
Imports WfpDALCore
Imports WfpOpenXMLCore
Imports WfpLocCore
Imports WfpCommGlDxCore
Imports WfpControlLibCore
Imports ValvaLia
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Ribbon
Imports GMap.NET

Partial Public Class F_Main
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Does nothing unless a grid row has focus and a DataRow is behind it; negative handles such
    ''' as group rows are skipped.
    ''' </summary>
    Private Sub bbiSpeichern_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSpeichern.ItemClick

        If ucMain.gvMain.FocusedRowHandle >= 0 Then
            If ucMain.gvMain.GetDataRow(ucMain.gvMain.FocusedRowHandle) IsNot Nothing Then

                ' The ID goes through ToString and is then converted to Integer implicitly, so
                ' "42" becomes 42; a value that is not numeric throws here.
                Dim intID As Integer = ucMain.gvMain.GetDataRow(ucMain.gvMain.FocusedRowHandle).Item("ID").ToString
                ' Each marker's Tag is cast to MarkerTag, and the first marker whose ID_TABLE
                ' equals the row ID supplies the position that is saved.
                Dim markers = From m In ucMain.GetGeoOveraly.Markers Where DirectCast(m.Tag, MarkerTag).ID_TABLE = intID Select m
                Dim mark = markers.FirstOrDefault

                If mark Is Nothing Then
                    C_MssgBox.ucMssgBox("Position ist nicht erreichbar.", ucMssgBoxTyp.Exclamation)
                    Exit Sub
                End If
                Dim newPosition As PointLatLng = mark.Position
                Dim strSql As String = C_XML.IniXmlConfigKey("spGeoPositionUpd", C_SharedData.IniFilePath)
                ' Counts the sysobjects rows that are procedures with the configured name; single
                ' quotes are doubled so the name stays inside the N'...' literal, e.g. o'x becomes
                ' o''x.
                Dim dtExist As DataTable = C_Data.Table(" SELECT  COUNT(name) " & " FROM dbo.sysobjects " & " WHERE   id = OBJECT_ID(N'" & strSql.Replace("'", "''") & "') " & " AND OBJECTPROPERTY(id, N'IsProcedure') = 1 ")
                ' A count of 0 means no such procedure exists, so the save stops before any
                ' transaction is opened.
                If dtExist.Rows(0).Item(0) = 0 Then
                    C_MssgBox.ucMssgBox($"Die gespeicherte Prozedur [{strSql}] wurde nicht gefunden.", ucMssgBoxTyp.Exclamation)
                    Exit Sub
                End If

                Try
                    Call C_Data.BeginTransaction()
                    ' Latitude and longitude are bound as decimals with precision 10 and scale 8,
                    ' keeping eight digits after the point, e.g. 48.137154 is sent as 48.13715400.
                    Call C_Data.ExecuteSQL(strSql, C_Data.ParBindInt32("ID", intID), C_Data.ParBindDec("LATITUDE", 10, 8, newPosition.Lat), C_Data.ParBindDec("LONGITUDE", 10, 8, newPosition.Lng))
                    Call C_Data.Commit()
                    C_MssgBox.ucMssgBox("Aktion erfolgreich beendet.")
                Catch ex As Exception
                    ' Any exception, including one raised by Commit, rolls the transaction back
                    ' and shows the procedure name with the error text.
                    Call C_Data.Rollback()
                    C_MssgBox.ucMssgBox($"SQL Fehler: {strSql}" & vbCrLf & vbCrLf & ex.Message, ucMssgBoxTyp.Exclamation)
                End Try

                ' The grid is reloaded whether or not the save succeeded; the selected
                ' NavBarItem's Tag is the key passed to RefreshData.
                If nbcMain.SelectedLink IsNot Nothing Then
                    Dim strTab As String = DirectCast(nbcMain.SelectedLink.Item, NavBarItem).Tag
                    Call ucMain.RefreshData(strTab)
                End If

                ' Edit buttons are re-enabled even after a failed save or a missing procedure.
                Call EnableEditButtons(True)
            End If
        End If

    End Sub

    Private Sub bbiAbbrechen_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAbbrechen.ItemClick

        ' The modes are compared by their ToString names, so only edit mode runs the delete
        ' procedure; in other modes cancel only resets the buttons and reloads.
        If C_Main.AlnofenActionMode.ToString = ActionMode.EditMode.ToString Then
            Call CancelEdit()
        End If

        Call EnableEditButtons(True)

        If nbcMain.SelectedLink IsNot Nothing Then
            Dim strTab As String = DirectCast(nbcMain.SelectedLink.Item, NavBarItem).Tag
            Call ucMain.RefreshData(strTab)
        End If

    End Sub

    ''' <summary>
    ''' Follows the same check, transaction and rollback pattern as saving, but passes only the row
    ''' ID to the procedure configured under spGeoPositionDel.
    ''' </summary>
    Private Sub CancelEdit()

        If ucMain.gvMain.FocusedRowHandle >= 0 Then

            If Not ucMain.gvMain.GetDataRow(ucMain.gvMain.FocusedRowHandle) Is Nothing Then

                Dim intID As Integer = ucMain.gvMain.GetDataRow(ucMain.gvMain.FocusedRowHandle).Item("ID").ToString
                Dim strSql As String = C_XML.IniXmlConfigKey("spGeoPositionDel", C_SharedData.IniFilePath)
                Dim dtExist As DataTable = C_Data.Table(" SELECT  COUNT(name) " & " FROM dbo.sysobjects " & " WHERE   id = OBJECT_ID(N'" & strSql.Replace("'", "''") & "') " & " AND OBJECTPROPERTY(id, N'IsProcedure') = 1 ")
                If dtExist.Rows(0).Item(0) = 0 Then
                    C_MssgBox.ucMssgBox($"Die gespeicherte Prozedur [{strSql}] wurde nicht gefunden.", ucMssgBoxTyp.Exclamation)
                    Exit Sub
                End If

                Try
                    Call C_Data.BeginTransaction()
                    Call C_Data.ExecuteSQL(strSql, C_Data.ParBindInt32("ID", intID))
                    Call C_Data.Commit()
                    C_MssgBox.ucMssgBox("Aktion erfolgreich beendet.")
                Catch ex As Exception
                    Call C_Data.Rollback()
                    C_MssgBox.ucMssgBox($"SQL Fehler: {strSql}" & vbCrLf & vbCrLf & ex.Message, ucMssgBoxTyp.Exclamation)
                End Try
            End If
        End If
    End Sub

    Private Sub F_Main_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    End Sub

    Private Sub rpgExport_CaptionButtonClick(ByVal sender As Object, ByVal e As RibbonPageGroupEventArgs) Handles rpgExport.CaptionButtonClick

        ' MousePosition is in screen coordinates, so the export menu opens at the cursor.
        pmExport.ShowPopup(MousePosition)

    End Sub

    Private Sub wmGeo_AfterApplyWorkspace(sender As Object, e As EventArgs) Handles wmGeo.AfterApplyWorkspace

        ' The event arguments are cast to WorkspaceEventArgs to reach the applied workspace's name
        ' and path.
        Dim workspace As IWorkspace = CType(e, WorkspaceEventArgs).Workspace
        bsiWorkspaceModel.Caption = $"Aktualle Modell: {workspace.Name}"
        Dim strNavTAbelle As String = ""
        ' A False result means no navigation link was clicked while restoring, so the current
        ' selection is refreshed here instead.
        If (FormConfigLoad(workspace.Path) = False) Then
            If (Not nbcMain.SelectedLink Is Nothing) Then
                strNavTAbelle = DirectCast(nbcMain.SelectedLink.Item, NavBarItem).Tag
                Call ucMain.RefreshData(strNavTAbelle)
            End If
        End If

    End Sub

    Private Sub wmGeo_WorkspaceSaved(sender As Object, args As WorkspaceEventArgs) Handles wmGeo.WorkspaceSaved

        ' The workspace's path and name are passed on, so the navigation layout is saved under the
        ' same workspace.
        FormConfigSave(args.Workspace.Path, args.Workspace.Name)

    End Sub


    ''' <summary>
    ''' Returns True only when it selected and clicked a link; an empty path, a missing navigation
    ''' config or an already-selected link all return False.
    ''' </summary>
    Function FormConfigLoad(strPath As String) As Boolean
        Dim cConfig As New C_ConfigWorkspace()
        Dim fw As C_ConfigWorkspace.FormWorkspace = cConfig.loadWorkspace(strPath)
        If (fw.Path = "") Then
            Return False
        End If

        Dim itemLink_Marker As Boolean = False
        If fw.ConfigNavBar Is Nothing Then
            Return False
        End If
        ' The group is matched by name; if no group matches, the current active group stays.
        If (fw.ConfigNavBar.ActiveGroupName <> "") Then
            For i As Integer = 0 To nbcMain.Groups.Count - 1
                If nbcMain.Groups(i).Name = fw.ConfigNavBar.ActiveGroupName Then
                    nbcMain.ActiveGroup = nbcMain.Groups(i)
                    Exit For
                End If
            Next
        End If
        If fw.ConfigNavBar.Collapsed = True Then
            nbcMain.OptionsNavPane.NavPaneState = NavPaneState.Collapsed
        Else
            nbcMain.OptionsNavPane.NavPaneState = NavPaneState.Expanded
        End If
        If (fw.ConfigNavBar.SelectedLinkName <> "") Then
            ' Only the links of the active group are searched, so the stored link must belong to
            ' the restored group.
            For li As Integer = 0 To nbcMain.ActiveGroup.ItemLinks.Count - 1
                If nbcMain.ActiveGroup.ItemLinks(li).ItemName = fw.ConfigNavBar.SelectedLinkName Then
                    ' If the stored link is already selected, the loop exits without clicking, the
                    ' result stays False and the caller refreshes instead.
                    If (Not nbcMain.SelectedLink Is Nothing) Then
                        If nbcMain.SelectedLink.ItemName = fw.ConfigNavBar.SelectedLinkName Then
                            Exit For
                        End If
                    End If
                    nbcMain.SelectedLink = nbcMain.ActiveGroup.ItemLinks(li)
                    ' PerformClick runs the link's normal click handling, so loading the data is
                    ' left to that handler.
                    nbcMain.ActiveGroup.ItemLinks(li).PerformClick()
                    itemLink_Marker = True
                    Exit For
                End If
            Next
        End If
        Return itemLink_Marker
    End Function

    Sub FormConfigSave(strPath As String, strName As String)
        Dim fw As C_ConfigWorkspace.FormWorkspace
        fw = New C_ConfigWorkspace.FormWorkspace() With {
            .Name = strName,
            .Path = strPath
        }
        fw.ConfigNavBar = New C_ConfigWorkspace.FrmConfigNavBar()
        With fw.ConfigNavBar
            ' The null-conditional operators store Nothing when there is no active group or
            ' selected link.
            .ActiveGroupName = nbcMain.ActiveGroup?.Name
            .Collapsed = nbcMain.OptionsNavPane.NavPaneState = NavPaneState.Collapsed
            .SelectedLinkName = nbcMain.SelectedLink?.ItemName
        End With
        Dim cConfig As New C_ConfigWorkspace()
        cConfig.saveWorkspace(fw)
    End Sub

    Private Sub bbiAbout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAbout.ItemClick

        F_About.Run(C_Main.SqlScriptDirPath)

    End Sub


    ''' <summary>
    ''' Draws a 16 x 16 red marker in the shape named by typ.
    ''' </summary>
    Private Function GenerateMarekerImage(ByVal typ As String) As System.Drawing.Image

        Dim bitmapImage As New Bitmap(16, 16, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim graphicsImage As Graphics = Graphics.FromImage(bitmapImage)
        ' The shapes are laid out in the square from 88 to 112 (24 wide, centre 100): it is scaled
        ' onto the 16 x 16 bitmap.
        graphicsImage.ScaleTransform(16 / 24, 16 / 24)
        graphicsImage.TranslateTransform(-88, -88)

        Const w As Integer = 88
        Const h As Integer = 88
        ' typ is a String compared with Integer case values through implicit conversion; a value
        ' that matches no case leaves the bitmap undrawn.
        Select Case typ
            Case CType(ItemStyle.CircleFill, Integer)
                ' Fill an ellipse on the Image object:
                graphicsImage.FillEllipse(Brushes.Red, New Rectangle(w, h, 24, 24))

            Case CType(ItemStyle.CircleDraw, Integer)
                ' Draw a ellipse on the Image object:
                graphicsImage.DrawEllipse(Pens.Red, New Rectangle(w, h, 24, 24))

            Case CType(ItemStyle.RectangleFill, Integer)
                ' Fill a rectangle on the Image object:
                graphicsImage.FillRectangle(Brushes.Red, New Rectangle(w, h, 24, 24))

            Case CType(ItemStyle.RectangleDraw, Integer)
                ' Draw a rectangle on the Image object:
                graphicsImage.DrawRectangle(Pens.Red, New Rectangle(w, h, 24, 24))

            Case CType(ItemStyle.TriangleFill, Integer)
                ' Fill a triangle on the Image object:
                Dim spt As Point() = {New Point(100, 100), New Point(100 + 12, 100 + 12), New Point(100 - 12, 100 + 12)}
                graphicsImage.FillPolygon(Brushes.Red, spt)

        End Select

        ' Only the Graphics is disposed; the returned bitmap belongs to the caller.
        graphicsImage.Dispose()
        Return bitmapImage

    End Function

    Private Sub bsiLicence_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bsiLicence.ItemClick

        Dim frm As New F_Lizenz
        ' The licence form is disposed right after Run returns its accept result.
        Dim bLicAccept As Boolean = frm.Run()
        frm.Dispose()
        If bLicAccept = True Then
            Dim strInstitution As String = ""
            Dim strName1 As String = ""
            Dim strName2 As String = ""
            Dim strEMail As String = ""
            Dim lizenz As New C_LicenceALNOFEN
            Call lizenz.Lizenz("", strInstitution, strName1, strName2, strEMail)
            ' Parts left empty are skipped and each non-empty one is prefixed by a space, e.g.
            ' institution A, second name B and no others give "A B".
            bsiLicence.Caption = strInstitution & IIf(strName1 = "", "", $" {strName1}") & IIf(strName2 = "", "", $" {strName2}") & IIf(strEMail = "", "", $" {strEMail}")
        End If

    End Sub

    Private Sub F_Main_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The workspace is loaded first, so a link it restores is kept and not replaced by the
        ' default below.
        LoadWorkspace()
        If C_Main.AlnofenActionMode.ToString = ActionMode.EditMode.ToString Or C_Main.AlnofenActionMode.ToString = ActionMode.ReadMode.ToString Then
            ' Guards against an empty navigation bar before indexing the first group and link.
            If nbcMain.Groups.Count > 0 AndAlso nbcMain.Groups(0).ItemLinks.Count > 0 Then
                If nbcMain.SelectedLink Is Nothing Then
                    nbcMain.SelectedLink = nbcMain.Groups(0).ItemLinks(0)
                    nbcMain.Groups(0).ItemLinks(0).PerformClick()
                End If
                If C_Main.AlnofenActionMode.ToString = ActionMode.EditMode.ToString Then
                    ' In edit mode the edit button is clicked automatically; in read mode the map
                    ' zooms to show everything.
                    bbiBearbeiten.PerformClick()
                ElseIf C_Main.AlnofenActionMode.ToString = ActionMode.ReadMode.ToString Then
                    bbiZoomAll.PerformClick()
                End If
            End If
        End If
    End Sub

End Class
