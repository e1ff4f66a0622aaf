' Builds a report from a SQL script file. The script is read and run against the database inside a
' transaction that is rolled back afterwards. The result and a supplied map image are packed into
' a two-table DataSet. The constructor sets that DataSet as the data source, registers the bold
' header style, and then builds a header table and a detail table whose cells share the printable
' width evenly across the query's columns. The style has to exist before InitReportTable assigns
' its name.
Imports DevExpress.XtraReports.UI
Imports WfpCommCore.C_MssgBox

Public Class R_ReportSQL
    Private sqlFilePath As String
    Private strSQLNodeTag As String = ""
    Private imgMap As Image

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub New(_sqlFilePath As String, _imgMap As Image)
        ' This call is required by the designer.
        InitializeComponent()

        sqlFilePath = _sqlFilePath
        imgMap = _imgMap

        ' Add any initialization after the InitializeComponent() call.
        Dim fiSQLFile As New System.IO.FileInfo(sqlFilePath)
        ' Only the file name, without its directory, becomes the report's display name.
        strSQLNodeTag = fiSQLFile.Name

        Me.DataSource = GetDatasource()
        ' Tables(0) is always dtReport because it is added first, so the detail band iterates over
        ' the query rows rather than the image row.
        Me.DataMember = CType(Me.DataSource, DataSet).Tables(0).TableName

        Me.DisplayName = strSQLNodeTag

        InitHeaderCaptionStyle()
        InitReportTable()
    End Sub

    Private Function GetDatasource() As DataSet
        Dim dsReport As New DataSet
        Dim dtReport As New DataTable
        Dim dtImage As New DataTable
        Dim rowImage As DataRow

        dsReport.DataSetName = "dsReport"

        ' If the file is missing, blank, or fails to run, dtReport stays an empty table with no
        ' columns, and InitReportTable then exits without building any table.
        If System.IO.File.Exists(sqlFilePath) Then
            Dim sr As New System.IO.StreamReader(sqlFilePath)

            Dim strSQL As String = ""
            strSQL = sr.ReadToEnd()
            sr.Close()

            If Trim(strSQL) <> "" Then
                ' The #ID_ACL# placeholder is substituted as plain text before execution.
                strSQL = Replace(strSQL, "#ID_ACL#", WfpCommCore.C_SharedData.ID_ACL)

                ' transaction
                WfpDALCore.C_Data.BeginTransaction()
                ' Both the success and the error path roll back, so any changes the script makes
                ' are discarded and only the fetched rows survive.
                Try
                    dtReport = WfpDALCore.C_Data.Table(strSQL)
                    WfpDALCore.C_Data.Rollback()
                Catch ex As Exception
                    WfpDALCore.C_Data.Rollback()
                    WfpCommCore.C_MssgBox.ucMssgBox("SQL Fehler:" & vbNewLine & ex.Message() & vbNewLine & vbNewLine _
                                                    & "SQL-Befehl :" & vbNewLine & strSQL, _
                                                    WfpCommCore.ucMssgBoxTyp.vbCritical, "", "")
                End Try

            End If
        End If

        ' The map is stored as a single-row, single-column byte table named dtMap, alongside the
        ' query results.
        dtImage.Columns.Add(New DataColumn("MAP_IMAGE", GetType(Byte())))
        rowImage = dtImage.NewRow()
        rowImage.Item("MAP_IMAGE") = ImagetToByte(imgMap)

        dtImage.Rows.Add(rowImage)

        dtReport.TableName = "dtReport"
        dtImage.TableName = "dtMap"

        dsReport.Tables.Add(dtReport)
        dsReport.Tables.Add(dtImage)

        Return dsReport
    End Function


    ''' <summary>
    ''' ImageConverter encodes the Image into a byte array that the report can bind as picture data.
    ''' </summary>
    Private Function ImagetToByte(ByVal img As Image) As Byte()
        Dim converter As ImageConverter
        converter = New ImageConverter()
        Return CType(converter.ConvertTo(img, GetType(Byte())), Byte())
    End Function

    Public Sub InitReportTable()
        Dim curDs As DataSet = Me.DataSource
        Dim iColCount As Integer = curDs.Tables(0).Columns.Count
        If iColCount = 0 Then Exit Sub

        ' Example: a page width of 850 with left and right margins of 100 gives 650, and 650 / 3
        ' columns = 216.67, which is stored as 217 in the Integer, so each column gets that width.
        Dim iCellWidth As Integer = (Me.PageWidth - (Me.Margins.Left + Me.Margins.Right)) / iColCount

        Dim xrTHeader As New XRTable
        xrTHeader.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100)
        xrTHeader.Height = 20
        xrTHeader.Width = (Me.PageWidth - (Me.Margins.Left + Me.Margins.Right))
        Dim xrTHRow As New XRTableRow
        xrTHRow.Width = xrTHeader.Width
        xrTHeader.Rows.Add(xrTHRow)
        xrTHeader.BeginInit()

        Dim xrTDatas As New XRTable
        xrTDatas.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 100)
        xrTDatas.Height = 20
        xrTDatas.Width = (Me.PageWidth - (Me.Margins.Left + Me.Margins.Right))
        Dim xrTDRow As New XRTableRow
        xrTDRow.Width = xrTDatas.Width
        xrTDatas.Rows.Add(xrTDRow)
        xrTDatas.BeginInit()

        ' Every cell draws its left and bottom borders, and header cells also draw the top. Only
        ' the last column adds a right border, so neighbouring cells never draw a shared edge
        ' twice.
        For i = 0 To iColCount - 1
            Dim xrHCell As New XRTableCell
            xrHCell.Width = iCellWidth
            xrHCell.Text = curDs.Tables(0).Columns(i).Caption

            Dim xrCell As New XRTableCell
            xrCell.Width = iCellWidth
            ' With a Nothing data source, the binding resolves against the report's DataSource and
            ' DataMember, using the column caption as the field name.
            xrCell.DataBindings.Add("Text", Nothing, curDs.Tables(0).Columns(i).Caption)

            If i = iColCount - 1 Then
                xrHCell.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom
                xrCell.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Right Or DevExpress.XtraPrinting.BorderSide.Bottom
            Else
                xrHCell.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Top Or DevExpress.XtraPrinting.BorderSide.Bottom
                xrCell.Borders = DevExpress.XtraPrinting.BorderSide.Left Or DevExpress.XtraPrinting.BorderSide.Bottom
            End If

            xrTHRow.Cells.Add(xrHCell)
            xrTDRow.Cells.Add(xrCell)
        Next

        ' This name must match the style registered in InitHeaderCaptionStyle.
        xrTHeader.StyleName = "HeaderColumnCaptionStyle"

        xrTHeader.EndInit()
        xrTDatas.EndInit()

        ' The header table repeats on each page, and the detail table repeats for each data row.
        Bands.Item(DevExpress.XtraReports.UI.BandKind.PageHeader).Controls.Add(xrTHeader)
        Bands.Item(DevExpress.XtraReports.UI.BandKind.Detail).Controls.Add(xrTDatas)
    End Sub

    Public Sub InitHeaderCaptionStyle()
        Dim xrRepCSingle As New XRControlStyle()
        xrRepCSingle.BackColor = System.Drawing.Color.LightGray
        xrRepCSingle.Name = "HeaderColumnCaptionStyle"

        ' The bold font reuses the report's own font name and size, so header captions match the
        ' body text apart from weight.
        Dim fn As New System.Drawing.Font(Me.Font.Name, Me.Font.Size, System.Drawing.FontStyle.Bold)

        xrRepCSingle.Font = fn
        xrRepCSingle.Padding = New DevExpress.XtraPrinting.PaddingInfo(2, 2, 2, 2, 96)
        Me.StyleSheet.AddRange(New XRControlStyle() {xrRepCSingle})
    End Sub
End Class
