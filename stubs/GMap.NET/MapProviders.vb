' Stands in for GMap.NET's map providers: the standard ones the suite names, the extended build's
' custom WMS/WMTS map and layer providers (CustomServerUrl, CustomServerLetters) and OpenStreetMap's
' routing. No tile server is contacted: every provider hands out blank tiles, and the route is computed here.
Imports System.IO

Namespace GMap.NET.MapProviders

    Public MustInherit Class GMapProvider
        Public Shared Property UserAgent As String = "GMap.NET"

        Private Shared _blankTile As Byte()

        ''' <summary>The providers whose tiles are shown together: itself, then any layers put on top.</summary>
        Public Property Overlays As GMapProvider()

        Protected Sub New()
            Overlays = New GMapProvider() {Me}
        End Sub

        ''' <summary>The name the suite keeps in its ini and in T_GMAP_PROVIDER.KURZ: the provider's class name.</summary>
        Public ReadOnly Property MapTag As String
            Get
                Return Me.GetType().Name
            End Get
        End Property

        Public Overridable ReadOnly Property Name As String
            Get
                Return MapTag
            End Get
        End Property

        ''' <summary>Number of the provider in the tile cache, the same on every run.</summary>
        Friend ReadOnly Property DbId As Integer
            Get
                Dim h As Integer = 17
                For Each c As Char In MapTag
                    h = (h * 31 + AscW(c)) And &HFFFFFF
                Next
                Return h
            End Get
        End Property

        ''' <summary>A blank 256 x 256 PNG tile: no tile server is reachable.</summary>
        Public Overridable Function GetTileImage(x As Long, y As Long, zoom As Integer) As Byte()
            ' Every provider and every call get the same byte array, encoded once on first use,
            ' and x, y and zoom are ignored; GMap.NET's providers instead download the tile for
            ' those coordinates from their server.
            If _blankTile Is Nothing Then
                Using bmp As New Bitmap(256, 256), ms As New MemoryStream
                    bmp.Save(ms, Imaging.ImageFormat.Png)
                    _blankTile = ms.ToArray()
                End Using
            End If
            Return _blankTile
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>Routes along the two legs of a right angle (north-south, then east-west), as on a street grid.</summary>
    Public Class OpenStreetMapProvider : Inherits GMapProvider : Implements RoutingProvider
        Public Shared ReadOnly Instance As New OpenStreetMapProvider
        Public Overrides ReadOnly Property Name As String = "OpenStreetMap"

        ''' <summary>
        ''' The route is computed here without contacting any server, unlike GMap.NET's
        ''' OpenStreetMapProvider, which asks an online routing service; avoidHighways, walkingMode
        ''' and Zoom are ignored. The path runs from start to a corner at the end's latitude and the
        ''' start's longitude, then to the end, and each leg is cut into quarters. For example,
        ''' start (0, 0) and end (1, 2) give (0, 0), (0.25, 0), (0.5, 0), (0.75, 0), (1, 0), (1,
        ''' 0.5), (1, 1), (1, 1.5) and then (1, 2), nine points.
        ''' </summary>
        Public Function GetRoute(start As PointLatLng, [end] As PointLatLng, avoidHighways As Boolean, walkingMode As Boolean, Zoom As Integer) As MapRoute Implements RoutingProvider.GetRoute
            Dim corner As New PointLatLng([end].Lat, start.Lng)
            Dim pts As New List(Of PointLatLng)
            For Each leg In {({start, corner}), ({corner, [end]})}
                For i As Integer = 0 To 3
                    Dim p As New PointLatLng(leg(0).Lat + (leg(1).Lat - leg(0).Lat) * i / 4, leg(0).Lng + (leg(1).Lng - leg(0).Lng) * i / 4)
                    ' A point equal to the last one is dropped. If start and end share a latitude,
                    ' the first leg collapses to the start alone. If start equals end, the whole
                    ' route is that one point.
                    If pts.Count = 0 OrElse Not pts(pts.Count - 1).Equals(p) Then pts.Add(p)
                Next
            Next
            ' Each leg stops at its three-quarter point, so the end itself is appended here unless
            ' it is already last.
            If Not pts(pts.Count - 1).Equals([end]) Then pts.Add([end])
            Dim inv = Globalization.CultureInfo.InvariantCulture
            ' The route's name is both positions with at most five decimals and a dot as
            ' separator, such as "47.5, 8.25 - 47.6, 8.3".
            Return New MapRoute(pts, String.Format(inv, "{0:0.#####}, {1:0.#####} - {2:0.#####}, {3:0.#####}", start.Lat, start.Lng, [end].Lat, [end].Lng))
        End Function
    End Class

    Public Class OpenTopoMapProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New OpenTopoMapProvider
        Public Overrides ReadOnly Property Name As String = "OpenTopoMap"
    End Class

    ''' <summary>A map that is served only with a user name.</summary>
    Public Class NavLogMapDeProvider : Inherits GMapProvider
        Public Shared ReadOnly Instance As New NavLogMapDeProvider
        Public Overrides ReadOnly Property Name As String = "NavLog"
        Public Property UserName As String = ""
    End Class

    ''' <summary>A map or layer of a WMS/WMTS server the user configures (URL, and the WMTS server letters).</summary>
    Public MustInherit Class CustomServerProvider : Inherits GMapProvider
        Public Property CustomServerUrl As String = ""
        Public Property CustomServerLetters As String = ""
    End Class


    Public Class CustomWMSMapProvider1 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSMapProvider1 : End Class
    Public Class CustomWMSMapProvider2 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSMapProvider2 : End Class
    Public Class CustomWMSMapProvider3 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSMapProvider3 : End Class
    Public Class CustomWMSMapProvider4 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSMapProvider4 : End Class
    Public Class CustomWMSMapProvider5 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSMapProvider5 : End Class
    Public Class CustomWMTSMapProvider1 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSMapProvider1 : End Class
    Public Class CustomWMTSMapProvider2 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSMapProvider2 : End Class
    Public Class CustomWMTSMapProvider3 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSMapProvider3 : End Class
    Public Class CustomWMTSMapProvider4 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSMapProvider4 : End Class
    Public Class CustomWMTSMapProvider5 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSMapProvider5 : End Class
    Public Class CustomWMSLayerProvider1 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider1 : End Class
    Public Class CustomWMSLayerProvider2 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider2 : End Class
    Public Class CustomWMSLayerProvider3 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider3 : End Class
    Public Class CustomWMSLayerProvider4 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider4 : End Class
    Public Class CustomWMSLayerProvider5 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider5 : End Class
    Public Class CustomWMSLayerProvider6 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider6 : End Class
    Public Class CustomWMSLayerProvider7 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider7 : End Class
    Public Class CustomWMSLayerProvider8 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider8 : End Class
    Public Class CustomWMSLayerProvider9 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider9 : End Class
    Public Class CustomWMSLayerProvider10 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider10 : End Class
    Public Class CustomWMSLayerProvider11 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider11 : End Class
    Public Class CustomWMSLayerProvider12 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider12 : End Class
    Public Class CustomWMSLayerProvider13 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider13 : End Class
    Public Class CustomWMSLayerProvider14 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider14 : End Class
    Public Class CustomWMSLayerProvider15 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider15 : End Class
    Public Class CustomWMSLayerProvider16 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider16 : End Class
    Public Class CustomWMSLayerProvider17 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider17 : End Class
    Public Class CustomWMSLayerProvider18 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider18 : End Class
    Public Class CustomWMSLayerProvider19 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider19 : End Class
    Public Class CustomWMSLayerProvider20 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider20 : End Class
    Public Class CustomWMSLayerProvider21 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider21 : End Class
    Public Class CustomWMSLayerProvider22 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider22 : End Class
    Public Class CustomWMSLayerProvider23 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider23 : End Class
    Public Class CustomWMSLayerProvider24 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider24 : End Class
    Public Class CustomWMSLayerProvider25 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider25 : End Class
    Public Class CustomWMSLayerProvider26 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider26 : End Class
    Public Class CustomWMSLayerProvider27 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider27 : End Class
    Public Class CustomWMSLayerProvider28 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider28 : End Class
    Public Class CustomWMSLayerProvider29 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider29 : End Class
    Public Class CustomWMSLayerProvider30 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMSLayerProvider30 : End Class
    Public Class CustomWMTSLayerProvider1 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider1 : End Class
    Public Class CustomWMTSLayerProvider2 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider2 : End Class
    Public Class CustomWMTSLayerProvider3 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider3 : End Class
    Public Class CustomWMTSLayerProvider4 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider4 : End Class
    Public Class CustomWMTSLayerProvider5 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider5 : End Class
    Public Class CustomWMTSLayerProvider6 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider6 : End Class
    Public Class CustomWMTSLayerProvider7 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider7 : End Class
    Public Class CustomWMTSLayerProvider8 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider8 : End Class
    Public Class CustomWMTSLayerProvider9 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider9 : End Class
    Public Class CustomWMTSLayerProvider10 : Inherits CustomServerProvider : Public Shared ReadOnly Instance As New CustomWMTSLayerProvider10 : End Class

    ''' <summary>
    ''' This class holds only these providers, each the Instance of its class, whereas GMap.NET's
    ''' GMapProviders also offers many other standard providers.
    ''' </summary>
    Public NotInheritable Class GMapProviders
        Public Shared ReadOnly OpenStreetMap As OpenStreetMapProvider = OpenStreetMapProvider.Instance
        Public Shared ReadOnly OpenTopoMap As OpenTopoMapProvider = OpenTopoMapProvider.Instance
        Public Shared ReadOnly CustomWMSMap1 As CustomWMSMapProvider1 = CustomWMSMapProvider1.Instance
        Public Shared ReadOnly CustomWMSMap2 As CustomWMSMapProvider2 = CustomWMSMapProvider2.Instance
        Public Shared ReadOnly CustomWMSMap3 As CustomWMSMapProvider3 = CustomWMSMapProvider3.Instance
        Public Shared ReadOnly CustomWMSMap4 As CustomWMSMapProvider4 = CustomWMSMapProvider4.Instance
        Public Shared ReadOnly CustomWMSMap5 As CustomWMSMapProvider5 = CustomWMSMapProvider5.Instance
        Public Shared ReadOnly CustomWMTSMap1 As CustomWMTSMapProvider1 = CustomWMTSMapProvider1.Instance
        Public Shared ReadOnly CustomWMTSMap2 As CustomWMTSMapProvider2 = CustomWMTSMapProvider2.Instance
        Public Shared ReadOnly CustomWMTSMap3 As CustomWMTSMapProvider3 = CustomWMTSMapProvider3.Instance
        Public Shared ReadOnly CustomWMTSMap4 As CustomWMTSMapProvider4 = CustomWMTSMapProvider4.Instance
        Public Shared ReadOnly CustomWMTSMap5 As CustomWMTSMapProvider5 = CustomWMTSMapProvider5.Instance
        Public Shared ReadOnly CustomWMSLayer1 As CustomWMSLayerProvider1 = CustomWMSLayerProvider1.Instance
        Public Shared ReadOnly CustomWMSLayer2 As CustomWMSLayerProvider2 = CustomWMSLayerProvider2.Instance
        Public Shared ReadOnly CustomWMSLayer3 As CustomWMSLayerProvider3 = CustomWMSLayerProvider3.Instance
        Public Shared ReadOnly CustomWMSLayer4 As CustomWMSLayerProvider4 = CustomWMSLayerProvider4.Instance
        Public Shared ReadOnly CustomWMSLayer5 As CustomWMSLayerProvider5 = CustomWMSLayerProvider5.Instance
        Public Shared ReadOnly CustomWMSLayer6 As CustomWMSLayerProvider6 = CustomWMSLayerProvider6.Instance
        Public Shared ReadOnly CustomWMSLayer7 As CustomWMSLayerProvider7 = CustomWMSLayerProvider7.Instance
        Public Shared ReadOnly CustomWMSLayer8 As CustomWMSLayerProvider8 = CustomWMSLayerProvider8.Instance
        Public Shared ReadOnly CustomWMSLayer9 As CustomWMSLayerProvider9 = CustomWMSLayerProvider9.Instance
        Public Shared ReadOnly CustomWMSLayer10 As CustomWMSLayerProvider10 = CustomWMSLayerProvider10.Instance
        Public Shared ReadOnly CustomWMSLayer11 As CustomWMSLayerProvider11 = CustomWMSLayerProvider11.Instance
        Public Shared ReadOnly CustomWMSLayer12 As CustomWMSLayerProvider12 = CustomWMSLayerProvider12.Instance
        Public Shared ReadOnly CustomWMSLayer13 As CustomWMSLayerProvider13 = CustomWMSLayerProvider13.Instance
        Public Shared ReadOnly CustomWMSLayer14 As CustomWMSLayerProvider14 = CustomWMSLayerProvider14.Instance
        Public Shared ReadOnly CustomWMSLayer15 As CustomWMSLayerProvider15 = CustomWMSLayerProvider15.Instance
        Public Shared ReadOnly CustomWMSLayer16 As CustomWMSLayerProvider16 = CustomWMSLayerProvider16.Instance
        Public Shared ReadOnly CustomWMSLayer17 As CustomWMSLayerProvider17 = CustomWMSLayerProvider17.Instance
        Public Shared ReadOnly CustomWMSLayer18 As CustomWMSLayerProvider18 = CustomWMSLayerProvider18.Instance
        Public Shared ReadOnly CustomWMSLayer19 As CustomWMSLayerProvider19 = CustomWMSLayerProvider19.Instance
        Public Shared ReadOnly CustomWMSLayer20 As CustomWMSLayerProvider20 = CustomWMSLayerProvider20.Instance
        Public Shared ReadOnly CustomWMSLayer21 As CustomWMSLayerProvider21 = CustomWMSLayerProvider21.Instance
        Public Shared ReadOnly CustomWMSLayer22 As CustomWMSLayerProvider22 = CustomWMSLayerProvider22.Instance
        Public Shared ReadOnly CustomWMSLayer23 As CustomWMSLayerProvider23 = CustomWMSLayerProvider23.Instance
        Public Shared ReadOnly CustomWMSLayer24 As CustomWMSLayerProvider24 = CustomWMSLayerProvider24.Instance
        Public Shared ReadOnly CustomWMSLayer25 As CustomWMSLayerProvider25 = CustomWMSLayerProvider25.Instance
        Public Shared ReadOnly CustomWMSLayer26 As CustomWMSLayerProvider26 = CustomWMSLayerProvider26.Instance
        Public Shared ReadOnly CustomWMSLayer27 As CustomWMSLayerProvider27 = CustomWMSLayerProvider27.Instance
        Public Shared ReadOnly CustomWMSLayer28 As CustomWMSLayerProvider28 = CustomWMSLayerProvider28.Instance
        Public Shared ReadOnly CustomWMSLayer29 As CustomWMSLayerProvider29 = CustomWMSLayerProvider29.Instance
        Public Shared ReadOnly CustomWMSLayer30 As CustomWMSLayerProvider30 = CustomWMSLayerProvider30.Instance
        Public Shared ReadOnly CustomWMTSLayer1 As CustomWMTSLayerProvider1 = CustomWMTSLayerProvider1.Instance
        Public Shared ReadOnly CustomWMTSLayer2 As CustomWMTSLayerProvider2 = CustomWMTSLayerProvider2.Instance
        Public Shared ReadOnly CustomWMTSLayer3 As CustomWMTSLayerProvider3 = CustomWMTSLayerProvider3.Instance
        Public Shared ReadOnly CustomWMTSLayer4 As CustomWMTSLayerProvider4 = CustomWMTSLayerProvider4.Instance
        Public Shared ReadOnly CustomWMTSLayer5 As CustomWMTSLayerProvider5 = CustomWMTSLayerProvider5.Instance
        Public Shared ReadOnly CustomWMTSLayer6 As CustomWMTSLayerProvider6 = CustomWMTSLayerProvider6.Instance
        Public Shared ReadOnly CustomWMTSLayer7 As CustomWMTSLayerProvider7 = CustomWMTSLayerProvider7.Instance
        Public Shared ReadOnly CustomWMTSLayer8 As CustomWMTSLayerProvider8 = CustomWMTSLayerProvider8.Instance
        Public Shared ReadOnly CustomWMTSLayer9 As CustomWMTSLayerProvider9 = CustomWMTSLayerProvider9.Instance
        Public Shared ReadOnly CustomWMTSLayer10 As CustomWMTSLayerProvider10 = CustomWMTSLayerProvider10.Instance
    End Class

End Namespace
