' Lists every ParentTable row (id, month, year) in a grid on load, followed by blank rows, with
' every row 30 pixels high. Clicking a data row stores its id, month and year as trimmed text in
' the shared globals, shows frmViewChildeTable and closes this form. The child view then reads
' that month and year to filter its entries. Back returns to FrmMain.
Imports System.Data.SQLite

Namespace NoteBook
Public Class frmViewParentTable

    Dim tot As Integer
    Public Sub dgvParent_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvParent.CellMouseClick
        ' An index of -1 means the click was on a header cell rather than on a record.
        If e.RowIndex = -1 Or e.ColumnIndex = -1 Then
            tbMessage.Text = "No Clicking Here"
            Exit Sub
        End If
        Dim selectRow As DataGridViewRow
        selectRow = dgvParent.Rows(e.RowIndex)
        Dim str As String
        str = selectRow.Cells(0).Value.ToString
        ' Padding rows carry " " in their first cell, so clicking one reports no data and opens
        ' nothing.
        If str Is " " Then
            tbMessage.Text = "No Data Here"
        ElseIf str Is " " Then
            Exit Sub

        Else
            ' The PID becomes an Integer here and then trimmed text, because gv_parentInt is a
            ' String.
            Dim p As Integer = selectRow.Cells(0).Value
            gv_parentInt = p.ToString.Trim
            str = selectRow.Cells(1).Value.ToString
            ' The trimmed month and year become the exact values the child view binds to @month
            ' and @year. For example, "May " is stored as "May", which matches only a cMonth
            ' stored as "May".
            gv_parentMonth = str.Trim
            str = selectRow.Cells(2).Value.ToString
            gv_parentYear = str.Trim
            frmViewChildeTable.Show()
            ' Closed after the click is handled: under Mono the grid still reads the clicked cell.
            Me.BeginInvoke(New MethodInvoker(AddressOf Close))

        End If
    End Sub

    Private Sub frmViewParentTable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = System.Drawing.Icon.ExtractAssociatedIcon(Application.ExecutablePath)
        GetParentData()
    End Sub

    Sub HowMany()
        tot = dgvParent.RowCount
        tbMessage.Text = "Select Month to View Entries"

    End Sub

    Private Sub GetParentData()
        Using cn As SQLiteConnection = New SQLiteConnection(String.Format("Data Source = '{0}';Version=3;", gv_dbName))
            cn.Open()
            ' Every parent row is read with no filter, in the order SQLite returns them.
            Using cmdTable As SQLiteCommand = New SQLiteCommand("Select * FROM ParentTable", cn)
                Using dr As SQLiteDataReader = cmdTable.ExecuteReader()
                    ' Columns must exist before Rows.Add, so styling, which creates all three,
                    ' runs before the first row is read.
                    StyleDGV()

                    Dim pid As Integer
                    Dim pmonth As String
                    Dim pyear As String

                    While dr.Read() ' Read Bool Valued return every row of record for this query 
                        ' The PID text is converted implicitly to Integer, so a non-numeric value
                        ' throws here.
                        pid = dr("PID").ToString()
                        pmonth = dr("pMonth").ToString
                        pyear = dr("pYear").ToString()

                        dgvParent.Rows.Add(pid, pmonth, pyear)


                    End While
                    dr.Close()
                End Using
            End Using
            cn.Close()

            ' Fourteen blank rows are appended however many records were read. Only their first
            ' cell is set.
            For i As Integer = 1 To 14
                dgvParent.Rows.Add(New Object() {" "})
            Next i
            For i As Integer = 0 To dgvParent.Rows.Count - 1 Step +1
                Dim drow As DataGridViewRow
                drow = dgvParent.Rows(i)
                drow.Height = 30
            Next
        End Using
        HowMany()
        ' Row 0 always exists because of the padding, even when ParentTable is empty, so this can
        ' safely clear the first row's selection.
        dgvParent.Rows(0).Selected = False
    End Sub

    Public Sub StyleDGV()
        dgvParent.DefaultCellStyle.Font = New Font("Bold Tahoma", 11)
        dgvParent.ColumnCount = 3
        dgvParent.Columns(0).Width = 60
        dgvParent.Columns(1).Width = 138
        dgvParent.Columns(2).Width = 138
        dgvParent.DefaultCellStyle.BackColor = Color.LightBlue
        dgvParent.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
        dgvParent.ColumnHeadersHeight = 34
        dgvParent.Columns(0).Name = "PID"
        dgvParent.Columns(1).Name = "Month"
        dgvParent.Columns(2).Name = "Year"
        dgvParent.Columns(0).HeaderCell.Style.Font = New Font("Bold Tahoma", 11)
        dgvParent.Columns(1).HeaderCell.Style.Font = New Font("Bold Tahoma", 11)
        dgvParent.Columns(2).HeaderCell.Style.Font = New Font("Bold Tahoma", 11)
        dgvParent.Columns(0).HeaderCell.Style.ForeColor = Color.Blue
        dgvParent.Columns(1).HeaderCell.Style.ForeColor = Color.Blue
        dgvParent.Columns(2).HeaderCell.Style.ForeColor = Color.Blue
        ' Sorting is disabled so rows keep read order, with padding rows at the end.
        dgvParent.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvParent.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvParent.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        FrmMain.Show()
        Me.Close()
    End Sub
End Class
End Namespace
