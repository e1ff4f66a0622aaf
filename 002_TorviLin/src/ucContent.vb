' Runs an SQL statement read from a file, shows the result in a grid and draws each row's geometry
' on a map, keeping grid focus and map selection in step. RefreshData reads the file, runs it in a
' transaction that is rolled back, and hands the table to RefreshGrid. RefreshGrid hides technical
' columns and calls RefreshGmap, which rebuilds the GEO overlay from the rows left after
' filtering. Focusing a grid row highlights its shapes through SelectGeoObject, and clicking a
' shape focuses its row through SelectRowByGeo, with gvMain.Tag deciding whether the map zooms.
' Marker dragging is shared state: OnMarkerEnter picks an editable marker into CurrentMarker,
' MouseDown arms IsDraggingMarker, MouseMove moves the marker, and MouseUp or MouseClick resets
' both.
Imports System.IO
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraSplashScreen
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports WfpCommCore
Imports ValvaLia
Imports WfpDALCore.C_Data
Imports WfpOpenXMLCore
Imports WfpGMapCore

Public Class ucContent

#Region "Member Variables"

    ''' <summary>
    ''' Overlay with Id "GEO" holding the shapes built from the query rows; it is cleared and
    ''' rebuilt on every data or filter refresh, and the marker click handler checks this Id.
    ''' </summary>
    Private goGeoObject As New GMapOverlay("GEO")
    ''' <summary>
    ''' Overlay with Id "TEMP" for points placed by AddRoutePoint; OnMarkerEnter treats every marker
    ''' here as draggable.
    ''' </summary>
    Private goTempObject As New GMapOverlay("TEMP")

    ''' <summary>
    ''' Drag candidate chosen by OnMarkerEnter, Nothing when no marker may move; MouseMove acts only
    ''' when this is set and IsDraggingMarker is True.
    ''' </summary>
    Private CurrentMarker As GMapMarker
    Private IsDraggingMarker As Boolean

    ''' <summary>
    ''' Marker name from the ini file, resolved by GetGmapMarkerByName in SelectGeoObject to mark
    ''' the focused row's markers.
    ''' </summary>
    Private selectedPinType As String = ""
#End Region

#Region "Properties"

    Public ReadOnly Property gmcGMap As GMapControl
        Get
            Return ucMap.Map
        End Get
    End Property

#End Region

#Region "Constructor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Hinzufügen von Initialisierungen nach dem InitializeComponent()-Aufruf.

        selectedPinType = C_XML.IniXmlConfigKey("PintypeOnSelectedLine", C_SharedData.IniFilePath)

        ' Cache mode, provider and user agent are set before the overlays are added; later code
        ' only fills these two overlay objects and never creates new ones.
        gmcGMap.Manager.Mode = AccessMode.ServerAndCache
        gmcGMap.MapProvider = OpenTopoMapProvider.Instance

        GMapProvider.UserAgent = Application.ProductName

        gmcGMap.Overlays.Add(goGeoObject)
        gmcGMap.Overlays.Add(goTempObject)

        ' Zoom is kept within 1 to 17, starting at 11 until a position or provider is applied
        ' below.
        gmcGMap.MinZoom = 1
        gmcGMap.MaxZoom = 17
        gmcGMap.Zoom = 11
        gmcGMap.CanDragMap = True
        gmcGMap.MapScaleInfoEnabled = True

        Dim objMap As New C_Map

        ' Provider and position setup from C_Map and the ini file runs only when
        ' C_Main.IsAppRunning is True; otherwise the OpenTopoMap provider set above stays.
        If C_Main.IsAppRunning = True Then
            gmcGMap.Position = objMap.GetDefaultPosition()

            If C_Main.IsWfpNG = True Then
                ucMap.InitMapProvider(objMap.GetGmapProviders)
                ucMap.InitMapLayerProvider(objMap.GetGmapCustomLayersProviders)
            End If

            ucMap.SetMapAccessMode("SERVERCACHE")

            ucMap.SetMapProvider(C_XML.IniXmlConfigKey("MapType", C_SharedData.IniFilePath))

        End If

        ' Each provider change is written to the same "MapType" key that the constructor reads, so
        ' the choice is restored on the next start.
        AddHandler ucMap.Map_ProviderChanged, Sub(mp) C_XML.SaveXmlConfigKey("MapType", mp.MapTag, C_SharedData.IniFilePath)

    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property GetTempOveraly() As GMapOverlay
        Get
            Return goTempObject
        End Get
    End Property

    Public ReadOnly Property GetGeoOveraly() As GMapOverlay
        Get
            Return goGeoObject
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Grid and GEO overlay are cleared first, so a missing or blank file leaves an empty view
    ''' rather than the previous result.
    ''' </summary>
    Public Sub RefreshData(ByVal strFilePath As String)

        'Grid leeren
        gvMain.Columns.Clear()
        gcMain.DataSource = Nothing

        'Koordniaten der Kunden-Line löschen
        goGeoObject.Clear()

        Dim ofi As New FileInfo(strFilePath)

        If ofi.Exists = False Then
            C_MssgBox.ucMssgBox("Datei nicht gefunden.[" & strFilePath & "]", ucMssgBoxTyp.ucMssgBoxTypOK, "", "")
            Exit Sub
        End If

        Dim srd As StreamReader = New StreamReader(strFilePath)
        Dim strTemp As String = ""

        strTemp = srd.ReadToEnd()
        srd.Close()

        ' Whitespace-only content stops here, before any transaction or wait form is opened.
        If Trim(strTemp) = "" Then Exit Sub

        ' Every "#ID_ACL#" placeholder in the statement is replaced textually with
        ' C_SharedData.ID_ACL before execution.
        strTemp = Replace(strTemp, "#ID_ACL#", C_SharedData.ID_ACL)

        ' Rollback runs on both the success and the error path, so this method never commits what
        ' the statement does.
        BeginTransaction()
        SplashScreenManager.ShowForm(Me.ParentForm, GetType(WaitForm), True, True, False)
        SplashScreenManager.Default.SetWaitFormCaption("Bitte warten")
        SplashScreenManager.Default.SetWaitFormDescription("Laden der Datenquelle...")

        'Datenbank (Tabelle) aufrufen
        Dim dtMain As DataTable
        Try
            dtMain = Table(strTemp)
            Rollback()
            SplashScreenManager.CloseForm(False)
        Catch ex As Exception
            Rollback()
            SplashScreenManager.CloseForm(False)
            ' The message shows the statement after placeholder substitution; the grid stays empty
            ' because it was cleared above.
            C_MssgBox.ucMssgBox("SQL Fehler:" & vbCrLf & ex.Message & vbCrLf & vbCrLf & "SQL-Befehl :" & vbCrLf & strTemp, ucMssgBoxTyp.ucMssgBoxTypOK, "", "")
            Exit Sub
        End Try

        ' Caption is the file name without its last four characters, e.g. "Kunden.sql" becomes
        ' "Kunden".
        dpGrid.Text = Strings.Left(ofi.Name, ofi.Name.Length - 4)

        'Grid setzen
        RefreshGrid(dtMain)

    End Sub

    ''' <summary>
    ''' Keeps one TEMP marker per tag: existing markers with the same tag are removed, then a new
    ''' one is placed at the current map centre, yellow for "START_POINT" and small black otherwise.
    ''' </summary>
    Public Sub AddRoutePoint(ByVal strTypPoint As Object)

        ' Counting down keeps the indices of not yet visited markers valid while items are
        ' removed.
        For i As Integer = goTempObject.Markers.Count - 1 To 0 Step -1
            If goTempObject.Markers.Item(i).Tag = strTypPoint Then
                goTempObject.Markers.Remove(goTempObject.Markers.Item(i))
            End If
        Next

        ' Any drawn route is dropped because it no longer matches the changed points.
        goTempObject.Routes.Clear()

        Dim marker As New GMarkerGoogle(gmcGMap.Position, If(strTypPoint = "START_POINT", GMarkerGoogleType.yellow, GMarkerGoogleType.black_small))

        marker.Tag = strTypPoint
        goTempObject.Markers.Add(marker)

    End Sub

    Public Sub RemoveMarkers(ByVal OL As GMapOverlay)
        ' Markers are copied into a list first, because removing from the collection inside a For
        ' Each over it would break the enumeration.
        Dim llMarkers As New List(Of GMapMarker)

        For Each point In OL.Markers
            llMarkers.Add(point)
        Next

        'Temp. Geo-Objekte löschen
        For Each point In llMarkers
            OL.Markers.Remove(point)
        Next

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Rebinds the grid, hides technical columns and rebuilds the map zoomed to all shapes.
    ''' </summary>
    Private Sub RefreshGrid(ByVal dt As DataTable)

        gvMain.Columns.Clear()
        gcMain.DataSource = dt

        With gvMain

            'Grid-Spalten für spezifisch Spalten ausblenden
            For i As Integer = 0 To .Columns.Count - 1

                Select Case .Columns(i).FieldName
                    Case "ID", "GMAP_PIN_TYPE", "GEO", "GEO_TYPE", "TOOLTIP", "GEO_BINARY", "GEO_SRID", "GMAP_POL_COLOR"
                        .Columns(i).Visible = False
                    Case Else
                        ' Columns starting with "ID_" are also removed from the customization
                        ' form, so users cannot show them again; the fixed names above stay
                        ' available there.
                        If .Columns(i).FieldName.StartsWith("ID_") = True Then
                            .Columns(i).Visible = False
                            .Columns(i).OptionsColumn.ShowInCustomizationForm = False
                        End If
                End Select

            Next

        End With

        gvMain.ClearGrouping()
        gcMain.ForceInitialize()
        gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        gvMain.BestFitColumns()

        RefreshGmap(True)

    End Sub

    ''' <summary>
    ''' Rebuilds the GEO overlay from the rows the view currently shows, highlights the focused row
    ''' and optionally zooms.
    ''' </summary>
    Private Sub RefreshGmap(ByVal zoomToAll As Boolean)

        'Koordniaten der Kunden-Line löschen
        goGeoObject.Clear()

        Dim dtGrid As DataTable = gcMain.DataSource

        'Select=Spalten für GEO auswählen
        Dim dt As DataTable = dtGrid.Clone

        'Nach Result der Grids suchen
        For i As Integer = 0 To gvMain.DataRowCount - 1
            ' DataRowCount and GetDataRow follow the view's filter, so the copy holds only visible
            ' rows and column filters limit what is drawn.
            dt.ImportRow(gvMain.GetDataRow(i))
        Next

        ' Collects missing required columns; GEO satisfies the GEO_BINARY check. Missing ID and
        ' GEO_TYPE gives "ID , GEO_TYPE", and the overlay then stays empty.
        Dim strColHit As String = ""
        'Spalten Prüfen
        If dtGrid.Columns.Contains("ID") = False Then
            strColHit &= IIf(strColHit = "", "", " , ") & "ID"
        End If
        If dtGrid.Columns.Contains("GEO_BINARY") = False AndAlso dtGrid.Columns.Contains("GEO") = False Then
            strColHit &= IIf(strColHit = "", "", " , ") & "GEO_BINARY"
        End If
        If dtGrid.Columns.Contains("GEO_TYPE") = False Then
            strColHit &= IIf(strColHit = "", "", " , ") & "GEO_TYPE"
        End If
        If dtGrid.Columns.Contains("GMAP_PIN_TYPE") = False Then
            strColHit &= IIf(strColHit = "", "", " , ") & "GMAP_PIN_TYPE"
        End If

        If strColHit <> "" Then
            C_MssgBox.ucMssgBox("SQL-Select muss Spalten [" & strColHit & "] enthalten.", ucMssgBoxTyp.ucMssgBoxTypOK, "", "")
            Exit Sub
        End If

        Dim objMap As New C_Map
        objMap.AddGeoObjects(dt, goGeoObject)

        ucMap.IsTooltipVisible = dtGrid.Columns.Contains("TOOLTIP")

        ' Re-applies the highlight for the focused row without zooming; a negative handle (no data
        ' row focused) is skipped.
        Dim dr As DataRow = gvMain.GetDataRow(gvMain.FocusedRowHandle)

        If gvMain.FocusedRowHandle >= 0 Then
            If Not gvMain.GetDataRow(gvMain.FocusedRowHandle) Is Nothing Then SelectGeoObject(dr("ID").ToString, False)
        End If

        dr = Nothing

        ' Only RefreshGrid passes True; filter changes keep the current view.
        If zoomToAll = True Then gmcGMap.ZoomAllGeoObjects()

        ' With exactly one row the zoom is set after ZoomAllGeoObjects and overrides it:
        ' DetailZoomLevel from the ini file, or 15 when that key is empty.
        If dt.Rows.Count = 1 Then
            gmcGMap.Zoom = IIf(C_XML.IniXmlConfigKey("DetailZoomLevel", C_SharedData.IniFilePath) = "", 15, C_XML.IniXmlConfigKey("DetailZoomLevel", C_SharedData.IniFilePath))
        End If

    End Sub

    ''' <summary>
    ''' Resets every marker to its own type and highlights those whose tag ID equals strID,
    ''' collecting all matched points in bounds for the optional zoom.
    ''' </summary>
    Private Sub SelectGeoObject(ByVal strID As String, ByVal bolZoom As Boolean)

        WaitCursor.Show(Me)

        Dim bounds As New List(Of PointLatLng)

        Dim geoOverlay = goGeoObject

        Dim objMap As New C_Map

        Dim objMarkerTyp = objMap.GetGmapMarkerByName(selectedPinType, True)

        For i As Integer = 0 To geoOverlay.Markers.Count - 1
            ' Circle markers are skipped; only the other markers are cast to GMarkerGoogle and
            ' restyled.
            If TypeOf (geoOverlay.Markers(i)) Is GMapMarkerCircle = False Then

                Dim objMarkerGoogle As GMarkerGoogle = geoOverlay.Markers(i)

                objMarkerGoogle.Type = objMap.GetGmapMarkerByName(CType(geoOverlay.Markers(i).Tag, MarkerTag).MarkerName)

                If CType(objMarkerGoogle.Tag, MarkerTag).ID_TABLE = strID Then

                    objMarkerGoogle.Type = objMarkerTyp

                    bounds.Add(objMarkerGoogle.Position)

                End If

            End If
        Next

        ' ToList fixes the matches before removal, so changing the collection does not disturb the
        ' query.
        Dim tempPar = From p As GMapPolygon In geoOverlay.Polygons Where CType(p.Tag, MarkerTag).ID_TABLE = strID Select p
        Dim selectedPolygons As List(Of GMapPolygon) = tempPar.ToList
        For i As Integer = 0 To selectedPolygons.Count - 1

            bounds.AddRange(selectedPolygons(i).Points)
            geoOverlay.Polygons.Remove(selectedPolygons(i))

        Next

        Dim temp = From r As GMapRoute In geoOverlay.Routes Where CType(r.Tag, MarkerTag).ID_TABLE = strID Select r
        Dim selectedRoutes As List(Of GMapRoute) = temp.ToList
        For i As Integer = 0 To selectedRoutes.Count - 1

            bounds.AddRange(selectedRoutes(i).Points)
            geoOverlay.Routes.Remove(selectedRoutes(i))

        Next

        'Vorh. Farbliche Markierung löschen
        For i As Integer = 0 To geoOverlay.Polygons.Count - 1
            objMap.SetPolygonAppearance(geoOverlay.Polygons(i), False)
        Next
        For i As Integer = 0 To geoOverlay.Routes.Count - 1
            objMap.SetLineAppearance(geoOverlay.Routes(i), False)
        Next

        'Alle Polygons, die zu ID_TABLE = strID gehören, neu zeichnen
        For i As Integer = 0 To selectedPolygons.Count - 1
            objMap.SetPolygonAppearance(selectedPolygons(i), True)
            geoOverlay.Polygons.Add(selectedPolygons(i))
        Next
        For i As Integer = 0 To selectedRoutes.Count - 1
            objMap.SetLineAppearance(selectedRoutes(i), True)
            geoOverlay.Routes.Add(selectedRoutes(i))
        Next

        'Zeichnen erzwingen, Damit Repaint durch OverlayChanged ausgelöst wird
        gmcGMap.Refresh()

        ' More than one point zooms to fit them through a helper route that is never added to an
        ' overlay; one point only centres; none zooms to all shapes.
        If bolZoom Then
            If bounds.Count > 1 Then

                'Alle Pins der ausgewählten Line positionieren
                Dim CoordinatesMoveToCentre As New GMapRoute(bounds, "helproute")
                gmcGMap.ZoomAndCenterRoute(CoordinatesMoveToCentre)
            ElseIf bounds.Count = 1 Then
                gmcGMap.Position = bounds.Item(0)
            Else
                gmcGMap.ZoomAllGeoObjects()
            End If
        End If

        WaitCursor.Close()

    End Sub

    ''' <summary>
    ''' Maps a clicked shape back to its grid row by the ID column.
    ''' </summary>
    Private Sub SelectRowByGeo(ByVal item As MarkerTag)
        Dim strID As String
        Dim intFieldHandle As Integer

        'Method 1: GEO-Item sucht db-Zeile
        strID = item.ID_TABLE

        ' intFieldHandle is still 0 here, so the search starts at the first row; Integer.MinValue
        ' is the not-found result.
        intFieldHandle = gvMain.LocateByDisplayText(intFieldHandle, gvMain.Columns("ID"), strID)

        If intFieldHandle <> Integer.MinValue Then

            'Methode2: MoveToFocused setzen ist schnell!
            If intFieldHandle <> gvMain.FocusedRowHandle Then
                ' Tag False while focus changes makes FocusedRowChanged pass bolZoom False, so a
                ' map click does not move the map; Tag is then set to True.
                gvMain.Tag = False
                gvMain.FocusedRowHandle = intFieldHandle
                gvMain.Tag = True
            End If

        End If
    End Sub

#End Region

#Region "Events"

#Region "gmcGMap"

    Private Sub gmcGMap_OnPolygonClick(ByVal item As GMapPolygon, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ucMap.Map_OnPolygonClick

        SelectRowByGeo(item.Tag)

    End Sub

    Private Sub gmcGMap_OnRouteClick(ByVal item As GMapRoute, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ucMap.Map_OnRouteClick

        SelectRowByGeo(item.Tag)

    End Sub

    Private Sub gmcGMap_OnMarkerClick(ByVal item As GMapMarker, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ucMap.Map_OnMarkerClick

        ' Only GEO markers that are not circles select a row; TEMP points and circles are left to
        ' the drag logic.
        If item.Overlay.Id = "GEO" AndAlso Not TypeOf (item) Is GMapMarkerCircle Then
            SelectRowByGeo(item.Tag)
        End If

    End Sub

    Private Sub gmcGMap_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ucMap.Map_MouseDown

        ' Dragging starts only if OnMarkerEnter has already picked a marker.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Not CurrentMarker Is Nothing Then
                IsDraggingMarker = True
            End If
        End If

    End Sub

    Private Sub gmcGMap_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ucMap.Map_MouseMove

        If e.Button = Windows.Forms.MouseButtons.Left And Not CurrentMarker Is Nothing And IsDraggingMarker Then
            ' The pixel position is converted to latitude and longitude on each move.
            CurrentMarker.Position = gmcGMap.FromLocalToLatLng(e.X, e.Y)
        End If

    End Sub

    Private Sub GMapControl1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ucMap.Map_MouseUp

        ' Releasing the button always ends the drag and forgets the candidate.
        IsDraggingMarker = False
        CurrentMarker = Nothing

    End Sub

    Private Sub GMapControl1_OnMarkerEnter(ByVal item As GMapMarker) Handles ucMap.Map_OnMarkerEnter

        ' Ignored while the left button is held, so passing over another marker during a drag does
        ' not swap the dragged marker.
        If Control.MouseButtons <> Windows.Forms.MouseButtons.Left Then

            Dim bolGeoEditVisible As Boolean = False

            If item.Overlay.Id = "TEMP" Then
                bolGeoEditVisible = True
            Else

                ' Outside StandartMode: with save enabled in EditMode only the focused row's POI
                ' marker is editable; in any other case only circle markers are.
                If C_Main.AlnofenActionMode.ToString <> ActionMode.StandartMode.ToString Then
                    If F_Main.GetMainForm().bbiSpeichern.Enabled = True And C_Main.AlnofenActionMode.ToString = ActionMode.EditMode.ToString Then

                        If gvMain.FocusedRowHandle >= 0 Then

                            If Not gvMain.GetDataRow(gvMain.FocusedRowHandle) Is Nothing Then
                                ' The row ID is converted to Integer before comparing with the
                                ' tag's ID_TABLE.
                                Dim intID As Integer = gvMain.GetDataRow(gvMain.FocusedRowHandle)("ID").ToString()

                                If CType(item.Tag, MarkerTag).ID_TABLE = intID And CType(item.Tag, MarkerTag).GeoTyp = "POI" Then
                                    bolGeoEditVisible = True
                                End If

                            End If

                        End If

                    Else
                        'Rasterpunkte (Kreis) bearbeitbar
                        If TypeOf (item) Is GMapMarkerCircle Then
                            bolGeoEditVisible = True
                        End If

                    End If


                End If
            End If

            If bolGeoEditVisible = True Then
                CurrentMarker = item
            Else
                IsDraggingMarker = False
                CurrentMarker = Nothing
            End If

        End If
    End Sub

    Private Sub gmcGMap_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ucMap.Map_MouseClick

        ' A click that ends a drag clears the drag state as well.
        If e.Button = Windows.Forms.MouseButtons.Left And Not CurrentMarker Is Nothing And IsDraggingMarker Then
            IsDraggingMarker = False
            CurrentMarker = Nothing
        End If

    End Sub

#End Region

#Region "gvMain"

    ''' <summary>
    ''' Filter changes rebuild the map from the visible rows without zooming to all shapes.
    ''' </summary>
    Private Sub gvMain_ColumnFilterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.ColumnFilterChanged

        RefreshGmap(False)

    End Sub

    Private Sub gvMain_FocusedRowChanged(ByVal sender As System.Object, ByVal e As FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged

        Dim dr As DataRow = gvMain.GetDataRow(gvMain.FocusedRowHandle)

        If gvMain.FocusedRowHandle >= 0 Then
            ' Tag Nothing (never set) or True means zoom; it is False only while SelectRowByGeo
            ' moves the focus. Without a focused row an empty ID is passed with zoom on.
            SelectGeoObject(dr("ID").ToString, gvMain.Tag Is Nothing OrElse gvMain.Tag)
        Else
            SelectGeoObject("", True)
        End If

        dr = Nothing

        ' Edit buttons are re-enabled after every focus change.
        F_Main.GetMainForm().EnableEditButtons(True)

    End Sub

    Private Sub gvMain_BeforeLeaveRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles gvMain.BeforeLeaveRow

        ' While the save button is enabled, leaving the row is refused, so unsaved edits keep the
        ' focus on it.
        e.Allow = Not F_Main.GetMainForm().bbiSpeichern.Enabled

    End Sub

#End Region

#End Region

End Class
