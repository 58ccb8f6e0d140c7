' Fills a three-column grid (id, display date, title) on load with the ChildTable rows whose
' cMonth and cYear match the month and year already stored in the shared globals. Blank rows
' follow the data, and every row is 30 pixels high. Clicking a data row stores its id in
' gv_childInt, shows frmDetailView and then closes this form. Back returns to FrmMain.
Imports System.Data.SQLite

Namespace NoteBook
Public Class frmViewChildeTable
    Dim tot As Integer

    ''' <summary>
    ''' An index of -1 means the click landed on a header cell, which holds no record.
    ''' </summary>
    Public Sub dgvChild_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvChild.CellMouseClick
        If e.RowIndex = -1 Or e.ColumnIndex = -1 Then
            tbMessage.Text = "No Clicking Here"
            Exit Sub
        End If
        Dim selectRow As DataGridViewRow
        selectRow = dgvChild.Rows(e.RowIndex)
        Dim str As String
        str = selectRow.Cells(0).Value.ToString
        ' Padding rows hold " " in their first cell, so clicking one only shows this message and
        ' opens nothing.
        If str Is " " Then
            tbMessage.Text = "No Data Here"
        ElseIf str Is " " Then
            Exit Sub
        Else
            tbMessage.Text = "Text Sent to RTB"
            ' The first cell holds the CID read from the database. It is converted to Integer and
            ' left in gv_childInt before frmDetailView is shown.
            Dim c As Integer = selectRow.Cells(0).Value
            gv_childInt = c
            frmDetailView.Show()
            ' Closed after the click is handled: under Mono the grid still reads the clicked cell.
            Me.BeginInvoke(New MethodInvoker(AddressOf Close))

        End If
    End Sub

    Private Sub frmViewChildTable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = System.Drawing.Icon.ExtractAssociatedIcon(Application.ExecutablePath)
        GetChildData()
    End Sub

    Sub HowMany()
        tot = dgvChild.RowCount
        tbMessage.Text = "Select Row for Detail View"
    End Sub

    Private Sub GetChildData()
        Using cn As SQLiteConnection = New SQLiteConnection(String.Format("Data Source = '{0}';Version=3;", gv_dbName))
            cn.Open()
            ' The filter values are the trimmed text set by the parent view. Only rows whose
            ' cMonth and cYear match that text exactly are returned, and with no match the grid
            ' shows only padding.
            Using cmdTable As SQLiteCommand = New SQLiteCommand("SELECT * FROM ChildTable  WHERE cMonth = @month AND cYear = @year", cn)
                cmdTable.Parameters.AddWithValue("@month", gv_parentMonth)
                cmdTable.Parameters.AddWithValue("@year", gv_parentYear)
                Using dr As SQLiteDataReader = cmdTable.ExecuteReader()
                    ' StyleDGV creates the three columns, so it must run before the first
                    ' Rows.Add.
                    StyleDGV()
                    Dim cid As Integer
                    Dim [cdate] As String
                    Dim ctitle As String

                    While dr.Read()
                        ' The CID text is converted implicitly to Integer, so a non-numeric value
                        ' throws here.
                        cid = dr("CID").ToString()
                        [cdate] = dr("cDispDate").ToString()
                        ctitle = dr("cTitle").ToString()

                        dgvChild.Rows.Add(cid, [cdate], ctitle)


                    End While
                    dr.Close()
                End Using
            End Using
            cn.Close()

            ' Seventeen blank rows follow the data whatever its count. Each sets only its first
            ' cell.
            For i As Integer = 1 To 17
                dgvChild.Rows.Add(New Object() {" "})
            Next i
            For i As Integer = 0 To dgvChild.Rows.Count - 1 Step +1
                Dim drow As DataGridViewRow
                drow = dgvChild.Rows(i)
                drow.Height = 30
            Next
        End Using
        HowMany()
        ' The padding guarantees that row 0 exists even with no matching entries, so this line
        ' never hits an index error.
        dgvChild.Rows(0).Selected = False
    End Sub
    Public Sub StyleDGV()
        dgvChild.DefaultCellStyle.Font = New Font("Bold Tahoma", 11)
        dgvChild.ColumnCount = 3
        dgvChild.Columns(0).Width = 60
        dgvChild.Columns(1).Width = 130
        dgvChild.Columns(2).Width = 490
        dgvChild.ColumnHeadersHeight = 34
        dgvChild.DefaultCellStyle.BackColor = Color.LightBlue
        dgvChild.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
        dgvChild.Columns(0).Name = "CID"
        dgvChild.Columns(1).Name = "Entry Date"
        dgvChild.Columns(2).Name = "Title"
        dgvChild.Columns(0).HeaderCell.Style.Font = New Font("Bold Tahoma", 11)
        dgvChild.Columns(1).HeaderCell.Style.Font = New Font("Bold Tahoma", 11)
        dgvChild.Columns(2).HeaderCell.Style.Font = New Font("Bold Tahoma", 11)
        dgvChild.Columns(0).HeaderCell.Style.ForeColor = Color.Blue
        dgvChild.Columns(1).HeaderCell.Style.ForeColor = Color.Blue
        dgvChild.Columns(2).HeaderCell.Style.ForeColor = Color.Blue
        ' Sorting is off, so rows stay in read order with the padding last.
        dgvChild.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvChild.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        dgvChild.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        FrmMain.Show()
        Me.Close()
    End Sub
End Class
End Namespace
