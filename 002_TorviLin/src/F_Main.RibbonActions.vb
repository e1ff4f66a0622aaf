' Handles the main form's ribbon buttons. They copy, save or print the map image, zoom the map to
' all objects or to the grid's focused record, and set a start and an end point and draw a road
' route between them. They also prefetch or empty the tile cache, export the grid, and prepare the
' focused record for editing. The handlers share state only through ucMain: its map control
' gmcGMap, its grid view gvMain, the geo overlay whose record objects carry a MarkerTag, and the
' temporary overlay that holds route points, routes and prefetch tiles. Drawing a route needs the
' start and end buttons to have first put markers tagged "START_POINT" and "END_POINT" into the
' temporary overlay.
#Region "Imports"
Imports DevExpress.XtraEditors
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.WindowsForms.ToolTips
Imports WfpControlLibCore
Imports WfpGeoCore
Imports WfpGMapCore
Imports WfpOpenXMLCore
Imports ValvaLia
Imports WfpCommCore
Imports CalbeTra
Imports WfpCommGlDxCore
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.IO
#End Region

#Region "Partial Class F_Main"
Partial Public Class F_Main
    Inherits RibbonForm
#Region "Print"
    ''' <summary>
    ''' Renders the map control's current view with ToImage and puts it on the clipboard; any
    ''' failure is reported instead of thrown.
    ''' </summary>
    Private Sub bbiZwischenablage_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiZwischenablage.ItemClick
        Try
            Clipboard.SetImage(ucMain.gmcGMap.ToImage())
            C_MssgBox.ucMssgBox("Kopieren in Zwischenablage war erfolgreich.", ucMssgBoxTyp.Information, "", "")
        Catch ex As Exception
            C_MssgBox.Meldung("Aktion ist nicht möglich." & vbNewLine & ex.Message, ucMssgBoxTyp.Fehler, "", "")
        End Try

    End Sub
#End Region
#Region "Map"
    Private Sub bbiZoomAll_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiZoomAll.ItemClick
        ucMain.gmcGMap.ZoomAllGeoObjects()
    End Sub

    ''' <summary>
    ''' Centers the map on the grid's focused record. The record's "ID" text is matched against
    ''' MarkerTag.ID_TABLE of the geo overlay's markers, routes or polygons, depending on the row's
    ''' "GEO_TYPE".
    ''' </summary>
    Private Sub bbiZoomSelected_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiZoomSelected.ItemClick
        Dim Pos As PointLatLng
        With ucMain.gvMain
            If .FocusedRowHandle >= 0 Then
                Dim CurrentId As String = .GetDataRow(.FocusedRowHandle)("ID").ToString
                Dim GeoOverlay As GMapOverlay = ucMain.GetGeoOveraly
                Dim ucMap As New C_Map
                ' The marker search runs for every geometry type, so Pos first holds the record's
                ' marker position if it has one, and the Select below can replace it. Each marker,
                ' route and polygon tag in the geo overlay must be a MarkerTag, or the CType cast
                ' throws.
                For Count As Integer = 0 To GeoOverlay.Markers.Count - 1
                    If CType(GeoOverlay.Markers(Count).Tag, MarkerTag).ID_TABLE = CurrentId Then
                        Pos = GeoOverlay.Markers(Count).Position
                        Exit For
                    End If
                Next

                Select Case .GetDataRow(.FocusedRowHandle)("GEO_TYPE").ToString.ToUpper
                    ' Points keep the marker position found by the loop above.
                    Case "POINT", "MULTIPOINT"

                    Case "LINESTRING", "MULTILINESTRING"
                        For Count As Integer = 0 To GeoOverlay.Routes.Count - 1
                            If CType(GeoOverlay.Routes(Count).Tag, MarkerTag).ID_TABLE = CurrentId Then
                                Dim ptPos As PointLatLng = ucMap.GetCenterOfPolygon(GeoOverlay.Routes(Count).Points)
                                ' An empty center keeps whatever the marker loop found; Exit
                                ' Select also leaves the For loop.
                                If ptPos.IsEmpty Then
                                    Exit Select
                                End If
                                Pos = ptPos
                                Exit Select
                            End If
                        Next
                    Case "POLYGON", "MULTIPOLYGON"
                        For Count As Integer = 0 To GeoOverlay.Polygons.Count - 1
                            If CType(GeoOverlay.Polygons(Count).Tag, MarkerTag).ID_TABLE = CurrentId Then
                                Dim ptPos As PointLatLng = ucMap.GetCenterOfPolygon(GeoOverlay.Polygons(Count).Points)
                                If ptPos.IsEmpty Then
                                    Exit For
                                End If
                                Pos = ptPos
                                Exit For
                            End If
                        Next
                End Select
            End If
            ' Pos stays the default empty PointLatLng when no row is focused or nothing matched,
            ' so the map does not move.
            If Not Pos.IsEmpty Then
                ucMain.gmcGMap.Position = Pos
                ' Zoom is raised to at least 9 but never lowered: zoom 6 becomes 9, and zoom 12
                ' stays 12.
                ucMain.gmcGMap.Zoom = If(ucMain.gmcGMap.Zoom > 9, ucMain.gmcGMap.Zoom, 9)
            End If
        End With

    End Sub

    ''' <summary>
    ''' The "START_POINT" tag is the value bbiShowRoute_ItemClick searches for in the temporary
    ''' overlay.
    ''' </summary>
    Private Sub bbiStartPoint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiStartPoint.ItemClick
        ucMain.AddRoutePoint("START_POINT")
    End Sub

    ''' <summary>
    ''' The "END_POINT" tag is the value bbiShowRoute_ItemClick searches for in the temporary
    ''' overlay.
    ''' </summary>
    Private Sub bbiEndPoint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiEndPoint.ItemClick
        ucMain.AddRoutePoint("END_POINT")
    End Sub

    ''' <summary>
    ''' Reads the start and end markers from the temporary overlay and asks the map's provider for a
    ''' route, falling back to OpenStreetMap when that provider cannot route. It then draws the
    ''' route and replaces the point markers with labelled ones.
    ''' </summary>
    Private Sub bbiShowRoute_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiShowRoute.ItemClick
        With ucMain
            Dim Overlay = .GetTempOveraly
            Dim ptStart As PointLatLng
            Dim ptEnd As PointLatLng

            ' If several markers share a tag, the last one in the overlay wins.
            For Count As Integer = 0 To Overlay.Markers.Count - 1
                If Overlay.Markers.Item(Count).Tag = "START_POINT" Then
                    ptStart = Overlay.Markers(Count).Position
                End If
                If Overlay.Markers.Item(Count).Tag = "END_POINT" Then
                    ptEnd = Overlay.Markers(Count).Position
                End If
            Next
            ' Earlier routes are removed before the checks, so even a failed attempt leaves no old
            ' route on the map.
            Overlay.Routes.Clear()

            ' A point never found keeps the default empty PointLatLng.
            If ptStart.IsEmpty Then
                C_MssgBox.ucMssgBox(bbiStartPoint.Caption & " ist nicht ausgewählt.", ucMssgBoxTyp.Fehler, "", "")
                Exit Sub
            End If
            If ptEnd.IsEmpty Then
                C_MssgBox.ucMssgBox(bbiEndPoint.Caption & " ist nicht ausgewählt.", ucMssgBoxTyp.Fehler, "", "")
                Exit Sub
            End If

            Dim bProviderRoutingOK As Boolean = True
            Dim routingProv As RoutingProvider = TryCast(.gmcGMap.MapProvider, RoutingProvider)
            Dim ProviderRoutingText As String = ""
            If routingProv Is Nothing Then
                ProviderRoutingText = "Karte nicht unterstützt Routing-Berechnung, {OpenStreetMap} verwendet wird." & vbNewLine
                bProviderRoutingOK = False
                ' ProviderRoutingText is carried into the later messages, so the user learns about
                ' the fallback.
                routingProv = GMapProviders.OpenStreetMap
            End If

            Dim route As MapRoute = routingProv.GetRoute(ptStart, ptEnd, False, False, CInt(.gmcGMap.Zoom)) ' True = AvoidHighways
            Dim isRrouteStartOK As Boolean
            Dim isRrouteEndOK As Boolean
            ' A null route and a route with two or fewer points are both reported as not found.
            If Not route Is Nothing Then
                ' draw route
                If route.Points.Count > 2 Then
                    ' The route's endpoints are compared to the requested points after rounding to
                    ' 3 decimals. For example, 52.51234 and 52.51249 both give 52.512 and match,
                    ' but 52.5126 gives 52.513 and does not, which leads to the partial-route
                    ' message.
                    If Math.Round(ptStart.Lat, 3, MidpointRounding.AwayFromZero) = Math.Round(route.From.Value.Lat, 3, MidpointRounding.AwayFromZero) Then
                        If Math.Round(ptStart.Lng, 3, MidpointRounding.AwayFromZero) = Math.Round(route.From.Value.Lng, 3, MidpointRounding.AwayFromZero) Then
                            isRrouteStartOK = True
                        End If
                    End If
                    If Math.Round(ptEnd.Lat, 3, MidpointRounding.AwayFromZero) = Math.Round(route.To.Value.Lat, 3, MidpointRounding.AwayFromZero) Then
                        If Math.Round(ptEnd.Lng, 3, MidpointRounding.AwayFromZero) = Math.Round(route.To.Value.Lng, 3, MidpointRounding.AwayFromZero) Then
                            isRrouteEndOK = True
                        End If
                    End If

                    Dim r = New GMapRoute(route.Points, route.Name)
                    ' Makes the drawn route respond to mouse hit tests on the map.
                    r.IsHitTestVisible = True
                    Overlay.Routes.Add(r)

                    Dim startMarker As GMapMarker = New GMarkerGoogle(ptStart, GMarkerGoogleType.yellow)
                    startMarker.Tag = "START_POINT"
                    startMarker.ToolTipText = "Start: " & route.Name
                    startMarker.ToolTipMode = MarkerTooltipMode.Always

                    Dim endMarker As GMapMarker = New GMarkerGoogle(ptEnd, GMarkerGoogleType.white_small)
                    endMarker.Tag = "END_POINT"
                    endMarker.ToolTipText = "Ende: " & c_format.to_string(route.Distance, "0.00") & " km"
                    endMarker.ToolTipMode = MarkerTooltipMode.Always

                    ' Runs before the two new markers are added, so whatever RemoveMarkers takes
                    ' out of the overlay cannot include them.
                    .RemoveMarkers(Overlay)

                    Overlay.Markers.Add(startMarker)
                    Overlay.Markers.Add(endMarker)
                    .gmcGMap.ZoomAndCenterRoute(r)

                    ' The message may combine the fallback note and the partial-route note, and it
                    ' is shown only if at least one applies.
                    Dim mssg As String = ""
                    If Not bProviderRoutingOK Then
                        mssg = ProviderRoutingText
                    End If
                    If Not isRrouteStartOK Or Not isRrouteEndOK Then
                        mssg &= "Strecke ist nur teilweise berechnet."
                    End If
                    If mssg <> "" Then
                        C_MssgBox.ucMssgBox(mssg, ucMssgBoxTyp.Information, "", "")
                    End If
                Else
                    C_MssgBox.ucMssgBox(ProviderRoutingText & vbNewLine & "Weg kann nicht gefunden.", ucMssgBoxTyp.Fehler, "", "")
                End If
            Else
                C_MssgBox.ucMssgBox(ProviderRoutingText & vbNewLine & "Weg kann nicht gefunden.", ucMssgBoxTyp.Fehler, "", "")
            End If
        End With
    End Sub

    ''' <summary>
    ''' Undoes the start, end and route buttons by emptying the temporary overlay's markers and
    ''' routes.
    ''' </summary>
    Private Sub bbiClerarRoute_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiClerarRoute.ItemClick
        Dim Overlay = ucMain.GetTempOveraly

        ucMain.RemoveMarkers(Overlay)
        Overlay.Routes.Clear()
    End Sub

    ''' <summary>
    ''' Downloads tiles for the area selected on the map while holding ALT, one zoom level at a time
    ''' from the current zoom up to MaxZoom, and asks before each level.
    ''' </summary>
    Private Sub bbiPrefetchCache_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiPrefetchCache.ItemClick
        ' check mode of Acces
        If ucMain.gmcGMap.Manager.Mode <> AccessMode.ServerAndCache Then
            C_MssgBox.ucMssgBox("Diese Aktion kann nur in der Zugriffsmodus [Server&Cache] durchführen.", ucMssgBoxTyp.Fehler, "", "")
            Exit Sub
        End If

        Dim area As RectLatLng = ucMain.gmcGMap.SelectedArea

        If Not area.IsEmpty Then
            ' For example, zoom 14 with MaxZoom 17 offers levels 14, 15, 16 and 17. CInt rounds a
            ' fractional zoom first.
            For Zoom As Integer = CInt(ucMain.gmcGMap.Zoom) To ucMain.gmcGMap.MaxZoom
                ' Answering No asks whether to stop; answering No to that as well skips only this
                ' level and goes on to the next.
                If C_MssgBox.ucMssgBox("Weiter Zoom [" & Zoom & "]", ucMssgBoxTyp.Frage, "", "") = MsgBoxResult.Yes Then
                    Using prefetcher = New TilePrefetcher
                        prefetcher.Overlay = ucMain.GetTempOveraly
                        ' The ServerAndCache check at the top makes these CacheOnly tests give
                        ' Shuffle True and Start arguments of 100 and 1.
                        prefetcher.Shuffle = ucMain.gmcGMap.Manager.Mode <> AccessMode.CacheOnly
                        prefetcher.Owner = Me
                        prefetcher.ShowCompleteMessage = True
                        prefetcher.Start(area, Zoom, ucMain.gmcGMap.MapProvider, CInt(IIf(ucMain.gmcGMap.Manager.Mode = AccessMode.CacheOnly, 0, 100)), CInt(IIf(ucMain.gmcGMap.Manager.Mode = AccessMode.CacheOnly, 0, 1))) ' using 1 connection to avoid being banned
                    End Using
                ElseIf C_MssgBox.ucMssgBox("Wollen Sie Aktion wirklich beendet?", ucMssgBoxTyp.Frage, "", "") = MsgBoxResult.Yes Then
                    Exit For
                End If
            Next
            ' Runs whether the loop finished or was stopped. Clearing the temporary overlay also
            ' removes any route points and routes stored there.
            ucMain.GetTempOveraly.Clear()
            ucMain.gmcGMap.SelectedArea = RectLatLng.Empty
            ucMain.gmcGMap.ReloadMap()
        Else
            C_MssgBox.ucMssgBox("Wählen Sie Karten halten 'ALT'", ucMssgBoxTyp.Information, "", "")
        End If
    End Sub

    ''' <summary>
    ''' Empties the primary tile cache after confirmation. DeleteOlderThan with the current time
    ''' covers every tile stored before now.
    ''' </summary>
    Private Sub bbiClearCache_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiClearCache.ItemClick
        If C_MssgBox.ucMssgBox("Wollen Sie Kartenbereich wirklich löschen?", ucMssgBoxTyp.Frage, "", "") = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Try
                ucMain.gmcGMap.Manager.PrimaryCache.DeleteOlderThan(DateTime.Now, Nothing)
                C_MssgBox.Meldung("Kartenbereich ist leer.", ucMssgBoxTyp.Information, "", "")
            Catch ex As Exception
                C_MssgBox.ucMssgBox(ex.Message, ucMssgBoxTyp.Fehler, "", "")
            End Try
            ' Sits after the Try block, so the cursor is reset after both success and failure.
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Disposes ucMain before closing the form; exceptions from either step are caught and not
    ''' shown.
    ''' </summary>
    Private Sub bbiClose_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiClose.ItemClick
        Try
            ucMain.Dispose()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the map image to a file. The format comes from the chosen name's extension: ".bmp"
    ''' gives Bmp, ".png" gives Png, and anything else, including ".jpg", gives Jpeg.
    ''' </summary>
    Private Sub bbiExportMap_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiExportMap.ItemClick
        Try
            Dim fDlg As New SaveFileDialog
            fDlg.Filter = "Jpg |*.jpg|Bmp |*.bmp|Png |*.png"
            ' The suggested name ends in a yyyyMMdd_HHmmss timestamp, so repeated exports get
            ' distinct names.
            fDlg.FileName = "Kartenausdruck_" & DateTime.Now.ToString("yyyyMMdd_HHmmss")
            Dim img = ucMain.gmcGMap.ToImage()
            If img IsNot Nothing Then
                If fDlg.ShowDialog = DialogResult.OK Then
                    img.Save(fDlg.FileName, If(fDlg.FileName.ToLower.EndsWith(".bmp"), Imaging.ImageFormat.Bmp, If(fDlg.FileName.ToLower.EndsWith(".png"), Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg)))
                    C_MssgBox.ucMssgBox("Karte gespeicherte: " & fDlg.FileName, ucMssgBoxTyp.Information, "", "")
                End If
                ' The image is disposed whether or not the user saved it.
                img.Dispose()
            End If
        Catch ex As Exception
            C_MssgBox.ucMssgBox("Fehler: " & vbNewLine & ex.Message & "", ucMssgBoxTyp.Fehler, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an R_ReportSQL from the layout file path held in the Tag of the selected navigation
    ''' link, together with the map image. If that file does not exist, nothing happens.
    ''' </summary>
    Private Sub bbiReportSQL_ItemClick(sender As Object, e As ItemClickEventArgs)
        Dim PrintLayoutFile As String = ""
        If Not nbcMain.SelectedLink Is Nothing Then
            PrintLayoutFile = CType(nbcMain.SelectedLink.Item.Tag, String)
        End If
        If System.IO.File.Exists(PrintLayoutFile) Then
            Dim GMapImage = ucMain.gmcGMap.ToImage

            Dim rSQL As New R_ReportSQL(PrintLayoutFile, GMapImage)

            Dim FileLayout As String = ""
            If Not e.Item.Tag Is Nothing Then
                FileLayout = CType(e.Item.Tag, String)
            End If
            ' A missing or untagged layout file becomes "", so LoadLayout is skipped and the
            ' report keeps its own layout.
            If Not System.IO.File.Exists(FileLayout) Then
                FileLayout = ""
            End If
            If FileLayout <> "" Then
                rSQL.LoadLayout(FileLayout)
            End If
            Dim ReportFrm As New F_R_Preview
            ReportFrm.PrintReport(rSQL)
            ReportFrm.ShowDialog()
            ' ShowDialog is modal, so the form, report and image are disposed only after the
            ' preview closes.
            ReportFrm.Dispose()
            rSQL.Dispose()
            GMapImage?.Dispose()

            ' Runs only after the preview closes, and only when the layout file existed.
            ModifyReportsList()

        End If

    End Sub

    ''' <summary>
    ''' Shows the grid and the map image as an R_MapGrid report in a ribbon print preview.
    ''' </summary>
    Private Sub bbiReport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiReport.ItemClick
        Dim GMapImage = ucMain.gmcGMap.ToImage
        Dim rptPrintMap As XtraReport = New R_MapGrid(ucMain.gcMain, GMapImage)

        Dim rpt As New ReportPrintTool(rptPrintMap, False)
        rpt.PreviewRibbonForm.RibbonControl.ShowPageHeadersMode = ShowPageHeadersMode.Show
        rpt.PreviewRibbonForm.RibbonControl.ToolbarLocation = RibbonQuickAccessToolbarLocation.Below

        Try
            ' Hides the first group of the preview's first ribbon page; the empty Catch ignores a
            ' preview that has no such page or group.
            rpt.PreviewRibbonForm.RibbonControl.Pages(0).Groups(0).Visible = False
        Catch ex As Exception
        End Try

        rpt.ShowRibbonPreviewDialog()
        ' ShowRibbonPreviewDialog is modal, so the tool and the report are disposed after the user
        ' closes the preview.
        rpt.Dispose()
        rptPrintMap.Dispose()
    End Sub

    ''' <summary>
    ''' The caption of the selected navigation link becomes the preview name, or "" when no link is
    ''' selected.
    ''' </summary>
    Private Sub bbiPrintPreview_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiPrintPreview.ItemClick
        Dim TeilName As String = ""
        If Not nbcMain.SelectedLink Is Nothing Then
            TeilName = nbcMain.SelectedLink.Caption
        End If
        C_PrintXtra.DruckPreview(ucMain.gcMain, TeilName, 1)
    End Sub
    ''' <summary>
    ''' One handler serves all seven export buttons; e.Item identifies the clicked button and is
    ''' passed on to ExportTo.
    ''' </summary>
    Private Sub bbiExport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiExportToPDF.ItemClick, bbiExportToXLSX.ItemClick, bbiExportToHTML.ItemClick, bbiExportToText.ItemClick, bbiExportToMHT.ItemClick, bbiExportToXLS.ItemClick, bbiExportToRTF.ItemClick
        ' An empty grid exports nothing, and no message is shown.
        If ucMain.gvMain.DataRowCount = 0 Then
            Exit Sub
        End If

        Dim ExportPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        ' Drops one trailing backslash, so a folder path ending in "\" loses its last character
        ' before the existence check.
        If Not ExportPath = "" And Microsoft.VisualBasic.Right(ExportPath, 1) = "\" Then
            ExportPath = Microsoft.VisualBasic.Left(ExportPath, Len(ExportPath) - 1)
        End If
        If Not IO.Directory.Exists(ExportPath) Then
            C_MssgBox.ucMssgBox("Pfad existiert nicht.[" & ExportPath & "]", ucMssgBoxTyp.Fehler, "", "")
            Exit Sub
        End If
        ' The file name is "Export_" plus a yyyyMMdd_HHmmss timestamp, written under the local
        ' application data folder.
        C_PrintXtra.ExportTo(ucMain.gcMain, ucMain.gvMain, e.Item, ExportPath, "Export_" & DateTime.Now.ToString("yyyyMMdd_HHmmss"))
    End Sub

#End Region
#Region "Bearbeiten"
    ''' <summary>
    ''' Prepares the focused record for editing. It removes circle markers from the geo overlay and
    ''' disables the edit buttons. It then places a new POI marker at the map center for a record
    ''' without geometry, or moves the map to the record's existing marker.
    ''' </summary>
    Private Sub bbiBearbeiten_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiBearbeiten.ItemClick
        If ucMain.gvMain.FocusedRowHandle >= 0 Then
            If ucMain.gvMain.GetDataRow(ucMain.gvMain.FocusedRowHandle) Is Nothing Then Exit Sub

            ' The LINQ query is evaluated lazily, so its results are copied into a list first;
            ' removing markers while indexing the query would change what it returns.
            Dim oAllMarkers = (From mt As GMapMarker In ucMain.GetGeoOveraly.Markers
                Where TypeOf (mt) Is GMapMarkerCircle
                Select mt)
            Dim oMarkers As New List(Of GMapMarker)
            For Count As Integer = 0 To oAllMarkers.Count - 1
                oMarkers.Add(oAllMarkers(Count))
            Next
            For Count As Integer = 0 To oMarkers.Count - 1
                ucMain.GetGeoOveraly.Markers.Remove(oMarkers(Count))
            Next
            EnableEditButtons(False)

            ' The ID column must convert to an Integer, or CInt throws.
            Dim RecordId As Integer = CInt(ucMain.gvMain.GetDataRow(ucMain.gvMain.FocusedRowHandle)("ID").ToString)
            Dim GeoData As String = ucMain.gvMain.GetDataRow(ucMain.gvMain.FocusedRowHandle)("GEO").ToString
            ' A "GEO" value that is empty or the text "Null" means the record has no geometry yet.
            If GeoData = "" OrElse GeoData = "Null" Then
                Dim ucMarker As New C_Map
                ' The pin type comes from the "PintypeOnSelectedLine" config key, and the new
                ' marker goes at MapControl.Position, the current map center, with RecordId passed
                ' for all three ID arguments of MarkerTag.
                ucMarker.GetGmapMarkerByName(C_XML.IniXmlConfigKey("PintypeOnSelectedLine", C_SharedData.IniFilePath), True)
                ucMarker.SetPoint(MapControl.Position, "", New MarkerTag("POI", RecordId, RecordId, RecordId, C_XML.IniXmlConfigKey("PintypeOnSelectedLine", C_SharedData.IniFilePath)), ucMain.GetGeoOveraly)
            Else

                Dim Markers = (From m As GMapMarker In ucMain.GetGeoOveraly().Markers
                    Where (CType(m.Tag, MarkerTag).ID_TABLE = RecordId)
                    Select m)

                ' A record without a marker (a line, a polygon, or a position not drawn) keeps the map
                ' where it is.
                If Markers.FirstOrDefault IsNot Nothing Then
                    MapControl.Position = Markers.FirstOrDefault.Position
                End If
            End If

            ' ActionMode objects are compared by their names, because GetModeByName makes a new
            ' object for the mode given at the start.
            If C_Main.AlnofenActionMode.ToString = ActionMode.EditMode.ToString Then
                ' An empty "DetailZoomLevel" key gives zoom 15; otherwise the key's text is
                ' converted to the zoom, so "12" gives zoom 12, and a non-numeric value throws.
                MapControl.Zoom = IIf(C_XML.IniXmlConfigKey("DetailZoomLevel", C_SharedData.IniFilePath) = "", 15, C_XML.IniXmlConfigKey("DetailZoomLevel", C_SharedData.IniFilePath))

            End If
        End If
    End Sub

#End Region

End Class
#End Region
