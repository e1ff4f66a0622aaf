' Stands in for GMap.NET.WindowsForms.Markers: the coloured pin, dot and circle markers.
Imports GMap.NET.WindowsForms

Namespace GMap.NET.WindowsForms.Markers

    ''' <summary>
    ''' colour, colour_small, colour_dot: pins and dots; Circle_Colour(_small): circles. 93 and 94 are the
    ''' circles the suite falls back to for a selected and an unselected object.
    ''' </summary>
    Public Enum GMarkerGoogleType
        none = 0
        blue
        blue_small
        blue_dot
        brown
        brown_small
        brown_dot
        gray
        gray_small
        gray_dot
        green
        green_small
        green_dot
        lightblue
        lightblue_small
        lightblue_dot
        orange
        orange_small
        orange_dot
        pink
        pink_small
        pink_dot
        purple
        purple_small
        purple_dot
        red
        red_small
        red_dot
        yellow
        yellow_small
        yellow_dot
        black
        black_small
        black_dot
        white
        white_small
        white_dot
        Circle_Blue
        Circle_Brown
        Circle_Brown_small
        Circle_Gray
        Circle_Gray_small
        Circle_Green
        Circle_Lightblue
        Circle_Lightblue_small
        Circle_Orange
        Circle_Orange_small
        Circle_Pink
        Circle_Pink_small
        Circle_Purple
        Circle_Purple_small
        Circle_Red
        Circle_Red_small
        Circle_Yellow
        Circle_Yellow_small
        Circle_Black
        Circle_Black_small
        Circle_White
        Circle_White_small
        Circle_Green_small = 93
        Circle_Blue_small = 94
    End Enum

    ''' <summary>Draws its type from the type's name: the shape, the colour and the size.</summary>
    Public Class GMarkerGoogle
        Inherits GMapMarker

        Private _type As GMarkerGoogleType

        Public Sub New(p As PointLatLng, type As GMarkerGoogleType)
            MyBase.New(p)
            Me.Type = type
        End Sub

        Public Property Type As GMarkerGoogleType
            Get
                Return _type
            End Get
            Set(value As GMarkerGoogleType)
                _type = value
                Dim n As String = value.ToString()
                ' The sizes are fixed here rather than taken from a marker image as in GMap.NET.
                ' Circles and dots are 12 pixels (small or dot) or 18 pixels, centred on the
                ' position. Pins are 12 x 20 or 20 x 32, with the point at the position.
                If n.StartsWith("Circle_") OrElse n.EndsWith("_dot") Then
                    Dim d As Integer = If(n.EndsWith("_small") OrElse n.EndsWith("_dot"), 12, 18)
                    Size = New Size(d, d)
                    Offset = New Point(-d \ 2, -d \ 2)
                Else
                    Size = If(n.EndsWith("_small"), New Size(12, 20), New Size(20, 32))
                    Offset = New Point(-Size.Width \ 2, -Size.Height)
                End If
                If Overlay IsNot Nothing Then Overlay.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' This draws filled ellipses and pins in the colour the type names, unlike GMap.NET, whose
        ''' GMarkerGoogle paints bundled images; "none" draws nothing.
        ''' </summary>
        Public Overrides Sub OnRender(g As Graphics)
            Dim parts As String() = _type.ToString().Split("_"c)
            If parts(0) = "none" Then Return
            Dim col As Color = Color.FromName(If(parts(0) = "Circle", parts(1), parts(0)))
            Dim r As Rectangle = LocalArea
            Using br As New SolidBrush(col), pen As New Pen(Color.FromArgb(200, Color.Black), 1)
                If parts(0) = "Circle" OrElse parts(parts.Length - 1) = "dot" Then
                    g.FillEllipse(br, r)
                    g.DrawEllipse(pen, r)
                Else
                    ' A pin: a round head over a point at the position.
                    Dim head As New Rectangle(r.X, r.Y, r.Width, r.Width)
                    g.FillPolygon(br, {New Point(r.X + 2, r.Y + r.Width \ 2 + 3), New Point(r.Right - 2, r.Y + r.Width \ 2 + 3), New Point(r.X + r.Width \ 2, r.Bottom)})
                    g.FillEllipse(br, head)
                    g.DrawEllipse(pen, head)
                    g.FillEllipse(Brushes.White, r.X + r.Width \ 3, r.Y + r.Width \ 3, r.Width \ 3, r.Width \ 3)
                End If
            End Using
        End Sub
    End Class

End Namespace
