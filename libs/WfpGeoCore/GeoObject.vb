''' <summary>
''' A geometry in WGS84: one GeoElement per point, line or polygon ring it is made of.
''' </summary>
Public Class GeoObject
    Public Property GeoElements As New List(Of GeoElement)

    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return GeoElements.Count = 0
        End Get
    End Property
End Class

''' <summary>
''' One point, one line or one polygon ring of a GeoObject.
''' </summary>
Public Class GeoElement
    Public Property geoPoints As New List(Of GeoPoint)
End Class

''' <summary>
''' A point: latitude/longitude in WGS84, or before ConvertToWGS84 the y/x of its own SRID.
''' Empty when it was made without coordinates, its text was no number, or it could not be converted.
''' </summary>
Public Class GeoPoint
    Public Property Wgs84_Latit As Double
    Public Property Wgs84_Longit As Double
    Public Property IsEmpty As Boolean = True

    Public Sub New()
    End Sub

    Public Sub New(pLatitude As Double, pLongitude As Double)
        Wgs84_Latit = pLatitude
        Wgs84_Longit = pLongitude
        IsEmpty = Double.IsNaN(pLatitude) OrElse Double.IsNaN(pLongitude)
    End Sub

    ''' <summary>Text with a decimal point or comma, e.g. "48,142778" and "48.142778".</summary>
    Public Sub New(pLatitude As String, pLongitude As String)
        Dim lat, lng As Double
        If C_CoordWGS84.TryParseNumber(pLatitude, lat) AndAlso C_CoordWGS84.TryParseNumber(pLongitude, lng) Then
            Wgs84_Latit = lat
            Wgs84_Longit = lng
            IsEmpty = False
        End If
    End Sub
End Class
