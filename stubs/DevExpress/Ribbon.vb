' Stands in for DevExpress.XtraBars.Ribbon (not served): the ribbon is a tab control with one tab
' per visible page, each tab a ToolStrip holding the page's visible groups (their items, the group
' caption and, where enabled, a caption button); the status bar is a ToolStrip at the bottom.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraBars.Ribbon

    Public Enum RibbonControlStyle
        [Default] = 0
        Office2007 = 1
        Office2010 = 2
        Office2013 = 3
        MacOffice = 4
        TabletOffice = 5
        OfficeUniversal = 6
        Office2019 = 7
    End Enum

    Public Enum ShowPageHeadersMode
        [Default] = 0
        Show = 1
        Hide = 2
        ShowOnMultiplePages = 3
    End Enum

    Public Enum RibbonQuickAccessToolbarLocation
        [Default] = 0
        Above = 1
        Below = 2
        Hidden = 3
    End Enum

    Public Enum RibbonPageGroupState
        Auto = 0
        Expanded = 1
        Collapsed = 2
    End Enum

    Public Class RibbonPageGroupEventArgs
        Inherits EventArgs
        Public ReadOnly Property PageGroup As RibbonPageGroup
        Public Sub New(group As RibbonPageGroup)
            PageGroup = group
        End Sub
    End Class

    Public Delegate Sub RibbonPageGroupEventHandler(sender As Object, e As RibbonPageGroupEventArgs)

    ''' <summary>A form that hosts a ribbon and a status bar.</summary>
    Public Class RibbonForm
        Inherits XtraForm
        ''' <summary>
        ''' Stored only: the ribbon is not drawn in the title bar as DevExpress's RibbonForm draws
        ''' it. Here it appears only if it is added to the form's Controls.
        ''' </summary>
        Public Property Ribbon As RibbonControl
        Public Property StatusBar As RibbonStatusBar
    End Class

    Public Class RibbonBarManager
        Inherits BarManager
    End Class

    Public Class RibbonControl
        Inherits UserControl
        Implements ISupportInitialize
        Private ReadOnly tabs As New TabControl With {.Dock = DockStyle.Fill}
        Private initializing As Boolean

        Public ReadOnly Property Pages As New ChangeCollection(Of RibbonPage)
        Public ReadOnly Property Items As New ChangeCollection(Of BarItem)
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public ReadOnly Property ExpandCollapseItem As New BarButtonItem
        Public ReadOnly Property SearchEditItem As New BarButtonItem
        Public ReadOnly Property Manager As New RibbonBarManager
        Public ReadOnly Property ApplicationButtonImageOptions As New ImageOptions
        Public Property Controller As BarAndDockingController
        Public Property Images As Object
        Public Property LargeImages As Object
        Public Property MaxItemId As Integer
        Public Property StatusBar As RibbonStatusBar
        ''' <summary>
        ''' RibbonStyle, ShowExpandCollapseButton, ToolbarLocation and ShowPageHeadersMode are
        ''' stored only. The stub always shows a plain tab per visible page, with no quick access
        ''' toolbar or application button. DevExpress changes its ribbon's look and layout by these
        ''' values.
        ''' </summary>
        Public Property RibbonStyle As RibbonControlStyle
        Public Property ShowExpandCollapseButton As DefaultBoolean
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation
        Public Property ShowPageHeadersMode As ShowPageHeadersMode

        Public Sub New()
            Dock = DockStyle.Top
            Height = 100
            Controls.Add(tabs)
            Pages.OnInsert = Sub(p) p.Ribbon = Me
            Pages.OnChange = AddressOf Rebuild
            Items.OnInsert = Sub(i) If i.Manager Is Nothing Then i.Manager = Manager
        End Sub

        ''' <summary>Recreates the tabs and ToolStrips from the pages, groups and links.</summary>
        Friend Sub Rebuild()
            If initializing Then Return
            Dim selected = tabs.SelectedIndex
            For Each old As TabPage In tabs.TabPages.Cast(Of TabPage)().ToList()
                tabs.TabPages.Remove(old)
                old.Dispose()
            Next
            For Each page In Pages
                If Not page.Visible Then Continue For
                Dim tp As New TabPage(page.Text)
                Dim bar As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden, .LayoutStyle = ToolStripLayoutStyle.Flow, .Font = Font}
                For Each g In page.Groups
                    If Not g.Visible Then Continue For
                    g.ItemLinks.Fill(bar.Items, False)
                    bar.Items.Add(New ToolStripLabel(g.Text) With {.ForeColor = SystemColors.GrayText})
                    If g.CaptionButtonVisible <> DefaultBoolean.False Then
                        Dim grp = g
                        bar.Items.Add(New ToolStripButton("...", Nothing, Sub() grp.OnCaptionButtonClick()) With {.ToolTipText = g.Text})
                    End If
                    bar.Items.Add(New ToolStripSeparator())
                Next
                tp.Controls.Add(bar)
                tabs.TabPages.Add(tp)
            Next
            If selected >= 0 AndAlso selected < tabs.TabCount Then tabs.SelectedIndex = selected
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            initializing = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            initializing = False
            ' Caps the height at 96 pixels. DevExpress instead sizes its ribbon from its own
            ' layout, whatever height the designer set.
            Height = Math.Min(Height, 96)
            Rebuild()
        End Sub
    End Class

    ''' <summary>A page or a group: a change of Text or Visible rebuilds the ribbon that shows it.</summary>
    Public MustInherit Class RibbonPart
        Inherits Component
        Private _text As String = "", _visible As Boolean = True
        Public Property Name As String = ""
        Friend MustOverride ReadOnly Property ShownIn As RibbonControl

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value : ShownIn?.Rebuild()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : ShownIn?.Rebuild()
            End Set
        End Property
    End Class

    Public Class RibbonPage
        Inherits RibbonPart
        Public ReadOnly Property Groups As New ChangeCollection(Of RibbonPageGroup)
        Friend Property Ribbon As RibbonControl
        Friend Overrides ReadOnly Property ShownIn As RibbonControl
            Get
                Return Ribbon
            End Get
        End Property

        Public Sub New()
            Groups.OnInsert = Sub(g) g.Page = Me
            Groups.OnChange = Sub() Ribbon?.Rebuild()
        End Sub
    End Class

    Public Class RibbonPageGroup
        Inherits RibbonPart
        Public Property CaptionButtonVisible As DefaultBoolean = DefaultBoolean.Default
        ''' <summary>
        ''' Stored only: this stub never collapses a group into a drop-down. DevExpress does so when
        ''' the ribbon is too narrow (Auto) or always (Collapsed).
        ''' </summary>
        Public Property State As RibbonPageGroupState
        Public Property AllowTextClipping As Boolean = True
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Event CaptionButtonClick As RibbonPageGroupEventHandler
        Friend Property Page As RibbonPage
        Friend Overrides ReadOnly Property ShownIn As RibbonControl
            Get
                Return Page?.Ribbon
            End Get
        End Property

        Public Sub New()
            ItemLinks.OnChange = Sub() ShownIn?.Rebuild()
        End Sub

        Friend Sub OnCaptionButtonClick()
            RaiseEvent CaptionButtonClick(Me, New RibbonPageGroupEventArgs(Me))
        End Sub
    End Class

    ''' <summary>The status bar: its item links as ToolStrip items (right-aligned ones on the right).</summary>
    Public Class RibbonStatusBar
        Inherits ToolStrip
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Property Ribbon As RibbonControl

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
            Dock = DockStyle.Bottom
            Font = Control.DefaultFont
            GripStyle = ToolStripGripStyle.Hidden
            ItemLinks.OnChange = Sub()
                                     Items.Clear()
                                     ItemLinks.Fill(Items, False)
                                 End Sub
        End Sub
    End Class

End Namespace
