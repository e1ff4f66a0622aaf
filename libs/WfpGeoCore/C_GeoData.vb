' ConvertToWGS84 wraps the WKB in a reader, and ReadGeometry reads each header and recurses into
' the parts of multi-geometries. ReadPoints hands every x/y pair to ToWgs84, which takes its
' transform from GetTransform. Transforms are built on first need, either from ProjNET's built-in
' systems or from WKT written by TransverseMercatorWkt, and are kept in one shared cache. An
' instance holds only its default SRID, so all instances use the same transforms.
Imports System.IO
Imports ProjNet.CoordinateSystems
Imports ProjNet.CoordinateSystems.Transformations

''' <summary>
''' Converts WKB geometries (as SQL Server's STAsBinary gives them) and single points of a SRID to
''' WGS84 (SRID 4326). 4326 passes through; the projected SRIDs of Transforms are converted with
''' ProjNET; any other SRID gives an empty result.
''' </summary>
Public Class C_GeoData

    ''' <summary>SRID assumed when a caller passes 0, i.e. its data named none.</summary>
    Private ReadOnly _defSrid As Integer

    ''' <summary>
    ''' Keyed by SRID and shared by all instances. It also stores Nothing for an SRID that has no
    ''' transform, so that SRID is looked up only once. Access goes through the SyncLock in
    ''' GetTransform.
    ''' </summary>
    Private Shared ReadOnly _transforms As New Dictionary(Of Integer, MathTransform)

    Public Sub New(pDefSrid As Integer)
        _defSrid = pDefSrid
    End Sub

    Public Function ConvertToWGS84(pWkb As Byte(), pSrid As Integer) As GeoObject
        Dim geo As New GeoObject
        Using br As New BinaryReader(New MemoryStream(pWkb))
            ReadGeometry(br, If(pSrid = 0, _defSrid, pSrid), geo)
        End Using
        ' One unconvertible point leaves the whole object empty, so nothing half-converted is drawn.
        If geo.GeoElements.Any(Function(el) el.geoPoints.Any(Function(p) p.IsEmpty)) Then geo.GeoElements.Clear()
        Return geo
    End Function

    ''' <summary>pPoint holds the y (latitude, northing) and x (longitude, easting) of pSrid.</summary>
    Public Function ConvertToWGS84(pPoint As GeoPoint, pSrid As Integer) As GeoPoint
        If pPoint Is Nothing OrElse pPoint.IsEmpty Then Return New GeoPoint
        Return ToWgs84(pPoint.Wgs84_Longit, pPoint.Wgs84_Latit, If(pSrid = 0, _defSrid, pSrid))
    End Function

    Private Function ToWgs84(x As Double, y As Double, pSrid As Integer) As GeoPoint
        ' 4326 needs no transform. GeoPoint takes the latitude first, so y and x swap here.
        If pSrid = 4326 Then Return New GeoPoint(y, x)
        Dim mt As MathTransform = GetTransform(pSrid)
        If mt Is Nothing Then Return New GeoPoint
        ' ProjNET takes x before y and returns longitude before latitude, so index 1 is the
        ' latitude.
        Dim lonLat As Double() = mt.Transform(New Double() {x, y})
        Return New GeoPoint(lonLat(1), lonLat(0))
    End Function

    ''' <summary>Reads one geometry; multi-geometries and collections add one element per part, a polygon one per ring.</summary>
    Private Sub ReadGeometry(br As BinaryReader, pSrid As Integer, geo As GeoObject)
        ' The first byte gives the byte order: 0 means big-endian, any other value little-endian.
        Dim bigEndian As Boolean = br.ReadByte() = 0
        Dim typ As UInteger = ReadUInt(br, bigEndian)
        ' ISO (1000 = Z, 2000 = M, 3000 = ZM) and EWKB flags (Z, M, embedded SRID) both occur.
        Dim iso As UInteger = (typ And &HFFFFUI) \ 1000UI
        ' For example, ISO type 1002 gives iso 1 and 3 ordinates, ISO 3001 gives iso 3 and 4
        ' ordinates, and EWKB &H80000001 (Z flag, point) gives 3.
        Dim dims As Integer = 2 + If((typ And &H80000000UI) <> 0 OrElse iso = 1 OrElse iso = 3, 1, 0) + If((typ And &H40000000UI) <> 0 OrElse iso >= 2, 1, 0)
        ' An embedded SRID overrides the one passed in, and the parts of a collection inherit it
        ' through the recursive call.
        If (typ And &H20000000UI) <> 0 Then pSrid = CInt(ReadUInt(br, bigEndian))
        ' For example, 1002 Mod 1000 = 2, a line string, and 3001 gives 1, a point.
        Dim baseType As UInteger = (typ And &HFFFFUI) Mod 1000UI
        Select Case baseType
            Case 1UI
                Dim el As New GeoElement
                ReadPoints(br, bigEndian, dims, 1, pSrid, el)
                ' POINT EMPTY is written as NaN coordinates.
                If Not Double.IsNaN(el.geoPoints(0).Wgs84_Latit) Then geo.GeoElements.Add(el)
            Case 2UI
                Dim el As New GeoElement
                ReadPoints(br, bigEndian, dims, CInt(ReadUInt(br, bigEndian)), pSrid, el)
                If el.geoPoints.Count > 0 Then geo.GeoElements.Add(el)
            Case 3UI
                ' A polygon is a ring count followed by, for each ring, a point count and its
                ' points.
                For r As Integer = 1 To CInt(ReadUInt(br, bigEndian))
                    Dim el As New GeoElement
                    ReadPoints(br, bigEndian, dims, CInt(ReadUInt(br, bigEndian)), pSrid, el)
                    If el.geoPoints.Count > 0 Then geo.GeoElements.Add(el)
                Next
            ' In WKB, 4 to 7 are MultiPoint, MultiLineString, MultiPolygon and GeometryCollection.
            ' Each part is a complete WKB geometry with its own byte-order byte, and its elements
            ' are added flat to the same GeoObject.
            Case 4UI To 7UI
                For n As Integer = 1 To CInt(ReadUInt(br, bigEndian))
                    ReadGeometry(br, pSrid, geo)
                Next
            Case Else
                ' Other types, such as curves, throw, and ConvertToWGS84 lets the exception reach
                ' its caller.
                Throw New NotSupportedException("WKB geometry type " & typ & " is not supported.")
        End Select
    End Sub

    Private Sub ReadPoints(br As BinaryReader, bigEndian As Boolean, dims As Integer, count As Integer, pSrid As Integer, el As GeoElement)
        For i As Integer = 1 To count
            Dim x As Double = ReadDouble(br, bigEndian)
            Dim y As Double = ReadDouble(br, bigEndian)
            ' Z and M ordinates are read and discarded to keep the stream in step.
            For d As Integer = 3 To dims
                ReadDouble(br, bigEndian)
            Next
            ' A NaN x becomes an empty GeoPoint, and an SRID without a transform also yields one.
            ' Either kind makes ConvertToWGS84 clear the whole object.
            el.geoPoints.Add(If(Double.IsNaN(x), New GeoPoint(Double.NaN, Double.NaN), ToWgs84(x, y, pSrid)))
        Next
    End Sub

    Private Shared Function ReadBytes(br As BinaryReader, n As Integer, bigEndian As Boolean) As Byte()
        Dim b As Byte() = br.ReadBytes(n)
        ' BinaryReader returns fewer bytes at the end of the stream, so a truncated WKB fails here
        ' instead of giving garbage values.
        If b.Length < n Then Throw New EndOfStreamException("WKB is cut short.")
        ' Bytes are reversed only when the WKB's byte order differs from the machine's.
        If bigEndian = BitConverter.IsLittleEndian Then Array.Reverse(b)
        Return b
    End Function

    Private Shared Function ReadUInt(br As BinaryReader, bigEndian As Boolean) As UInteger
        Return BitConverter.ToUInt32(ReadBytes(br, 4, bigEndian), 0)
    End Function

    Private Shared Function ReadDouble(br As BinaryReader, bigEndian As Boolean) As Double
        Return BitConverter.ToDouble(ReadBytes(br, 8, bigEndian), 0)
    End Function

    ''' <summary>
    ''' Transform of a supported SRID to WGS84, made once: 3857 (Web Mercator), 32632/32633 (WGS84 UTM),
    ''' 25832/25833 (ETRS89 UTM), 31254/31255/31256 (MGI Austria GK West/Central/East). Nothing for others.
    ''' </summary>
    Private Shared Function GetTransform(pSrid As Integer) As MathTransform
        SyncLock _transforms
            If _transforms.ContainsKey(pSrid) Then Return _transforms(pSrid)
            Dim cs As CoordinateSystem = Nothing
            Select Case pSrid
                Case 3857 : cs = ProjectedCoordinateSystem.WebMercator
                ' The zone is SRID minus 32600, so 32632 gives zone 32, in the northern
                ' hemisphere.
                Case 32632, 32633 : cs = ProjectedCoordinateSystem.WGS84_UTM(pSrid - 32600, True)
                Case 25832, 25833
                    ' The zone is SRID minus 25800 and the central meridian is zone × 6 − 183. For
                    ' example, 25832 gives zone 32 and 9°E, and 25833 gives 15°E.
                    cs = New CoordinateSystemFactory().CreateFromWkt(TransverseMercatorWkt("ETRS89 / UTM zone " & (pSrid - 25800) & "N", "European_Terrestrial_Reference_System_1989",
                        "GRS 1980", 6378137, 298.257222101, "0,0,0,0,0,0,0", (pSrid - 25800) * 6 - 183, 0.9996, 500000, 0))
                Case 31254, 31255, 31256
                    ' The central meridian steps by 3°: 31254 gives about 10.333°, 31255 about
                    ' 13.333° and 31256 about 16.333°. The scale is 1 and the false northing is
                    ' −5000000.
                    cs = New CoordinateSystemFactory().CreateFromWkt(TransverseMercatorWkt("MGI / Austria GK", "Militar_Geographische_Institute",
                        "Bessel 1841", 6377397.155, 299.1528128, "577.326,90.129,463.919,5.137,1.474,5.297,2.4232", 10.333333333333334 + (pSrid - 31254) * 3, 1, 0, -5000000))
            End Select
            Dim mt As MathTransform = Nothing
            ' This runs even when cs is Nothing, so an unsupported SRID caches Nothing and later
            ' calls return it straight from the cache.
            If cs IsNot Nothing Then mt = New CoordinateTransformationFactory().CreateFromCoordinateSystems(cs, GeographicCoordinateSystem.WGS84).MathTransform
            _transforms(pSrid) = mt
            Return mt
        End SyncLock
    End Function

    Private Shared Function TransverseMercatorWkt(name As String, datum As String, spheroid As String, a As Double, rf As Double, toWgs84 As String,
                                                  cm As Double, k As Double, fe As Double, fn As Double) As String
        ' The invariant culture writes decimals with a point, so the WKT parses on any locale.
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Return String.Format(inv, "PROJCS[""{0}"",GEOGCS[""{1}"",DATUM[""{1}"",SPHEROID[""{2}"",{3},{4}],TOWGS84[{5}]],PRIMEM[""Greenwich"",0],UNIT[""degree"",0.0174532925199433]]," &
            "PROJECTION[""Transverse_Mercator""],PARAMETER[""latitude_of_origin"",0],PARAMETER[""central_meridian"",{6}],PARAMETER[""scale_factor"",{7}]," &
            "PARAMETER[""false_easting"",{8}],PARAMETER[""false_northing"",{9}],UNIT[""metre"",1]]", name, datum, spheroid, a, rf, toWgs84, cm, k, fe, fn)
    End Function

End Class
