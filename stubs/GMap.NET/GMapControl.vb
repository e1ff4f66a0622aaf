' Stands in for GMap.NET.WindowsForms.GMapControl: a plain control that draws its overlays' polygons,
' routes and markers on a blank background (Web-Mercator), with zoom, dragging (right button), area
' selection (ALT + left button), hit-testing for the click and enter events, scale and image export.
Imports System.Drawing.Drawing2D
Imports GMap.NET.MapProviders

Namespace GMap.NET.WindowsForms

    Public Class GMapControl
        Inherits UserControl

        Public Event OnMarkerClick(item As GMapMarker, e As MouseEventArgs)
        Public Event OnRouteClick(item As GMapRoute, e As MouseEventArgs)
        Public Event OnPolygonClick(item As GMapPolygon, e As MouseEventArgs)
        Public Event OnMarkerEnter(item As GMapMarker)
        Public Event OnMapTypeChanged(type As GMapProvider)

        Private _position As New PointLatLng(48.2, 16.37)
        Private _zoom As Double = 2
        Private _provider As GMapProvider = GMapProviders.OpenStreetMap
        Private _selectedArea As RectLatLng
        Private _hover As GMapMarker
        Private _dragStart As Point?, _dragCenter As (X As Double, Y As Double), _selStart As Point?, _moved As Boolean

        Public ReadOnly Overlays As New OverlayList(Me)
        Public Property MinZoom As Integer = 2
        Public Property MaxZoom As Integer = 17
        Public Property CanDragMap As Boolean = True
        Public Property MapScaleInfoEnabled As Boolean

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.FromArgb(242, 239, 233)
        End Sub

        Public ReadOnly Property Manager As GMaps
            Get
                Return GMaps.Instance
            End Get
        End Property

        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                Invalidate()
            End Set
        End Property

        Public Property Zoom As Double
            Get
                Return _zoom
            End Get
            Set(value As Double)
                _zoom = Math.Max(MinZoom, Math.Min(MaxZoom, value))
                Invalidate()
            End Set
        End Property

        Public Property MapProvider As GMapProvider
            Get
                Return _provider
            End Get
            Set(value As GMapProvider)
                If value Is _provider Then Return
                _provider = value
                Invalidate()
                RaiseEvent OnMapTypeChanged(value)
            End Set
        End Property

        Public Property SelectedArea As RectLatLng
            Get
                Return _selectedArea
            End Get
            Set(value As RectLatLng)
                _selectedArea = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' ReloadMap here only repaints, whereas GMap.NET's ReloadMap drops the tiles it has loaded
        ''' and fetches them again.
        ''' </summary>
        Public Sub ReloadMap()
            Invalidate()
        End Sub

#Region "Projection"
        Private Function CenterPixel() As (X As Double, Y As Double)
            Return Mercator.ToPixel(_position, _zoom)
        End Function

        Public Function FromLatLngToLocal(p As PointLatLng) As Point
            Dim px = Mercator.ToPixel(p, _zoom), c = CenterPixel()
            Return New Point(CInt(Math.Round(px.X - c.X + Width / 2)), CInt(Math.Round(px.Y - c.Y + Height / 2)))
        End Function

        Public Function FromLocalToLatLng(x As Integer, y As Integer) As PointLatLng
            Dim c = CenterPixel()
            Return Mercator.FromPixel(c.X + x - Width / 2, c.Y + y - Height / 2, _zoom)
        End Function

        ''' <summary>Centres the points and takes the highest zoom at which they all fit.</summary>
        Private Function ZoomToFit(points As List(Of PointLatLng)) As Boolean
            If points.Count = 0 Then Return False
            Dim a = Mercator.ToPixel(New PointLatLng(points.Max(Function(p) p.Lat), points.Min(Function(p) p.Lng)), 0)
            Dim b = Mercator.ToPixel(New PointLatLng(points.Min(Function(p) p.Lat), points.Max(Function(p) p.Lng)), 0)
            Dim z As Integer = MaxZoom
            While z > MinZoom AndAlso ((b.X - a.X) * 2 ^ z > Width - 20 OrElse (b.Y - a.Y) * 2 ^ z > Height - 20)
                z -= 1
            End While
            _zoom = z
            _position = Mercator.FromPixel((a.X + b.X) / 2, (a.Y + b.Y) / 2, 0)
            Invalidate()
            Return True
        End Function

        Public Function ZoomAndCenterRoute(route As MapRoute) As Boolean
            Return ZoomToFit(route.Points)
        End Function

        ''' <summary>Fits all markers, routes and polygons of the visible overlays.</summary>
        Public Function ZoomAllGeoObjects() As Boolean
            Dim pts As New List(Of PointLatLng)
            For Each o In Overlays.Where(Function(ov) ov.IsVisibile)
                pts.AddRange(o.Markers.Where(Function(m) m.IsVisible).Select(Function(m) m.Position))
                For Each r In o.Routes.Where(Function(x) x.IsVisible)
                    pts.AddRange(r.Points)
                Next
                For Each p In o.Polygons.Where(Function(x) x.IsVisible)
                    pts.AddRange(p.Points)
                Next
            Next
            Return ZoomToFit(pts)
        End Function
#End Region

#Region "Drawing"
        Public Function ToImage() As Image
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g As Graphics = Graphics.FromImage(bmp)
                Render(g)
            End Using
            Return bmp
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Render(e.Graphics)
        End Sub

        Private Function LocalPoints(points As List(Of PointLatLng)) As Point()
            Return points.Select(Function(p) FromLatLngToLocal(p)).ToArray()
        End Function

        Private Sub PlaceMarker(m As GMapMarker)
            Dim p As Point = FromLatLngToLocal(m.Position)
            m.LocalPosition = New Point(p.X + m.Offset.X, p.Y + m.Offset.Y)
        End Sub

        Private Sub Render(g As Graphics)
            g.Clear(BackColor)
            g.SmoothingMode = SmoothingMode.AntiAlias
            ' Blank tiles: only their borders are drawn.
            Dim c = CenterPixel(), ts As Double = 256 * 2 ^ (_zoom - Math.Floor(_zoom))
            Using gridPen As New Pen(Color.FromArgb(225, 221, 212))
                For x As Double = (Width / 2 - c.X) Mod ts To Width Step ts
                    g.DrawLine(gridPen, CSng(x), 0, CSng(x), Height)
                Next
                For y As Double = (Height / 2 - c.Y) Mod ts To Height Step ts
                    g.DrawLine(gridPen, 0, CSng(y), Width, CSng(y))
                Next
            End Using
            Dim visible = Overlays.Where(Function(o) o.IsVisibile).ToList()
            For Each o In visible
                For Each p In o.Polygons.Where(Function(x) x.IsVisible AndAlso x.Points.Count > 1)
                    Dim pts As Point() = LocalPoints(p.Points)
                    If p.Fill IsNot Nothing Then g.FillPolygon(p.Fill, pts)
                    If p.Stroke IsNot Nothing Then g.DrawPolygon(p.Stroke, pts)
                Next
                For Each r In o.Routes.Where(Function(x) x.IsVisible AndAlso x.Points.Count > 1)
                    g.DrawLines(r.Stroke, LocalPoints(r.Points))
                Next
            Next
            For Each o In visible
                For Each m In o.Markers.Where(Function(x) x.IsVisible)
                    PlaceMarker(m)
                    m.OnRender(g)
                Next
            Next
            For Each o In visible
                For Each m In o.Markers.Where(Function(x) x.IsVisible AndAlso x.ToolTipText <> "")
                    If m.ToolTipMode = MarkerTooltipMode.Always OrElse (m.ToolTipMode = MarkerTooltipMode.OnMouseOver AndAlso m Is _hover) Then
                        m.ToolTip.OnRender(g, m.ToolTipText, New Point(m.LocalArea.Right, m.LocalArea.Top + 4))
                    End If
                Next
            Next
            If Not _selectedArea.IsEmpty Then
                Dim a As Point = FromLatLngToLocal(New PointLatLng(_selectedArea.Top, _selectedArea.Left))
                Dim b As Point = FromLatLngToLocal(New PointLatLng(_selectedArea.Bottom, _selectedArea.Right))
                Using br As New SolidBrush(Color.FromArgb(40, Color.RoyalBlue)), pen As New Pen(Color.RoyalBlue, 2)
                    g.FillRectangle(br, a.X, a.Y, b.X - a.X, b.Y - a.Y)
                    g.DrawRectangle(pen, a.X, a.Y, b.X - a.X, b.Y - a.Y)
                End Using
            End If
            If MapScaleInfoEnabled Then DrawScale(g)
            If _provider IsNot Nothing Then
                Dim txt As String = String.Join(" + ", _provider.Overlays.Select(Function(p) p.Name)) & " (no tiles)"
                Dim sz As SizeF = g.MeasureString(txt, Font)
                g.DrawString(txt, Font, Brushes.DimGray, Width - sz.Width - 4, Height - sz.Height - 2)
            End If
        End Sub

        Private Sub DrawScale(g As Graphics)
            Dim mPerPx As Double = Math.Cos(_position.Lat * Math.PI / 180) * 2 * Math.PI * 6378137 / Mercator.MapSize(_zoom)
            Dim len As Double = Math.Pow(10, Math.Floor(Math.Log10(100 * mPerPx)))
            For Each f In {5, 2}
                If len * f <= 100 * mPerPx Then len *= f : Exit For
            Next
            Dim px As Integer = CInt(len / mPerPx)
            Using pen As New Pen(Color.Black, 2)
                g.DrawLines(pen, {New Point(10, Height - 24), New Point(10, Height - 16), New Point(10 + px, Height - 16), New Point(10 + px, Height - 24)})
            End Using
            g.DrawString(If(len >= 1000, (len / 1000) & " km", len & " m"), Font, Brushes.Black, 12, Height - 38)
        End Sub
#End Region

#Region "Mouse"
        Private Function HitMarker(pt As Point) As GMapMarker
            For Each o In Overlays.Where(Function(ov) ov.IsVisibile).Reverse()
                For Each m In o.Markers.Where(Function(x) x.IsVisible AndAlso x.IsHitTestVisible).Reverse()
                    PlaceMarker(m)
                    If m.LocalArea.Contains(pt) Then Return m
                Next
            Next
            Return Nothing
        End Function

        Private Function HitRoute(pt As Point) As GMapRoute
            For Each o In Overlays.Where(Function(ov) ov.IsVisibile).Reverse()
                For Each r In o.Routes.Where(Function(x) x.IsVisible AndAlso x.IsHitTestVisible).Reverse()
                    Dim pts As Point() = LocalPoints(r.Points)
                    For i As Integer = 1 To pts.Length - 1
                        If SegmentDistance(pt, pts(i - 1), pts(i)) <= r.Stroke.Width / 2 + 3 Then Return r
                    Next
                Next
            Next
            Return Nothing
        End Function

        Private Function HitPolygon(pt As Point) As GMapPolygon
            For Each o In Overlays.Where(Function(ov) ov.IsVisibile).Reverse()
                For Each p In o.Polygons.Where(Function(x) x.IsVisible AndAlso x.IsHitTestVisible AndAlso x.Points.Count > 2).Reverse()
                    Using path As New GraphicsPath
                        path.AddPolygon(LocalPoints(p.Points))
                        If path.IsVisible(pt) Then Return p
                    End Using
                Next
            Next
            Return Nothing
        End Function

        Private Shared Function SegmentDistance(p As Point, a As Point, b As Point) As Double
            Dim dx As Double = b.X - a.X, dy As Double = b.Y - a.Y
            Dim t As Double = If(dx = 0 AndAlso dy = 0, 0, Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / (dx * dx + dy * dy))))
            Return Math.Sqrt((p.X - a.X - t * dx) ^ 2 + (p.Y - a.Y - t * dy) ^ 2)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _moved = False
            If e.Button = MouseButtons.Left AndAlso ModifierKeys = Keys.Alt Then
                _selStart = e.Location
            ElseIf e.Button = MouseButtons.Right AndAlso CanDragMap Then
                _dragStart = e.Location
                _dragCenter = CenterPixel()
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            If _dragStart.HasValue Then
                _moved = True
                Position = Mercator.FromPixel(_dragCenter.X - (e.X - _dragStart.Value.X), _dragCenter.Y - (e.Y - _dragStart.Value.Y), _zoom)
            ElseIf _selStart.HasValue Then
                _moved = True
                Dim a As PointLatLng = FromLocalToLatLng(Math.Min(e.X, _selStart.Value.X), Math.Min(e.Y, _selStart.Value.Y))
                Dim b As PointLatLng = FromLocalToLatLng(Math.Max(e.X, _selStart.Value.X), Math.Max(e.Y, _selStart.Value.Y))
                SelectedArea = RectLatLng.FromLTRB(a.Lng, a.Lat, b.Lng, b.Lat)
            Else
                Dim m As GMapMarker = HitMarker(e.Location)
                If m IsNot _hover Then
                    _hover = m
                    Invalidate()
                    If m IsNot Nothing Then RaiseEvent OnMarkerEnter(m)
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _dragStart = Nothing
            _selStart = Nothing
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            If Not _moved Then
                Dim m As GMapMarker = HitMarker(e.Location)
                If m IsNot Nothing Then
                    RaiseEvent OnMarkerClick(m, e)
                Else
                    Dim r As GMapRoute = HitRoute(e.Location)
                    If r IsNot Nothing Then
                        RaiseEvent OnRouteClick(r, e)
                    Else
                        Dim p As GMapPolygon = HitPolygon(e.Location)
                        If p IsNot Nothing Then RaiseEvent OnPolygonClick(p, e)
                    End If
                End If
            End If
            MyBase.OnMouseClick(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            ' The wheel keeps the current centre and steps to the next whole zoom level (3.4 with
            ' a forward notch gives 4), whereas GMap.NET by default zooms toward the mouse
            ' position.
            Zoom = Math.Round(_zoom) + Math.Sign(e.Delta)
            MyBase.OnMouseWheel(e)
        End Sub
#End Region

    End Class

    ''' <summary>The overlays of a control: an added overlay is drawn on it.</summary>
    Public Class OverlayList
        Inherits Collections.ObjectModel.Collection(Of GMapOverlay)

        Private ReadOnly _control As GMapControl

        Friend Sub New(control As GMapControl)
            _control = control
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As GMapOverlay)
            MyBase.InsertItem(index, item)
            item.Control = _control
            _control.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _control.Invalidate()
        End Sub
    End Class

End Namespace
