Imports System.Globalization

''' <summary>
''' A WGS84 coordinate given as text (ini values): valid when both parts are numbers, the latitude
''' within ±90 and the longitude within ±180.
''' </summary>
Public Class C_CoordWGS84
    Public ReadOnly Property Latitude As Double
    Public ReadOnly Property Longitude As Double
    Public ReadOnly Property IsValidWGS84 As Boolean

    Public Sub New(pLatitude As String, pLongitude As String)
        Dim lat, lng As Double
        If TryParseNumber(pLatitude, lat) AndAlso TryParseNumber(pLongitude, lng) Then
            Latitude = lat
            Longitude = lng
            IsValidWGS84 = Math.Abs(lat) <= 90 AndAlso Math.Abs(lng) <= 180
        End If
    End Sub

    ''' <summary>A decimal comma counts as a decimal point, whatever the culture.</summary>
    Friend Shared Function TryParseNumber(pText As String, ByRef pValue As Double) As Boolean
        If pText Is Nothing Then Return False
        Return Double.TryParse(pText.Trim().Replace(",", "."), NumberStyles.Float, CultureInfo.InvariantCulture, pValue) AndAlso
            Not Double.IsNaN(pValue) AndAlso Not Double.IsInfinity(pValue)
    End Function
End Class
