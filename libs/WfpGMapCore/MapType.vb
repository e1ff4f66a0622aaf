Imports GMap.NET.MapProviders

''' <summary>A map (or layer) the user can choose: its display name and its provider.</summary>
Public Class MapType
    Public Property Name As String
    Public Property Map As GMapProvider
    ''' <summary>Login of maps that are served only with a user name.</summary>
    Public Property UserName As String = ""
    ''' <summary>A layer shown from the start.</summary>
    Public Property IsStandart As Boolean

    Public Sub New(pName As String, pMap As GMapProvider)
        Name = pName
        Map = pMap
    End Sub

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

Public Class C_GMapComm
    Private Shared _allMapProviders As List(Of MapType)

    ''' <summary>Every standard map the suite knows; one shared list, so a UserName set on it stays.</summary>
    Public Shared Function GetAllMapProviderList() As List(Of MapType)
        If _allMapProviders Is Nothing Then
            _allMapProviders = New List(Of MapType) From {
                New MapType("OpenStreetMap", GMapProviders.OpenStreetMap),
                New MapType("OpenTopoMap", GMapProviders.OpenTopoMap),
                New MapType("NavLog", NavLogMapDeProvider.Instance)}
        End If
        Return _allMapProviders
    End Function

    ''' <summary>The maps offered when nothing else is configured.</summary>
    Public Shared Function GetDefMapProviderList() As List(Of MapType)
        Return New List(Of MapType) From {New MapType("OpenStreetMap", GMapProviders.OpenStreetMap), New MapType("OpenTopoMap", GMapProviders.OpenTopoMap)}
    End Function
End Class

''' <summary>What a map object belongs to: its geometry type, its row (ID_TABLE) and its part (ID_TABLE_GEO).</summary>
Public Class MarkerTag
    Public Property GeoTyp As String
    Public Property ID As String
    Public Property ID_TABLE As String
    Public Property ID_TABLE_GEO As String
    ''' <summary>Name of the GMarkerGoogleType the marker is drawn with.</summary>
    Public Property MarkerName As String = ""
    ''' <summary>Fill colour of a polygon as text ("#RRGGBB", "r,g,b" or a name); empty for the default.</summary>
    Public Property PolygonFillColor As String = ""

    Public Sub New(pGeoTyp As String, pID As String, pID_TABLE As String, pID_TABLE_GEO As String)
        GeoTyp = pGeoTyp
        ID = pID
        ID_TABLE = pID_TABLE
        ID_TABLE_GEO = pID_TABLE_GEO
    End Sub

    Public Sub New(pGeoTyp As String, pID As String, pID_TABLE As String, pID_TABLE_GEO As String, pMarkerName As String)
        Me.New(pGeoTyp, pID, pID_TABLE, pID_TABLE_GEO)
        MarkerName = pMarkerName
    End Sub
End Class
