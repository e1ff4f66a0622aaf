Imports GMap.NET
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms

''' <summary>
''' The map of the suite: a GMapControl (Map) with a choice of maps (combo box) and of layers shown over
''' the map (menu of the layers button). Forwards the map's mouse and object events as Map_*.
''' </summary>
Public Class ucGMap

    Public Event Map_OnMarkerClick(item As GMapMarker, e As MouseEventArgs)
    Public Event Map_OnRouteClick(item As GMapRoute, e As MouseEventArgs)
    Public Event Map_OnPolygonClick(item As GMapPolygon, e As MouseEventArgs)
    Public Event Map_OnMarkerEnter(item As GMapMarker)
    Public Event Map_MouseDown(sender As Object, e As MouseEventArgs)
    Public Event Map_MouseMove(sender As Object, e As MouseEventArgs)
    Public Event Map_MouseUp(sender As Object, e As MouseEventArgs)
    Public Event Map_MouseClick(sender As Object, e As MouseEventArgs)
    ''' <summary>Raised when another map is chosen, in the combo box or through SetMapProvider.</summary>
    Public Event Map_ProviderChanged(mp As GMapProvider)

    Private _isTooltipVisible As Boolean = True

    Public Sub New()
        InitializeComponent()
        AddHandler Map.OnMarkerClick, Sub(item, e) RaiseEvent Map_OnMarkerClick(item, e)
        AddHandler Map.OnRouteClick, Sub(item, e) RaiseEvent Map_OnRouteClick(item, e)
        AddHandler Map.OnPolygonClick, Sub(item, e) RaiseEvent Map_OnPolygonClick(item, e)
        AddHandler Map.OnMarkerEnter, Sub(item) RaiseEvent Map_OnMarkerEnter(item)
        AddHandler Map.MouseDown, Sub(sender, e) RaiseEvent Map_MouseDown(sender, e)
        AddHandler Map.MouseMove, Sub(sender, e) RaiseEvent Map_MouseMove(sender, e)
        AddHandler Map.MouseUp, Sub(sender, e) RaiseEvent Map_MouseUp(sender, e)
        AddHandler Map.MouseClick, Sub(sender, e) RaiseEvent Map_MouseClick(sender, e)
        InitMapProvider(C_GMapComm.GetDefMapProviderList)
    End Sub

    ''' <summary>The maps to choose from; the current map stays chosen if it is among them, else the first.</summary>
    Public Sub InitMapProvider(pMapTypes As List(Of MapType))
        Dim current As GMapProvider = Map.MapProvider
        cboMap.Items.Clear()
        cboMap.Items.AddRange(pMapTypes.ToArray())
        Dim sel As MapType = pMapTypes.FirstOrDefault(Function(mt) mt.Map Is current)
        If sel Is Nothing Then sel = pMapTypes.FirstOrDefault()
        cboMap.SelectedItem = sel
    End Sub

    ''' <summary>The layers to choose from; standard layers are shown from the start.</summary>
    Public Sub InitMapLayerProvider(pLayers As List(Of MapType))
        cmsLayers.Items.Clear()
        For Each mt In pLayers
            Dim item As New ToolStripMenuItem(mt.Name) With {.Tag = mt, .CheckOnClick = True, .Checked = mt.IsStandart}
            AddHandler item.CheckedChanged, Sub() ApplyLayers()
            cmsLayers.Items.Add(item)
        Next
        btnLayers.Visible = pLayers.Count > 0
        ApplyLayers()
    End Sub

    ''' <summary>"SERVER", "CACHE" or "SERVERCACHE".</summary>
    Public Sub SetMapAccessMode(pMode As String)
        Select Case UCase(pMode)
            Case "SERVER" : Map.Manager.Mode = AccessMode.ServerOnly
            Case "CACHE" : Map.Manager.Mode = AccessMode.CacheOnly
            Case "SERVERCACHE" : Map.Manager.Mode = AccessMode.ServerAndCache
        End Select
    End Sub

    ''' <summary>Chooses the map whose provider has this MapTag; an unknown tag keeps the current map.</summary>
    Public Sub SetMapProvider(pMapTag As String)
        Dim sel As MapType = cboMap.Items.Cast(Of MapType).FirstOrDefault(Function(mt) mt.Map.MapTag = pMapTag)
        If sel Is Nothing Then Exit Sub
        ' Chosen anew even when the combo box already shows it, so the map follows the stored choice.
        cboMap.SelectedIndex = -1
        cboMap.SelectedItem = sel
    End Sub

    ''' <summary>Whether the markers' tooltips show when the mouse is over them.</summary>
    Public Property IsTooltipVisible As Boolean
        Get
            Return _isTooltipVisible
        End Get
        Set(value As Boolean)
            _isTooltipVisible = value
            For Each o In Map.Overlays
                For Each m In o.Markers.Where(Function(x) x.ToolTipMode <> MarkerTooltipMode.Always)
                    m.ToolTipMode = If(value, MarkerTooltipMode.OnMouseOver, MarkerTooltipMode.Never)
                Next
            Next
            Map.Invalidate()
        End Set
    End Property

    Private Sub ApplyLayers()
        Dim layers = cmsLayers.Items.OfType(Of ToolStripMenuItem).Where(Function(i) i.Checked).Select(Function(i) CType(i.Tag, MapType).Map)
        Map.MapProvider.Overlays = {Map.MapProvider}.Concat(layers).ToArray()
        Map.ReloadMap()
    End Sub

    Private Sub cboMap_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMap.SelectedIndexChanged
        Dim mt As MapType = TryCast(cboMap.SelectedItem, MapType)
        If mt Is Nothing Then Exit Sub
        If TypeOf mt.Map Is NavLogMapDeProvider Then CType(mt.Map, NavLogMapDeProvider).UserName = mt.UserName
        ' The layers move from the map left to the one chosen.
        Map.MapProvider.Overlays = {Map.MapProvider}
        Map.MapProvider = mt.Map
        ApplyLayers()
        RaiseEvent Map_ProviderChanged(mt.Map)
    End Sub

    ''' <summary>A map set on Map directly is shown in the combo box too, when it is offered there.</summary>
    Private Sub Map_OnMapTypeChanged(type As GMapProvider) Handles Map.OnMapTypeChanged
        Dim sel As MapType = cboMap.Items.Cast(Of MapType).FirstOrDefault(Function(mt) mt.Map Is type)
        If sel IsNot Nothing AndAlso sel IsNot cboMap.SelectedItem Then cboMap.SelectedItem = sel
    End Sub

    Private Sub btnLayers_Click(sender As Object, e As EventArgs) Handles btnLayers.Click
        cmsLayers.Show(btnLayers, New Point(0, btnLayers.Height))
    End Sub

End Class
