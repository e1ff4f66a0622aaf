Imports DevExpress.XtraReports.UI

Public Class R_MapGrid
    Inherits XtraReport

    Public Sub New()
        InitializeComponent()
    End Sub

    ' The call with the grid control (bbiReport): its table, put in a data set when it has none, and its main view.
    Public Sub New(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal imgKarte As Image)
        Me.New(InDataSet(gc.DataSource), gc.MainView, imgKarte)
    End Sub

    Private Shared Function InDataSet(ByVal dt As DataTable) As DataSet
        If dt IsNot Nothing AndAlso dt.DataSet Is Nothing Then
            Dim ds As New DataSet
            ds.Tables.Add(dt)
        End If
        Return dt?.DataSet
    End Function

    Public Sub New(gridData As DataSet, ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal imgKarte As Image)
        InitializeComponent()

        If gv.Columns.Count > 0 Then
            Dim listcol As New ArrayList

            DataSource = gridData
            DataMember = gridData.Tables(0).TableName

            ' Grouped columns are walked from last to first; i indents each group label by 20 per
            ' level.
            For i = gv.GroupCount - 1 To 0 Step -1
                InsertGroupBand(gv.GroupedColumns(i), i)
            Next

            For i = 0 To gv.Columns.Count - 1
                If gv.Columns(i).Visible Then
                    ' Grouped columns are left out of the table because their values already
                    ' appear in the group headers.
                    If gv.Columns(i).GroupIndex < 0 Then
                        ' The field name serves as both the header text and the binding field.
                        listcol.Add(New String() {gv.Columns(i).FieldName, gv.Columns(i).FieldName})
                    End If
                End If
            Next

            InitTables(listcol)

        End If

        ' The map image is set even when the grid has no columns.
        xrpbImageAll.Image = imgKarte

    End Sub

    Private Sub InsertGroupBand(ByVal gridColumn As DevExpress.XtraGrid.Columns.GridColumn, ByVal i As Integer)

        Dim groupHeaderBand As New GroupHeaderBand()
        groupHeaderBand.Height = 25
        groupHeaderBand.RepeatEveryPage = True

        ' Create a label to display a grouping key value. With no data source given, it binds through
        ' the report's DataSource and DataMember, as the table cells do.
        Dim label As New XRLabel()
        label.DataBindings.Add("Text", Nothing, gridColumn.FieldName)
        label.Size = New Drawing.Size(300, 25)
        label.Location = New Drawing.Point(0 + i * 20, 0)
        label.BackColor = Drawing.Color.Beige
        groupHeaderBand.Controls.Add(label)

        ' Create a group by the column's field with the column's sort order.
        Dim groupFields As GroupField
        ' Any order other than Ascending, including none, becomes Descending.
        If gridColumn.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending Then
            groupFields = New GroupField(gridColumn.FieldName, DevExpress.XtraReports.UI.XRColumnSortOrder.Ascending)
        Else
            groupFields = New GroupField(gridColumn.FieldName, DevExpress.XtraReports.UI.XRColumnSortOrder.Descending)
        End If

        groupHeaderBand.GroupFields.Add(groupFields)

        ' Insert a group header band to the report bands collection.
        Bands.Add(groupHeaderBand)
    End Sub

    Public Sub InitTables(ByVal columns As ArrayList)

        Dim columnAnzahl As Integer = columns.Count
        ' No column left for the table (all grouped or hidden): the report has no tables.
        If columnAnzahl = 0 Then Exit Sub
        Dim gesamtbreite As Integer = PageWidth - (Margins.Left + Margins.Right)
        ' Example: 827 - (50 + 50) = 727 wide; 4 columns give 181 each, leaving 3 units unused.
        Dim einzelbreite As Integer = gesamtbreite \ columnAnzahl

        Dim myTable As New XRTable
        Dim headerRow As New XRTableRow
        Dim datenTable As New XRTable
        Dim datenRow As New XRTableRow

        For x As Integer = 0 To columnAnzahl - 1
            Dim cellHead As New XRTableCell()
            cellHead.Width = einzelbreite
            cellHead.Text = columns(x)(0).ToString
            headerRow.Cells.Add(cellHead)

            Dim cell As New XRTableCell()
            cell.Width = einzelbreite
            ' With no data source given, the cell binds through the report's DataSource and
            ' DataMember.
            cell.DataBindings.Add("Text", Nothing, columns(x)(1).ToString)
            datenRow.Cells.Add(cell)
        Next

        myTable.Rows.Add(headerRow)
        myTable.Width = gesamtbreite
        myTable.Borders = DevExpress.XtraPrinting.BorderSide.All
        myTable.BackColor = Drawing.Color.LightGray

        datenTable.Rows.Add(datenRow)
        datenTable.Width = gesamtbreite
        datenTable.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom

        Me.Bands(BandKind.PageHeader).Controls.Add(myTable)
        Me.Bands(BandKind.Detail).Controls.Add(datenTable)

    End Sub

End Class
