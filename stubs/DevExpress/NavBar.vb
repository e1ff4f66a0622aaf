' Stands in for DevExpress.XtraNavBar (not served): a navigation pane with a button per group and
' a list of the active group's links. Clicking a link selects it and raises LinkClicked; the pane
' collapses to a narrow strip and expands again.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraBars

Namespace DevExpress.XtraNavBar

    Public Enum NavPaneState
        Expanded = 0
        Collapsed = 1
    End Enum

    Public Enum NavBarViewKind
        [Default] = 0
        ExplorerBar = 1
        SideBar = 2
        NavigationPane = 3
    End Enum

    Public Enum LinkSelectionModeType
        None = 0
        OneInGroup = 1
        OneInControl = 2
    End Enum

    Public Class NavBarLinkEventArgs
        Inherits EventArgs
        Public ReadOnly Property Link As NavBarItemLink
        Public Sub New(link As NavBarItemLink)
            Me.Link = link
        End Sub
    End Class

    Public Delegate Sub NavBarLinkEventHandler(sender As Object, e As NavBarLinkEventArgs)

    ''' <summary>An entry that links can show; Tag carries the caller's data.</summary>
    Public Class NavBarItem
        Inherits Component
        Private _enabled As Boolean = True
        Friend Owner As NavBarControl
        Public Property Caption As String = ""
        Public Property Name As String = ""
        Public Property Tag As Object
        ''' <summary>
        ''' The link list ignores this image and shows only each link's Caption, through ToString.
        ''' DevExpress draws the image beside the link.
        ''' </summary>
        Public Property SmallImage As Image
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value : Owner?.RefreshLinks()
            End Set
        End Property
    End Class

    ''' <summary>The place of an item in a group.</summary>
    Public Class NavBarItemLink
        Public ReadOnly Property Item As NavBarItem
        Public Property Group As NavBarGroup
        Public Sub New(item As NavBarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Caption As String
            Get
                Return Item.Caption
            End Get
        End Property
        Public ReadOnly Property ItemName As String
            Get
                Return Item.Name
            End Get
        End Property
        ''' <summary>Clicks the link as the user would: it becomes selected and LinkClicked is raised.</summary>
        Public Sub PerformClick()
            Group?.Owner?.ClickLink(Me)
        End Sub
        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    Public Class NavLinkCollection
        Inherits ChangeCollection(Of NavBarItemLink)
        Public Overloads Function Add(item As NavBarItem) As NavBarItemLink
            Dim l As New NavBarItemLink(item)
            Add(l)
            Return l
        End Function
    End Class

    Public Class NavBarGroup
        Inherits Component
        Private _caption As String = ""
        Friend Owner As NavBarControl
        Public Property Name As String = ""
        Public Property Tag As Object
        ''' <summary>
        ''' This stub does not read Expanded. Only the active group's links are listed, so several
        ''' groups are never open at once, as they can be in DevExpress's explorer-bar view.
        ''' </summary>
        Public Property Expanded As Boolean
        Public Property SmallImage As Image
        Public ReadOnly Property ItemLinks As New NavLinkCollection

        Public Sub New()
            ItemLinks.OnInsert = Sub(l)
                                     l.Group = Me
                                     Owner?.Adopt(l.Item)
                                 End Sub
            ItemLinks.OnChange = Sub() Owner?.RefreshLinks()
        End Sub
        Public Sub New(caption As String)
            Me.New()
            _caption = caption
        End Sub
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value : Owner?.RefreshGroups()
            End Set
        End Property
    End Class

    Public Class NavPaneOptions
        Private ReadOnly owner As NavBarControl
        Private _state As NavPaneState
        Friend Sub New(owner As NavBarControl)
            Me.owner = owner
        End Sub
        Public Property ExpandedWidth As Integer = 180
        Public Property NavPaneState As NavPaneState
            Get
                Return _state
            End Get
            Set(value As NavPaneState)
                _state = value : owner.ApplyState()
            End Set
        End Property
    End Class

    Public Class NavBarControl
        Inherits UserControl
        Implements ISupportInitialize
        Private Const CollapsedWidth As Integer = 28
        Private ReadOnly toggle As New Button With {.Dock = DockStyle.Top, .Height = 24, .FlatStyle = FlatStyle.Flat}
        Private ReadOnly header As New Label With {.Dock = DockStyle.Top, .Height = 22, .TextAlign = ContentAlignment.MiddleLeft, .Font = New Font(SystemFonts.DefaultFont, FontStyle.Bold)}
        Private ReadOnly list As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        Private ReadOnly groupButtons As New Panel With {.Dock = DockStyle.Bottom}
        Private _active As NavBarGroup, _selected As NavBarItemLink, updating As Integer

        Public ReadOnly Property Groups As New ChangeCollection(Of NavBarGroup)
        Public ReadOnly Property Items As New ChangeCollection(Of NavBarItem)
        Public ReadOnly Property OptionsNavPane As NavPaneOptions
        ''' <summary>
        ''' Stored only: ClickLink always makes the clicked link the selected one, even when this is
        ''' None. In DevExpress, None leaves links unselected.
        ''' </summary>
        Public Property LinkSelectionMode As LinkSelectionModeType
        ''' <summary>
        ''' Stored only: the stub always draws the navigation-pane layout, with group buttons at the
        ''' bottom and one link list. DevExpress switches to its explorer-bar or side-bar views by
        ''' this value.
        ''' </summary>
        Public Property PaintStyleKind As NavBarViewKind
        Public Event LinkClicked As NavBarLinkEventHandler
        Public Event SelectedLinkChanged As EventHandler(Of ViewInfo.NavBarSelectedLinkChangedEventArgs)

        Public Sub New()
            OptionsNavPane = New NavPaneOptions(Me)
            Controls.Add(list)
            Controls.Add(groupButtons)
            Controls.Add(header)
            Controls.Add(toggle)
            Groups.OnInsert = Sub(g)
                                  g.Owner = Me
                                  For Each l In g.ItemLinks
                                      Adopt(l.Item)
                                  Next
                                  If _active Is Nothing Then _active = g
                              End Sub
            Groups.OnChange = Sub()
                                  If _active IsNot Nothing AndAlso Not Groups.Contains(_active) Then _active = Groups.FirstOrDefault()
                                  RefreshGroups()
                              End Sub
            AddHandler list.Click, Sub()
                                       Dim l = TryCast(list.SelectedItem, NavBarItemLink)
                                       If l IsNot Nothing Then ClickLink(l)
                                   End Sub
            AddHandler list.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.Enter AndAlso TypeOf list.SelectedItem Is NavBarItemLink Then ClickLink(CType(list.SelectedItem, NavBarItemLink))
                                     End Sub
            AddHandler toggle.Click, Sub() OptionsNavPane.NavPaneState = If(OptionsNavPane.NavPaneState = NavPaneState.Collapsed, NavPaneState.Expanded, NavPaneState.Collapsed)
            ApplyState()
        End Sub

        Friend Sub Adopt(item As NavBarItem)
            item.Owner = Me
            If Not Items.Contains(item) Then Items.Add(item)
        End Sub

        Public Property ActiveGroup As NavBarGroup
            Get
                Return _active
            End Get
            Set(value As NavBarGroup)
                _active = value : RefreshLinks()
            End Set
        End Property

        Public Property SelectedLink As NavBarItemLink
            Get
                Return _selected
            End Get
            Set(value As NavBarItemLink)
                If value Is _selected Then Return
                _selected = value
                If value?.Group IsNot Nothing Then _active = value.Group
                RefreshLinks()
                RaiseEvent SelectedLinkChanged(Me, New ViewInfo.NavBarSelectedLinkChangedEventArgs(value?.Group, value))
            End Set
        End Property

        ''' <summary>A click on an enabled link selects it, then raises LinkClicked.</summary>
        Friend Sub ClickLink(l As NavBarItemLink)
            If Not l.Item.Enabled OrElse Not Enabled Then Return
            SelectedLink = l
            RaiseEvent LinkClicked(Me, New NavBarLinkEventArgs(l))
        End Sub

        Public Sub BeginUpdate()
            updating += 1
        End Sub
        Public Sub EndUpdate()
            updating = Math.Max(0, updating - 1)
            RefreshGroups()
        End Sub

        Friend Sub RefreshGroups()
            If updating > 0 Then Return
            groupButtons.Controls.Clear()
            For Each g In Groups
                Dim grp = g
                Dim b As New Button With {.Text = g.Caption, .Dock = DockStyle.Bottom, .Height = 26, .FlatStyle = FlatStyle.Flat, .Image = g.SmallImage, .ImageAlign = ContentAlignment.MiddleLeft}
                AddHandler b.Click, Sub() ActiveGroup = grp
                groupButtons.Controls.Add(b)
            Next
            groupButtons.Height = 26 * Groups.Count
            RefreshLinks()
        End Sub

        ''' <summary>Lists the active group's links; disabled links are shown in brackets and ignore clicks.</summary>
        Friend Sub RefreshLinks()
            If updating > 0 Then Return
            header.Text = If(_active?.Caption, "")
            list.BeginUpdate()
            list.Items.Clear()
            If _active IsNot Nothing Then
                For Each l In _active.ItemLinks
                    list.Items.Add(l)
                Next
                If _selected IsNot Nothing Then list.SelectedItem = If(list.Items.Contains(_selected), _selected, Nothing)
            End If
            list.EndUpdate()
            list.Enabled = _active IsNot Nothing AndAlso _active.ItemLinks.Any(Function(l) l.Item.Enabled)
        End Sub

        ''' <summary>Collapsed shows only the expand button; the parent panel (a split container side) narrows with it.</summary>
        Friend Sub ApplyState()
            Dim collapsed = OptionsNavPane.NavPaneState = NavPaneState.Collapsed
            toggle.Text = If(collapsed, ">>", "<<")
            list.Visible = Not collapsed
            header.Visible = Not collapsed
            groupButtons.Visible = Not collapsed
            If Parent IsNot Nothing AndAlso Dock = DockStyle.Fill AndAlso (Parent.Dock = DockStyle.Left OrElse Parent.Dock = DockStyle.Right) Then
                Parent.Width = If(collapsed, CollapsedWidth, OptionsNavPane.ExpandedWidth)
            End If
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            ApplyState()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraNavBar.ViewInfo
    Public Class NavBarSelectedLinkChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Group As NavBarGroup
        Public ReadOnly Property Link As NavBarItemLink
        Public Sub New(group As NavBarGroup, link As NavBarItemLink)
            Me.Group = group : Me.Link = link
        End Sub
    End Class
End Namespace
