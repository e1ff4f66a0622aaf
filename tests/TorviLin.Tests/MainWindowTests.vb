Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms
Imports WfpDALCore
Imports WfpGMapCore
Imports Xunit

''' <summary>The main window (jobs T3–T10, T13, T14, T17, T18), behind the licence check, on the example database.</summary>
Public Class MainWindowTests
    Implements IDisposable

    Private F As F_Main

    Public Sub Dispose() Implements IDisposable.Dispose
        MainSession.Answers.Clear()
        MainSession.AnswerWith = "btnYes"
        Ui(Sub() MainSession.Close())
    End Sub

    ' ---- what the user does, through the window's own controls
    Private ReadOnly Property Uc As ucContent
        Get
            Return F.ucMain
        End Get
    End Property
    Private Function Open(Optional mode As ActionMode = Nothing, Optional sqlDir As String = Nothing, Optional keys As String() = Nothing) As F_Main
        F = MainSession.Open(If(mode, ActionMode.StandartMode), sqlDir, If(keys, {}))
        Return F
    End Function
    Private Sub Script(caption As String)
        F.nbcMain.Groups.SelectMany(Function(g) g.ItemLinks).First(Function(l) l.Caption = caption).PerformClick()
    End Sub
    ''' <summary>The mouse on the map at this position (what the map control gets from Windows Forms).</summary>
    Private Sub Mouse(what As String, p As PointLatLng, Optional b As MouseButtons = MouseButtons.Left)
        Dim pt = Uc.gmcGMap.FromLatLngToLocal(p)
        GetType(Control).GetMethod(what, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Uc.gmcGMap, {New MouseEventArgs(b, 1, pt.X, pt.Y, 0)})
    End Sub
    Private Function Geo() As String
        Dim o = Uc.GetGeoOveraly
        Return $"{o.Markers.Count}/{o.Routes.Count}/{o.Polygons.Count}"
    End Function
    Private Function Row() As String
        Return Uc.gvMain.GetDataRow(Uc.gvMain.FocusedRowHandle)("BEZEICHNUNG").ToString
    End Function
    Private Shared Function Scalar(sql As String) As Object
        Return C_Data.Table(sql).Rows(0)(0)
    End Function
    Private Shared Function Near(a As PointLatLng, lat As Double, lng As Double) As Boolean
        Return Math.Abs(a.Lat - lat) < 0.001 AndAlso Math.Abs(a.Lng - lng) < 0.001
    End Function
    ''' <summary>A copy of the example's script folder with these scripts added (name, SQL) and an empty subfolder.</summary>
    Private Shared Function ScriptDir(ParamArray scripts() As String) As String
        Dim d = Path.Combine(Path.GetTempPath, "TorviLinSql_" & Guid.NewGuid.ToString("N"))
        For Each s In Directory.GetFiles(RepoPath("002_TorviLin/example/SQLScript"), "*.sql", SearchOption.AllDirectories)
            Dim t = Path.Combine(d, s.Substring(RepoPath("002_TorviLin/example/SQLScript").Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(t))
            File.Copy(s, t)
        Next
        Directory.CreateDirectory(Path.Combine(d, "Leer"))
        For i = 0 To scripts.Length - 1 Step 2
            File.WriteAllText(Path.Combine(d, scripts(i)), scripts(i + 1))
        Next
        Return d
    End Function

    ''' <summary>T3: ribbon settings from the ini, the captions, the navigation bar of the script folder.</summary>
    <Fact>
    Public Sub T3_RibbonFromIni_NavBarOfTheScriptFolder()
        Open(sqlDir:=ScriptDir(), keys:={"RibbonStyle=MacOffice", "ShowExpButton=0", "CustomAction=1"})
        Ui(Sub()
               Assert.Equal(DevExpress.XtraBars.Ribbon.RibbonControlStyle.MacOffice, F.rcMain.RibbonStyle)
               Assert.Equal(DevExpress.Utils.DefaultBoolean.False, F.rcMain.ShowExpandCollapseButton)
               Assert.True(F.rpgCustAction.Visible)
               Assert.False(F.rpgAktionen.Visible)
               Assert.Equal("ALNOFEN V.: " & GetType(F_Main).Assembly.GetName.Version.ToString, F.bsiVersion.Caption)
               Assert.Equal("", F.bsiLicence.Caption)
               ' MAIN with the folder's scripts, then one group per subfolder with scripts (Leer has none), sorted
               Assert.Equal({"MAIN:Alle_Objekte,Mein_Standort,Standorte", "Netz:Leitungen_und_Zonen,Zonen_nur_WKT"},
                            F.nbcMain.Groups.Select(Function(g) g.Name & ":" & String.Join(",", g.ItemLinks.Select(Function(l) l.Caption))))
               Assert.True(F.nbcMain.Groups.All(Function(g) g.SmallImage IsNot Nothing) AndAlso F.nbcMain.Items.All(Function(i) i.SmallImage IsNot Nothing))
           End Sub)
        ' without these keys: Office2013, the button shown, no custom action
        Open()
        Ui(Sub() Assert.Equal({"Office2013", "True", "False"}, {F.rcMain.RibbonStyle.ToString, F.rcMain.ShowExpandCollapseButton.ToString, F.rpgCustAction.Visible.ToString}))
    End Sub

    ''' <summary>T4: a script's rows in the grid (ID, GEO... and ID_... hidden) and its objects on the map; #ID_ACL#; WKT converted by the database.</summary>
    <Fact>
    Public Sub T4_ScriptFillsGridAndMap()
        Open()
        Ui(Sub()
               Script("Alle_Objekte")
               Assert.Equal("Alle_Objekte", Uc.dpGrid.Text)
               Assert.Equal({"BEZEICHNUNG", "GRUPPE"}, Uc.gvMain.VisibleColumns.Select(Function(c) c.FieldName))
               Assert.Equal(6, Uc.gvMain.DataRowCount)
               ' three points (the row without GEO has none), the line, the polygon in its own colour
               Assert.Equal("3/1/1", Geo())
               Dim nord = Uc.GetGeoOveraly.Markers.First(Function(m) CType(m.Tag, MarkerTag).ID_TABLE = "1")
               Assert.Equal("Lager Nord", nord.ToolTipText)
               Assert.True(Near(nord.Position, 48.3069, 14.2858))
               Assert.Equal(Color.FromArgb(155, Color.LightBlue).ToArgb, CType(Uc.GetGeoOveraly.Polygons(0).Fill, SolidBrush).Color.ToArgb)
               Assert.Equal(3, Uc.GetGeoOveraly.Routes(0).Points.Count)

               Script("Mein_Standort")
               Assert.Equal({"BEZEICHNUNG", "ZUSTAENDIG"}, Uc.gvMain.VisibleColumns.Select(Function(c) c.FieldName))
               Assert.False(Uc.gvMain.Columns("ID_ADR").OptionsColumn.ShowInCustomizationForm)
               Assert.Equal("Zentrale", Uc.gvMain.GetDataRow(0)("ZUSTAENDIG"))

               Script("Zonen_nur_WKT")
               Assert.Equal("0/1/1", Geo())
               Assert.True(Near(Uc.GetGeoOveraly.Polygons(0).Points(0), 48.25, 14.3))
               ' the area of an open ring of 0.01° x 0.01° at 48.255° N, and a generated marker image (a filled circle)
               Dim ring = {New PointLatLng(48.25, 14.3), New PointLatLng(48.25, 14.31), New PointLatLng(48.26, 14.31), New PointLatLng(48.26, 14.3)}.ToList
               Assert.InRange(New C_Map().GetPolygonArea(ring), 825000, 825200)
               Dim img = CType(GetType(F_Main).GetMethod("GenerateMarekerImage", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(F, {CStr(ItemStyle.CircleFill)}), Bitmap)
               Assert.Equal(Color.Red.ToArgb, img.GetPixel(8, 8).ToArgb)
           End Sub)
    End Sub

    ''' <summary>T4: the script runs read-only; the messages for an SQL error and for missing columns; a WKT the database cannot read.</summary>
    <Fact>
    Public Sub T4_ReadOnly_SqlError_MissingColumns_BadWkt_GiveTheirMessages()
        Open(sqlDir:=ScriptDir("Schreibt.sql", "UPDATE T_OBJEKT SET BEZEICHNUNG = N'X'; SELECT ID, BEZEICHNUNG, GEO_TYPE, GMAP_PIN_TYPE, GEO.STAsBinary() AS GEO_BINARY FROM T_OBJEKT",
                               "Fehler.sql", "SELECT * FROM T_FEHLT", "Ohne_Geo.sql", "SELECT ID, BEZEICHNUNG FROM T_OBJEKT",
                               "Schlechte_Geo.sql", "SELECT 7 AS ID, N'POINT' AS GEO_TYPE, N'' AS GMAP_PIN_TYPE, N'POINT(a b)' AS GEO"))
        Ui(Sub()
               Script("Schreibt")
               Assert.Equal("X", Uc.gvMain.GetDataRow(0)("BEZEICHNUNG"))
               Assert.Equal("Lager Nord", Scalar("SELECT BEZEICHNUNG FROM T_OBJEKT WHERE ID = 1"))
           End Sub)
        Dim boxes = Ui(Sub() Script("Fehler"))
        Assert.Single(boxes)
        Assert.StartsWith("SQL Fehler:" & vbCrLf, boxes(0))
        Assert.EndsWith("SQL-Befehl :" & vbCrLf & "SELECT * FROM T_FEHLT", boxes(0))
        Assert.Equal({"SQL-Select muss Spalten [GEO_BINARY , GEO_TYPE , GMAP_PIN_TYPE] enthalten."}, Ui(Sub() Script("Ohne_Geo")))
        Ui(Sub() Assert.Equal(6, Uc.gvMain.DataRowCount))
        boxes = Ui(Sub() Script("Schlechte_Geo"))
        Assert.StartsWith("Fehler bei der Konvertierung von geometry in GEO WKB", Assert.Single(boxes))
        Ui(Sub() Assert.Equal("0/0/0", Geo()))
    End Sub

    ''' <summary>T5: a focused row highlights and zooms to its objects; a click on the map focuses the object's row. T6: the filter redraws the map.</summary>
    <Fact>
    Public Sub T5_T6_GridAndMapFollowEachOther()
        Open()
        Ui(Sub()
               Script("Alle_Objekte")
               Uc.gvMain.FocusedRowHandle = 4
               Dim pol = Uc.GetGeoOveraly.Polygons(0)
               Assert.Equal(Color.FromArgb(155, Color.LimeGreen).ToArgb, CType(pol.Fill, SolidBrush).Color.ToArgb)
               Assert.True(Near(Uc.gmcGMap.Position, 48.215, 14.36))
               Uc.gvMain.FocusedRowHandle = 0
               Assert.Equal(Color.FromArgb(155, Color.LightBlue).ToArgb, CType(pol.Fill, SolidBrush).Color.ToArgb)
               Assert.True(Near(Uc.gmcGMap.Position, 48.3069, 14.2858))
               Uc.gmcGMap.Zoom = 10
               ' the user clicks Lager Süd on the map: its row is focused, the map does not move
               Mouse("OnMouseClick", New PointLatLng(48.1427, 14.4666))
               Assert.Equal("Lager Süd", Row())
               Assert.True(Near(Uc.gmcGMap.Position, 48.3069, 14.2858))
               ' and the polygon, away from the points and the line
               Mouse("OnMouseClick", New PointLatLng(48.24, 14.41))
               Assert.Equal("Zone 1", Row())

               ' the user types into the filter row's GRUPPE box
               Dim gruppe = Uc.gcMain.Controls.OfType(Of Panel).SelectMany(Function(p) p.Controls.OfType(Of TextBox)).Where(Function(t) t.Visible).ToList()(1)
               gruppe.Text = "Netz"
               Assert.Equal(2, Uc.gvMain.DataRowCount)
               Assert.Equal("0/1/1", Geo())
               Uc.gvMain.ClearColumnsFilter()
               Assert.Equal("3/1/1", Geo())
           End Sub)
    End Sub

    ''' <summary>T7: zoom to all objects and to the selected point or polygon (its centre from the database).</summary>
    <Fact>
    Public Sub T7_ZoomToAll_AndToTheSelected()
        Open()
        Ui(Sub()
               Script("Alle_Objekte")
               Uc.gmcGMap.Position = New PointLatLng(0, 0)
               F.bbiZoomAll.PerformClick()
               Assert.True(Math.Abs(Uc.gmcGMap.Position.Lng - 14.3762) < 0.001 AndAlso Uc.gmcGMap.Position.Lat > 48.2 AndAlso Uc.gmcGMap.Position.Lat < 48.25)
               Uc.gvMain.FocusedRowHandle = 4
               Uc.gmcGMap.Position = New PointLatLng(0, 0)
               Uc.gmcGMap.Zoom = 5
               F.bbiZoomSelected.PerformClick()
               Assert.True(Near(Uc.gmcGMap.Position, 48.215, 14.36))
               Assert.Equal(9, Uc.gmcGMap.Zoom)
               Uc.gvMain.FocusedRowHandle = 1
               Uc.gmcGMap.Zoom = 12
               F.bbiZoomSelected.PerformClick()
               Assert.True(Near(Uc.gmcGMap.Position, 48.1427, 14.4666))
               Assert.Equal(12, Uc.gmcGMap.Zoom)
           End Sub)
    End Sub

    ''' <summary>T8: start and end point at the map centre, the route with its distance, its messages, clearing it.</summary>
    <Fact>
    Public Sub T8_Route()
        Open()
        Dim temp = Function() Uc.GetTempOveraly
        Assert.Equal({"Startpunkt ist nicht ausgewählt."}, Ui(Sub() F.bbiShowRoute.PerformClick()))
        Assert.Equal({"Endpunkt ist nicht ausgewählt."}, Ui(Sub()
                                                                  Uc.gmcGMap.Position = New PointLatLng(48.3, 14.29)
                                                                  F.bbiStartPoint.PerformClick()
                                                                  F.bbiShowRoute.PerformClick()
                                                              End Sub))
        ' the end at the start: no route
        Assert.Equal({vbNewLine & "Weg kann nicht gefunden."}, Ui(Sub()
                                                                    F.bbiEndPoint.PerformClick()
                                                                    F.bbiShowRoute.PerformClick()
                                                                End Sub))
        Assert.Empty(Ui(Sub()
                            Uc.gmcGMap.Position = New PointLatLng(48.15, 14.47)
                            F.bbiEndPoint.PerformClick()
                            F.bbiShowRoute.PerformClick()
                        End Sub))
        Ui(Sub()
               Assert.Single(temp().Routes)
               Assert.Equal({"Start: 48.3, 14.29 - 48.15, 14.47", "Ende: " & CalbeTra.c_format.to_string(temp().Routes(0).Distance, "0.00") & " km"}, temp().Markers.Select(Function(m) m.ToolTipText))
               Assert.InRange(temp().Routes(0).Distance, 29, 31)
               F.bbiClerarRoute.PerformClick()
               Assert.Empty(temp().Markers)
               Assert.Empty(temp().Routes)
           End Sub)
    End Sub

    ''' <summary>T9: prefetch only in Server&amp;Cache mode and with an area, zoom level by zoom level; clearing the cache.</summary>
    <Fact>
    Public Sub T9_MapCache()
        Open()
        Dim cache = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "GMap.NET", "TileCache")
        Dim tiles = Function() If(Directory.Exists(cache), Directory.GetFiles(cache, "*", SearchOption.AllDirectories).Length, 0)
        Assert.Equal({"Wählen Sie Karten halten 'ALT'"}, Ui(Sub() F.bbiPrefetchCache.PerformClick()))
        ' zoom 16 fetched, 17 skipped and the question to end answered with no (so the loop goes on to its end)
        MainSession.Answers.Enqueue("btnYes") : MainSession.Answers.Enqueue("btnNo") : MainSession.Answers.Enqueue("btnNo")
        Dim boxes = Ui(Sub()
                           Uc.gmcGMap.Zoom = 16
                           Uc.gmcGMap.SelectedArea = New RectLatLng(48.3, 14.3, 0.01, 0.01)
                           F.bbiPrefetchCache.PerformClick()
                           Assert.True(Uc.gmcGMap.SelectedArea.IsEmpty)
                           Assert.Empty(Uc.GetTempOveraly.Polygons)
                       End Sub)
        Assert.Equal({"Weiter Zoom [16]", "Weiter Zoom [17]", "Wollen Sie Aktion wirklich beendet?"}, boxes.Where(Function(b) Not b.StartsWith("Prefetch complete")))
        Assert.Contains(boxes, Function(b) b.StartsWith("Prefetch complete: zoom 16"))
        Assert.True(tiles() > 0)
        Assert.Equal({"Wollen Sie Kartenbereich wirklich löschen?", "Kartenbereich ist leer."}, Ui(Sub() F.bbiClearCache.PerformClick()))
        Assert.Equal(0, tiles())
        Assert.Equal({"Diese Aktion kann nur in der Zugriffsmodus [Server&Cache] durchführen."}, Ui(Sub()
                                                                                                      Uc.ucMap.SetMapAccessMode("CACHE")
                                                                                                      F.bbiPrefetchCache.PerformClick()
                                                                                                  End Sub))
    End Sub

    ''' <summary>T10: the map image saved through the file dialog, and copied to the clipboard.</summary>
    <Fact>
    Public Sub T10_MapImage_ToFile_AndClipboard()
        Open()
        Dim target = Path.Combine(MainSession.Dir, "karte.bmp")
        MainSession.SaveAs = target
        Dim boxes = Ui(Sub()
                           Script("Alle_Objekte")
                           F.bbiExportMap.PerformClick()
                       End Sub)
        Assert.Equal({"Karte gespeicherte: " & target}, boxes)
        ' a BMP file of the map's size (the type from the file name)
        Assert.Equal("BM", System.Text.Encoding.ASCII.GetString(File.ReadAllBytes(target), 0, 2))
        Using img = Image.FromFile(target)
            Assert.Equal(Uc.gmcGMap.Size, img.Size)
        End Using
        Assert.Equal({"Kopieren in Zwischenablage war erfolgreich."}, Ui(Sub()
                                                                            Clipboard.Clear()
                                                                            F.bbiZwischenablage.PerformClick()
                                                                            Assert.True(Clipboard.ContainsImage())
                                                                        End Sub))
    End Sub

    ''' <summary>T13: the rows' IDs and the script's file name to spCustomAction in a transaction; its messages.</summary>
    <Fact>
    Public Sub T13_CustomAction()
        Open(keys:={"CustomAction=1"})
        Dim log = Function() CInt(Scalar("SELECT COUNT(*) FROM T_AKTION_LOG"))
        Assert.Equal({"Es sind keine Datensätze ausgewählt."}, Ui(Sub() F.bbiUbergabeIDs.PerformClick()))
        Assert.Equal({"Aktion erfolgreich beendet."}, Ui(Sub()
                                                             Script("Alle_Objekte")
                                                             Uc.gvMain.ActiveFilterString = "[GRUPPE] = 'Standort'"
                                                             F.bbiUbergabeIDs.PerformClick()
                                                         End Sub))
        Dim r = C_Data.Table("SELECT IDS, SQLNAME FROM T_AKTION_LOG").Rows(0)
        Assert.Equal({"1,2,3,6", "Alle_Objekte.sql"}, {r(0), r(1)})
        ' a procedure that fails after its insert: the message, and the insert rolled back
        Dim boxes = Ui(Sub()
                           C_Data.ExecuteSQL("DROP PROCEDURE spActionFromALNOFEN")
                           C_Data.ExecuteSQL("CREATE PROCEDURE spActionFromALNOFEN @IDs nvarchar(4000), @GIZSQLNAME nvarchar(200) AS INSERT INTO T_AKTION_LOG (IDS) VALUES (@IDs); SELECT * FROM T_FEHLT")
                           F.bbiUbergabeIDs.PerformClick()
                       End Sub)
        Assert.StartsWith("SQL Fehler: spActionFromALNOFEN" & vbCrLf & vbCrLf, Assert.Single(boxes))
        Assert.Equal(1, log())
        Assert.Equal({"Die gespeicherte Prozedur [spActionFromALNOFEN] wurde nicht gefunden."}, Ui(Sub()
                                                                                                     C_Data.ExecuteSQL("DROP PROCEDURE spActionFromALNOFEN")
                                                                                                     F.bbiUbergabeIDs.PerformClick()
                                                                                                 End Sub))
    End Sub

    ''' <summary>T14: a start in ACTION1 opens the first script (the example's too) and edits its first row; the marker is dragged; saved; cancelled; a row without GEO.</summary>
    <Fact>
    Public Sub T14_PositionEditing()
        ' the example's first script, Alle_Objekte, can be edited; so can its line, which has no marker
        Open(ActionMode.EditMode, Nothing)
        Assert.Equal({"Aktion erfolgreich beendet."}, Ui(Sub()
                                                              Pump()
                                                              Assert.Equal({False, True}, {F.bbiBearbeiten.Enabled, F.bbiSpeichern.Enabled})
                                                              Assert.Equal("Alle_Objekte|Lager Nord", Uc.dpGrid.Text & "|" & Row())
                                                              F.bbiSpeichern.PerformClick()
                                                              Uc.gvMain.FocusedRowHandle = 3
                                                              F.bbiBearbeiten.PerformClick()
                                                              Assert.Equal({"Leitung A", "False", "True"}, {Row(), F.bbiBearbeiten.Enabled.ToString, F.bbiSpeichern.Enabled.ToString})
                                                          End Sub))
        Dim d = Path.Combine(Path.GetTempPath, "TorviLinSql_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        File.Copy(RepoPath("002_TorviLin/example/SQLScript/Mein_Standort.sql"), Path.Combine(d, "Mein_Standort.sql"))
        Open(ActionMode.EditMode, d)
        Dim geoOf = Function(id As Integer) Scalar("SELECT ISNULL(GEO.STAsText(), N'') FROM T_OBJEKT WHERE ID = " & id).ToString
        Dim boxes = Ui(Sub()
                           Pump()
                           Assert.True(F.rpgAktionen.Visible)
                           Assert.Equal({False, True, True, False}, {F.bbiBearbeiten.Enabled, F.bbiSpeichern.Enabled, F.bbiAbbrechen.Enabled, F.bbiZoomAll.Enabled})
                           Assert.Equal("Lager Nord", Row())
                           Assert.True(Near(Uc.gmcGMap.Position, 48.3069, 14.2858))
                           Assert.Equal(15, Uc.gmcGMap.Zoom)
                           ' the focused row cannot be left while editing
                           Uc.gvMain.FocusedRowHandle = 1
                           Assert.Equal("Lager Nord", Row())
                           ' the user drags the marker from the map centre to another place
                           Dim target = Uc.gmcGMap.FromLocalToLatLng(Uc.gmcGMap.Width \ 2 + 60, Uc.gmcGMap.Height \ 2 + 30)
                           Mouse("OnMouseMove", Uc.gmcGMap.Position, MouseButtons.None)
                           Mouse("OnMouseDown", Uc.gmcGMap.Position)
                           Mouse("OnMouseMove", target)
                           Mouse("OnMouseUp", target)
                           F.bbiSpeichern.PerformClick()
                           Assert.True(F.bbiBearbeiten.Enabled)
                           Dim saved = Uc.GetGeoOveraly.Markers.First(Function(m) CType(m.Tag, MarkerTag).ID_TABLE = "1").Position
                           Assert.True(Near(saved, target.Lat, target.Lng))
                       End Sub)
        Assert.Equal({"Aktion erfolgreich beendet."}, boxes)
        Assert.StartsWith("POINT (14.28", geoOf(1))
        Assert.NotEqual("POINT (14.2858 48.3069)", geoOf(1))
        ' a row without GEO: its marker at the map centre; Abbrechen calls the delete procedure for the focused row
        boxes = Ui(Sub()
                       Uc.gvMain.FocusedRowHandle = 3
                       Uc.gmcGMap.Position = New PointLatLng(48.2, 14.4)
                       F.bbiBearbeiten.PerformClick()
                       Assert.True(Near(Uc.GetGeoOveraly.Markers.First(Function(m) CType(m.Tag, MarkerTag).ID_TABLE = "6").Position, 48.2, 14.4))
                       Uc.gvMain.FocusedRowHandle = 0
                       Assert.Equal("Neuer Standort", Row())
                       F.bbiAbbrechen.PerformClick()
                       Uc.gvMain.FocusedRowHandle = 0
                       F.bbiBearbeiten.PerformClick()
                       F.bbiAbbrechen.PerformClick()
                   End Sub)
        Assert.Equal({"Aktion erfolgreich beendet.", "Aktion erfolgreich beendet."}, boxes)
        Assert.Equal("", geoOf(1))
        ' a missing save procedure: its message, nothing stored
        Open(ActionMode.EditMode, d, {"spGeoPositionUpd=cust_fehlt"})
        Assert.Equal({"Die gespeicherte Prozedur [cust_fehlt] wurde nicht gefunden."}, Ui(Sub()
                                                                                            Pump()
                                                                                            F.bbiSpeichern.PerformClick()
                                                                                        End Sub))
        ' ACTION2 opens the first script and zooms to all, without editing
        Open(ActionMode.ReadMode, d)
        Ui(Sub()
               Pump()
               Assert.False(F.rpgAktionen.Visible)
               Assert.Equal(3, Uc.GetGeoOveraly.Markers.OfType(Of GMap.NET.WindowsForms.Markers.GMarkerGoogle).Count)
               Assert.True(Math.Abs(Uc.gmcGMap.Position.Lng - (14.2858 + 14.4666) / 2) < 0.001)
           End Sub)
    End Sub

    ''' <summary>T17: the maps and layers of T_GMAP_PROVIDER; the chosen map kept in the ini for the next start; the default position.</summary>
    <Fact>
    Public Sub T17_MapProviders_ChosenMapKept_DefaultPosition()
        Open()
        Ui(Sub()
               Assert.True(C_Main.IsWfpNG)
               Dim cbo = CType(Uc.ucMap.Controls.Find("cboMap", True)(0), ComboBox)
               Assert.Equal({"OpenTopoMap", "OpenStreetMap", "Orthofoto (WMS)", "Grundkarte (WMTS)"}, cbo.Items.Cast(Of Object).Select(Function(o) o.ToString))
               Assert.Equal("https://wms.example/ortho?", GMapProviders.CustomWMSMap1.CustomServerUrl)
               Assert.Equal("abc", GMapProviders.CustomWMTSMap1.CustomServerLetters)
               ' the ini's map, with the standard layer over it
               Assert.Same(GMapProviders.OpenStreetMap, Uc.gmcGMap.MapProvider)
               Assert.Contains(CustomWMSLayerProvider1.Instance, Uc.gmcGMap.MapProvider.Overlays)
               ' the ACL's address
               Assert.True(Near(Uc.gmcGMap.Position, 48.27, 14.33))
               cbo.SelectedIndex = 0
               Assert.Equal("OpenTopoMapProvider", WfpOpenXMLCore.C_XML.IniXmlConfigKey("MapType", WfpCommCore.C_SharedData.IniFilePath))
               ' the next start, for the ACL whose address has no position: the ini's position
               MainSession.Close()
               WfpCommCore.C_SharedData.ID_ACL = 2
               WfpOpenXMLCore.C_XML.SaveXmlConfigKey("DefPositionLatitude", "48.1", WfpCommCore.C_SharedData.IniFilePath)
               WfpOpenXMLCore.C_XML.SaveXmlConfigKey("DefPositionLongitude", "14.2", WfpCommCore.C_SharedData.IniFilePath)
               F = F_Main.GetMainForm()
               Assert.Same(GMapProviders.OpenTopoMap, Uc.gmcGMap.MapProvider)
               Assert.True(Near(Uc.gmcGMap.Position, 48.1, 14.2))
           End Sub)
    End Sub

    ''' <summary>T18: refresh reloads the selected script; close closes the window.</summary>
    <Fact>
    Public Sub T18_Refresh_AndClose()
        Open()
        Ui(Sub()
               F.bbiRefresh.PerformClick()
               Assert.Null(Uc.gcMain.DataSource)
               Script("Standorte")
               C_Data.ExecuteSQL("UPDATE T_OBJEKT SET BEZEICHNUNG = N'Lager Ost' WHERE ID = 2")
               F.bbiRefresh.PerformClick()
               Assert.Contains("Lager Ost", Enumerable.Range(0, Uc.gvMain.DataRowCount).Select(Function(i) Uc.gvMain.GetDataRow(i)("BEZEICHNUNG").ToString))
               F.bbiClose.PerformClick()
               Assert.True(F.IsDisposed OrElse Not F.Visible)
           End Sub)
    End Sub

End Class
