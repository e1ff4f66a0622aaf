' Two custom GMap.NET markers, a circle sized from a pixel radius and a pin with its text in a
' white box to its right. Both draw inside LocalArea, the screen rectangle the map derives from
' the position, Size and Offset.
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers

''' <summary>A circle of a fixed radius in pixels, e.g. an editable point drawn over a pin.</summary>
Public Class GMapMarkerCircle
    Inherits GMapMarker

    Public Property Stroke As Pen
    Public Property Fill As Brush
    Public ReadOnly Property Map As GMapControl

    Public Sub New(p As PointLatLng, pStroke As Pen, pFill As Brush, pRadius As Integer, pToolTipText As String, pMap As GMapControl)
        MyBase.New(p)
        Stroke = pStroke
        Fill = pFill
        ToolTipText = pToolTipText
        Map = pMap
        ' Size is the diameter and Offset is minus the radius, so the circle is centred on the
        ' position. For example, radius 5 gives a 10 by 10 area whose corner lies 5 pixels up and
        ' left.
        Size = New Size(2 * pRadius, 2 * pRadius)
        Offset = New Point(-pRadius, -pRadius)
    End Sub

    Public Overrides Sub OnRender(g As Graphics)
        g.FillEllipse(Fill, LocalArea)
        g.DrawEllipse(Stroke, LocalArea)
    End Sub
End Class

''' <summary>A marker with its text written in a box beside it.</summary>
Public Class TextMarker
    Inherits GMarkerGoogle

    Public Property Text As String = ""
    Public Property Font As New Font(FontFamily.GenericSansSerif, 11, FontStyle.Regular, GraphicsUnit.Pixel)

    Public Sub New(p As PointLatLng)
        MyBase.New(p, GMarkerGoogleType.none)
    End Sub

    Public Overrides Sub OnRender(g As Graphics)
        MyBase.OnRender(g)
        If Text = "" Then Return
        Dim sz As SizeF = g.MeasureString(Text, Font)
        ' The box starts 2 pixels right of the pin and pads the measured text by 4 pixels in width
        ' and 2 in height.
        Dim box As New RectangleF(LocalArea.Right + 2, LocalArea.Top, sz.Width + 4, sz.Height + 2)
        g.FillRectangle(Brushes.White, box)
        g.DrawRectangle(Pens.DimGray, box.X, box.Y, box.Width, box.Height)
        g.DrawString(Text, Font, Brushes.Black, box.X + 2, box.Y + 1)
    End Sub
End Class
