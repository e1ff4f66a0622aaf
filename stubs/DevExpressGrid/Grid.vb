' Stands in for DevExpress.XtraGrid (not served): a grid control that shows the rows of its DataTable in a
' Windows Forms DataGridView, with a find panel and an auto filter row, hidden columns, sorting and grouping
' (right-click a column header), the focused row and the events that the code handles.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    ''' <summary>The grid control: hosts the DataGridView, the find panel and the filter row of its MainView.</summary>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Friend ReadOnly Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .AutoGenerateColumns = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .ReadOnly = True,
            .RowHeadersWidth = 24, .BackgroundColor = SystemColors.Window, .AllowUserToOrderColumns = True}
        Friend ReadOnly FilterRow As New Panel With {.Dock = DockStyle.Top, .Height = 22, .Visible = False}
        Friend ReadOnly FindPanel As New Panel With {.Dock = DockStyle.Top, .Height = 24, .Visible = False}
        Friend ReadOnly FindBox As New TextBox With {.Dock = DockStyle.Fill}
        Private _view As BaseView, _source As Object

        Public Sub New()
            FindPanel.Controls.Add(FindBox)
            FindPanel.Controls.Add(New Label With {.Text = "Suchen:", .Dock = DockStyle.Left, .Width = 52, .TextAlign = ContentAlignment.MiddleLeft})
            Controls.Add(Grid) : Controls.Add(FilterRow) : Controls.Add(FindPanel)
        End Sub

        Public ReadOnly Property ViewCollection As New List(Of BaseView)

        Public Property MainView As BaseView
            Get
                Return _view
            End Get
            Set(value As BaseView)
                _view = value
                If value IsNot Nothing AndAlso value.GridControl IsNot Me Then value.GridControl = Me
            End Set
        End Property

        ''' <summary>A DataTable (or a DataView, or a DataSet whose first table is shown).</summary>
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                _source = value
                If _view IsNot Nothing Then _view.Bind()
            End Set
        End Property

        Public Sub ForceInitialize()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property AllowEdit As Boolean = True
    End Class

    ''' <summary>A column of the view, bound to a field of the data source.</summary>
    Public Class GridColumn
        Friend View As GridView
        Friend FilterText As String = ""
        Private _visible As Boolean = True, _group As Integer = -1, _sort As ColumnSortOrder, _caption As String

        Public Property FieldName As String = ""
        Public Property Name As String = ""
        Public ReadOnly Property OptionsColumn As New OptionsColumn

        Public Property Caption As String
            Get
                Return If(String.IsNullOrEmpty(_caption), FieldName, _caption)
            End Get
            Set(value As String)
                _caption = value : View?.SyncColumns()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value : View?.SyncColumns()
            End Set
        End Property

        ''' <summary>Position among the grouped columns, -1 when the column is not grouped.</summary>
        Public Property GroupIndex As Integer
            Get
                Return _group
            End Get
            Set(value As Integer)
                If View IsNot Nothing Then View.SetGroupIndex(Me, value) Else _group = value
            End Set
        End Property
        Friend Sub SetGroup(value As Integer)
            _group = value
            If value >= 0 AndAlso _sort = ColumnSortOrder.None Then _sort = ColumnSortOrder.Ascending
        End Sub

        Friend Sub SetSortSilently(value As ColumnSortOrder)
            _sort = value
        End Sub

        Public Property SortOrder As ColumnSortOrder
            Get
                Return _sort
            End Get
            Set(value As ColumnSortOrder)
                _sort = value : View?.ApplySort()
            End Set
        End Property
    End Class

    Public Class GridColumnCollection
        Inherits ObjectModel.Collection(Of GridColumn)
        Private ReadOnly view As GridView
        Friend Sub New(view As GridView)
            Me.view = view
        End Sub

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function AddField(fieldName As String) As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName, .Name = "col" & fieldName}
            Add(c)
            Return c
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            item.View = view
            MyBase.InsertItem(index, item)
            view.RebuildColumns()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).View = Nothing
            MyBase.RemoveItem(index)
            view.RebuildColumns()
        End Sub
        ''' <summary>Removing the columns also drops the filter that refers to them.</summary>
        Protected Overrides Sub ClearItems()
            For Each c In Me : c.View = Nothing : Next
            MyBase.ClearItems()
            view.ClearFilter()
            view.RebuildColumns()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
        Public Sub New(prevFocusedRowHandle As Integer, focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle : Me.FocusedRowHandle = focusedRowHandle
        End Sub
    End Class

    ''' <summary>Lets a handler refuse to leave the focused row.</summary>
    Public Class RowAllowEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public Property Allow As Boolean
        Public Sub New(rowHandle As Integer, allow As Boolean)
            Me.RowHandle = rowHandle : Me.Allow = allow
        End Sub
    End Class

    Public MustInherit Class BaseView
        Inherits DevExpress.Utils.DesignComponent
        Private _grid As GridControl

        Public Property Name As String = ""
        Public Property Tag As Object

        Public Property GridControl As GridControl
            Get
                Return _grid
            End Get
            Set(value As GridControl)
                _grid = value
                If value IsNot Nothing Then
                    If value.MainView IsNot Me Then value.MainView = Me
                    Attach()
                    Bind()
                End If
            End Set
        End Property

        Friend MustOverride Sub Attach()
        Friend MustOverride Sub Bind()
    End Class

    Public MustInherit Class ColumnView
        Inherits BaseView
    End Class

    ''' <summary>Options whose change is shown at once.</summary>
    Public Class ViewOptions
        Friend Changed As Action
        Protected Sub SetValue(Of T)(ByRef field As T, value As T)
            field = value : Changed?.Invoke()
        End Sub
    End Class

    Public Class ColumnViewOptionsBehavior
        Inherits ViewOptions
        Private _ro As Boolean, _editable As Boolean = True
        Public Property AllowIncrementalSearch As Boolean
        Public Property [ReadOnly] As Boolean
            Get
                Return _ro
            End Get
            Set(value As Boolean)
                SetValue(_ro, value)
            End Set
        End Property
        Public Property Editable As Boolean
            Get
                Return _editable
            End Get
            Set(value As Boolean)
                SetValue(_editable, value)
            End Set
        End Property
    End Class

    Public Class ColumnViewOptionsFind
        Inherits ViewOptions
        Private _always As Boolean
        Public Property AlwaysVisible As Boolean
            Get
                Return _always
            End Get
            Set(value As Boolean)
                SetValue(_always, value)
            End Set
        End Property
    End Class

    Public Class ColumnViewOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum DrawFocusRectStyle
        None = 0
        CellFocus = 1
        RowFocus = 2
        RowFullFocus = 3
    End Enum

    Public Class GridOptionsView
        Inherits ViewOptions
        Private _filterRow As Boolean, _autoWidth As Boolean = True
        Public Property ShowFooter As Boolean
        Public Property ShowAutoFilterRow As Boolean
            Get
                Return _filterRow
            End Get
            Set(value As Boolean)
                SetValue(_filterRow, value)
            End Set
        End Property
        Public Property ColumnAutoWidth As Boolean
            Get
                Return _autoWidth
            End Get
            Set(value As Boolean)
                SetValue(_autoWidth, value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The rows of the data source after the filter (ActiveFilterString, the filter row and the find panel)
    ''' and in the sort order (grouped columns first). Row handles 0..DataRowCount-1 are these rows in order.
    ''' </summary>
    Public Class GridView
        Inherits ColumnView

        Private dv As DataView
        Private _focused As Integer = GridControl.InvalidRowHandle
        Private syncing As Boolean
        Private _filter As String = "", _find As String = ""

        Public Event ColumnFilterChanged(sender As Object, e As EventArgs)
        Public Event FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs)
        Public Event BeforeLeaveRow(sender As Object, e As RowAllowEventArgs)

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsBehavior As New ColumnViewOptionsBehavior
        Public ReadOnly Property OptionsFind As New ColumnViewOptionsFind
        Public ReadOnly Property OptionsSelection As New ColumnViewOptionsSelection
        Public ReadOnly Property OptionsView As New GridOptionsView
        Public Property FocusRectStyle As DrawFocusRectStyle

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            OptionsBehavior.Changed = AddressOf ApplyOptions
            OptionsFind.Changed = AddressOf ApplyOptions
            OptionsView.Changed = AddressOf ApplyOptions
        End Sub

        Private ReadOnly Property Grid As DataGridView
            Get
                Return GridControl?.Grid
            End Get
        End Property

#Region "Data"
        Friend Overrides Sub Bind()
            If GridControl Is Nothing Then Return
            Dim src = GridControl.DataSource
            Dim t As DataTable = If(TryCast(src, DataTable), If(TryCast(src, DataView)?.Table, TryCast(src, DataSet)?.Tables.Cast(Of DataTable).FirstOrDefault()))
            syncing = True
            dv = If(t Is Nothing, Nothing, New DataView(t))
            If t IsNot Nothing AndAlso Columns.Count = 0 Then
                For Each dc As DataColumn In t.Columns : Columns.AddField(dc.ColumnName) : Next
            End If
            Grid.DataSource = dv
            syncing = False
            ApplyFilter(False)
            MoveFocus(If(DataRowCount > 0, 0, GridControl.InvalidRowHandle), False)
        End Sub

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return If(dv Is Nothing, 0, dv.Count)
            End Get
        End Property

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Return If(dv IsNot Nothing AndAlso rowHandle >= 0 AndAlso rowHandle < dv.Count, dv(rowHandle).Row, Nothing)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            Dim r = GetDataRow(rowHandle)
            Return If(r Is Nothing OrElse column Is Nothing OrElse Not r.Table.Columns.Contains(column.FieldName), Nothing, r(column.FieldName))
        End Function

        Public Function GetRowCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            Dim v = GetRowCellValue(rowHandle, column)
            Return If(v Is Nothing OrElse TypeOf v Is DBNull, "", If(TypeOf v Is Byte(), "", v.ToString()))
        End Function

        ''' <summary>First row from startRowHandle on whose cell shows the text; InvalidRowHandle if none.</summary>
        Public Function LocateByDisplayText(startRowHandle As Integer, column As GridColumn, text As String) As Integer
            For h = Math.Max(startRowHandle, 0) To DataRowCount - 1
                If GetRowCellDisplayText(h, column) = text Then Return h
            Next
            Return GridControl.InvalidRowHandle
        End Function

        ''' <summary>Visible columns in the order they are shown.</summary>
        Public ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Dim g = Grid
                Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) If(g IsNot Nothing AndAlso Columns.IndexOf(c) < g.Columns.Count, g.Columns(Columns.IndexOf(c)).DisplayIndex, Columns.IndexOf(c))).ToList()
            End Get
        End Property
#End Region

#Region "Focus"
        Public Property FocusedRowHandle As Integer
            Get
                Return _focused
            End Get
            Set(value As Integer)
                MoveFocus(value, True)
            End Set
        End Property

        Private Function MoveFocus(h As Integer, askLeave As Boolean) As Boolean
            If h = _focused Then SyncCurrent() : Return True
            If askLeave AndAlso _focused >= 0 Then
                Dim e As New RowAllowEventArgs(_focused, True)
                RaiseEvent BeforeLeaveRow(Me, e)
                If Not e.Allow Then SyncCurrent() : Return False
            End If
            Dim old = _focused
            _focused = h
            SyncCurrent()
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(old, h))
            Return True
        End Function

        ''' <summary>Puts the DataGridView's current row on the focused row.</summary>
        Private Sub SyncCurrent()
            Dim g = Grid
            If g Is Nothing Then Return
            Dim was = syncing
            syncing = True
            Try
                If _focused >= 0 AndAlso _focused < g.Rows.Count Then
                    Dim col = g.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).FirstOrDefault()
                    If col IsNot Nothing AndAlso (g.CurrentCell Is Nothing OrElse g.CurrentCell.RowIndex <> _focused) Then g.CurrentCell = g.Rows(_focused).Cells(col.Index)
                    If g.SelectedRows.Count <> 1 OrElse Not g.Rows(_focused).Selected Then
                        g.ClearSelection()
                        g.Rows(_focused).Selected = True
                    End If
                ElseIf _focused < 0 AndAlso g.CurrentCell IsNot Nothing Then
                    g.CurrentCell = Nothing
                End If
            Catch ex As InvalidOperationException
            Finally
                syncing = was
            End Try
        End Sub

        Private Sub Grid_CurrentCellChanged(sender As Object, e As EventArgs)
            If syncing OrElse Grid.CurrentCell Is Nothing Then Return
            Dim h = Grid.CurrentCell.RowIndex
            If h <> _focused AndAlso Not MoveFocus(h, True) Then Grid.BeginInvoke(New Action(AddressOf SyncCurrent))
        End Sub
#End Region

#Region "Filter, sort, group"
        ''' <summary>
        ''' The filter as a DataView row filter ([Field] = 'x', AND, OR, LIKE, &lt;, &gt;); the functions
        ''' Contains, StartsWith and EndsWith([Field], 'x') are also understood.
        ''' </summary>
        Public Property ActiveFilterString As String
            Get
                Return _filter
            End Get
            Set(value As String)
                _filter = If(value, "")
                ApplyFilter(True)
            End Set
        End Property

        Public Sub ClearColumnsFilter()
            _filter = ""
            For Each c In Columns : c.FilterText = "" : Next
            ApplyFilter(True)
        End Sub

        Friend Sub ClearFilter()
            _filter = ""
        End Sub

        Private Shared Function Esc(s As String) As String
            Return String.Concat(s.Select(Function(ch) If("[]*%".Contains(ch), "[" & ch & "]", If(ch = "'"c, "''", ch.ToString()))))
        End Function

        Private Shared Function AsText(field As String) As String
            Return "Convert([" & field & "], 'System.String')"
        End Function

        Private Sub ApplyFilter(raise As Boolean)
            If dv Is Nothing Then Return
            Dim parts As New List(Of String)
            If _filter <> "" Then
                parts.Add("(" & Regex.Replace(_filter, "(Contains|StartsWith|EndsWith)\(\s*\[([^\]]+)\]\s*,\s*'((?:[^']|'')*)'\s*\)",
                    Function(m) AsText(m.Groups(2).Value) & " LIKE '" & If(m.Groups(1).Value = "StartsWith", "", "%") &
                        Esc(m.Groups(3).Value.Replace("''", "'")) & If(m.Groups(1).Value = "EndsWith", "", "%") & "'", RegexOptions.IgnoreCase) & ")")
            End If
            For Each c In Columns.Where(Function(x) x.FilterText <> "")
                parts.Add(AsText(c.FieldName) & " LIKE '%" & Esc(c.FilterText) & "%'")
            Next
            If _find <> "" Then
                Dim vis = VisibleColumns.Where(Function(c) dv.Table.Columns.Contains(c.FieldName) AndAlso dv.Table.Columns(c.FieldName).DataType IsNot GetType(Byte()))
                If vis.Any() Then parts.Add("(" & String.Join(" OR ", vis.Select(Function(c) AsText(c.FieldName) & " LIKE '%" & Esc(_find) & "%'")) & ")")
            End If
            Dim was = syncing
            syncing = True
            dv.RowFilter = String.Join(" AND ", parts)
            syncing = was
            ApplySort()
            If raise Then
                If _focused >= DataRowCount OrElse (_focused < 0 AndAlso DataRowCount > 0) Then MoveFocus(If(DataRowCount > 0, 0, GridControl.InvalidRowHandle), False) Else SyncCurrent()
                RaiseEvent ColumnFilterChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Friend Sub ApplySort()
            If dv Is Nothing Then Return
            Dim cols = GroupedColumns.Concat(Columns.Where(Function(c) c.GroupIndex < 0 AndAlso c.SortOrder <> ColumnSortOrder.None))
            Dim was = syncing
            syncing = True
            dv.Sort = String.Join(", ", cols.Where(Function(c) dv.Table.Columns.Contains(c.FieldName)).Select(Function(c) "[" & c.FieldName & "]" & If(c.SortOrder = ColumnSortOrder.Descending, " DESC", " ASC")))
            syncing = was
            SyncColumns()
            SyncCurrent()
        End Sub

        Public ReadOnly Property GroupedColumns As List(Of GridColumn)
            Get
                Return Columns.Where(Function(c) c.GroupIndex >= 0).OrderBy(Function(c) c.GroupIndex).ToList()
            End Get
        End Property

        Public ReadOnly Property GroupCount As Integer
            Get
                Return GroupedColumns.Count
            End Get
        End Property

        Friend Sub SetGroupIndex(col As GridColumn, index As Integer)
            Dim list = GroupedColumns
            list.Remove(col)
            If index >= 0 Then list.Insert(Math.Min(index, list.Count), col)
            col.SetGroup(-1)
            For i = 0 To list.Count - 1 : list(i).SetGroup(i) : Next
            ApplySort()
        End Sub

        Public Sub ClearGrouping()
            For Each c In Columns : c.SetGroup(-1) : Next
            ApplySort()
        End Sub
#End Region

#Region "Display"
        Friend Overrides Sub Attach()
            Dim gc = GridControl
            RemoveHandler gc.Grid.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
            AddHandler gc.Grid.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
            AddHandler gc.Grid.ColumnHeaderMouseClick, AddressOf Grid_HeaderClick
            AddHandler gc.Grid.DataError, Sub(s, e) e.ThrowException = False
            AddHandler gc.Grid.MouseUp, Sub(s, e) SyncCurrent()
            AddHandler gc.Grid.Scroll, Sub(s, e) PlaceFilterBoxes()
            AddHandler gc.Grid.ColumnWidthChanged, Sub(s, e) PlaceFilterBoxes()
            AddHandler gc.Grid.ColumnDisplayIndexChanged, Sub(s, e) PlaceFilterBoxes()
            AddHandler gc.Grid.Layout, Sub(s, e) PlaceFilterBoxes()
            AddHandler gc.Grid.DataBindingComplete, Sub(s, e) PlaceFilterBoxes()
            AddHandler gc.FindBox.TextChanged, Sub(s, e)
                                                   _find = gc.FindBox.Text
                                                   FilterTyped(gc.FindBox)
                                               End Sub
            RebuildColumns()
            ApplyOptions()
        End Sub

        ''' <summary>Applies a typed filter; the box keeps the focus when the handlers moved it away.</summary>
        Private Sub FilterTyped(tb As TextBox)
            ApplyFilter(True)
            If Not tb.Focused Then tb.Focus() : tb.SelectionStart = tb.TextLength
        End Sub

        Private Sub ApplyOptions()
            Dim gc = GridControl
            If gc Is Nothing Then Return
            gc.Grid.ReadOnly = OptionsBehavior.ReadOnly OrElse Not OptionsBehavior.Editable
            gc.FindPanel.Visible = OptionsFind.AlwaysVisible
            gc.FilterRow.Visible = OptionsView.ShowAutoFilterRow
            gc.Grid.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
        End Sub

        ''' <summary>One DataGridView column and one filter box per GridColumn.</summary>
        Friend Sub RebuildColumns()
            Dim g = Grid
            If g Is Nothing Then Return
            Dim was = syncing
            syncing = True
            g.Columns.Clear()
            GridControl.FilterRow.Controls.Clear()
            For Each c In Columns
                g.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = c.FieldName, .Name = c.FieldName, .SortMode = DataGridViewColumnSortMode.Programmatic})
                Dim col = c, tb As New TextBox With {.Text = c.FilterText}
                AddHandler tb.TextChanged, Sub(s, e)
                                               col.FilterText = tb.Text
                                               FilterTyped(tb)
                                           End Sub
                GridControl.FilterRow.Controls.Add(tb)
            Next
            syncing = was
            SyncColumns()
        End Sub

        Friend Sub SyncColumns()
            Dim g = Grid
            If g Is Nothing OrElse g.Columns.Count <> Columns.Count Then Return
            For i = 0 To Columns.Count - 1
                Dim c = Columns(i), dc = g.Columns(i)
                dc.Visible = c.Visible
                dc.HeaderText = If(c.GroupIndex >= 0, "[Gruppe " & (c.GroupIndex + 1) & "] ", "") & c.Caption
                dc.HeaderCell.SortGlyphDirection = If(c.SortOrder = ColumnSortOrder.Ascending, SortOrder.Ascending, If(c.SortOrder = ColumnSortOrder.Descending, SortOrder.Descending, SortOrder.None))
            Next
            For Each c In GroupedColumns : g.Columns(Columns.IndexOf(c)).DisplayIndex = c.GroupIndex : Next
            PlaceFilterBoxes()
        End Sub

        Private Sub PlaceFilterBoxes()
            Dim g = Grid
            If g Is Nothing Then Return
            Dim boxes = GridControl.FilterRow.Controls
            For i = 0 To Math.Min(boxes.Count, g.Columns.Count) - 1
                Dim r = g.GetColumnDisplayRectangle(i, False)
                boxes(i).Visible = g.Columns(i).Visible AndAlso r.Width > 0
                If boxes(i).Visible Then boxes(i).SetBounds(r.X, 0, r.Width, GridControl.FilterRow.Height)
            Next
        End Sub

        ''' <summary>Left click sorts by the column; right click offers grouping by it.</summary>
        Private Sub Grid_HeaderClick(sender As Object, e As DataGridViewCellMouseEventArgs)
            If e.ColumnIndex < 0 OrElse e.ColumnIndex >= Columns.Count Then Return
            Dim c = Columns(e.ColumnIndex)
            If e.Button = MouseButtons.Left Then
                Dim order = If(c.SortOrder = ColumnSortOrder.Ascending, ColumnSortOrder.Descending, ColumnSortOrder.Ascending)
                For Each x In Columns.Where(Function(o) o.GroupIndex < 0) : x.SetSortSilently(ColumnSortOrder.None) : Next
                c.SortOrder = order
            ElseIf e.Button = MouseButtons.Right Then
                Dim menu As New ContextMenuStrip
                If c.GroupIndex < 0 Then
                    menu.Items.Add("Nach dieser Spalte gruppieren", Nothing, Sub() c.GroupIndex = GroupCount)
                Else
                    menu.Items.Add("Gruppierung aufheben", Nothing, Sub() c.GroupIndex = -1)
                End If
                menu.Items.Add("Alle Gruppierungen aufheben", Nothing, Sub() ClearGrouping())
                menu.Show(Grid, Grid.PointToClient(Control.MousePosition))
            End If
        End Sub

        Public Sub BestFitColumns()
            If Grid IsNot Nothing AndAlso Grid.IsHandleCreated AndAlso Not OptionsView.ColumnAutoWidth Then Grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
            PlaceFilterBoxes()
        End Sub
#End Region

#Region "Export"
        Public Sub ExportToPdf(filePath As String)
            GridExport.Write(Me, filePath, "pdf")
        End Sub
        Public Sub ExportToXlsx(filePath As String)
            GridExport.Write(Me, filePath, "xlsx")
        End Sub
        Public Sub ExportToXls(filePath As String)
            GridExport.Write(Me, filePath, "xls")
        End Sub
        Public Sub ExportToHtml(filePath As String)
            GridExport.Write(Me, filePath, "html")
        End Sub
        Public Sub ExportToMht(filePath As String)
            GridExport.Write(Me, filePath, "mht")
        End Sub
        Public Sub ExportToText(filePath As String)
            GridExport.Write(Me, filePath, "txt")
        End Sub
        Public Sub ExportToRtf(filePath As String)
            GridExport.Write(Me, filePath, "rtf")
        End Sub
#End Region
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.BandedGrid
    Public Class BandedGridView
        Inherits GridView
    End Class
End Namespace
