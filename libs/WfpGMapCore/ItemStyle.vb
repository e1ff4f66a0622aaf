''' <summary>The drawing styles of a generated marker image (filled or outlined circle and rectangle, filled triangle).</summary>
Public Enum ItemStyle
    CircleFill
    CircleDraw
    RectangleFill
    RectangleDraw
    TriangleFill
End Enum
