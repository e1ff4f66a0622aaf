' Stands in for DevExpress.Utils, .Skins and .LookAndFeel (not served): enums, appearance holders that
' are kept and ignored, the image collection, the workspace manager that saves, loads and applies
' layouts for real, and skin calls that only record the skin name.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Linq

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum WordWrap
        [Default] = 0
        Wrap = 1
        NoWrap = 2
    End Enum

    ''' <summary>A point with Single coordinates (report layout positions).</summary>
    <Serializable>
    Public Structure PointFloat
        Public Property X As Single
        Public Property Y As Single
        Public Sub New(x As Single, y As Single)
            Me.X = x : Me.Y = y
        End Sub
    End Structure

    ''' <summary>Styling only: kept so the designers compile, not applied.</summary>
    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseBackColor As Boolean
    End Class

    Public Class TextOptions
        Public Property WordWrap As WordWrap
    End Class

    ''' <summary>Appearance holder. Owner controls apply the font where they have one.</summary>
    Public Class AppearanceObject
        Friend Changed As Action
        Private _font As Font
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value : Options.UseFont = True
                Changed?.Invoke()
            End Set
        End Property
    End Class

    ''' <summary>Image options of an item or form (icons are placeholders, kept only).</summary>
    Public Class ImageOptions
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property LargeImageIndex As Integer = -1
    End Class

    ''' <summary>Serialized image stream of an image collection (kept, its contents are not read).</summary>
    <Serializable>
    Public Class ImageCollectionStreamer
    End Class

    ''' <summary>The images of an ImageCollection, by index and key.</summary>
    Public Class ImageKeyList
        Private ReadOnly items As New List(Of KeyValuePair(Of String, Image))
        Friend Sub Insert(index As Integer, image As Image, key As String)
            items.Insert(Math.Min(Math.Max(index, 0), items.Count), New KeyValuePair(Of String, Image)(key, image))
        End Sub
        Public Sub SetKeyName(index As Integer, key As String)
            items(index) = New KeyValuePair(Of String, Image)(key, items(index).Value)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Image
            Get
                Return If(index >= 0 AndAlso index < items.Count, items(index).Value, Nothing)
            End Get
        End Property
        Default Public ReadOnly Property Item(key As String) As Image
            Get
                Return items.FirstOrDefault(Function(p) p.Key = key).Value
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Base of the designer components: the container constructor adds the component to the form's
    ''' container; BeginInit and EndInit do nothing unless a component overrides them.
    ''' </summary>
    Public Class DesignComponent
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Images by index and key.</summary>
    Public Class ImageCollection
        Inherits DesignComponent

        Public ReadOnly Property Images As New ImageKeyList
        Public Property ImageStream As ImageCollectionStreamer

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public Sub InsertImage(image As Image, name As String, resourceType As Type, index As Integer)
            Images.Insert(index, image, name)
        End Sub

    End Class

    ''' <summary>An image collection shared by several controls.</summary>
    Public Class SharedImageCollection
        Inherits DesignComponent

        Public ReadOnly Property ImageSource As New ImageCollection
        Public Property ParentControl As Control

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    ''' <summary>A stored layout of the target control.</summary>
    Public Interface IWorkspace
        ReadOnly Property Name As String
        ReadOnly Property Path As String
    End Interface

    Public Class WorkspaceEventArgs
        Inherits EventArgs
        Public ReadOnly Property Workspace As IWorkspace
        Public Sub New(workspace As IWorkspace)
            Me.Workspace = workspace
        End Sub
    End Class

    ''' <summary>
    ''' Keeps named layouts of TargetControl: the splitter distances, split orientations and selected
    ''' tabs of the split and tab controls inside it, keyed by their path of control names. A layout is captured
    ''' from the live control, written to and read from an XML file, and applied back.
    ''' </summary>
    Public Class WorkspaceManager
        Inherits DesignComponent

        Private Class Workspace
            Implements IWorkspace
            Public Property Name As String Implements IWorkspace.Name
            Public Property Path As String Implements IWorkspace.Path
            Public Layout As XElement
        End Class

        Private ReadOnly list As New List(Of Workspace)

        Public Property TargetControl As Control
        Public Property TransitionType As Animation.Transition
        Public Property AllowTransitionAnimation As DefaultBoolean

        Public Event AfterApplyWorkspace As EventHandler
        Public Event WorkspaceSaved As EventHandler(Of WorkspaceEventArgs)

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Public ReadOnly Property Workspaces As IEnumerable(Of IWorkspace)
            Get
                Return list.Cast(Of IWorkspace)().ToList()
            End Get
        End Property

        Private Function Find(name As String) As Workspace
            Return list.FirstOrDefault(Function(w) String.Equals(w.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Reads a layout file and adds (or replaces) the workspace under the given name.</summary>
        Public Function LoadWorkspace(name As String, path As String) As Boolean
            If Not File.Exists(path) Then Return False
            Dim ws = Find(name)
            If ws Is Nothing Then ws = New Workspace With {.Name = name} : list.Add(ws)
            ws.Path = path
            ws.Layout = XElement.Load(path)
            Return True
        End Function

        ''' <summary>Captures the current layout of TargetControl under the name.</summary>
        Public Sub CaptureWorkspace(name As String)
            Dim ws = Find(name)
            If ws Is Nothing Then ws = New Workspace With {.Name = name, .Path = ""} : list.Add(ws)
            Dim root As New XElement("Workspace", New XAttribute("Name", name))
            If TargetControl IsNot Nothing Then Capture(TargetControl, "", root)
            ws.Layout = root
        End Sub

        ''' <summary>Writes the named workspace to the file and raises WorkspaceSaved.</summary>
        Public Function SaveWorkspace(name As String, path As String) As Boolean
            Dim ws = Find(name)
            If ws Is Nothing Then Return False
            Dim dir = IO.Path.GetDirectoryName(path)
            If dir <> "" Then Directory.CreateDirectory(dir)
            ws.Layout.Save(path)
            ws.Path = path
            RaiseEvent WorkspaceSaved(Me, New WorkspaceEventArgs(ws))
            Return True
        End Function

        ''' <summary>Applies the named layout to TargetControl and raises AfterApplyWorkspace.</summary>
        Public Sub ApplyWorkspace(name As String)
            Dim ws = Find(name)
            If ws Is Nothing Then Return
            If TargetControl IsNot Nothing AndAlso ws.Layout IsNot Nothing Then
                For Each e In ws.Layout.Elements("Control")
                    Dim c = Resolve(TargetControl, CStr(e.Attribute("Path")))
                    If TypeOf c Is SplitContainer Then
                        Dim sc = CType(c, SplitContainer)
                        sc.Orientation = CType([Enum].Parse(GetType(Orientation), CStr(e.Attribute("Orientation"))), Orientation)
                        Dim d = CInt(e.Attribute("Distance"))
                        If d > 0 Then sc.SplitterDistance = d
                    ElseIf TypeOf c Is XtraEditors.SplitContainerControl Then
                        CType(c, XtraEditors.SplitContainerControl).SplitterPosition = CInt(e.Attribute("Distance"))
                    ElseIf TypeOf c Is TabControl Then
                        Dim tc = CType(c, TabControl), i = CInt(e.Attribute("Selected"))
                        If i < tc.TabCount Then tc.SelectedIndex = i
                    End If
                Next
            End If
            RaiseEvent AfterApplyWorkspace(Me, New WorkspaceEventArgs(ws))
        End Sub

        Private Shared Sub Capture(c As Control, path As String, root As XElement)
            For Each child As Control In c.Controls
                Dim p = path & "/" & child.Name & "#" & c.Controls.GetChildIndex(child)
                If TypeOf child Is SplitContainer Then
                    Dim sc = CType(child, SplitContainer)
                    root.Add(New XElement("Control", New XAttribute("Path", p), New XAttribute("Orientation", sc.Orientation.ToString()), New XAttribute("Distance", sc.SplitterDistance)))
                ElseIf TypeOf child Is XtraEditors.SplitContainerControl Then
                    root.Add(New XElement("Control", New XAttribute("Path", p), New XAttribute("Distance", CType(child, XtraEditors.SplitContainerControl).SplitterPosition)))
                ElseIf TypeOf child Is TabControl Then
                    root.Add(New XElement("Control", New XAttribute("Path", p), New XAttribute("Selected", CType(child, TabControl).SelectedIndex)))
                End If
                Capture(child, p, root)
            Next
        End Sub

        Private Shared Function Resolve(c As Control, path As String) As Control
            For Each part In path.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim i = CInt(part.Substring(part.LastIndexOf("#"c) + 1))
                If c Is Nothing OrElse i >= c.Controls.Count Then Return Nothing
                c = c.Controls(i)
            Next
            Return c
        End Function
    End Class

End Namespace

Namespace DevExpress.Utils.Animation
    ''' <summary>Transition animation between layouts (not animated here).</summary>
    Public MustInherit Class Transition
    End Class
    Public Class CoverTransition
        Inherits Transition
    End Class
End Namespace

Namespace DevExpress.Skins
    ''' <summary>Skins are not drawn: enabling them is accepted and has no effect.</summary>
    Public NotInheritable Class SkinManager
        Public Shared Sub EnableFormSkins()
        End Sub
        Public Shared Sub EnableMdiFormSkins()
        End Sub
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    ''' <summary>Keeps the chosen skin name; the look of the controls does not change.</summary>
    Public Class UserLookAndFeel
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel
        Public Property SkinName As String = ""
        Public Sub SetSkinStyle(skinName As String)
            Me.SkinName = skinName
        End Sub
    End Class
End Namespace
