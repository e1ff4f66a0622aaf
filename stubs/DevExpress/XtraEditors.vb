' Stands in for DevExpress.XtraEditors (not served): the forms, labels, buttons, text and picture
' editors, group box and split container as plain Windows Forms controls. Styling is kept, not drawn.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors.Controls
    Public Enum BorderStyles
        [Default] = 0
        NoBorder = 1
        Simple = 2
        Flat = 3
        HotFlat = 4
        UltraFlat = 5
        Style3D = 6
        Office2003 = 7
    End Enum

    Public Enum PictureSizeMode
        Clip = 0
        Stretch = 1
        Zoom = 2
        StretchHorizontal = 3
        StretchVertical = 4
        Squeeze = 5
    End Enum

    Public Enum ButtonPredefines
        Glyph = 0
        Ellipsis = 1
        Combo = 2
        Close = 3
        Delete = 4
        OK = 5
        Plus = 6
        Minus = 7
    End Enum

    Public Class EditorButton
        Public Property Kind As ButtonPredefines
        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class

    Public Class EditorButtonCollection
        Inherits List(Of EditorButton)
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    ''' <summary>Settings of an editor. Owner editors apply ReadOnly and the font.</summary>
    Public Class RepositoryItem
        Inherits DesignComponent
        Friend Changed As Action
        Private _readOnly As Boolean
        Public Property Name As String = ""
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property BorderStyle As BorderStyles
        Public Property AutoHeight As Boolean = True
        Public Property AllowNullInput As DefaultBoolean = DefaultBoolean.Default
        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value : Changed?.Invoke()
            End Set
        End Property
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem
        Private _size As PictureSizeMode
        Public Property ShowMenu As Boolean = True
        Public Property SizeMode As PictureSizeMode
            Get
                Return _size
            End Get
            Set(value As PictureSizeMode)
                _size = value : Changed?.Invoke()
            End Set
        End Property
    End Class

    Public Class RepositoryItemImageEdit
        Inherits RepositoryItemPictureEdit
        Public ReadOnly Property Buttons As New EditorButtonCollection
    End Class

    Public Class RepositoryItemCollection
        Inherits List(Of RepositoryItem)
    End Class
End Namespace

Namespace DevExpress.XtraEditors

    Public Enum LabelAutoSizeMode
        [Default] = 0
        None = 1
        Horizontal = 2
        Vertical = 3
    End Enum

    ''' <summary>A plain form; Appearance and IconOptions are kept (the icon is applied).</summary>
    Public Class XtraForm
        Inherits Form
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property IconOptions As New FormIconOptions(Me)
    End Class

    Public Class FormIconOptions
        Private ReadOnly owner As Form
        Friend Sub New(owner As Form)
            Me.owner = owner
        End Sub
        Public Property Image As Image
        Public Property Icon As Icon
            Get
                Return owner.Icon
            End Get
            Set(value As Icon)
                If value IsNot Nothing Then owner.Icon = value
            End Set
        End Property
    End Class

    Public Class XtraUserControl
        Inherits UserControl
    End Class

    ''' <summary>A label; the appearance's font is applied.</summary>
    Public Class LabelControl
        Inherits Label
        ''' <summary>
        ''' Only the appearance's font reaches the label. BackColor, BackColor2 and the shadowed
        ''' BorderStyle are kept without effect, whereas DevExpress paints the label's background
        ''' and border from them.
        ''' </summary>
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property AutoSizeMode As LabelAutoSizeMode
        Public Shadows Property BorderStyle As BorderStyles
        Public Sub New()
            Appearance.Changed = Sub()
                                     If Appearance.Font IsNot Nothing Then Font = Appearance.Font
                                 End Sub
        End Sub

        ''' <summary>The label sizes itself to its text, unless it wraps or its mode is None/Vertical.</summary>
        Protected Overrides Sub OnCreateControl()
            AutoSize = Appearance.TextOptions.WordWrap <> WordWrap.Wrap AndAlso (AutoSizeMode = LabelAutoSizeMode.Default OrElse AutoSizeMode = LabelAutoSizeMode.Horizontal)
            MyBase.OnCreateControl()
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button
        ''' <summary>
        ''' Appearance and ImageOptions are stored but never applied to the button, whereas
        ''' DevExpress draws the button with that appearance and image.
        ''' </summary>
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property ImageOptions As New ImageOptions
    End Class

    ''' <summary>A text box; Properties' ReadOnly and font are applied; EnterMoveNextControl moves on Enter.</summary>
    Public Class TextEdit
        Inherits TextBox
        Implements ISupportInitialize
        Public ReadOnly Property Properties As New RepositoryItemTextEdit
        Public Property EnterMoveNextControl As Boolean

        Public Sub New()
            Properties.Changed = Sub() MyBase.ReadOnly = Properties.ReadOnly
            Properties.Appearance.Changed = Sub()
                                                If Properties.Appearance.Font IsNot Nothing Then Font = Properties.Appearance.Font
                                            End Sub
        End Sub

        ''' <summary>
        ''' The getter always returns the Text string, so a number set here reads back as its text,
        ''' and Nothing or DBNull reads back as an empty string. DevExpress keeps and returns the
        ''' assigned object.
        ''' </summary>
        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString())
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If EnterMoveNextControl AndAlso e.KeyCode = Keys.Enter AndAlso Not Multiline Then
                Parent?.SelectNextControl(Me, True, True, True, True)
                e.Handled = True
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A picture box whose EditValue is an Image or the bytes of one.</summary>
    Public Class PictureEdit
        Inherits PictureBox
        Implements ISupportInitialize
        Private _value As Object
        Public ReadOnly Property Properties As New RepositoryItemPictureEdit
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Properties.Changed = Sub()
                                     Select Case Properties.SizeMode
                                         Case PictureSizeMode.Stretch : SizeMode = PictureBoxSizeMode.StretchImage
                                         ' Squeeze maps to Zoom, which also enlarges an image
                                         ' smaller than the box. In DevExpress, Squeeze shows such
                                         ' an image at its own size and only shrinks larger ones.
                                         Case PictureSizeMode.Zoom, PictureSizeMode.Squeeze : SizeMode = PictureBoxSizeMode.Zoom
                                         ' StretchHorizontal and StretchVertical fall here to
                                         ' Normal, which shows the image unstretched, whereas
                                         ' DevExpress stretches it along one axis.
                                         Case Else : SizeMode = PictureBoxSizeMode.Normal
                                     End Select
                                 End Sub
        End Sub

        Public Property EditValue As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                _value = value
                If TypeOf value Is Image Then
                    MyBase.Image = CType(value, Image)
                ElseIf TypeOf value Is Byte() Then
                    MyBase.Image = Image.FromStream(New IO.MemoryStream(CType(value, Byte())))
                Else
                    MyBase.Image = Nothing
                End If
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A group box with a caption.</summary>
    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize
        Private _caption As String = ""
        Private _show As Boolean = True
        Public Property ShowCaption As Boolean
            Get
                Return _show
            End Get
            Set(value As Boolean)
                _show = value : MyBase.Text = If(value, _caption, "")
            End Set
        End Property
        ''' <summary>The caption; shadowed so that painting reads the shown text, which is empty without caption.</summary>
        Public Shadows Property Text As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value : MyBase.Text = If(_show, value, "")
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>One side of a SplitContainerControl.</summary>
    Public Class SplitGroupPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Two panels side by side with a movable splitter; SplitterPosition is Panel1's width.</summary>
    Public Class SplitContainerControl
        Inherits Control
        Implements ISupportInitialize
        Public ReadOnly Property Panel1 As New SplitGroupPanel With {.Dock = DockStyle.Left}
        Public ReadOnly Property Panel2 As New SplitGroupPanel With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(Panel2)
            Controls.Add(New Splitter With {.Dock = DockStyle.Left})
            Controls.Add(Panel1)
        End Sub

        Public Property SplitterPosition As Integer
            Get
                Return Panel1.Width
            End Get
            Set(value As Integer)
                Panel1.Width = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
