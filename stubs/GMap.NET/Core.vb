' Stands in for GMap.NET's core types (positions, routes, routing, access mode, tile cache, prefetcher).
' No tile server is contacted: providers hand out blank tiles, which the cache really keeps on disk.
Imports System.IO
Imports GMap.NET.MapProviders
Imports GMap.NET.WindowsForms

Namespace GMap.NET

    Public Structure PointLatLng
        Public Property Lat As Double
        Public Property Lng As Double

        Public Sub New(pLat As Double, pLng As Double)
            Lat = pLat
            Lng = pLng
        End Sub

        ''' <summary>(0,0) counts as empty, as callers rely on.</summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                ' GMap.NET marks a point as not empty once its constructor has run, so New
                ' PointLatLng(0, 0) is not empty there; here only the two coordinates decide.
                Return Lat = 0 AndAlso Lng = 0
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return String.Format(Globalization.CultureInfo.InvariantCulture, "{{Lat={0}, Lng={1}}}", Lat, Lng)
        End Function
    End Structure

    ''' <summary>An area given by its top-left corner and its size in degrees.</summary>
    Public Structure RectLatLng
        Public Shared ReadOnly Empty As RectLatLng

        Public Property Lat As Double
        Public Property Lng As Double
        Public Property WidthLng As Double
        Public Property HeightLat As Double

        Public Sub New(pTop As Double, pLeft As Double, pWidthLng As Double, pHeightLat As Double)
            Lat = pTop : Lng = pLeft : WidthLng = pWidthLng : HeightLat = pHeightLat
        End Sub

        Public Shared Function FromLTRB(pLeft As Double, pTop As Double, pRight As Double, pBottom As Double) As RectLatLng
            Return New RectLatLng(pTop, pLeft, pRight - pLeft, pTop - pBottom)
        End Function

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return WidthLng <= 0 OrElse HeightLat <= 0
            End Get
        End Property
        Public ReadOnly Property Top As Double
            Get
                Return Lat
            End Get
        End Property
        Public ReadOnly Property Left As Double
            Get
                Return Lng
            End Get
        End Property
        Public ReadOnly Property Bottom As Double
            Get
                Return Lat - HeightLat
            End Get
        End Property
        Public ReadOnly Property Right As Double
            Get
                Return Lng + WidthLng
            End Get
        End Property
    End Structure

    Public Enum AccessMode
        ServerOnly
        ServerAndCache
        CacheOnly
    End Enum

    ''' <summary>A named line of points; Distance is its length in km along the earth's surface.</summary>
    Public Class MapRoute
        Public ReadOnly Points As New List(Of PointLatLng)
        Public Property Name As String
        Public Property Tag As Object

        Public Sub New(pPoints As IEnumerable(Of PointLatLng), pName As String)
            Points.AddRange(pPoints)
            Name = pName
        End Sub

        Public ReadOnly Property From As PointLatLng?
            Get
                If Points.Count = 0 Then Return Nothing
                Return Points(0)
            End Get
        End Property

        Public ReadOnly Property [To] As PointLatLng?
            Get
                If Points.Count = 0 Then Return Nothing
                Return Points(Points.Count - 1)
            End Get
        End Property

        Public ReadOnly Property Distance As Double
            Get
                Dim km As Double = 0
                For i As Integer = 1 To Points.Count - 1
                    km += Mercator.DistanceKm(Points(i - 1), Points(i))
                Next
                Return km
            End Get
        End Property
    End Class

    Public Interface RoutingProvider
        Function GetRoute(start As PointLatLng, [end] As PointLatLng, avoidHighways As Boolean, walkingMode As Boolean, Zoom As Integer) As MapRoute
    End Interface

    ''' <summary>Spherical Web-Mercator with 256-pixel tiles.</summary>
    Friend Module Mercator
        Public Const TileSize As Integer = 256
        Private Const MaxLat As Double = 85.05112878

        Public Function MapSize(zoom As Double) As Double
            Return TileSize * Math.Pow(2, zoom)
        End Function

        Public Function ToPixel(p As PointLatLng, zoom As Double) As (X As Double, Y As Double)
            Dim size As Double = MapSize(zoom)
            Dim s As Double = Math.Sin(Math.Max(-MaxLat, Math.Min(MaxLat, p.Lat)) * Math.PI / 180)
            Return ((p.Lng + 180) / 360 * size, (0.5 - Math.Log((1 + s) / (1 - s)) / (4 * Math.PI)) * size)
        End Function

        Public Function FromPixel(x As Double, y As Double, zoom As Double) As PointLatLng
            Dim size As Double = MapSize(zoom)
            Dim n As Double = Math.PI - 2 * Math.PI * y / size
            Return New PointLatLng(180 / Math.PI * Math.Atan(Math.Sinh(n)), x / size * 360 - 180)
        End Function

        Public Function DistanceKm(a As PointLatLng, b As PointLatLng) As Double
            Dim dLat As Double = (b.Lat - a.Lat) * Math.PI / 180, dLng As Double = (b.Lng - a.Lng) * Math.PI / 180
            Dim h As Double = Math.Sin(dLat / 2) ^ 2 + Math.Cos(a.Lat * Math.PI / 180) * Math.Cos(b.Lat * Math.PI / 180) * Math.Sin(dLng / 2) ^ 2
            Return 2 * 6371.0088 * Math.Asin(Math.Min(1, Math.Sqrt(h)))
        End Function
    End Module

    ''' <summary>The map manager shared by all controls: access mode and tile cache.</summary>
    Public Class GMaps
        Public Shared ReadOnly Instance As New GMaps
        Public Property Mode As AccessMode = AccessMode.ServerAndCache
        Public ReadOnly Property PrimaryCache As New TileCache
    End Class

    ''' <summary>Tiles kept as files: CacheLocation\provider id\zoom\x_y.png.</summary>
    Public Class TileCache
        ''' <summary>
        ''' GMap.NET's primary cache keeps tiles in an SQLite database under CacheLocation, but this
        ''' stub writes each tile as its own png file, so DeleteOlderThan goes by file write time.
        ''' </summary>
        Public Property CacheLocation As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "GMap.NET", "TileCache")

        Private Function TilePath(type As Integer, x As Long, y As Long, zoom As Integer) As String
            Return Path.Combine(CacheLocation, type.ToString(), zoom.ToString(), x & "_" & y & ".png")
        End Function

        Friend Function PutImageToCache(tile As Byte(), type As Integer, x As Long, y As Long, zoom As Integer) As Boolean
            Dim file As String = TilePath(type, x, y, zoom)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            IO.File.WriteAllBytes(file, tile)
            Return True
        End Function

        Friend Function GetImageFromCache(type As Integer, x As Long, y As Long, zoom As Integer) As Byte()
            Dim file As String = TilePath(type, x, y, zoom)
            Return If(IO.File.Exists(file), IO.File.ReadAllBytes(file), Nothing)
        End Function

        ''' <summary>Deletes the tiles stored before pDate, of one provider or (Nothing) of all; returns how many.</summary>
        Public Function DeleteOlderThan(pDate As DateTime, type As Integer?) As Integer
            Dim folder As String = If(type.HasValue, Path.Combine(CacheLocation, type.Value.ToString()), CacheLocation)
            If Not Directory.Exists(folder) Then Return 0
            Dim count As Integer = 0
            For Each f In Directory.GetFiles(folder, "*.png", SearchOption.AllDirectories)
                If IO.File.GetLastWriteTime(f) < pDate Then
                    IO.File.Delete(f)
                    count += 1
                End If
            Next
            Return count
        End Function
    End Class

    ''' <summary>
    ''' Fetches every tile of an area at one zoom from the provider (and its layers) into the cache,
    ''' outlining each tile on Overlay. No server is contacted, so sleep and retry are not needed.
    ''' </summary>
    Public Class TilePrefetcher
        Implements IDisposable

        Public Property Overlay As GMapOverlay
        Public Property Shuffle As Boolean = True
        Public Property Owner As IWin32Window
        Public Property ShowCompleteMessage As Boolean
        Private FetchedTiles As Integer

        ''' <summary>
        ''' This runs synchronously on the caller's thread and ignores sleep and retry, whereas
        ''' GMap.NET's TilePrefetcher is a form that fetches in the background and shows its
        ''' progress.
        ''' </summary>
        Public Sub Start(area As RectLatLng, zoom As Integer, provider As GMapProvider, sleep As Integer, retry As Integer)
            Dim tl = Mercator.ToPixel(New PointLatLng(area.Top, area.Left), zoom)
            Dim br = Mercator.ToPixel(New PointLatLng(area.Bottom, area.Right), zoom)
            Dim tiles As New List(Of Point)
            For x As Integer = CInt(Math.Floor(tl.X / TileSize)) To CInt(Math.Floor(br.X / TileSize))
                For y As Integer = CInt(Math.Floor(tl.Y / TileSize)) To CInt(Math.Floor(br.Y / TileSize))
                    tiles.Add(New Point(x, y))
                Next
            Next
            If Shuffle Then
                Dim rnd As New Random
                tiles = tiles.OrderBy(Function(t) rnd.Next()).ToList()
            End If
            Dim cache As TileCache = GMaps.Instance.PrimaryCache
            FetchedTiles = 0
            For Each t In tiles
                For Each p In provider.Overlays
                    If cache.GetImageFromCache(p.DbId, t.X, t.Y, zoom) Is Nothing Then
                        cache.PutImageToCache(p.GetTileImage(t.X, t.Y, zoom), p.DbId, t.X, t.Y, zoom)
                        FetchedTiles += 1
                    End If
                Next
                If Overlay IsNot Nothing Then
                    Dim a As PointLatLng = Mercator.FromPixel(t.X * TileSize, t.Y * TileSize, zoom)
                    Dim b As PointLatLng = Mercator.FromPixel((t.X + 1) * TileSize, (t.Y + 1) * TileSize, zoom)
                    Overlay.Polygons.Add(New GMapPolygon(New List(Of PointLatLng) From {a, New PointLatLng(a.Lat, b.Lng), b, New PointLatLng(b.Lat, a.Lng)}, "tile") With {
                        .Fill = Brushes.Transparent, .Stroke = New Pen(Color.FromArgb(140, Color.DarkOrange), 1)})
                End If
            Next
            If ShowCompleteMessage Then
                MessageBox.Show(Owner, String.Format("Prefetch complete: zoom {0}, {1} tiles, {2} fetched into the cache.", zoom, tiles.Count, FetchedTiles),
                                "GMap.NET", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Overlay = Nothing
        End Sub
    End Class

End Namespace
