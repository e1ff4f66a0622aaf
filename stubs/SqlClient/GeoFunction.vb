' Stand-in for SQL Server's geometry type: the SQLite function GEO('Method', geometry, args...) that the
' translated statements call. A geometry is kept as its WKT text, "SRID=n;" before it when the SRID is
' not 4326; STAsBinary gives standard WKB (little endian).
Imports System.Globalization
Imports System.IO
Imports Mono.Data.Sqlite

<SqliteFunction(Name:="GEO", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Friend Class GeoFunction
   Inherits SqliteFunction

   ''' <summary>A parsed geometry: type name, SRID, and its coordinates as nested lists (leaves are Double() pairs).</summary>
   Private Class Geo
      Public Type As String
      Public Srid As Integer = 4326
      Public Coords As List(Of Object)
   End Class

   Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
   Private Shared ReadOnly Codes As String() = {"", "POINT", "LINESTRING", "POLYGON", "MULTIPOINT", "MULTILINESTRING", "MULTIPOLYGON"}
   Private Shared ReadOnly Names As String() = {"", "Point", "LineString", "Polygon", "MultiPoint", "MultiLineString", "MultiPolygon"}

   Public Overrides Function Invoke(args() As Object) As Object
      ' Method names match in any case here, whereas SQL Server's geometry methods are
      ' case-sensitive.
      Dim m = CStr(args(0)).ToUpperInvariant
      If args.Skip(1).Any(Function(a) a Is Nothing OrElse IsDBNull(a)) Then Return DBNull.Value
      Select Case m
         Case "STGEOMFROMTEXT"
            Dim g = Parse(CStr(args(1)))
            g.Srid = CInt(args(2))
            Return Text(g, True)
         Case "POINT"
            Return Text(New Geo With {.Type = "POINT", .Srid = CInt(args(3)), .Coords = New List(Of Object) From {New Double() {CDbl(args(1)), CDbl(args(2))}}}, True)
      End Select
      Dim geo = Parse(CStr(args(1)))
      Select Case m
         ' Gives the geometry back unchanged, where SQL Server's MakeValid repairs an invalid one,
         ' such as a self-crossing polygon.
         Case "MAKEVALID"
            Return Text(geo, True)
         Case "STASTEXT"
            Return Text(geo, False)
         Case "STSRID"
            Return geo.Srid
         Case "STGEOMETRYTYPE"
            Return Names(Array.IndexOf(Codes, geo.Type))
         Case "STX", "STY"
            If geo.Type <> "POINT" Then Return DBNull.Value
            Return CType(geo.Coords(0), Double())(If(m = "STX", 0, 1))
         Case "STASBINARY"
            Dim ms As New MemoryStream
            Using w As New BinaryWriter(ms)
               Wkb(w, geo.Type, geo.Coords)
            End Using
            Return ms.ToArray
         Case "STCENTROID"
            If geo.Type <> "POLYGON" AndAlso geo.Type <> "MULTIPOLYGON" Then Return DBNull.Value
            Dim polys = If(geo.Type = "POLYGON", New List(Of Object) From {geo.Coords}, geo.Coords)
            Dim sa = 0.0, sx = 0.0, sy = 0.0
            ' computed relative to the first point, for precision with large coordinates
            Dim o = CType(CType(CType(polys(0), List(Of Object))(0), List(Of Object))(0), Double())
            For Each poly As List(Of Object) In polys
               For r = 0 To poly.Count - 1
                  Dim ring = CType(poly(r), List(Of Object)).Cast(Of Double()).ToList
                  Dim a = 0.0, cx = 0.0, cy = 0.0
                  For k = 0 To ring.Count - 2
                     Dim x0 = ring(k)(0) - o(0), y0 = ring(k)(1) - o(1), x1 = ring(k + 1)(0) - o(0), y1 = ring(k + 1)(1) - o(1)
                     Dim f = x0 * y1 - x1 * y0
                     a += f : cx += (x0 + x1) * f : cy += (y0 + y1) * f
                  Next
                  ' the outer ring adds, the holes take away, whatever their orientation
                  Dim s = If(r = 0, 1, -1) * Math.Sign(a)
                  sa += s * a / 2 : sx += s * cx / 6 : sy += s * cy / 6
               Next
            Next
            If sa = 0 Then Return DBNull.Value
            Return Text(New Geo With {.Type = "POINT", .Srid = geo.Srid, .Coords = New List(Of Object) From {New Double() {o(0) + sx / sa, o(1) + sy / sa}}}, True)
      End Select
      Throw New ArgumentException("geometry method '" & CStr(args(0)) & "' is not known.")
   End Function

   ''' <summary>Reads "[SRID=n;]TYPE (...)".</summary>
   Private Shared Function Parse(s As String) As Geo
      Dim g As New Geo
      s = s.Trim
      If s.StartsWith("SRID=", StringComparison.OrdinalIgnoreCase) Then
         g.Srid = CInt(s.Substring(5, s.IndexOf(";"c) - 5))
         s = s.Substring(s.IndexOf(";"c) + 1).Trim
      End If
      Dim p = s.IndexOf("("c)
      g.Type = If(p < 0, s, s.Substring(0, p)).Trim.ToUpperInvariant
      ' Only the six labels in Codes are read, so GEOMETRYCOLLECTION, curve types and EMPTY throw
      ' here, though SQL Server accepts them.
      If Array.IndexOf(Codes, g.Type) < 1 OrElse p < 0 Then Throw New FormatException("24114: The label " & s & " in the input well-known text (WKT) is not valid.")
      Dim pos = p
      g.Coords = ParseList(s, pos)
      If s.Substring(pos).Trim <> "" Then Throw New FormatException("24141: A number is expected at position " & pos & " of the input. The input has " & s.Substring(pos) & ".")
      Return g
   End Function

   ''' <summary>"(x y, x y)" gives a list of Double() pairs, "((..), (..))" a list of such lists.</summary>
   Private Shared Function ParseList(s As String, ByRef pos As Integer) As List(Of Object)
      Dim l As New List(Of Object)
      pos += 1
      Do
         While pos < s.Length AndAlso s(pos) = " "c : pos += 1 : End While
         If pos >= s.Length Then Throw New FormatException("24111: The well-known text (WKT) input is not valid.")
         If s(pos) = "("c Then
            l.Add(ParseList(s, pos))
         Else
            Dim e = s.IndexOfAny({","c, ")"c}, pos)
            If e < 0 Then e = s.Length
            Dim nums = s.Substring(pos, e - pos).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If nums.Length < 2 Then Throw New FormatException("24141: A number is expected at position " & pos & " of the input.")
            ' Only x and y are kept, so Z and M values in the text are dropped, while SQL Server's
            ' geometry keeps them.
            l.Add(New Double() {Double.Parse(nums(0), Inv), Double.Parse(nums(1), Inv)})
            pos = e
         End If
         While pos < s.Length AndAlso s(pos) = " "c : pos += 1 : End While
         If pos >= s.Length Then Throw New FormatException("24111: The well-known text (WKT) input is not valid: ')' missing.")
         pos += 1
         If s(pos - 1) = ")"c Then Return l
      Loop
   End Function

   Private Shared Function Text(g As Geo, withSrid As Boolean) As String
      Return If(withSrid AndAlso g.Srid <> 4326, "SRID=" & g.Srid & ";", "") & g.Type & " " & Format(g.Coords)
   End Function
   Private Shared Function Format(l As List(Of Object)) As String
      Return "(" & String.Join(", ", l.Select(Function(x) If(TypeOf x Is Double(), CType(x, Double())(0).ToString("R", Inv) & " " & CType(x, Double())(1).ToString("R", Inv), Format(CType(x, List(Of Object)))))) & ")"
   End Function

   Private Shared Sub Wkb(w As BinaryWriter, type As String, c As List(Of Object))
      w.Write(CByte(1))
      w.Write(CUInt(Array.IndexOf(Codes, type)))
      Select Case type
         Case "POINT"
            Dim pt = CType(c(0), Double())
            w.Write(pt(0)) : w.Write(pt(1))
         Case "LINESTRING"
            Points(w, c)
         Case "POLYGON"
            w.Write(CUInt(c.Count))
            For Each ring As List(Of Object) In c
               Points(w, ring)
            Next
         Case Else
            w.Write(CUInt(c.Count))
            For Each part In c
               Dim sub1 = If(TypeOf part Is Double(), New List(Of Object) From {part}, CType(part, List(Of Object)))
               Wkb(w, type.Substring(5), sub1)
            Next
      End Select
   End Sub
   Private Shared Sub Points(w As BinaryWriter, c As List(Of Object))
      w.Write(CUInt(c.Count))
      For Each pt As Double() In c
         w.Write(pt(0)) : w.Write(pt(1))
      Next
   End Sub
End Class
