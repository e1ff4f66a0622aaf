' Stands in for DevExpress.XtraReports (not served): the report object model (report, bands, labels, pictures,
' page info, tables, styles, data bindings, group fields). ReportRender.vb lays the bound data out on pages
' and draws them; ReportLayout.vb saves and loads a layout; ReportPrintTool shows the pages in a preview.
Imports System.ComponentModel
Imports System.Drawing
Imports DevExpress.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting

Namespace DevExpress.XtraReports
    Public Enum ScriptLanguage
        CSharp = 0
        VisualBasic = 1
        JScript = 2
    End Enum
End Namespace

Namespace DevExpress.XtraReports.UI

    ''' <summary>
    ''' The stub has no GroupFooter kind and no group footer band, so nothing prints when a group
    ''' ends, unlike DevExpress, which has GroupFooterBand.
    ''' </summary>
    Public Enum BandKind
        None = 0
        TopMargin = 1
        ReportHeader = 2
        PageHeader = 3
        GroupHeader = 4
        Detail = 5
        PageFooter = 9
        ReportFooter = 10
        BottomMargin = 11
    End Enum

    Public Enum XRColumnSortOrder
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    ''' <summary>Binds a property ("Text", "Image") to a field: "FIELD" or "TABLE.FIELD" of the data source.</summary>
    Public Class XRBinding
        ''' <summary>
        ''' The stub's binding has no format string, so ReportRender prints a bound value with
        ''' ToString, unlike the DevExpress XRBinding, which can also take a format string.
        ''' </summary>
        Public ReadOnly Property PropertyName As String
        Public ReadOnly Property DataSource As Object
        Public ReadOnly Property DataMember As String
        Public Sub New(propertyName As String, dataSource As Object, dataMember As String)
            Me.PropertyName = propertyName : Me.DataSource = dataSource : Me.DataMember = dataMember
        End Sub
    End Class

    Public Class XRBindingCollection
        Inherits ObjectModel.Collection(Of XRBinding)
        Public Overloads Function Add(propertyName As String, dataSource As Object, dataMember As String) As XRBinding
            Dim b As New XRBinding(propertyName, dataSource, dataMember)
            Add(b)
            Return b
        End Function
        Default Public Overloads ReadOnly Property Item(propertyName As String) As XRBinding
            Get
                Return Me.FirstOrDefault(Function(b) b.PropertyName = propertyName)
            End Get
        End Property
    End Class

    ''' <summary>Which of the style's values win; kept only (the control's own value always wins here).</summary>
    Public Class StylePriority
        Public Property UseFont As Boolean = True
        Public Property UseTextAlignment As Boolean = True
        Public Property UseBorders As Boolean = True
        Public Property UseBackColor As Boolean = True
        Public Property UseForeColor As Boolean = True
        Public Property UsePadding As Boolean = True
    End Class

    ''' <summary>Holds the appearance values that are set; unset ones come from the style or the parent.</summary>
    Public MustInherit Class XRAppearance
        Inherits DesignComponent
        Friend ReadOnly Own As New Dictionary(Of String, Object)
        Public Property Name As String = ""
        Protected Function GetOwn(key As String, def As Object) As Object
            Dim v As Object = Nothing
            Return If(Own.TryGetValue(key, v), v, def)
        End Function
        Public Property BackColor As Color
            Get
                Return Resolve("BackColor", Color.Empty)
            End Get
            Set(value As Color)
                Own("BackColor") = value
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return Resolve("ForeColor", Color.Black)
            End Get
            Set(value As Color)
                Own("ForeColor") = value
            End Set
        End Property
        Public Property Font As DXFont
            Get
                Return Resolve("Font", New DXFont("Arial", 9.75!))
            End Get
            Set(value As DXFont)
                Own("Font") = value
            End Set
        End Property
        Public Property Padding As PaddingInfo
            Get
                Return Resolve("Padding", New PaddingInfo(2, 2, 0, 0, 100))
            End Get
            Set(value As PaddingInfo)
                Own("Padding") = value
            End Set
        End Property
        Public Property Borders As BorderSide
            Get
                Return Resolve("Borders", BorderSide.None)
            End Get
            Set(value As BorderSide)
                Own("Borders") = value
            End Set
        End Property
        Public Property TextAlignment As TextAlignment
            Get
                Return Resolve("TextAlignment", TextAlignment.TopLeft)
            End Get
            Set(value As TextAlignment)
                Own("TextAlignment") = value
            End Set
        End Property
        Friend Overridable Function Resolve(key As String, def As Object) As Object
            Return GetOwn(key, def)
        End Function
    End Class

    Public Class XRControlStyle
        Inherits XRAppearance
    End Class

    Public Class XRControlStyleSheet
        Inherits ObjectModel.Collection(Of XRControlStyle)
        Public Sub AddRange(styles As XRControlStyle())
            For Each s In styles : Add(s) : Next
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As XRControlStyle
            Get
                Return Me.FirstOrDefault(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    Public Class XRControlCollection
        Inherits ObjectModel.Collection(Of XRControl)
        Private ReadOnly owner As XRControl
        Friend Sub New(owner As XRControl)
            Me.owner = owner
        End Sub
        Public Sub AddRange(controls As XRControl())
            For Each c In controls : Add(c) : Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As XRControl)
            item.Parent = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>A report element; positions and sizes in report units (1/100 inch).</summary>
    Public Class XRControl
        Inherits XRAppearance
        Friend Parent As XRControl
        Friend X, Y As Single, W As Single = 100, H As Single = 23

        Public Sub New()
            Controls = New XRControlCollection(Me)
        End Sub

        Public ReadOnly Property Controls As XRControlCollection
        Public ReadOnly Property DataBindings As New XRBindingCollection
        Public ReadOnly Property StylePriority As New StylePriority
        ''' <summary>
        ''' Dpi is only stored here and nothing in the stub reads it, so positions and sizes are
        ''' always hundredths of an inch, while DevExpress uses it to convert report units.
        ''' </summary>
        Public Property Dpi As Single = 100
        Public Overridable Property Text As String = ""
        Public Property StyleName As String = ""
        Public Property Tag As Object

        Public Property LocationFloat As PointFloat
            Get
                Return New PointFloat(X, Y)
            End Get
            Set(value As PointFloat)
                X = value.X : Y = value.Y
            End Set
        End Property
        Public Property Location As Point
            Get
                Return New Point(CInt(X), CInt(Y))
            End Get
            Set(value As Point)
                X = value.X : Y = value.Y
            End Set
        End Property
        Public Property SizeF As SizeF
            Get
                Return New SizeF(W, H)
            End Get
            Set(value As SizeF)
                W = value.Width : H = value.Height
            End Set
        End Property
        Public Property Size As Size
            Get
                Return New Size(CInt(W), CInt(H))
            End Get
            Set(value As Size)
                W = value.Width : H = value.Height
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return CInt(W)
            End Get
            Set(value As Integer)
                W = value
            End Set
        End Property
        Public Property Height As Integer
            Get
                Return CInt(H)
            End Get
            Set(value As Integer)
                H = value
            End Set
        End Property
        Public Property HeightF As Single
            Get
                Return H
            End Get
            Set(value As Single)
                H = value
            End Set
        End Property
        Public Property WidthF As Single
            Get
                Return W
            End Get
            Set(value As Single)
                W = value
            End Set
        End Property

        Public ReadOnly Property Report As XtraReport
            Get
                Dim c As XRControl = Me
                While c IsNot Nothing AndAlso TypeOf c IsNot XtraReport : c = c.Parent : End While
                Return CType(c, XtraReport)
            End Get
        End Property

        ''' <summary>Own value, else the named style's, else the parent's (the background is not inherited).</summary>
        Friend Overrides Function Resolve(key As String, def As Object) As Object
            If Own.ContainsKey(key) Then Return Own(key)
            Dim st = If(StyleName <> "", Report?.StyleSheet(StyleName), Nothing)
            If st IsNot Nothing AndAlso st.Own.ContainsKey(key) Then Return st.Own(key)
            If key = "BackColor" OrElse Parent Is Nothing Then Return def
            Return Parent.Resolve(key, def)
        End Function
    End Class

    Public Class XRLabel
        Inherits XRControl
    End Class

    Public Class XRPictureBox
        Inherits XRControl
        Public Property Image As Image
        Public Property ImageUrl As String = ""
        Public Property Sizing As ImageSizeMode
        Public Property ImageAlignment As ImageAlignment
    End Class

    ''' <summary>Page number, page count or date, put into Format ({0} the value, {1} the page count).</summary>
    Public Class XRPageInfo
        Inherits XRControl
        Public Property PageInfo As PageInfo = PageInfo.NumberOfTotal
        Public Property Format As String = ""
    End Class

    Public Class XRTable
        Inherits XRControl
        Public ReadOnly Property Rows As XRControlCollection
            Get
                Return Controls
            End Get
        End Property
    End Class

    Public Class XRTableRow
        Inherits XRControl
        Public ReadOnly Property Cells As XRControlCollection
            Get
                Return Controls
            End Get
        End Property
    End Class

    Public Class XRTableCell
        Inherits XRControl
    End Class

    Public MustInherit Class Band
        Inherits XRControl
        Public MustOverride ReadOnly Property BandKind As BandKind
        Public Sub New()
            H = 100
        End Sub
    End Class

    Public Class DetailBand
        Inherits Band
        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.Detail
    End Class
    Public Class TopMarginBand
        Inherits Band
        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.TopMargin
    End Class
    Public Class BottomMarginBand
        Inherits Band
        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.BottomMargin
    End Class
    Public Class PageHeaderBand
        Inherits Band
        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.PageHeader
    End Class
    Public Class PageFooterBand
        Inherits Band
        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.PageFooter
    End Class
    Public Class ReportHeaderBand
        Inherits Band
        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.ReportHeader
    End Class
    Public Class ReportFooterBand
        Inherits Band
        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.ReportFooter
    End Class

    Public Class GroupField
        Public Property FieldName As String
        Public Property SortOrder As XRColumnSortOrder
        Public Sub New(fieldName As String, Optional sortOrder As XRColumnSortOrder = XRColumnSortOrder.Ascending)
            Me.FieldName = fieldName : Me.SortOrder = sortOrder
        End Sub
    End Class

    ''' <summary>Printed when a group field's value changes. The first group header added is the innermost.</summary>
    Public Class GroupHeaderBand
        Inherits Band
        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.GroupHeader
        Public ReadOnly Property GroupFields As New List(Of GroupField)
        Public Property RepeatEveryPage As Boolean
    End Class

    Public Class BandCollection
        Inherits ObjectModel.Collection(Of Band)
        Private ReadOnly owner As XtraReport
        Friend Sub New(owner As XtraReport)
            Me.owner = owner
        End Sub
        Public Sub AddRange(bands As Band())
            For Each b In bands : Add(b) : Next
        End Sub
        Default Public Overloads ReadOnly Property Item(kind As BandKind) As Band
            Get
                Return Me.FirstOrDefault(Function(b) b.BandKind = kind)
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As Band)
            item.Parent = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class ControlCustomizationEventArgs
        Inherits EventArgs
        Public Property FieldName As String
        Public Property Control As XRControl
    End Class

    Public Class ColumnsCreationEventArgs
        Inherits EventArgs
        Public Property ColumnsInfo As List(Of String)
    End Class

    ''' <summary>
    ''' A report: DataSource is a DataSet (DataMember names the table of the rows) or a DataTable.
    ''' CreateDocument lays out and draws the pages (Pages: one bitmap per page at 100 dpi).
    ''' </summary>
    Public Class XtraReport
        Inherits Band

        Public Sub New()
            Bands = New BandCollection(Me)
            Padding = New PaddingInfo(0, 0, 0, 0, 100)
        End Sub

        Public Overrides ReadOnly Property BandKind As BandKind = BandKind.None
        Public ReadOnly Property Bands As BandCollection
        Public ReadOnly Property StyleSheet As New XRControlStyleSheet
        ''' <summary>
        ''' Pages holds one Bitmap per page here, where the DevExpress report exposes a list of
        ''' printing-system pages.
        ''' </summary>
        Public ReadOnly Property Pages As New List(Of Bitmap)
        Public Property DataSource As Object
        Public Property DataMember As String = ""
        Public Property DisplayName As String = ""
        Public Property PageWidth As Integer = 850
        Public Property PageHeight As Integer = 1100
        Public Property Margins As New DXMargins(100, 100, 100, 100)
        ''' <summary>
        ''' Setting PaperKind here leaves PageWidth and PageHeight as they are, while DevExpress
        ''' resizes the page to the chosen paper.
        ''' </summary>
        Public Property PaperKind As Drawing.Printing.DXPaperKind = Drawing.Printing.DXPaperKind.Letter
        Public Property ScriptLanguage As ScriptLanguage
        Public Property Version As String = ""

        Public Sub CreateDocument()
            For Each p In Pages : p.Dispose() : Next
            Pages.Clear()
            Pages.AddRange(New ReportEngine(Me).Render())
        End Sub

        Public Sub SaveLayout(fileName As String)
            ReportLayout.Save(Me, fileName)
        End Sub
        Public Sub LoadLayout(fileName As String)
            ReportLayout.Load(Me, fileName)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each p In Pages : p.Dispose() : Next
                Pages.Clear()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
