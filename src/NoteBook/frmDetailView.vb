Imports System.Data.SQLite

Namespace NoteBook
''' <summary>
''' Shows the one entry whose CID the entries form put in gv_childInt: its date, title and text.
''' </summary>
Public Class frmDetailView

    ''' <summary>
    ''' The icon is set before the entry is read, so a failing database call still leaves the window
    ''' with the program's own icon.
    ''' </summary>
    Private Sub frmDetailView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Icon = System.Drawing.Icon.ExtractAssociatedIcon(Application.ExecutablePath)
        GetDetailData()
    End Sub

    ''' <summary>
    ''' Reads the ChildTable row whose CID equals gv_childInt from the database file in gv_dbName.
    ''' If no row matches, the three boxes keep whatever text they already held.
    ''' </summary>
    Private Sub GetDetailData()
        Using cn As SQLiteConnection = New SQLiteConnection(String.Format("Data Source = '{0}';Version=3;", gv_dbName))
            cn.Open()
            Using cmdTable As SQLiteCommand = New SQLiteCommand("SELECT * FROM ChildTable WHERE CID = @cid", cn)
                ' The id is passed as a query parameter rather than joined into the SQL text.
                cmdTable.Parameters.AddWithValue("@cid", gv_childInt)
                Using dr As SQLiteDataReader = cmdTable.ExecuteReader()
                    ' Only the first row is read, since CID is expected to pick out one entry.
                    If dr.Read() Then
                        tbDate.Text = dr("cDispDate").ToString()
                        tbTitle.Text = dr("cTitle").ToString()
                        rtbEntry.Text = dr("cEntry").ToString()
                    End If
                    dr.Close()
                End Using
            End Using
            cn.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Back goes straight to FrmMain, not to the entries list, and this form closes.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        FrmMain.Show()
        Me.Close()
    End Sub
End Class
End Namespace
