' Stands in for DevExpress.XtraBars (not served): bar items shown as ToolStrip buttons, labels and
' drop-downs that raise ItemClick, popup menus, the workspace menu item, and the bar manager objects.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraBars

    Public Enum BarButtonStyle
        [Default] = 0
        Check = 1
        DropDown = 2
        CheckDropDown = 3
    End Enum

    Public Enum MenuDrawMode
        [Default] = 0
        LargeImagesText = 1
        LargeImagesTextDescription = 2
        SmallImagesText = 3
    End Enum

    Public Enum BarItemLinkAlignment
        [Default] = 0
        Left = 1
        Right = 2
    End Enum

    ''' <summary>A collection that tells its owner when it changes.</summary>
    Public Class ChangeCollection(Of T)
        Inherits Collection(Of T)
        Friend OnInsert As Action(Of T)
        Friend OnChange As Action
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            OnInsert?.Invoke(item)
            OnChange?.Invoke()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            OnChange?.Invoke()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            OnChange?.Invoke()
        End Sub
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item : Me.Link = link
        End Sub
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    ''' <summary>
    ''' An item of a ribbon, status bar or menu. Each place it is linked to shows it as a ToolStrip
    ''' item; Caption and Enabled are passed on to all of them, and a click raises ItemClick.
    ''' </summary>
    Public Class BarItem
        Inherits Component
        Private ReadOnly views As New List(Of ToolStripItem)
        Private _caption As String = "", _enabled As Boolean = True

        Public Property Id As Integer
        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Alignment As BarItemLinkAlignment
        Public Property Manager As BarManager
        ''' <summary>
        ''' The image options and ImageIndex are only stored: no image is put on any ToolStrip view
        ''' of the item, whereas DevExpress draws the item's image in its links.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New ImageOptions
        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value : Sync()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value : Sync()
            End Set
        End Property
        Public Property ImageIndex As Integer
            Get
                Return ImageOptions.ImageIndex
            End Get
            Set(value As Integer)
                ImageOptions.ImageIndex = value
            End Set
        End Property

        Public Sub PerformClick()
            OnClick(Nothing)
        End Sub

        Friend Overridable Sub OnClick(link As BarItemLink)
            If _enabled Then RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, link))
        End Sub

        ''' <summary>Makes the ToolStrip item for one link (a menu entry when menu is True).</summary>
        Friend Function CreateView(link As BarItemLink, menu As Boolean) As ToolStripItem
            Dim v = MakeView(link, menu)
            v.Tag = link
            If Alignment = BarItemLinkAlignment.Right Then v.Alignment = ToolStripItemAlignment.Right
            views.RemoveAll(Function(x) x.IsDisposed OrElse x.Owner Is Nothing AndAlso x.OwnerItem Is Nothing)
            views.Add(v)
            Sync()
            Return v
        End Function

        Protected Friend Overridable Function MakeView(link As BarItemLink, menu As Boolean) As ToolStripItem
            Dim v As ToolStripItem = If(menu, New ToolStripMenuItem(), CType(New ToolStripButton(), ToolStripItem))
            AddHandler v.Click, Sub() OnClick(link)
            Return v
        End Function

        Private Sub Sync()
            For Each v In views
                v.Text = _caption
                v.Enabled = _enabled
            Next
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        Public Property ButtonStyle As BarButtonStyle
        Public Property ActAsDropDown As Boolean
        Public Property DropDownControl As PopupMenu

        Public Sub New()
        End Sub
        Public Sub New(manager As BarManager, caption As String)
            Me.Manager = manager
            Me.Caption = caption
            manager?.Items.Add(Me)
        End Sub
        Public Sub New(manager As BarManager, caption As String, imageIndex As Integer)
            Me.New(manager, caption)
            Me.ImageIndex = imageIndex
        End Sub

        Protected Friend Overrides Function MakeView(link As BarItemLink, menu As Boolean) As ToolStripItem
            If DropDownControl Is Nothing OrElse ButtonStyle <> BarButtonStyle.DropDown Then Return MyBase.MakeView(link, menu)
            Dim v As ToolStripDropDownItem
            If menu Then
                v = New ToolStripMenuItem()
            ElseIf ActAsDropDown Then
                v = New ToolStripDropDownButton()
            Else
                v = New ToolStripSplitButton()
                AddHandler CType(v, ToolStripSplitButton).ButtonClick, Sub() OnClick(link)
            End If
            v.DropDownItems.Add(New ToolStripMenuItem(""))
            AddHandler v.DropDownOpening, Sub() DropDownControl.Fill(v.DropDownItems)
            Return v
        End Function
    End Class

    Public Class BarStaticItem
        Inherits BarItem
        Protected Friend Overrides Function MakeView(link As BarItemLink, menu As Boolean) As ToolStripItem
            Dim v As New ToolStripLabel()
            AddHandler v.Click, Sub() OnClick(link)
            Return v
        End Function
    End Class

    ''' <summary>
    ''' A drop-down listing the WorkspaceManager's workspaces (a click applies one), with entries to
    ''' save the current layout under a name into WorkspacesPath and to load a layout file.
    ''' </summary>
    Public Class BarWorkspaceMenuItem
        Inherits BarItem
        Public Property WorkspaceManager As WorkspaceManager
        Public Property WorkspacesPath As String = ""

        Protected Friend Overrides Function MakeView(link As BarItemLink, menu As Boolean) As ToolStripItem
            Dim v As ToolStripDropDownItem = If(menu, New ToolStripMenuItem(), CType(New ToolStripDropDownButton(), ToolStripDropDownItem))
            v.DropDownItems.Add(New ToolStripMenuItem(""))
            AddHandler v.DropDownOpening, Sub() FillMenu(v.DropDownItems)
            Return v
        End Function

        Private Sub FillMenu(target As ToolStripItemCollection)
            target.Clear()
            If WorkspaceManager Is Nothing Then Return
            For Each ws In WorkspaceManager.Workspaces
                Dim n = ws.Name
                target.Add(New ToolStripMenuItem(n, Nothing, Sub() WorkspaceManager.ApplyWorkspace(n)))
            Next
            target.Add(New ToolStripSeparator())
            target.Add(New ToolStripMenuItem("Arbeitsbereich speichern...", Nothing, Sub() SaveCurrent()))
            target.Add(New ToolStripMenuItem("Arbeitsbereich laden...", Nothing, Sub() LoadFile()))
        End Sub

        Private Sub SaveCurrent()
            Dim name = NamePrompt.Ask("Arbeitsbereich speichern", "Name des Arbeitsbereichs:")
            If String.IsNullOrWhiteSpace(name) Then Return
            WorkspaceManager.CaptureWorkspace(name)
            WorkspaceManager.SaveWorkspace(name, Path.Combine(WorkspacesPath, name & ".xml"))
        End Sub

        Private Sub LoadFile()
            Using dlg As New OpenFileDialog With {.Filter = "Arbeitsbereich (*.xml)|*.xml"}
                If dlg.ShowDialog() <> DialogResult.OK Then Return
                Dim n = Path.GetFileNameWithoutExtension(dlg.FileName)
                If WorkspaceManager.LoadWorkspace(n, dlg.FileName) Then WorkspaceManager.ApplyWorkspace(n)
            End Using
        End Sub
    End Class

    ''' <summary>A small dialog asking for a name.</summary>
    Friend NotInheritable Class NamePrompt
        Public Shared Function Ask(title As String, prompt As String) As String
            Using f As New Form With {.Text = title, .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(320, 100), .MinimizeBox = False, .MaximizeBox = False}
                Dim l As New Label With {.Text = prompt, .Location = New Point(10, 10), .AutoSize = True}
                Dim t As New TextBox With {.Location = New Point(10, 32), .Width = 300}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(154, 64)}
                Dim cancel As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel, .Location = New Point(235, 64)}
                f.Controls.AddRange({l, t, ok, cancel})
                f.AcceptButton = ok : f.CancelButton = cancel
                Return If(f.ShowDialog() = DialogResult.OK, t.Text.Trim(), "")
            End Using
        End Function
    End Class

    ''' <summary>The place of an item in a ribbon group, status bar or menu.</summary>
    Public Class BarItemLink
        Public ReadOnly Property Item As BarItem
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Caption As String
            Get
                Return Item.Caption
            End Get
        End Property
    End Class

    Public Class BarItemLinkCollection
        Inherits ChangeCollection(Of BarItemLink)
        Public Overloads Function Add(item As BarItem) As BarItemLink
            Dim l As New BarItemLink(item)
            Add(l)
            Return l
        End Function
        ''' <summary>Adds a ToolStrip item for each link.</summary>
        Friend Sub Fill(target As ToolStripItemCollection, menu As Boolean)
            For Each l In Me
                target.Add(l.Item.CreateView(l, menu))
            Next
        End Sub
    End Class

    ''' <summary>A context menu of item links.</summary>
    Public Class PopupMenu
        Inherits DesignComponent
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        ''' <summary>
        ''' Stored only: the menu is built the same way whatever the mode, whereas DevExpress uses
        ''' it to choose the image size and whether descriptions are shown.
        ''' </summary>
        Public Property MenuDrawMode As MenuDrawMode
        Public Property Name As String = ""
        Public Property Ribbon As Ribbon.RibbonControl

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Friend Sub Fill(target As ToolStripItemCollection)
            target.Clear()
            ItemLinks.Fill(target, True)
        End Sub

        ''' <summary>Shows the menu at a screen point.</summary>
        Public Sub ShowPopup(p As Point)
            Dim m As New ContextMenuStrip()
            Fill(m.Items)
            AddHandler m.Closed, Sub() m.BeginInvoke(New Action(AddressOf m.Dispose))
            m.Show(p)
        End Sub
    End Class

    Public Class BarManager
        Inherits DesignComponent
        Public ReadOnly Property Items As New List(Of BarItem)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class BarProperties
        Public Property AllowLinkLighting As Boolean = True
    End Class

    ''' <summary>Paint settings of bars and docking (kept, not applied).</summary>
    Public Class BarAndDockingController
        Inherits DesignComponent
        Public Property PaintStyleName As String
        Public ReadOnly Property PropertiesBar As New BarProperties
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    ''' <summary>
    ''' An empty control here that hosts no bars, whereas in DevExpress it is the area along a form
    ''' edge where the bar manager docks its bars.
    ''' </summary>
    Public Class BarDockControl
        Inherits Control
    End Class

    Public Class StandaloneBarDockControl
        Inherits Control
    End Class

End Namespace
