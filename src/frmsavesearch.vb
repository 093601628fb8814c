' Lists saved searches, and lets the user load one into a grid or delete it. dataRefresh reads the
' SavedSearch table through IMSConstring, with column 0 of DataGridView1 holding the SearchID that
' both buttons read. Loading copies db.dll to the temp folder as tempEI.accdb. It then appends the
' rows of the table named by the SearchID in SaveSearch.accdb into that copy's [Search] table, and
' reads [Search] back through searchConstring. The result goes to Obreza's grid or to a new
' frmNewWindow, and the shared dtMain, dadapter, searchData, Low_ID, High_ID and Rows are updated.
' Deleting removes the SavedSearch row and drops the matching table, then calls dataRefresh again.
Imports System.Data.OleDb

Public Class frmsavesearch
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills the list on open so that column 0 holds a SearchID before either button is used.
    ''' </summary>
    Private Sub frmsavesearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call dataRefresh()
    End Sub
    ''' <summary>
    ''' Loads the selected saved search; every failure shows a message and leaves this form open.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If Not (System.IO.File.Exists(Application.StartupPath + "\SaveSearch.accdb")) Then
            MessageBox.Show("Missing System File. Cannot Proceed.", "Missing System File  (Code 1SS).", MessageBoxButtons.OK)
            Cursor = Cursors.Default
            Exit Sub
        End If


        Try
            ' Column 0 is the SearchID, which is also the table name in SaveSearch.accdb; with no
            ' current cell this throws and the outer Catch reports it.
            Dim SearchNo As String = Me.DataGridView1.Item(0, Me.DataGridView1.CurrentCell.RowIndex).Value
            Dim SaveSearchCon As New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + Application.StartupPath + "\SaveSearch.accdb")
            ' Both branches end with a fresh copy of db.dll at the temp path, so rows inserted by
            ' an earlier load do not carry over.
            If System.IO.File.Exists(System.IO.Path.GetTempPath() + "tempEI.accdb") = True Then
                Try
                    System.IO.File.Delete(System.IO.Path.GetTempPath() + "tempEI.accdb")
                    ' Only FileNotFoundException is caught here; other IO errors fall through to
                    ' the outer Catch.
                    Dim file As System.IO.FileInfo = New System.IO.FileInfo(Application.StartupPath + "\dll\db.dll")
                    file.CopyTo(System.IO.Path.Combine(System.IO.Path.GetTempPath, "tempEI.accdb"), True)
                Catch ex As System.IO.FileNotFoundException
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try
            Else
                Try
                    Dim file As System.IO.FileInfo = New System.IO.FileInfo(Application.StartupPath + "\dll\db.dll")
                    file.CopyTo(System.IO.Path.Combine(System.IO.Path.GetTempPath, "tempEI.accdb"), True)
                Catch ex As System.IO.FileNotFoundException
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try
            End If


            ' The description column name is built by appending "ed Product Description" to type,
            ' so type must match how the source tables name that column.
            Dim fldSearch As String = "[Date],[ITC HS Code] as [ItemNo], [" + type + "ed Product Description] as [ItemDes],[Quantity] as [Qty],[Unit]," + _
                           "[Value in Indian Rupees] as [Value(INR)],[Value in US Dollar] as [Value($USD)], [Value in Euro] as [Value(€Euro)], [Rate in Indian Rupees] as [Rate(INR)], [Rate in US Dollar] as [Rate($USD)], [Rate in Euro] as [Rate(€Euro)], [Foreign Port] as [Fport], " + _
                           "[Foreign Country] as [CountName], [Indian Port] as [Port], [Mode], [ParName],[Shippers Name], [Month], [Year], [Basic Duty] as [Duty], [Total Duty], [Total Value With Duty], [Rate With Duty]"
            ' Runs on the SaveSearch.accdb connection; the IN clause makes the temp copy the
            ' target, so one statement moves rows between the two databases.
            command1 = New OleDbCommand("INSERT INTO [Search] IN '" & System.IO.Path.GetTempPath & "tempEI.accdb' Select " & fldSearch & " from [" + SearchNo + "]", SaveSearchCon)
            Try
                SaveSearchCon.Open()
                command1.ExecuteNonQuery()
                SaveSearchCon.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Exit Sub
            Finally
                SaveSearchCon.Close()
                SaveSearchCon.Dispose()
                command1.Dispose()
                GC.Collect()
            End Try

            ' With the main grid empty there is no prompt.
            If Not Obreza.DataGridView1.RowCount = 0 Then
                ' Asked only when the main grid already has rows; Yes reuses the main form, No
                ' opens a separate window.
                Dim myresult As DialogResult = MessageBox.Show("Some data in displayed in the current form." + Environment.NewLine + "If you wish to view the data in the same window click [YES]" + Environment.NewLine + "If you wish to view the data in the new window click [NO]", "", MessageBoxButtons.YesNo)
                If myresult = Windows.Forms.DialogResult.Yes Then
                    Try
                        Obreza.TabControl1.Visible = False
                        Obreza.TabControl2.Visible = False
                        Obreza.SplitContainer1.Panel1Collapsed = True
                        Obreza.SplitContainer1.Panel2Collapsed = False
                        Obreza.SplitContainer1.Visible = True
                        ' A new table is created instead of clearing the old one, so any other
                        ' binding to the previous dtMain keeps its rows.
                        dtMain = New DataTable               'new
                        searchData = New OleDb.OleDbConnection(searchConstring)
                        Obreza.DataGridView1.DataSource = Nothing
                        ' query supplies the column list, and Fill opens and closes searchData on
                        ' its own.
                        dadapter = New OleDb.OleDbDataAdapter("Select " & query & " from [Search]", searchData)
                        dadapter.Fill(dtMain)
                        Obreza.DataGridView1.DataSource = dtMain
                        Obreza.DataGridView1.Dock = DockStyle.Fill
                        ' Adding the grid to Panel2 moves it there from wherever it was parented.
                        Obreza.SplitContainer1.Panel2.Controls.Add(Obreza.DataGridView1)
                        Low_ID = 1
                        ' The upper bound is the grid count minus one; for example, 251 reported
                        ' rows give "1 — 250" in TextBox3 and set Rows to 250.
                        High_ID = Obreza.DataGridView1.Rows.Count - 1
                        Rows = High_ID
                        Obreza.FlowLayoutPanel2.Visible = True
                        Obreza.TextBox3.Text = Low_ID & " — " & High_ID
                        Obreza.TabControl1.Visible = False
                        Obreza.TabControl2.Visible = False
                        MessageBox.Show("Data Populated Successfully")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        Exit Sub
                    Finally

                    End Try

                ElseIf myresult = Windows.Forms.DialogResult.No Then
                    ' Label and Button1 are hidden, so the new window only shows the loaded data
                    ' and its entry count.
                    Dim newWindow As New frmNewWindow
                    newWindow.Label1.Text = ""
                    newWindow.Button1.Visible = False
                    newWindow.dgv1.Dock = DockStyle.Fill
                    dtMain = New DataTable               'new
                    searchData = New OleDb.OleDbConnection(searchConstring)
                    newWindow.dgv1.DataSource = Nothing
                    dadapter = New OleDb.OleDbDataAdapter("Select " & query & " from [Search]", searchData)
                    dadapter.Fill(dtMain)
                    newWindow.dgv1.DataSource = dtMain
                    newWindow.tsl1.Text = "Total No. of Entries : " & dtMain.Rows.Count
                    newWindow.dgv1.DataSource = dtMain
                    ' TopMost keeps the new window above the main form while both are open.
                    newWindow.TopMost = True
                    newWindow.Show()
                End If
            Else
                ' Same steps as the Yes branch, but without the prompt or the success message.
                Obreza.TabControl1.Visible = False
                Obreza.TabControl2.Visible = False
                Obreza.SplitContainer1.Panel1Collapsed = True
                Obreza.SplitContainer1.Panel2Collapsed = False
                Obreza.SplitContainer1.Visible = True
                dtMain = New DataTable               'new
                searchData = New OleDb.OleDbConnection(searchConstring)
                Obreza.DataGridView1.DataSource = Nothing
                dadapter = New OleDb.OleDbDataAdapter("Select " & query & " from [Search]", searchData)
                dadapter.Fill(dtMain)
                Obreza.DataGridView1.DataSource = dtMain
                Obreza.DataGridView1.Dock = DockStyle.Fill
                Obreza.SplitContainer1.Panel2.Controls.Add(Obreza.DataGridView1)
                Low_ID = 1
                High_ID = Obreza.DataGridView1.Rows.Count - 1
                Rows = High_ID
                Obreza.FlowLayoutPanel2.Visible = True
                Obreza.TextBox3.Text = Low_ID & " — " & High_ID
                Obreza.TabControl1.Visible = False
                Obreza.TabControl2.Visible = False
            End If
            ' Reached only after a load succeeds; the inner Catch blocks exit earlier and leave
            ' this form open.
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            ' Catches anything not handled inside, including a missing selection or a failed Fill
            ' in the No branch.
            MessageBox.Show("The queried data seems to be corrupted" + System.Environment.NewLine, "", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the selected saved search from both the SavedSearch list and SaveSearch.accdb.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Cursor = Cursors.WaitCursor
        If Me.DataGridView1.CurrentCell Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim SearchNo As String = Me.DataGridView1.Item(0, Me.DataGridView1.CurrentCell.RowIndex).Value
        ' "Search1" is always kept, so the list can never lose that entry through this button.
        If SearchNo = "Search1" Then
            MessageBox.Show("This is sample search data. This cannot be deleted.", "", MessageBoxButtons.OK)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Dim SaveSearchCon As New OleDb.OleDbConnection("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + Application.StartupPath + "\SaveSearch.accdb")
        Dim IMScon As New OleDb.OleDbConnection(IMSConstring)
        ' SearchID is matched through a parameter here, while the DROP below inserts SearchNo into
        ' the statement text.
        Dim IMSCmd As New OleDb.OleDbCommand("DELETE FROM [SavedSearch] WHERE [SearchID] = ?", IMScon)
        IMSCmd.Parameters.AddWithValue("@SearchID", SearchNo)
        ' The list row is removed first; if the DROP then fails, the table stays in
        ' SaveSearch.accdb with no list entry pointing to it.
        IMScon.Open()
        IMSCmd.ExecuteNonQuery()
        IMScon.Close()

        Dim DropCmd As New OleDb.OleDbCommand("DROP TABLE " & SearchNo & ";", SaveSearchCon)
        SaveSearchCon.Open()
        DropCmd.ExecuteNonQuery()
        SaveSearchCon.Close()
        ' Reloads the list so the deleted entry disappears and the current cell moves to the
        ' refreshed data.
        dataRefresh()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
    End Sub
    ''' <summary>
    ''' Rebinds DataGridView1 to a new table of saved searches with the newest ID first; SearchID is
    ''' selected first so it lands in column 0.
    ''' </summary>
    Private Sub dataRefresh()
        Dim DT As New DataTable
        Dim IMScon As New OleDbConnection(IMSConstring)
        Dim adapter As OleDbDataAdapter
        adapter = New OleDbDataAdapter("SELECT SearchID, SearchParameters, SearchDate, SearchTime FROM [SavedSearch] order by [ID] desc", IMScon)
        adapter.Fill(DT)
        DataGridView1.DataSource = DT
        ' Shows on load and also after the last deletable entry is removed, since both paths call
        ' this method.
        If DT.Rows.Count = 0 Then
            MessageBox.Show("No Data has been saved yet", "", MessageBoxButtons.OK)
        Else

        End If
    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub
End Class
