' Stands in for DevExpress.XtraBars.Docking and .Docking2010 (not served): dock panels are panels
' docked in the manager's form; the document manager shows panels named by its documents as tabs,
' one tab control per document group, the groups split by a movable splitter.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraBars.Docking

    Public Enum DockingStyle
        Float = 0
        Top = 1
        Bottom = 2
        Left = 3
        Right = 4
        Fill = 5
    End Enum

    ''' <summary>
    ''' These options are stored only, and nothing in this stub reads them. In DevExpress they
    ''' change how docked panels show their captions.
    ''' </summary>
    Public Class DockingOptions
        Public Property DockPanelInCaptionRegion As DefaultBoolean
        Public Property ShowCaptionOnMouseHover As Boolean
    End Class

    ''' <summary>
    ''' Every flag here is stored and then ignored. The stub's panels have no caption buttons and
    ''' cannot be dragged or floated. DevExpress shows close, maximize and auto-hide buttons, and
    ''' limits the sides a panel may dock to, according to these flags.
    ''' </summary>
    Public Class DockPanelOptions
        Public Property AllowDockBottom As Boolean = True
        Public Property AllowDockLeft As Boolean = True
        Public Property AllowDockRight As Boolean = True
        Public Property AllowDockTop As Boolean = True
        Public Property FloatOnDblClick As Boolean = True
        Public Property ShowAutoHideButton As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowMaximizeButton As Boolean = True
    End Class

    ''' <summary>Places its root panels in Form: docked by their Dock style unless a document shows them.</summary>
    Public Class DockManager
        Inherits DesignComponent
        Public Property Form As ContainerControl
        Public ReadOnly Property DockingOptions As New DockingOptions
        Public ReadOnly Property RootPanels As New ChangeCollection(Of DockPanel)
        Public ReadOnly Property TopZIndexControls As New List(Of String)

        Public Sub New()
            RootPanels.OnInsert = Sub(p)
                                      p.Manager = Me
                                      Form?.Controls.Add(p)
                                  End Sub
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            container?.Add(Me)
        End Sub
    End Class

    ''' <summary>A panel with a caption (Text) that hosts one ControlContainer.</summary>
    Public Class DockPanel
        Inherits Panel
        Private _dock As DockingStyle = DockingStyle.Left
        Public Property Manager As DockManager
        Public Property ID As Guid
        Public Property DockedAsTabbedDocument As Boolean
        Public Property FloatLocation As Point
        Public Property OriginalSize As Size
        Public ReadOnly Property Options As New DockPanelOptions

        ''' <summary>Float is shown as Fill inside the form (there are no floating windows).</summary>
        Public Shadows Property Dock As DockingStyle
            Get
                Return _dock
            End Get
            Set(value As DockingStyle)
                _dock = value
                Select Case value
                    Case DockingStyle.Top : MyBase.Dock = DockStyle.Top
                    Case DockingStyle.Bottom : MyBase.Dock = DockStyle.Bottom
                    Case DockingStyle.Left : MyBase.Dock = DockStyle.Left
                    Case DockingStyle.Right : MyBase.Dock = DockStyle.Right
                    Case Else : MyBase.Dock = DockStyle.Fill
                End Select
            End Set
        End Property

        Public Sub New()
            Dock = DockingStyle.Left
        End Sub
    End Class

    Public Class ControlContainer
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010

    ''' <summary>Shows its view's documents in ContainerControl when initialisation ends.</summary>
    Public Class DocumentManager
        Inherits DesignComponent
        Public Property ContainerControl As ContainerControl
        Public Property View As Views.BaseView
        Public ReadOnly Property ViewCollection As New ChangeCollection(Of Views.BaseView)

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        ''' <summary>
        ''' The view is built only here, once per EndInit. Documents added after that are never
        ''' shown. DevExpress keeps its view in step with documents added at run time.
        ''' </summary>
        Public Overrides Sub EndInit()
            If ContainerControl IsNot Nothing Then View?.Build(ContainerControl)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010.Views

    Public MustInherit Class BaseView
        Inherits DesignComponent
        Public ReadOnly Property Documents As New ChangeCollection(Of BaseDocument)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
        Friend MustOverride Sub Build(host As ContainerControl)
    End Class

    ''' <summary>
    ''' These settings are stored but unused here. The stub's tabs have no close button and its
    ''' documents never float. In DevExpress these settings govern closing and floating tabbed
    ''' documents.
    ''' </summary>
    Public Class DocumentProperties
        Public Property AllowClose As DefaultBoolean
        Public Property AllowFloat As DefaultBoolean
        Public Property AllowFloatOnDoubleClick As DefaultBoolean
    End Class

    ''' <summary>A document: the control named ControlName shown under Caption (or the control's Text).</summary>
    Public Class BaseDocument
        Inherits DesignComponent
        Public Property Caption As String = ""
        Public Property ControlName As String = ""
        Public Property Control As Control
        Public Property FloatLocation As Point?
        Public Property FloatSize As Size?
        Public ReadOnly Property Properties As New DocumentProperties
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Docking2010.Views.Tabbed

    Public Class Document
        Inherits BaseDocument
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class DocumentGroup
        Inherits DesignComponent
        Public ReadOnly Property Items As New ChangeCollection(Of Document)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class DockingContainer
        Public Property Element As DocumentGroup
        Public Property Orientation As Orientation
        Public ReadOnly Property Nodes As New ChangeCollection(Of DockingContainer)
    End Class

    ''' <summary>
    ''' Each document group becomes a tab control with one tab per document; groups follow each other
    ''' in Orientation (Vertical: one above the other) with a splitter between them.
    ''' </summary>
    Public Class TabbedView
        Inherits BaseView
        Public ReadOnly Property DocumentGroups As New ChangeCollection(Of DocumentGroup)
        Public ReadOnly Property RootContainer As New DockingContainer
        Public Property Orientation As Orientation = Orientation.Horizontal

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Friend Overrides Sub Build(host As ContainerControl)
            Dim groups = DocumentGroups.ToList()
            Dim loose = Documents.OfType(Of Document)().Where(Function(d) Not groups.Any(Function(g) g.Items.Contains(d))).ToList()
            If loose.Count > 0 OrElse groups.Count = 0 Then
                Dim g As New DocumentGroup
                g.Items.AddRange(loose)
                groups.Add(g)
            End If
            Dim tabs = groups.Select(Function(g) MakeTabs(g, host)).ToList()
            Dim root As Control = tabs.Last()
            For i = tabs.Count - 2 To 0 Step -1
                Dim sc As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = If(Orientation = Orientation.Vertical, Orientation.Horizontal, Orientation.Vertical)}
                sc.Panel1.Controls.Add(tabs(i))
                sc.Panel2.Controls.Add(root)
                root = sc
            Next
            root.Dock = DockStyle.Fill
            host.Controls.Add(root)
            root.BringToFront()
        End Sub

        Private Shared Function MakeTabs(g As DocumentGroup, host As ContainerControl) As TabControl
            Dim tc As New TabControl With {.Dock = DockStyle.Fill}
            For Each d In g.Items
                Dim c = If(d.Control, host.Controls.Find(d.ControlName, True).FirstOrDefault())
                Dim tp As New TabPage(If(d.Caption <> "", d.Caption, c?.Text))
                If c IsNot Nothing Then
                    d.Control = c
                    c.Parent?.Controls.Remove(c)
                    c.Dock = DockStyle.Fill
                    tp.Controls.Add(c)
                    AddHandler c.TextChanged, Sub() tp.Text = c.Text
                End If
                tc.TabPages.Add(tp)
            Next
            Return tc
        End Function
    End Class

End Namespace
