' Tests how WKB byte arrays and projected coordinates are turned into WGS84 points, and how WGS84
' coordinate strings are checked. Wkb writes the byte-order flag and the type code, then hands a
' put action to a callback that writes the body. Pts and Multi build such bodies, or join parts
' after a header. Flat turns each result into "lat lon" text, so every assertion compares plain
' strings.
Imports System.IO
Imports WfpGeoCore
Imports Xunit

Public Class GeoDataTests

    ''' <summary>WKB of a geometry: type, then for each part a count (if any) and x y pairs.</summary>
    Private Shared Function Wkb(typ As UInteger, bigEndian As Boolean, write As Action(Of Action(Of Object))) As Byte()
        Using ms As New MemoryStream, bw As New BinaryWriter(ms)
            Dim put As Action(Of Object) = Sub(v)
                                               ' A Double becomes 8 bytes; any other value is
                                               ' converted to UInteger and becomes 4 bytes. Counts
                                               ' and type codes must therefore be passed as whole
                                               ' numbers that fit a UInteger.
                                               Dim b As Byte() = If(TypeOf v Is Double, BitConverter.GetBytes(CDbl(v)), BitConverter.GetBytes(CUInt(v)))
                                               ' The bytes are reversed when bigEndian is set, so
                                               ' that they follow the order flag written below.
                                               If bigEndian Then Array.Reverse(b)
                                               bw.Write(b)
                                           End Sub
            ' WKB byte-order flag: 0 means big-endian and 1 means little-endian.
            bw.Write(CByte(If(bigEndian, 0, 1)))
            put(typ)
            write(put)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Writes the point count, half the number of values, then every value. For example, Pts(14,
    ''' 48, 15, 48.5) writes 2, then four doubles.
    ''' </summary>
    Private Shared Function Pts(ParamArray xy As Double()) As Action(Of Action(Of Object))
        Return Sub(put)
                   put(CUInt(xy.Length \ 2))
                   For Each v In xy
                       put(v)
                   Next
               End Sub
    End Function

    Private Shared Function Flat(g As GeoObject) As String
        ' Elements are joined by "|" and points by ";". Each point is latitude first, in invariant
        ' culture, so x=14.5, y=48.25 prints as "48.25 14.5".
        Return String.Join("|", g.GeoElements.Select(Function(el) String.Join(";", el.geoPoints.Select(Function(p) String.Format(Globalization.CultureInfo.InvariantCulture, "{0} {1}", p.Wgs84_Latit, p.Wgs84_Longit)))))
    End Function

    <Fact>
    Public Sub ConvertToWGS84_ReadsPointLineAndPolygonIn4326()
        Dim geo As New C_GeoData(4326)
        ' WKB stores x (longitude) before y (latitude); big-endian WKB reads the same.
        Dim point = geo.ConvertToWGS84(Wkb(1, True, Sub(put)
                                                        put(14.5) : put(48.25)
                                                    End Sub), 4326)
        Assert.Equal("48.25 14.5", Flat(point))
        Assert.Equal("48 14;48.5 15", Flat(geo.ConvertToWGS84(Wkb(2, False, Pts(14, 48, 15, 48.5)), 4326)))
        ' A polygon with a hole gives one element per ring.
        Dim poly = geo.ConvertToWGS84(Wkb(3, False, Sub(put)
                                                        ' Ring count 2, then each ring as a point count and
                                                        ' its coordinates.
                                                        put(2UI)
                                                        Pts(0, 0, 4, 0, 4, 4, 0, 0)(put)
                                                        Pts(1, 1, 2, 1, 2, 2, 1, 1)(put)
                                                    End Sub), 0)
        ' With SRID 0 the coordinates come out unconverted, the same as with 4326.
        Assert.Equal("0 0;0 4;4 4;0 0|1 1;1 2;2 2;1 1", Flat(poly))
    End Sub

    ''' <summary>WKB of a multi-geometry or collection: its header and count, then its parts' WKB.</summary>
    Private Shared Function Multi(typ As UInteger, ParamArray parts As Byte()()) As Byte()
        ' Only the header carries the part count. Each part's bytes are appended as they are, so
        ' each part keeps its own byte-order flag and type.
        Return Wkb(typ, False, Sub(put) put(CUInt(parts.Length))).Concat(parts.SelectMany(Function(b) b)).ToArray()
    End Function

    <Fact>
    Public Sub ConvertToWGS84_SplitsMultiGeometriesIntoElements()
        Dim geo As New C_GeoData(4326)
        Dim pt = Function(x As Double, y As Double) Wkb(1, False, Sub(put)
                                                                     put(x) : put(y)
                                                                 End Sub)
        ' Type 4 (multipoint) gives one element per point.
        Assert.Equal("2 1|4 3", Flat(geo.ConvertToWGS84(Multi(4, pt(1, 2), pt(3, 4)), 4326)))
        Assert.Equal("0 0;1 1|2 2;3 3", Flat(geo.ConvertToWGS84(Multi(5, Wkb(2, False, Pts(0, 0, 1, 1)), Wkb(2, False, Pts(2, 2, 3, 3))), 4326)))
        Dim ring = Function(d As Double) Wkb(3, False, Sub(put)
                                                          ' One ring per polygon: a closed triangle with side
                                                          ' 1, shifted by d.
                                                          put(1UI) : Pts(d, d, d + 1, d, d, d + 1, d, d)(put)
                                                      End Sub)
        Dim multiPoly = geo.ConvertToWGS84(Multi(6, ring(0), ring(5)), 4326)
        Assert.Equal("0 0;0 1;1 0;0 0|5 5;5 6;6 5;5 5", Flat(multiPoly))
        ' A collection is flattened; a Z coordinate (ISO type 1001) is skipped.
        Dim pz = Wkb(1001, False, Sub(put)
                                      ' The third value, 300, is the Z value; only x=1 and y=2
                                      ' show up in the result.
                                      put(1.0) : put(2.0) : put(300.0)
                                  End Sub)
        Assert.Equal("2 1|0 0;1 1", Flat(geo.ConvertToWGS84(Multi(7, pz, Wkb(2, False, Pts(0, 0, 1, 1))), 4326)))
        ' Curves are not read: the error reaches the caller.
        Assert.Throws(Of NotSupportedException)(Function() geo.ConvertToWGS84(Wkb(8, False, Pts(0, 0, 1, 1, 2, 0)), 4326))
    End Sub

    <Fact>
    Public Sub ConvertToWGS84_ConvertsProjectedSridsAndLeavesOthersEmpty()
        Dim geo As New C_GeoData(4326)
        ' Web Mercator: x = R·λ, y = R·ln(tan(π/4 + φ/2)).
        Dim R As Double = 6378137, lat As Double = 48.2, lng As Double = 16.37
        ' lat·π/360 is φ/2 in radians; the point is expected to come back to lat and lng within 6
        ' decimal places.
        Dim x As Double = R * lng * Math.PI / 180, y As Double = R * Math.Log(Math.Tan(Math.PI / 4 + lat * Math.PI / 360))
        Dim p = geo.ConvertToWGS84(Wkb(1, False, Sub(put)
                                                     put(x) : put(y)
                                                 End Sub), 3857).GeoElements(0).geoPoints(0)
        Assert.Equal(lat, p.Wgs84_Latit, 6)
        Assert.Equal(lng, p.Wgs84_Longit, 6)
        ' MGI Austria GK East (Bessel, datum shift to WGS84) and ETRS89 UTM 33N; reference values from PROJ.
        Dim gk = geo.ConvertToWGS84(New GeoPoint("340700", "2950"), 31256)
        ' Projected results are compared to 5 decimal places.
        Assert.Equal(48.20469895, gk.Wgs84_Latit, 5)
        Assert.Equal(16.37182241, gk.Wgs84_Longit, 5)
        Dim utm = geo.ConvertToWGS84(New GeoPoint("5340000", "600000"), 25833)
        Assert.Equal(48.20534841, utm.Wgs84_Latit, 5)
        Assert.Equal(16.34592696, utm.Wgs84_Longit, 5)
        ' An unknown SRID converts nothing.
        Assert.True(geo.ConvertToWGS84(New GeoPoint("1", "2"), 99999).IsEmpty)
        Assert.True(geo.ConvertToWGS84(Wkb(2, False, Pts(0, 0, 1, 1)), 99999).IsEmpty)
    End Sub

    <Theory>
    <InlineData("48.142778", "14,466667", True)>
    <InlineData("-90", "180", True)>
    <InlineData("90.5", "14", False)>
    <InlineData("48", "-181", False)>
    <InlineData("", "14", False)>
    <InlineData("Linz", "14", False)>
    Public Sub CoordWGS84_ChecksNumbersAndRanges(lat As String, lng As String, valid As Boolean)
        Dim c As New C_CoordWGS84(lat, lng)
        Assert.Equal(valid, c.IsValidWGS84)
        ' The latitude is checked only for rows expected to be valid.
        If valid Then Assert.Equal(Double.Parse(lat, Globalization.CultureInfo.InvariantCulture), c.Latitude, 6)
    End Sub

End Class
