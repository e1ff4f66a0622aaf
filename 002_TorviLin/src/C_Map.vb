' Puts database geometry and map providers onto GMap.NET controls. AddGeoObjects converts each
' row's WKT to binary through a SQL Server temporary table when dt lacks GEO_BINARY. It then
' reprojects the geometry to WGS84 and adds markers through SetPoint, and polygons or routes
' styled by SetPolygonAppearance and SetLineAppearance. AddGeoObjectsOld splits the WKT text
' itself and builds shapes through SetPolygon and SetLine, which read back the vertex markers that
' SetLineMarker adds. Provider lists come from T_GMAP_PROVIDER and write server settings into
' shared GMapProviders instances, while polygon colours use getColorFromString with two configured
' defaults cached per instance.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports GMap.NET.MapProviders
Imports WfpOpenXMLCore
Imports WfpCommCore
Imports WfpDALCore
Imports WfpGMapCore
Imports WfpGeoCore
Imports ValvaLia
Imports DevExpress.XtraSplashScreen

''' <summary>
''' Its only instance state is the two cached polygon colours. The provider methods also change
''' server settings on shared GMapProviders singletons, so their effect reaches beyond this
''' instance.
''' </summary>
Public Class C_Map

    ''' <summary>
    ''' Color.Empty marks "not read yet". getColorFromString never returns an empty colour, because
    ''' it yields a default, a FromArgb result or a known named colour. After the first read the
    ''' value therefore stays cached for the life of the instance, and later configuration edits are
    ''' not picked up.
    ''' </summary>
    Private _polygonBackgroundColor As Color = Color.Empty
    Private _polygonBackgroundColorSelected As Color = Color.Empty

    Private ReadOnly Property PolygonBackgroundColor As Color
        Get
            ' On first use, the text read for key PolygonColorBackground is turned into a colour.
            ' Text that getColorFromString cannot map, such as an unknown name or a hex string of
            ' the wrong length, gives AliceBlue.
            If _polygonBackgroundColor.IsEmpty Then _polygonBackgroundColor = getColorFromString(C_XML.IniXmlConfigKey("PolygonColorBackground", C_SharedData.IniFilePath), Color.AliceBlue)
            Return _polygonBackgroundColor
        End Get
    End Property

    Private ReadOnly Property PolygonBackgroundColorSelected As Color
        Get
            ' Works the same way for the selected state, with key PolygonColorBackgroundSelected
            ' and LimeGreen as the fallback.
            If _polygonBackgroundColorSelected.IsEmpty Then _polygonBackgroundColorSelected = getColorFromString(C_XML.IniXmlConfigKey("PolygonColorBackgroundSelected", C_SharedData.IniFilePath), Color.LimeGreen)
            Return _polygonBackgroundColorSelected
        End Get
    End Property


    ''' <summary>
    ''' Accepts "#RRGGBB", "#AARRGGBB", comma-separated decimal "R,G,B" or "A,R,G,B", and known
    ''' colour names. Blank text or any other form returns pDefColor. For example "#80FF0000" gives
    ''' alpha 128, red 255, green 0 and blue 0, and " 10, 20 ,30 " gives R 10, G 20, B 30 once each
    ''' part is trimmed.
    ''' </summary>
    Public Shared Function getColorFromString(pColorName As String, pDefColor As Color) As Color
        ' Trimming first keeps surrounding spaces from hiding the # prefix or spoiling a colour
        ' name.
        pColorName = pColorName.Trim()
        If pColorName = "" Then Return pDefColor

        If pColorName.StartsWith("#") Then
            Dim hexValue As String = pColorName.Substring(1)
            ' Only 6 or 8 hex digits are handled; a length such as 3 ("#F00") falls through to
            ' pDefColor at the end. A non-hex character makes Byte.Parse throw, and this branch
            ' lies outside the Try, so that exception reaches the caller.
            If hexValue.Length = 6 Then
                Dim r As Byte = Byte.Parse(hexValue.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
                Dim g As Byte = Byte.Parse(hexValue.Substring(2, 2), System.Globalization.NumberStyles.HexNumber)
                Dim b As Byte = Byte.Parse(hexValue.Substring(4, 2), System.Globalization.NumberStyles.HexNumber)
                Return Color.FromArgb(r, g, b)
            ElseIf hexValue.Length = 8 Then
                ' With 8 digits the alpha pair comes first, the same ARGB order that
                ' Color.FromArgb takes.
                Dim a As Byte = Byte.Parse(hexValue.Substring(0, 2), System.Globalization.NumberStyles.HexNumber)
                Dim r As Byte = Byte.Parse(hexValue.Substring(2, 2), System.Globalization.NumberStyles.HexNumber)
                Dim g As Byte = Byte.Parse(hexValue.Substring(4, 2), System.Globalization.NumberStyles.HexNumber)
                Dim b As Byte = Byte.Parse(hexValue.Substring(6, 2), System.Globalization.NumberStyles.HexNumber)
                Return Color.FromArgb(a, r, g, b)
            End If
        ElseIf pColorName.Contains(",") Then
            ' Exactly three or four parts are handled; "1,2" or "1,2,3,4,5" returns pDefColor.
            ' Integer.Parse throws on non-numeric parts, and Color.FromArgb throws for components
            ' outside 0 to 255. Both happen outside the Try and propagate.
            Dim parts As String() = pColorName.Split(","c)
            If parts.Length = 3 Then
                Dim r As Integer = Integer.Parse(parts(0).Trim())
                Dim g As Integer = Integer.Parse(parts(1).Trim())
                Dim b As Integer = Integer.Parse(parts(2).Trim())
                Return Color.FromArgb(r, g, b)
            ElseIf parts.Length = 4 Then
                Dim a As Integer = Integer.Parse(parts(0).Trim())
                Dim r As Integer = Integer.Parse(parts(1).Trim())
                Dim g As Integer = Integer.Parse(parts(2).Trim())
                Dim b As Integer = Integer.Parse(parts(3).Trim())
                Return Color.FromArgb(a, r, g, b)
            End If
        Else
            ' Only the named-colour branch catches exceptions and turns them into pDefColor.
            Try
                ' An unknown name gives no known colour, and then pDefColor is returned.
                If Color.FromName(pColorName).IsKnownColor Then Return Color.FromName(pColorName)

            Catch ex As Exception
                Return pDefColor
            End Try
        End If
        ' Reached by hex or comma input whose length or part count matched none of the handled
        ' forms.
        Return pDefColor
    End Function


    ''' <summary>
    ''' Active lines are green and 5 px wide, inactive lines midnight blue and 3 px wide. Both use
    ''' alpha 144 of 255, so the base map shows through. Each call assigns a new Pen.
    ''' </summary>
    Public Sub SetLineAppearance(ByRef _route As GMapRoute, IsActive As Boolean)
        If IsActive Then
            _route.Stroke = New Pen(Color.FromArgb(144, Color.Green), 5)
        Else
            _route.Stroke = New Pen(Color.FromArgb(144, Color.MidnightBlue), 3)
        End If
    End Sub
    ''' <summary>
    ''' Active polygons always use the configured selected fill and ignore any colour in their tag.
    ''' Inactive ones use the tag's PolygonFillColor, falling back to the configured background.
    ''' Fill and stroke both use alpha 155, and the border is 5 px when active and 3 px otherwise,
    ''' so each call fully restyles the polygon.
    ''' </summary>
    Public Sub SetPolygonAppearance(ByRef _pol As GMapPolygon, IsActive As Boolean)

        If IsActive Then
            _pol.Fill = New SolidBrush(Color.FromArgb(155, PolygonBackgroundColorSelected))
            _pol.Stroke = New Pen(New SolidBrush(Color.FromArgb(155, Color.MidnightBlue)), 5)
        Else
            _pol.Stroke = New Pen(New SolidBrush(Color.FromArgb(155, Color.MidnightBlue)), 3)
            ' A missing tag, or a tag of another type, takes the configured background.
            ' AddGeoObjects fills PolygonFillColor from GMAP_POL_COLOR; an empty cell gives an
            ' empty string, which getColorFromString also turns into that background.
            If _pol.Tag IsNot Nothing AndAlso TypeOf _pol.Tag Is MarkerTag Then
                Dim pFillColor As Color = getColorFromString(CType(_pol.Tag, MarkerTag).PolygonFillColor, PolygonBackgroundColor)
                _pol.Fill = New SolidBrush(Color.FromArgb(155, pFillColor))
            Else
                _pol.Fill = New SolidBrush(Color.FromArgb(155, PolygonBackgroundColor))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns base maps in three steps. First come the rows that are allowed, selected and neither
    ''' layer nor custom, ordered by LDNR then ID. Each row is matched to an entry of
    ''' C_GMapComm.GetAllMapProviderList by comparing KURZ with Map.MapTag. The custom base maps
    ''' from GetGmapCustomMapProviders are then appended.
    ''' </summary>
    Public Function GetGmapProviders() As List(Of MapType)
        Dim sMapProvider As New List(Of MapType)
        ' ISNULL(...,0) treats a NULL flag as 0, so a row with AUSWAHL NULL counts as not selected
        ' and a row with UNZULASSIG NULL counts as allowed.
        Dim dtMP As DataTable = C_Data.Table("SELECT T_GMAP_PROVIDER.ID,T_GMAP_PROVIDER.KURZ, T_GMAP_PROVIDER.LANG FROM T_GMAP_PROVIDER " &
                                                 " WHERE ISNULL(T_GMAP_PROVIDER.UNZULASSIG,0)=0 AND ISNULL(T_GMAP_PROVIDER.AUSWAHL,0)=1 " &
                                                 " AND ISNULL(T_GMAP_PROVIDER.IS_LAYER,0) =0 AND ISNULL(T_GMAP_PROVIDER.IS_CUSTOM,0) =0 " &
                                                 " ORDER BY T_GMAP_PROVIDER.LDNR, T_GMAP_PROVIDER.ID")
        Dim lstAllGmapProvider As List(Of MapType) = C_GMapComm.GetAllMapProviderList

        With dtMP
            For i As Integer = 0 To .Rows.Count - 1
                ' The inner scan stops at the first matching entry, so one row adds at most one
                ' provider. A KURZ with no matching MapTag adds nothing, and two rows with the
                ' same KURZ add the same MapType object twice.
                For lst As Integer = 0 To lstAllGmapProvider.Count - 1
                    Dim boCanAdd As Boolean = False
                    If .Rows(i)("KURZ").ToString() = lstAllGmapProvider(lst).Map.MapTag Then boCanAdd = True
                    ' This Select runs for every entry the scan visits, not only matching ones.
                    ' The NavLog entry's UserName is therefore set whenever the scan passes it,
                    ' including during rows that name another provider.
                    Select Case (lstAllGmapProvider(lst).Map.MapTag)
                        Case "NavLogMapDeProvider"
                            ' The first case applies when option GMAP_NAVLOG_LAT is "1" and
                            ' GMAP_NAVLOG_LAT_USER is set. Otherwise GMAP_NAVLOG_USER is used. If
                            ' neither user is set, the NavLog provider is left out even when its
                            ' row matched.
                            If (C_Optionen.GetText("GMAP_NAVLOG_LAT") = "1" And C_Optionen.GetText("GMAP_NAVLOG_LAT_USER") <> "") Then
                                lstAllGmapProvider(lst).UserName = C_Optionen.GetText("GMAP_NAVLOG_LAT_USER")
                            ElseIf C_Optionen.GetText("GMAP_NAVLOG_USER") <> "" Then
                                lstAllGmapProvider(lst).UserName = C_Optionen.GetText("GMAP_NAVLOG_USER")
                            Else
                                boCanAdd = False
                            End If
                    End Select

                    If boCanAdd Then
                        sMapProvider.Add(lstAllGmapProvider(lst))
                        Exit For
                    End If
                Next
            Next
        End With

        'weitere customMapProvider hinzufügen
        Dim sCustomMapProvider As List(Of MapType) = GetGmapCustomMapProviders()
        ' Custom base maps always come after the standard ones, whatever LDNR values they carry.
        If sCustomMapProvider.Count > 0 Then sMapProvider.AddRange(sCustomMapProvider)

        ' The default list replaces the result only when neither standard nor custom providers
        ' were found.
        If sMapProvider.Count = 0 Then sMapProvider = C_GMapComm.GetDefMapProviderList
        Return sMapProvider
    End Function

    ''' <summary>
    ''' Builds base maps from custom rows that are not layers and are allowed and selected. KURZ
    ''' picks one of five WMS or five WMTS provider singletons, the row's server settings are
    ''' written into that singleton, and LANG becomes the display name. The query has no ORDER BY,
    ''' so the list follows whatever order the database returns.
    ''' </summary>
    Public Function GetGmapCustomMapProviders() As List(Of MapType)
        Dim sMapProvider As New List(Of MapType)
        Dim dtMapProvider As DataTable = C_Data.Table(
            "SELECT GM.ID , GM.KURZ , GM.LANG , GM.SERVER_URL , GM.SERVER_LETTER " &
            " FROM T_GMAP_PROVIDER GM " &
            " WHERE ISNULL(GM.IS_CUSTOM,0) = 1 AND ISNULL(GM.IS_LAYER,0) = 0 " &
            " AND ISNULL(GM.UNZULASSIG,0)=0 AND ISNULL(GM.AUSWAHL,0)=1 ")


        For i As Integer = 0 To dtMapProvider.Rows.Count - 1
            Dim selProvider As GMapProvider
            ' A KURZ that names none of the ten slots is skipped by Continue For. This also
            ' ensures selProvider is assigned before the MapType below is built.
            Select Case (dtMapProvider.Rows(i)("KURZ").ToString())
                Case "CustomWMSMapProvider1"
                    selProvider = CustomWMSMapProvider1.Instance
                    ' The URL goes into the shared GMapProviders instance, so it changes that
                    ' provider for every map that uses it. A later row with the same KURZ
                    ' overwrites an earlier one.
                    GMapProviders.CustomWMSMap1.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                Case "CustomWMSMapProvider2"
                    selProvider = CustomWMSMapProvider2.Instance
                    GMapProviders.CustomWMSMap2.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                Case "CustomWMSMapProvider3"
                    selProvider = CustomWMSMapProvider3.Instance
                    GMapProviders.CustomWMSMap3.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                Case "CustomWMSMapProvider4"
                    selProvider = CustomWMSMapProvider4.Instance
                    GMapProviders.CustomWMSMap4.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                Case "CustomWMSMapProvider5"
                    selProvider = CustomWMSMapProvider5.Instance
                    GMapProviders.CustomWMSMap5.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()

                Case "CustomWMTSMapProvider1"
                    selProvider = CustomWMTSMapProvider1.Instance
                    ' WMTS slots also take SERVER_LETTER; a NULL value arrives as an empty string
                    ' through ToString.
                    GMapProviders.CustomWMTSMap1.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    GMapProviders.CustomWMTSMap1.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                Case "CustomWMTSMapProvider2"
                    selProvider = CustomWMTSMapProvider2.Instance
                    GMapProviders.CustomWMTSMap2.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    GMapProviders.CustomWMTSMap2.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                Case "CustomWMTSMapProvider3"
                    selProvider = CustomWMTSMapProvider3.Instance
                    GMapProviders.CustomWMTSMap3.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    GMapProviders.CustomWMTSMap3.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                Case "CustomWMTSMapProvider4"
                    selProvider = CustomWMTSMapProvider4.Instance
                    GMapProviders.CustomWMTSMap4.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    GMapProviders.CustomWMTSMap4.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                Case "CustomWMTSMapProvider5"
                    selProvider = CustomWMTSMapProvider5.Instance
                    GMapProviders.CustomWMTSMap5.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    GMapProviders.CustomWMTSMap5.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()

                Case Else
                    Continue For
            End Select
            ' The MapType wraps the singleton. Two rows for the same slot thus give two entries
            ' that share one provider and the settings of the later row.
            Dim _newMapType As New MapType(dtMapProvider.Rows(i)("LANG").ToString(), selProvider)
            sMapProvider.Add(_newMapType)
        Next

        Return sMapProvider
    End Function

    ''' <summary>
    ''' Builds overlay layers from every custom layer row; unlike the base-map queries, it applies
    ''' no UNZULASSIG or AUSWAHL filter. TYP chooses the family: LAYER maps KURZ onto thirty WMS
    ''' layer slots, and LAYER_WMTS onto ten WMTS slots. Any other TYP, or a KURZ naming no slot,
    ''' skips the row.
    ''' </summary>
    Public Function GetGmapCustomLayersProviders() As List(Of MapType)
        Dim sMapProvider As New List(Of MapType)

        Dim dtMapProvider As DataTable = C_Data.Table(
                                                 "SELECT GM.ID , GM.TYP , GM.KURZ , GM.LANG , GM.SERVER_URL , GM.SERVER_LETTER , ISNULL(GM.STANDART,0) STANDART " &
                                                 " FROM T_GMAP_PROVIDER GM " &
                                                 " WHERE ISNULL(GM.IS_CUSTOM,0) = 1 AND ISNULL(GM.IS_LAYER,0) = 1 ")
        For i As Integer = 0 To dtMapProvider.Rows.Count - 1
            Dim selProvider As GMapProvider = Nothing
            ' As with base maps, each matched row writes its URL into a shared GMapProviders layer
            ' instance, and the last row for a slot decides the URL.
            If (dtMapProvider.Rows(i)("TYP").ToString() = "LAYER") Then
                Select Case (dtMapProvider.Rows(i)("KURZ").ToString())
                    Case "CustomWMSLayerProvider1"
                        selProvider = CustomWMSLayerProvider1.Instance
                        GMapProviders.CustomWMSLayer1.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider2"
                        selProvider = CustomWMSLayerProvider2.Instance
                        GMapProviders.CustomWMSLayer2.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider3"
                        selProvider = CustomWMSLayerProvider3.Instance
                        GMapProviders.CustomWMSLayer3.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider4"
                        selProvider = CustomWMSLayerProvider4.Instance
                        GMapProviders.CustomWMSLayer4.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider5"
                        selProvider = CustomWMSLayerProvider5.Instance
                        GMapProviders.CustomWMSLayer5.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider6"
                        selProvider = CustomWMSLayerProvider6.Instance
                        GMapProviders.CustomWMSLayer6.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider7"
                        selProvider = CustomWMSLayerProvider7.Instance
                        GMapProviders.CustomWMSLayer7.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider8"
                        selProvider = CustomWMSLayerProvider8.Instance
                        GMapProviders.CustomWMSLayer8.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider9"
                        selProvider = CustomWMSLayerProvider9.Instance
                        GMapProviders.CustomWMSLayer9.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider10"
                        selProvider = CustomWMSLayerProvider10.Instance
                        GMapProviders.CustomWMSLayer10.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()

                    Case "CustomWMSLayerProvider11"
                        selProvider = CustomWMSLayerProvider11.Instance
                        GMapProviders.CustomWMSLayer11.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider12"
                        selProvider = CustomWMSLayerProvider12.Instance
                        GMapProviders.CustomWMSLayer12.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider13"
                        selProvider = CustomWMSLayerProvider13.Instance
                        GMapProviders.CustomWMSLayer13.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider14"
                        selProvider = CustomWMSLayerProvider14.Instance
                        GMapProviders.CustomWMSLayer14.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider15"
                        selProvider = CustomWMSLayerProvider15.Instance
                        GMapProviders.CustomWMSLayer15.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()

                    Case "CustomWMSLayerProvider16"
                        selProvider = CustomWMSLayerProvider16.Instance
                        GMapProviders.CustomWMSLayer16.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider17"
                        selProvider = CustomWMSLayerProvider17.Instance
                        GMapProviders.CustomWMSLayer17.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider18"
                        selProvider = CustomWMSLayerProvider18.Instance
                        GMapProviders.CustomWMSLayer18.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider19"
                        selProvider = CustomWMSLayerProvider19.Instance
                        GMapProviders.CustomWMSLayer19.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider20"
                        selProvider = CustomWMSLayerProvider20.Instance
                        GMapProviders.CustomWMSLayer20.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()

                    Case "CustomWMSLayerProvider21"
                        selProvider = CustomWMSLayerProvider21.Instance
                        GMapProviders.CustomWMSLayer21.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider22"
                        selProvider = CustomWMSLayerProvider22.Instance
                        GMapProviders.CustomWMSLayer22.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider23"
                        selProvider = CustomWMSLayerProvider23.Instance
                        GMapProviders.CustomWMSLayer23.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider24"
                        selProvider = CustomWMSLayerProvider24.Instance
                        GMapProviders.CustomWMSLayer24.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider25"
                        selProvider = CustomWMSLayerProvider25.Instance
                        GMapProviders.CustomWMSLayer25.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()

                    Case "CustomWMSLayerProvider26"
                        selProvider = CustomWMSLayerProvider26.Instance
                        GMapProviders.CustomWMSLayer26.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider27"
                        selProvider = CustomWMSLayerProvider27.Instance
                        GMapProviders.CustomWMSLayer27.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider28"
                        selProvider = CustomWMSLayerProvider28.Instance
                        GMapProviders.CustomWMSLayer28.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider29"
                        selProvider = CustomWMSLayerProvider29.Instance
                        GMapProviders.CustomWMSLayer29.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                    Case "CustomWMSLayerProvider30"
                        selProvider = CustomWMSLayerProvider30.Instance
                        GMapProviders.CustomWMSLayer30.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()

                    Case Else
                        Continue For
                End Select
            ElseIf (dtMapProvider.Rows(i)("TYP").ToString() = "LAYER_WMTS") Then
                Select Case (dtMapProvider.Rows(i)("KURZ").ToString())
                    Case "CustomWMTSLayerProvider1"
                        selProvider = CustomWMTSLayerProvider1.Instance
                        GMapProviders.CustomWMTSLayer1.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer1.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case "CustomWMTSLayerProvider2"
                        selProvider = CustomWMTSLayerProvider2.Instance
                        GMapProviders.CustomWMTSLayer2.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer2.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case "CustomWMTSLayerProvider3"
                        selProvider = CustomWMTSLayerProvider3.Instance
                        GMapProviders.CustomWMTSLayer3.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer3.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case "CustomWMTSLayerProvider4"
                        selProvider = CustomWMTSLayerProvider4.Instance
                        GMapProviders.CustomWMTSLayer4.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer4.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case "CustomWMTSLayerProvider5"
                        selProvider = CustomWMTSLayerProvider5.Instance
                        GMapProviders.CustomWMTSLayer5.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer5.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()

                    Case "CustomWMTSLayerProvider6"
                        selProvider = CustomWMTSLayerProvider6.Instance
                        GMapProviders.CustomWMTSLayer6.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer6.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case "CustomWMTSLayerProvider7"
                        selProvider = CustomWMTSLayerProvider7.Instance
                        GMapProviders.CustomWMTSLayer7.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer7.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case "CustomWMTSLayerProvider8"
                        selProvider = CustomWMTSLayerProvider8.Instance
                        GMapProviders.CustomWMTSLayer8.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer8.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case "CustomWMTSLayerProvider9"
                        selProvider = CustomWMTSLayerProvider9.Instance
                        GMapProviders.CustomWMTSLayer9.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer9.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case "CustomWMTSLayerProvider10"
                        selProvider = CustomWMTSLayerProvider10.Instance
                        GMapProviders.CustomWMTSLayer10.CustomServerUrl = dtMapProvider.Rows(i)("SERVER_URL").ToString()
                        GMapProviders.CustomWMTSLayer10.CustomServerLetters = dtMapProvider.Rows(i)("SERVER_LETTER").ToString()
                    Case Else
                        Continue For
                End Select
            Else
                Continue For
            End If
            ' The query turns a NULL STANDART into 0, so CBool never receives DBNull; any non-zero
            ' value gives True.
            Dim _newMapType As New MapType(dtMapProvider.Rows(i)("LANG").ToString(), selProvider) With {
                    .IsStandart = CBool(dtMapProvider.Rows(i)("STANDART"))
                }
            sMapProvider.Add(_newMapType)
        Next

        Return sMapProvider
    End Function


    ''' <summary>
    ''' Draws every geometry row of dt onto gOverlay. It reads ID, GEO (WKT text), GEO_TYPE and
    ''' GMAP_PIN_TYPE, and uses GEO_BINARY, GEO_SRID, TOOLTIP and GMAP_POL_COLOR when present.
    ''' Missing GMAP_POL_COLOR and GEO_BINARY columns are added to the caller's table, so a second
    ''' call with the same table skips the database conversion. Errors appear in a message box
    ''' instead of being thrown.
    ''' </summary>
    Public Sub AddGeoObjects(dt As DataTable, ByRef gOverlay As GMapOverlay)
        If dt.Columns.Contains("GMAP_POL_COLOR") = False Then
            ' An added, empty column makes each polygon's fill text empty, which
            ' SetPolygonAppearance turns into the configured default.
            dt.Columns.Add("GMAP_POL_COLOR", GetType(String()))
        End If
        If dt.Columns.Contains("GEO_BINARY") = False Then
            SplashScreenManager.ShowForm(GetType(WaitForm))
            SplashScreenManager.Default.SetWaitFormCaption("Bitte warten")
            SplashScreenManager.Default.SetWaitFormDescription("Geodaten Umwandlung...")
            dt.Columns.Add("GEO_BINARY", GetType(Byte()))
            ' The temporary table exists only in the database session. The CREATE, the INSERTs,
            ' the SELECT and the DROP therefore rely on C_Data running them on one connection.
            C_Data.ExecuteSQL("CREATE TABLE #GEO_BINARY (ID int,GEO_BINARY varbinary(max))")
            Dim iRows = dt.Rows.Count
            Dim arrGEO_BINARY As List(Of String) = New List(Of String)
            Dim geobinaryOk As Boolean = True

            For i As Integer = 0 To dt.Rows.Count - 1
                Dim strGEO As String = dt.Rows(i)("GEO").ToString
                ' Blank GEO and the text "null" in any letter case are skipped. Such rows get no
                ' binary value and are not drawn later.
                If Trim(strGEO) <> "" AndAlso strGEO.ToLower <> "null" Then
                    ' Each row becomes one VALUES tuple. SQL Server parses the WKT as geometry
                    ' with SRID 4326, repairs it with MakeValid and returns it as well-known
                    ' binary. Single quotes are doubled so the WKT stays inside its string
                    ' literal.
                    arrGEO_BINARY.Add("(" & dt.Rows(i)("ID").ToString & ", geometry::STGeomFromText('" & strGEO.Replace("'", "''") & "', " & 4326 & ").MakeValid().STAsBinary() ) ")
                End If
                ' Tuples are sent at most 100 per INSERT. With 250 rows that all have GEO, inserts
                ' run at i = 99, 199 and 249, carrying 100, 100 and 50 tuples. Pending tuples are
                ' also flushed on the last row even when that row has no GEO itself.
                If arrGEO_BINARY.Count > 0 And (arrGEO_BINARY.Count = 100 Or i = iRows - 1) Then
                    Try
                        C_Data.ExecuteSQL("INSERT INTO #GEO_BINARY (ID,GEO_BINARY ) VALUES " & Join(arrGEO_BINARY.ToArray, ","))
                    Catch ex As Exception
                        ' A failed batch ends the conversion loop, but rows from earlier
                        ' successful batches are still read back and drawn. The wait form is
                        ' closed here, and the flag stops it from being closed a second time
                        ' below.
                        geobinaryOk = False
                        SplashScreenManager.CloseForm(False)
                        C_MssgBox.ucMssgBox("Fehler bei der Konvertierung von geometry in GEO WKB" & vbNewLine &
                                            "Bitte erweitern Sie die Datenquelle des neuen Felds : GEO.STAsBinary() [GEO_BINARY]" & vbNewLine &
                                            "Fehler:" & vbNewLine & ex.Message, ucMssgBoxTyp.error, "", "")
                        Exit For
                    End Try
                    ' Starts the next batch empty after a successful insert.
                    arrGEO_BINARY.Clear()
                End If

            Next
            Dim dtGeoBinary As DataTable = C_Data.Table("SELECT ID,GEO_BINARY FROM #GEO_BINARY")
            Dim GeoID As Integer
            ' Copies each binary back to dt by ID with a nested scan, so the cost grows with dt
            ' rows times result rows. Every dt row sharing an ID gets the value, and a NULL result
            ' leaves the cell as DBNull, so that row is skipped when drawing.
            For i As Integer = 0 To dtGeoBinary.Rows.Count - 1
                GeoID = CInt(dtGeoBinary.Rows(i)("ID").ToString)
                If IsDBNull(dtGeoBinary.Rows(i)("GEO_BINARY")) = False Then
                    For ii As Integer = 0 To dt.Rows.Count - 1
                        ' With a DataRow cell typed Object, this comparison against an Integer is
                        ' resolved by late binding, converting the cell value.
                        If dt.Rows(ii)("ID") = GeoID Then
                            dt.Rows(ii)("GEO_BINARY") = dtGeoBinary.Rows(i)("GEO_BINARY")
                        End If
                    Next
                End If
            Next

            ' The drop also runs after a failed batch, because the failure path only leaves the
            ' insert loop.
            C_Data.ExecuteSQL("DROP TABLE #GEO_BINARY ")
            If geobinaryOk Then SplashScreenManager.CloseForm(False)
        End If

        ' A pSRID of 0 means "take it from the row". Without a GEO_SRID column every geometry is
        ' read as 4326. Otherwise the first row with binary data sets the value and every later
        ' row reuses it. The "0" prefix below turns an empty cell into 0, so the next row tries
        ' again, while "12" becomes "012" and then 12.
        Dim pSRID As Integer = 0
        If dt.Columns.Contains("GEO_SRID") = False Then pSRID = 4326
        Dim CurrentItem As Integer = 0
        Try
            ' A second wait form covers the drawing phase; both the success path and the Catch
            ' close it.
            SplashScreenManager.ShowForm(GetType(WaitForm))
            SplashScreenManager.Default.SetWaitFormCaption("Bitte warten")
            SplashScreenManager.Default.SetWaitFormDescription("Geodateninitialisierung...")
            For i As Integer = 0 To dt.Rows.Count - 1
                CurrentItem = i
                Dim strGeoType As String = ""
                If IsDBNull(dt.Rows(i)("GEO_BINARY")) = False Then
                    If pSRID = 0 Then
                        pSRID = CInt("0" & dt.Rows(i)("GEO_SRID").ToString)
                    End If
                    ' C_GeoData reads the binary in pSRID and returns a GeoObject whose points
                    ' carry Wgs84_Latit and Wgs84_Longit. Only non-empty results are drawn.
                    Dim newGeo As GeoObject = New C_GeoData(4326).ConvertToWGS84(dt.Rows(i)("GEO_BINARY"), pSRID)
                    If Not newGeo.IsEmpty Then
                        ' GEO_TYPE alone decides how a row is drawn. Any other value, such as
                        ' GEOMETRYCOLLECTION, leaves strGeoType empty, and nothing is added for
                        ' that row.
                        Select Case dt.Rows(i)("GEO_TYPE").ToString.ToUpper
                            Case "POINT", "MULTIPOINT"
                                strGeoType = "POI"
                            Case "LINESTRING", "MULTILINESTRING"
                                strGeoType = "LINESTRING"
                            Case "POLYGON", "MULTIPOLYGON"
                                strGeoType = "POLYGON"
                        End Select
                        If strGeoType = "POI" Or strGeoType = "TEXT" Then
                            ' Only the first point of the first element is used, so a MULTIPOINT
                            ' shows a single marker.
                            Dim p As PointLatLng = New PointLatLng(newGeo.GeoElements(0).geoPoints(0).Wgs84_Latit, newGeo.GeoElements(0).geoPoints(0).Wgs84_Longit)
                            If strGeoType = "TEXT" Then
                                SetTextfield(p, "", New MarkerTag("TEXT", dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString, dt.Rows(i)("GMAP_PIN_TYPE").ToString), gOverlay)
                            Else
                                ' TOOLTIP is optional; without that column SetPoint falls back to
                                ' a latitude and longitude text.
                                SetPoint(p, If(dt.Columns.Contains("TOOLTIP"), dt.Rows(i)("TOOLTIP").ToString, ""), New MarkerTag("POI", dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString, dt.Rows(i)("GMAP_PIN_TYPE").ToString), gOverlay)
                            End If
                        ElseIf strGeoType = "POLYGON" Then
                            ' Each element of the geometry becomes its own GMapPolygon. A row with
                            ' ID 17 and two elements yields tag IDs 17_0 and 17_1, both linked to
                            ' parent 17.
                            For k As Integer = 0 To newGeo.GeoElements.Count - 1
                                Dim arrPoints As New List(Of PointLatLng)
                                ' PointLatLng is a structure, so each Add stores a copy, and
                                ' reusing p for the next vertex leaves earlier entries unchanged.
                                Dim p As PointLatLng
                                For ik As Integer = 0 To newGeo.GeoElements(k).geoPoints.Count - 1
                                    p.Lat = newGeo.GeoElements(k).geoPoints(ik).Wgs84_Latit
                                    p.Lng = newGeo.GeoElements(k).geoPoints(ik).Wgs84_Longit
                                    arrPoints.Add(p)
                                Next
                                Dim r = New GMapPolygon(arrPoints, "VerbindungsPolygon")
                                r.Tag = New MarkerTag("POLYGON", dt.Rows(i)("ID").ToString & "_" & k, dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString & "_" & k) With {
                                    .PolygonFillColor = dt.Rows(i)("GMAP_POL_COLOR").ToString
                                }
                                r.IsHitTestVisible = True

                                ' New polygons start inactive, which applies the GMAP_POL_COLOR
                                ' fill stored in the tag just above. The tag must therefore be set
                                ' before this call.
                                SetPolygonAppearance(r, False)
                                gOverlay.Polygons.Add(r)
                            Next
                        ElseIf strGeoType = "LINESTRING" Then
                            For k As Integer = 0 To newGeo.GeoElements.Count - 1
                                Dim arrPoints As New List(Of PointLatLng)
                                Dim p As PointLatLng
                                For ik As Integer = 0 To newGeo.GeoElements(k).geoPoints.Count - 1
                                    p.Lat = newGeo.GeoElements(k).geoPoints(ik).Wgs84_Latit
                                    p.Lng = newGeo.GeoElements(k).geoPoints(ik).Wgs84_Longit
                                    arrPoints.Add(p)
                                Next
                                ' Lines are split per element like polygons, with the same ID_k
                                ' tags, and start with the inactive stroke.
                                Dim r = New GMapRoute(arrPoints.AsEnumerable, "VerbindungsPolygon")
                                r.Tag = New MarkerTag("LINESTRING", dt.Rows(i)("ID").ToString & "_" & k, dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString & "_" & k)
                                r.IsHitTestVisible = True
                                SetLineAppearance(r, False)
                                gOverlay.Routes.Add(r)

                            Next
                        End If
                    End If
                End If
            Next
            SplashScreenManager.CloseForm(False)
        Catch ex As Exception
            ' Any exception stops the whole loop, and objects added before it stay on the overlay.
            ' The message names the ID of the row being processed when the error occurred.
            SplashScreenManager.CloseForm(False)
            C_MssgBox.ucMssgBox("Fehler Geoobjekte [ ID: " & dt.Rows(CurrentItem)("ID").ToString & "]: " & vbNewLine & ex.Message, ucMssgBoxTyp.error, "", "")
        End Try


    End Sub

    ''' <summary>
    ''' Draws rows by cutting the WKT text in GEO apart, with no binary conversion or reprojection,
    ''' so coordinates are used exactly as stored. Points become one marker each, while polygons and
    ''' lines go through SetPolygon and SetLine, which add one marker per vertex as well as the
    ''' shape. Parsing expects exactly ", " between coordinates and "), (" between rings or parts.
    ''' </summary>
    Public Sub AddGeoObjectsOld(dt As DataTable, ByRef gOverlay As GMapOverlay)
        Dim CurrentItem As Integer = 0
        Try
            SplashScreenManager.ShowForm(New WaitForm, GetType(WaitForm), True, True, False)
            SplashScreenManager.Default.SetWaitFormCaption("Bitte warten")
            SplashScreenManager.Default.SetWaitFormDescription("Dateninitialisierung...")
            For i As Integer = 0 To dt.Rows.Count - 1
                CurrentItem = i
                Dim strGeoType As String = ""
                Select Case dt.Rows(i)("GEO_TYPE").ToString.ToUpper
                    Case "POINT", "MULTIPOINT"
                        strGeoType = "POI"
                    Case "LINESTRING", "MULTILINESTRING"
                        strGeoType = "LINESTRING"
                    Case "POLYGON", "MULTIPOLYGON"
                        strGeoType = "POLYGON"
                End Select
                If strGeoType = "POI" Or strGeoType = "TEXT" Then
                    Dim p As PointLatLng
                    Dim StrGeoPoint As String = dt.Rows(i)("GEO").ToString
                    ' For "POINT (14.5 48.2)", the text after the first bracket is "14.5 48.2)"
                    ' and dropping the last character leaves "14.5 48.2". The split then puts
                    ' longitude at index 0 and latitude at index 1.
                    StrGeoPoint = StrGeoPoint.Substring(StrGeoPoint.IndexOf("(") + 1)
                    StrGeoPoint = Left(StrGeoPoint, StrGeoPoint.Length - 1)
                    ' Dots become commas before the string is assigned to a Double, so the
                    ' conversion relies on the current culture reading a comma as the decimal
                    ' separator.
                    p.Lat = Split(Replace(StrGeoPoint, ".", ","), " ")(1)
                    p.Lng = Split(Replace(StrGeoPoint, ".", ","), " ")(0)
                    If strGeoType = "TEXT" Then
                        SetTextfield(p, "", New MarkerTag("TEXT", dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString, dt.Rows(i)("GMAP_PIN_TYPE").ToString), gOverlay)
                    Else
                        SetPoint(p, If(dt.Columns.Contains("TOOLTIP"), dt.Rows(i)("TOOLTIP").ToString, ""), New MarkerTag("POI", dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString, dt.Rows(i)("GMAP_PIN_TYPE").ToString), gOverlay)
                    End If
                ElseIf strGeoType = "POLYGON" Then
                    Dim StrGeoPoint As String = dt.Rows(i)("GEO").ToString
                    ' Trace for "MULTIPOLYGON (((a, b)), ((c, d)))": joining parts with "|" gives
                    ' "MULTIPOLYGON (((a, b)|(c, d)))". Skipping past the first "((" leaves "(a,
                    ' b)|(c, d)))", and dropping two characters leaves "(a, b)|(c, d)". Inner
                    ' rings separated by "), (" are then split the same way.
                    If dt.Rows(i)("GEO_TYPE").ToString.ToUpper = "MULTIPOLYGON" Then
                        StrGeoPoint = Replace(StrGeoPoint, ")), ((", ")|(")
                        StrGeoPoint = StrGeoPoint.Substring(StrGeoPoint.IndexOf("(") + 2)
                        StrGeoPoint = Left(StrGeoPoint, StrGeoPoint.Length - 2)
                        StrGeoPoint = Replace(StrGeoPoint, "), (", ")|(")
                    Else
                        ' For "POLYGON ((a, b), (c, d))" the three steps give "(a, b)|(c, d)", one
                        ' bracketed ring per part.
                        StrGeoPoint = Replace(StrGeoPoint, "), (", ")|(")
                        StrGeoPoint = StrGeoPoint.Substring(StrGeoPoint.IndexOf("(") + 1)
                        StrGeoPoint = Left(StrGeoPoint, StrGeoPoint.Length - 1)
                    End If
                    Dim tmp_arrayPolygonen() As String = Split(StrGeoPoint, "|")
                    For kkk As Integer = 0 To tmp_arrayPolygonen.Count - 1
                        Dim StrPolPoint As String = tmp_arrayPolygonen(kkk)
                        ' Mid strips the ring's own brackets. Rewriting ", " as " , " before
                        ' splitting leaves one "x y" pair per array entry.
                        StrPolPoint = Mid(StrPolPoint, 2, StrPolPoint.Length - 2)
                        StrPolPoint = Replace(StrPolPoint, ", ", " , ")
                        Dim arrPoints() As String = Split(StrPolPoint, " , ")
                        ' Every ring, outer or inner, is drawn as a separate polygon with ID
                        ' suffix _0, _1 and so on.
                        SetPolygon(arrPoints, dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString & "_" & kkk, dt.Rows(i)("GMAP_PIN_TYPE").ToString, gOverlay)
                    Next
                ElseIf strGeoType = "LINESTRING" Then
                    Dim StrGeoPoint As String = dt.Rows(i)("GEO").ToString
                    ' For "MULTILINESTRING ((a, b), (c, d))" the steps give "(a, b)|(c, d)". A
                    ' plain LINESTRING keeps its prefix, which the per-part bracket search below
                    ' removes.
                    StrGeoPoint = Replace(StrGeoPoint, "), (", ")|(")
                    If dt.Rows(i)("GEO_TYPE").ToString.ToUpper = "MULTILINESTRING" Then
                        StrGeoPoint = StrGeoPoint.Substring(StrGeoPoint.IndexOf("(") + 1)
                        StrGeoPoint = Left(StrGeoPoint, StrGeoPoint.Length - 1)
                    End If
                    Dim tmp_arrayPolygonen() As String = Split(StrGeoPoint, "|")
                    For kkk As Integer = 0 To tmp_arrayPolygonen.Count - 1
                        Dim StrPolPoint As String = tmp_arrayPolygonen(kkk)
                        ' Everything up to the first bracket and the final character are removed,
                        ' so both "LINESTRING (a, b)" and "(a, b)" become "a, b".
                        Dim StrPolPoint_new As String = StrPolPoint.Substring(StrPolPoint.IndexOf("(") + 1)
                        StrPolPoint_new = Left(StrPolPoint_new, StrPolPoint_new.Length - 1)
                        StrPolPoint_new = Replace(StrPolPoint_new, ", ", " , ")
                        Dim arrPoints() As String = Split(StrPolPoint_new, " , ")
                        SetLine(arrPoints, dt.Rows(i)("ID").ToString, dt.Rows(i)("ID").ToString & "_" & kkk, dt.Rows(i)("GMAP_PIN_TYPE").ToString, gOverlay)
                    Next
                End If
            Next
            SplashScreenManager.CloseForm(False)
        Catch ex As Exception
            SplashScreenManager.CloseForm(False)
            C_MssgBox.ucMssgBox("Fehler Geoobjekte [ ID: " & dt.Rows(CurrentItem)("ID").ToString & "]: " & vbNewLine & ex.Message, ucMssgBoxTyp.error, "", "")
        End Try


    End Sub

    ''' <summary>
    ''' Draws a line from "lng lat" pairs. Each pair first becomes a marker via SetLineMarker. The
    ''' route is then built from every overlay marker whose MarkerTag has type LINESTRING and the
    ''' same ID_TABLE_GEO and ID_TABLE, in overlay order, so matching markers from earlier calls are
    ''' included too. Every marker in the overlay must carry a MarkerTag for these comparisons.
    ''' </summary>
    Public Sub SetLine(arrPoints() As String, ID_Parent As String, ID_GEO As String, strMarkerName As String, ByRef gOverlay As GMapOverlay)

        For i As Integer = 0 To arrPoints.Count - 1
            Dim p As PointLatLng
            ' Index 1 is latitude and index 0 longitude, the order WKT uses.
            p.Lat = Split(Replace(arrPoints(i), ".", ","), " ")(1)
            p.Lng = Split(Replace(arrPoints(i), ".", ","), " ")(0)
            SetLineMarker(p, "", New MarkerTag("LINESTRING", ID_GEO, ID_Parent, ID_GEO, strMarkerName), gOverlay)
        Next
        Dim arrFinalPoints As New List(Of PointLatLng)
        For Each item As GMapMarker In gOverlay.Markers
            If CType(item.Tag, MarkerTag).GeoTyp = "LINESTRING" And CType(item.Tag, MarkerTag).ID_TABLE_GEO = ID_GEO And CType(item.Tag, MarkerTag).ID_TABLE = ID_Parent Then
                arrFinalPoints.Add(item.Position)
            End If
        Next
        Dim route_Poly = New GMapRoute(arrFinalPoints.AsEnumerable, "VerbindungsRoute")
        route_Poly.IsHitTestVisible = True
        route_Poly.Tag = New MarkerTag("LINESTRING", ID_GEO, ID_Parent, ID_GEO)
        gOverlay.Routes.Add(route_Poly)
    End Sub

    ''' <summary>
    ''' Works like SetLine, with POLYGON as the tag type and a GMapPolygon as the result. No
    ''' appearance method is applied here, so the polygon keeps whatever fill and stroke GMapPolygon
    ''' starts with.
    ''' </summary>
    Public Sub SetPolygon(arrPoints() As String, ID_Parent As String, ID_GEO As String, strMarkerName As String, ByRef gOverlay As GMapOverlay)
        For i As Integer = 0 To arrPoints.Count - 1
            Dim p As PointLatLng
            p.Lat = Split(Replace(arrPoints(i), ".", ","), " ")(1)
            p.Lng = Split(Replace(arrPoints(i), ".", ","), " ")(0)
            SetLineMarker(p, "", New MarkerTag("POLYGON", ID_GEO, ID_Parent, ID_GEO, strMarkerName), gOverlay)
        Next
        Dim arrFinalPoints As New List(Of PointLatLng)
        For Each item As GMapMarker In gOverlay.Markers
            If CType(item.Tag, MarkerTag).GeoTyp = "POLYGON" And CType(item.Tag, MarkerTag).ID_TABLE_GEO = ID_GEO And CType(item.Tag, MarkerTag).ID_TABLE = ID_Parent Then
                arrFinalPoints.Add(item.Position)
            End If
        Next
        Dim route_Poly = New GMapPolygon(arrFinalPoints, "VerbindungsPolygon") With {
            .Tag = New MarkerTag("POLYGON", ID_GEO, ID_Parent, ID_GEO)
        }
        route_Poly.IsHitTestVisible = True
        gOverlay.Polygons.Add(route_Poly)
    End Sub


    ''' <summary>
    ''' The icon comes from the tag's MarkerName via GetGmapMarkerByName, and the marker is returned
    ''' so callers can keep a reference to it.
    ''' </summary>
    Public Function SetLineMarker(Point As PointLatLng, strTooltip As String, _tag As MarkerTag, ByRef olPoints As GMapOverlay) As GMapMarker

        Dim markertype As GMap.NET.WindowsForms.Markers.GMarkerGoogleType = GetGmapMarkerByName(_tag.MarkerName)
        Dim marker = New GMarkerGoogle(Point, markertype)
        marker.Tag = _tag
        olPoints.Markers.Add(marker)
        Return marker
    End Function

    ''' <summary>
    ''' Adds a pin whose tooltip defaults to "Lat: … Long: …" when strTooltip is empty. Outside
    ''' ActionMode.StandartMode it also adds a GMapMarkerCircle at the same spot, with the same tag
    ''' and tooltip text. Lookups over the overlay's tags then find two markers for that point.
    ''' </summary>
    Public Sub SetPoint(Point As PointLatLng, strTooltip As String, _tag As MarkerTag, ByRef olPoints As GMapOverlay)
        Dim markertype As GMap.NET.WindowsForms.Markers.GMarkerGoogleType = GetGmapMarkerByName(_tag.MarkerName)
        Dim marker = New GMarkerGoogle(Point, markertype) With {
            .Tag = _tag,
            .ToolTipText = If(strTooltip = "", "Lat: " & Point.Lat & "  Long: " & Point.Lng, strTooltip)
        }
        Dim sToolTipfontSize As String = C_XML.IniXmlConfigKey("PinToolTipFontSize", C_SharedData.IniFilePath)
        ' A missing or non-numeric setting leaves the tooltip's own font; otherwise the text is
        ' bold at that point size.
        If IsNumeric(sToolTipfontSize) Then
            Dim f As New Font(marker.ToolTip.Font.FontFamily, CType(sToolTipfontSize, Integer), FontStyle.Bold, GraphicsUnit.Point)
            marker.ToolTip.Font = f
        End If
        olPoints.Markers.Add(marker)
        ' The modes are compared by their enum names as text, and any mode other than StandartMode
        ' adds the circle.
        If C_Main.AlnofenActionMode.ToString <> ActionMode.StandartMode.ToString Then
            Dim marker_Location = New GMapMarkerCircle(Point, New Pen(Color.Red), Brushes.Orange, 10, marker.ToolTipText, olPoints.Control) With {
                .Tag = _tag
            }
            olPoints.Markers.Add(marker_Location)
        End If
    End Sub

    ''' <summary>
    ''' The marker's type comes from the tag's MarkerName, and strTooltip is shown as its text. The
    ''' tooltip falls back to coordinates as in SetPoint, with no font setting and no extra circle.
    ''' </summary>
    Public Sub SetTextfield(Point As PointLatLng, strTooltip As String, _tag As MarkerTag, ByRef olPoints As GMapOverlay)

        Dim marker_Text = New TextMarker(Point) With {
             .Type = GetGmapMarkerByName(_tag.MarkerName),
             .Text = strTooltip
         }
        marker_Text.ToolTipText = If(strTooltip = "", "Lat: " & Point.Lat & "  Long: " & Point.Lng, strTooltip)
        marker_Text.Tag = _tag
        olPoints.Markers.Add(marker_Text)

    End Sub

    ''' <summary>
    ''' Returns the start position in three tiers. First it tries the stored geo position of the
    ''' address linked to the current ACL record, reprojected to WGS84. Next come the
    ''' DefPositionLatitude and DefPositionLongitude configuration values, if C_CoordWGS84 accepts
    ''' them. Otherwise it returns the fixed coordinates set on the next line.
    ''' </summary>
    Public Function GetDefaultPosition() As PointLatLng
        Dim p As PointLatLng = New PointLatLng(48.142778, 14.466667)
        Dim FirstPointSetNew As Boolean = False
        ' Prefixing "0" to C_SharedData.ID_ACL keeps the statement valid when the ID is empty, and
        ' then matches ACL.ID 0. STY is read as latitude and STX as longitude, and STSrid supplies
        ' the source system for the conversion.
        Dim dtGeoPoint As DataTable = C_Data.Table("SELECT TOP 1 GP.GEO.STSrid  AS SRID, GP.GEO.STY as LATITUDE,GP.GEO.STX AS LONGITUDE " &
                         " FROM ACL " &
                         " LEFT JOIN ADR ON ADR.ID = ACL.ID_ADR " &
                         " LEFT JOIN GEO_POSITION GP ON GP.ID = ADR.ID_GEO_POSITION " &
                         " WHERE ACL.ID = 0" & C_SharedData.ID_ACL & " AND GP.GEO IS NOT NULL ")
        If dtGeoPoint.Rows.Count > 0 Then
            With dtGeoPoint.Rows(0)
                If .Item("LATITUDE").ToString() <> "" And .Item("LONGITUDE").ToString() <> "" Then
                    Dim wgsPoint As GeoPoint = New C_GeoData(4326).ConvertToWGS84(New GeoPoint(CStr(.Item("LATITUDE")), CStr(.Item("LONGITUDE"))), CInt(.Item("SRID").ToString))
                    ' An empty conversion result leaves FirstPointSetNew False, so the
                    ' configuration values are tried next.
                    If Not wgsPoint.IsEmpty Then
                        p = New PointLatLng(wgsPoint.Wgs84_Latit, wgsPoint.Wgs84_Longit)
                        FirstPointSetNew = True
                    End If
                End If
            End With
        End If
        ' Configuration values apply only when the database gave no usable point; if they are
        ' invalid, the fixed coordinates stay.
        If FirstPointSetNew = False Then
            Dim D_Lat As String = C_XML.IniXmlConfigKey("DefPositionLatitude", C_SharedData.IniFilePath)
            Dim D_Long As String = C_XML.IniXmlConfigKey("DefPositionLongitude", C_SharedData.IniFilePath)
            Dim defGEO_Coord As C_CoordWGS84 = New C_CoordWGS84(D_Lat, D_Long)
            If defGEO_Coord.IsValidWGS84 = True Then
                p = New PointLatLng(Convert.ToDouble(defGEO_Coord.Latitude), Convert.ToDouble(defGEO_Coord.Longitude))
            End If
        End If
        Return p
    End Function


    ''' <summary>
    ''' Sends the points to SQL Server as a WKT polygon with SRID 4326 and returns the centroid of
    ''' its MakeValid result, or (0, 0) when no row comes back. Coordinates are written longitude
    ''' first, and commas become dots because each Double is turned into text with the current
    ''' culture. The list needs at least one point, since points(0) is read.
    ''' </summary>
    Private Function GetCenterOfPolygon(points As List(Of PointLatLng), ForCalcArea As Boolean) As PointLatLng

        Dim centerPoint As PointLatLng = New PointLatLng()

        'Erstelle einen WKT POLYGON String (Polygonbeschreibung am SQLServer (als geometry-Objekt) )
        Dim strWkt As String = "geometry::STGeomFromText('POLYGON(("

        For i As Integer = 0 To points.Count - 1
            strWkt = strWkt & Replace(points(i).Lng, ",", ".") & " " & Replace(points(i).Lat, ",", ".") & IIf(i <> points.Count - 1, ",", "") & " "
        Next
        ' An open ring is closed by appending the first point. For points A, B, C with C ≠ A, the
        ' loop produces "Ax Ay, Bx By, Cx Cy ". The trailing space is cut and ", Ax Ay " is
        ' appended, so the ring ends where it starts, as WKT requires.
        If points(0).Lng <> points(points.Count - 1).Lng Or points(0).Lat <> points(points.Count - 1).Lat Then
            strWkt = Left(strWkt, strWkt.Length - 1) & ", " & Replace(points(0).Lng, ",", ".") & " " & Replace(points(0).Lat, ",", ".") & " "
        End If
        strWkt = strWkt & "))', 4326)"

        ' The WKT expression appears twice because STX and STY come from two separate centroid
        ' calls in one SELECT.
        Dim dt As DataTable = C_Data.Table("SELECT " & strWkt & ".MakeValid().STCentroid().STX  AS LNG, " & strWkt & ".MakeValid().STCentroid().STY AS LAT")
        If dt.Rows.Count > 0 Then
            centerPoint = New PointLatLng(dt.Rows(0)("LAT"), dt.Rows(0)("LNG"))
        End If
        dt = Nothing
        Return centerPoint
    End Function

    Public Function GetCenterOfPolygon(points As List(Of PointLatLng)) As PointLatLng
        Return GetCenterOfPolygon(points, False)
    End Function

    ''' <summary>
    ''' Approximates the area in square metres by placing each vertex on a flat plane centred on the
    ''' database centroid and applying the shoelace sum. Longitude offsets are scaled by the cosine
    ''' of the centroid's latitude only, so every vertex is treated as if it lay at that latitude.
    ''' </summary>
    Public Function GetPolygonArea(points As List(Of PointLatLng)) As Double
        Dim centerPoint As PointLatLng = GetCenterOfPolygon(points, True)

        Dim area As Double = 0.0
        Dim prevPoint As PointLatLng = points(0)
        Dim originLng As Double = centerPoint.Lng
        Dim originLat As Double = centerPoint.Lat

        ' This is the shoelace sum over consecutive vertex pairs, the last point paired with the
        ' first, so an open ring is closed (a closed one adds a zero term).
        ' Example: a 1 m square (0,0),(1,0),(1,1),(0,1) gives terms 0, 1, 1, 0, so the sum is 2 and
        ' the area is 0.5 × 2 = 1 m².
        For i As Integer = 1 To points.Count
            Dim currPoint As PointLatLng = points(i Mod points.Count)

            ' Berechnung der Distanzen in Metern
            Dim dxPrev As Double = (prevPoint.Lng - originLng) * 111319.490793273580144057349663934 * Math.Cos(originLat * Math.PI / 180)
            Dim dyPrev As Double = (prevPoint.Lat - originLat) * ConvertToRadians(6378137)
            Dim dxCurr As Double = (currPoint.Lng - originLng) * 111319.490793273580144057349663934 * Math.Cos(originLat * Math.PI / 180)
            Dim dyCurr As Double = (currPoint.Lat - originLat) * ConvertToRadians(6378137)

            ' Berechnung des Flächeninhalts des Dreiecks
            area += (dxPrev * dyCurr) - (dxCurr * dyPrev)

            prevPoint = currPoint
        Next
        ' Abs makes the result the same for clockwise and counter-clockwise vertex order.
        Return 0.5 * Math.Abs(area)
    End Function

    ''' <summary>
    ''' Uses the unselected fallback icon when the name matches nothing.
    ''' </summary>
    Public Function GetGmapMarkerByName(strName As String) As GMarkerGoogleType
        Return GetGmapMarkerByName(strName, False)
    End Function
    ''' <summary>
    ''' Returns the GMarkerGoogleType whose name equals strName, for example "Circle_Green_small".
    ''' Because the loop compares names before TryParse runs, numeric text such as "3" is not
    ''' accepted and gives the fallback.
    ''' </summary>
    Public Function GetGmapMarkerByName(strName As String, bolSelected As Boolean) As GMarkerGoogleType

        ' The fallback circles Circle_Green_small (selected) and Circle_Blue_small are kept when
        ' strName is not a member name.
        Dim retType As GMarkerGoogleType = If(bolSelected, GMarkerGoogleType.Circle_Green_small, GMarkerGoogleType.Circle_Blue_small)
        Dim arrTypes = [Enum].GetNames(GetType(GMarkerGoogleType))
        For i As Integer = 0 To arrTypes.Count - 1
            If arrTypes(i) = strName Then
                [Enum].TryParse(arrTypes(i), retType)
                Exit For
            End If
        Next

        Return retType

    End Function


    ''' <summary>
    ''' Converts degrees to radians; GetPolygonArea uses it to scale 6378137 by π/180.
    ''' </summary>
    Private Function ConvertToRadians(angle As Double) As Double
        Return (Math.PI / 180) * angle
    End Function

End Class
