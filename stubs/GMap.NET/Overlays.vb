' Stands in for GMap.NET.WindowsForms' overlays, markers, routes, polygons and tooltips.
Imports System.Collections.ObjectModel
Imports GMap.NET.WindowsForms.ToolTips

Namespace GMap.NET.WindowsForms

    Public Enum MarkerTooltipMode
        OnMouseOver
        Never
        Always
    End Enum

    ''' <summary>Markers, routes and polygons drawn together on a GMapControl.</summary>
    Public Class GMapOverlay
        Public Property Id As String
        Public Property IsVisibile As Boolean = True
        Public Property Control As GMapControl
        Public ReadOnly Markers As OverlayItems(Of GMapMarker)
        Public ReadOnly Routes As OverlayItems(Of GMapRoute)
        Public ReadOnly Polygons As OverlayItems(Of GMapPolygon)

        Public Sub New(pId As String)
            Id = pId
            Markers = New OverlayItems(Of GMapMarker)(Me)
            Routes = New OverlayItems(Of GMapRoute)(Me)
            Polygons = New OverlayItems(Of GMapPolygon)(Me)
        End Sub

        Public Sub Clear()
            Markers.Clear()
            Routes.Clear()
            Polygons.Clear()
        End Sub

        Friend Sub Invalidate()
            If Control IsNot Nothing Then Control.Invalidate()
        End Sub
    End Class

    ''' <summary>Items of an overlay: a change redraws the map; a marker learns its overlay.</summary>
    Public Class OverlayItems(Of T)
        Inherits Collection(Of T)

        Private ReadOnly _owner As GMapOverlay

        Friend Sub New(owner As GMapOverlay)
            _owner = owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Dim m = TryCast(item, GMapMarker)
            If m IsNot Nothing Then m.Overlay = _owner
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _owner.Invalidate()
        End Sub
    End Class

    ''' <summary>A marker at a position; Size and Offset place its picture around the position's pixel.</summary>
    Public MustInherit Class GMapMarker
        Private _position As PointLatLng

        Public Property Tag As Object
        Public Property ToolTipText As String = ""
        ''' <summary>
        ''' Every marker starts with a tooltip here, whereas in GMap.NET ToolTip stays null until
        ''' tooltip text is set.
        ''' </summary>
        Public Property ToolTip As New GMapToolTip
        Public Property ToolTipMode As MarkerTooltipMode = MarkerTooltipMode.OnMouseOver
        Public Property IsVisible As Boolean = True
        Public Property IsHitTestVisible As Boolean = True
        Public Property Size As Size
        Public Property Offset As Point
        Public Property Overlay As GMapOverlay
        ''' <summary>Top-left pixel of the picture on the control, set when the map places it.</summary>
        Public Property LocalPosition As Point

        Public Sub New(pPosition As PointLatLng)
            _position = pPosition
        End Sub

        Public Property Position As PointLatLng
            Get
                Return _position
            End Get
            Set(value As PointLatLng)
                _position = value
                If Overlay IsNot Nothing Then Overlay.Invalidate()
            End Set
        End Property

        Public ReadOnly Property LocalArea As Rectangle
            Get
                Return New Rectangle(LocalPosition, Size)
            End Get
        End Property

        Public MustOverride Sub OnRender(g As Graphics)
    End Class

    Public Class GMapRoute
        Inherits MapRoute

        Public Property Stroke As New Pen(Color.FromArgb(144, Color.MidnightBlue), 5)
        Public Property IsHitTestVisible As Boolean
        Public Property IsVisible As Boolean = True

        Public Sub New(pPoints As IEnumerable(Of PointLatLng), pName As String)
            MyBase.New(pPoints, pName)
        End Sub
    End Class

    Public Class GMapPolygon
        Inherits MapRoute

        Public Property Stroke As New Pen(Color.FromArgb(155, Color.MidnightBlue), 5)
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(155, Color.AliceBlue))
        Public Property IsHitTestVisible As Boolean
        Public Property IsVisible As Boolean = True

        Public Sub New(pPoints As List(Of PointLatLng), pName As String)
            MyBase.New(pPoints, pName)
        End Sub
    End Class

End Namespace

Namespace GMap.NET.WindowsForms.ToolTips

    ''' <summary>A text box drawn beside a marker.</summary>
    Public Class GMapToolTip
        Public Property Font As New Font(FontFamily.GenericSansSerif, 12, FontStyle.Bold, GraphicsUnit.Pixel)
        Public Property Fill As Brush = New SolidBrush(Color.FromArgb(222, Color.AliceBlue))
        Public Property Foreground As Brush = Brushes.Navy
        Public Property Stroke As New Pen(Color.FromArgb(140, Color.MidnightBlue))

        ''' <summary>
        ''' The text and the anchor pixel come in as arguments, whereas GMap.NET's tooltip reads
        ''' them from the marker it belongs to. The box sits 4 pixels right of the anchor and ends 2
        ''' pixels above it.
        ''' </summary>
        Public Overridable Sub OnRender(g As Graphics, text As String, anchor As Point)
            Dim sz As SizeF = g.MeasureString(text, Font)
            Dim box As New RectangleF(anchor.X + 4, anchor.Y - sz.Height - 8, sz.Width + 8, sz.Height + 6)
            g.FillRectangle(Fill, box)
            g.DrawRectangle(Stroke, box.X, box.Y, box.Width, box.Height)
            g.DrawString(text, Font, Foreground, box.X + 4, box.Y + 3)
        End Sub
    End Class

End Namespace
