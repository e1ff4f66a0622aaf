''' <summary>
''' Holds only constant string tags for line, polygon, POI and text marker kinds, with no instance
''' data.
''' </summary>
Structure myMarkerType
    Public Const isLineMarker = "LINESTRING"
    Public Const isPolyMarker = "POLYGON"
    Public Const isPoi = "POI"
    Public Const isText = "TEXT"
End Structure
