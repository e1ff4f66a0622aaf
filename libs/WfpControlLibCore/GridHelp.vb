Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' A choice dialog: the rows of a table in a grid, OK takes the chosen row(s) (a double click
''' takes the row under the mouse), Abbrechen closes without a choice. ValueID is the chosen row's
''' "ID" (the first column where the table has none); several chosen rows give their IDs joined
''' by ";".
''' </summary>
Public Class GridHelp
    Inherits Form

    Public Property ValueMultiselect As Boolean
    Public Property ValueCaptionbOK As String = "OK"
    Public Property ValueCaptionbCancel As String = "Abbrechen"
    Public Property ValueID As String = ""

    Friend ReadOnly dgvGrid As New DataGridView With {.Name = "dgvGrid", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .RowHeadersVisible = False}
    Private ReadOnly lblMssg As New Label With {.Name = "lblMssg", .Dock = DockStyle.Top, .AutoSize = True, .Padding = New Padding(4)}
    Private ReadOnly pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True, .Padding = New Padding(4)}
    Private ReadOnly bOK As New Button With {.Name = "bOK", .DialogResult = DialogResult.OK, .AutoSize = True}
    Private ReadOnly bCancel As New Button With {.Name = "bCancel", .DialogResult = DialogResult.Cancel, .AutoSize = True}

    Public Sub New()
        pnlButtons.Controls.AddRange({bCancel, bOK})
        Controls.AddRange({dgvGrid, lblMssg, pnlButtons})
        AcceptButton = bOK : CancelButton = bCancel
        MinimizeBox = False : MaximizeBox = False : ShowInTaskbar = False
        AddHandler dgvGrid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Shows the table and returns True when a row was chosen with OK. The width is kept between
    ''' MinWidth and MaxWidth (a bound of 0 is no bound); PosX and PosY of 0 centre the dialog;
    ''' Zoom is in percent. SelectedID focuses the row with that ID.
    ''' </summary>
    Public Function Run(ByVal Language As String, ByVal Caption As String, ByVal Mssg As String, ByVal dt As DataTable, ByVal SelectedID As String,
                        ByVal FormWidth As Integer, ByVal FormHeight As Integer, ByVal MinWidth As Integer, ByVal MaxWidth As Integer,
                        ByVal PosX As Integer, ByVal PosY As Integer, ByVal Zoom As Integer) As Boolean
        Text = Caption
        lblMssg.Text = Mssg : lblMssg.Visible = Mssg <> ""
        bOK.Text = ValueCaptionbOK : bCancel.Text = ValueCaptionbCancel
        If Zoom > 0 Then Font = New Font(Font.FontFamily, Font.Size * Zoom / 100)
        If MinWidth > 0 Then FormWidth = Math.Max(FormWidth, MinWidth)
        If MaxWidth > 0 Then FormWidth = Math.Min(FormWidth, MaxWidth)
        Size = New Size(FormWidth, FormHeight)
        If PosX = 0 AndAlso PosY = 0 Then
            StartPosition = FormStartPosition.CenterScreen
        Else
            StartPosition = FormStartPosition.Manual : Location = New Point(PosX, PosY)
        End If

        dgvGrid.MultiSelect = ValueMultiselect
        dgvGrid.DataSource = dt
        Dim idCol = If(dt.Columns.Contains("ID"), "ID", dt.Columns(0).ColumnName)
        AddHandler Shown, Sub()
                              For Each r As DataGridViewRow In dgvGrid.Rows
                                  If SelectedID <> "" AndAlso r.Cells(idCol).Value.ToString = SelectedID Then dgvGrid.CurrentCell = r.Cells(0)
                              Next
                          End Sub

        ValueID = ""
        If ShowDialog() <> DialogResult.OK OrElse dgvGrid.SelectedRows.Count = 0 Then Return False
        ValueID = String.Join(";", (From r As DataGridViewRow In dgvGrid.SelectedRows Order By r.Index Select v = r.Cells(idCol).Value.ToString))
        Return True
    End Function

End Class
