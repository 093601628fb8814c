' Keeps a history of searches and a list of bookmarked queries, both as rows in the History and
' BookMark tables reached through IMSConstring. A background worker inserts a History row for each
' search and then copies the temporary database file tempEI.accdb into the History folder, naming
' the copy after the new row's ID. The history tree uses that ID as each node's Name, so viewing
' or deleting a node finds the matching file. Viewing copies the snapshot back over the temporary
' file and resets paging before the grid is shown again. Bookmarks store the query fields
' themselves, with no file.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System.Net.Mail
Imports System.Windows.Forms.ComboBox
Imports System.Windows.Forms.ListBox
Imports Microsoft.Reporting.WinForms

Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a readable summary of the current query from the form controls. Each included part
    ''' ends in ", ". Mode is always added, so the string is never empty before the final trim.
    ''' </summary>
    Public Function SearchParams() As String
        Dim _selectedparameters As String = ""
        If RadioButton1.Checked = True Then
            _selectedparameters = _selectedparameters & "Export, "
        End If
        If RadioButton2.Checked = True Then
            _selectedparameters = _selectedparameters & "Import, "
        End If
        If TextBox1.Text <> "" Then
            _selectedparameters = _selectedparameters & "Chapter" & " - " & TextBox1.Text & ", "
        End If
        If TextBox2.Text <> "" Then
            _selectedparameters = _selectedparameters & " Item like" & " - " & TextBox2.Text & ", "
        End If
        If mode.SelectedIndex > 0 Then
            _selectedparameters = _selectedparameters & "Mode" & " - " & mode.Text & ", "
        Else
            _selectedparameters = _selectedparameters & " Mode" & " - " & "All" & ", "
        End If
        Dim cn As String = ""
        If ListBox1.SelectedItems.Count > 0 Then
            ' Joins the selected countries with commas. For example, India and China give
            ' "India,China,", and the Substring below removes the last comma. The Count check
            ' guarantees at least one character to remove.
            For Each item In ListBox1.SelectedItems
                cn += item.ToString + ","
            Next
            cn = cn.Substring(0, cn.Length - 1)
            _selectedparameters = _selectedparameters + " Country - " + cn + ", "
        End If

        If ListBox2.SelectedItems.Count > 0 Then
            cn = ""
            For Each item In ListBox2.SelectedItems
                cn += item.ToString + ","
            Next
            cn = cn.Substring(0, cn.Length - 1)
            _selectedparameters = _selectedparameters + " Port - " + cn + ", "
        End If
        ' Removes the trailing ", " left by the last part. For example, Export checked, chapter
        ' "09" and mode index 0 give "Export, Chapter - 09,  Mode - All".
        _selectedparameters = _selectedparameters.Substring(0, _selectedparameters.Length - 2)
        ' The date range is written in its shortest form when the years match. The same month
        ' gives ",Jan,2020", and different months give ",Jan to Mar,2020". When the years differ,
        ' both branches write the full from-to form.
        If syear.Text = eyear.Text Then
            If smonth.Text = emonth.Text Then
                _selectedparameters = _selectedparameters & "," & smonth.Text & "," & syear.Text
            Else
                _selectedparameters = _selectedparameters & "," & smonth.Text & " to " & emonth.Text & "," & eyear.Text
            End If
        Else
            If smonth.Text = emonth.Text Then
                _selectedparameters = _selectedparameters & "," & smonth.Text & "," & syear.Text & " to " & emonth.Text & "," & eyear.Text
            Else
                _selectedparameters = _selectedparameters & "," & smonth.Text & "," & syear.Text & " to " & emonth.Text & "," & eyear.Text
            End If
        End If
        _selectedparameters = _selectedparameters & "," & smonth.Text & "," & syear.Text & " to " & emonth.Text & "," & eyear.Text
        _selectedparameters = _selectedparameters.Trim
        Dim searchText = _selectedparameters
        Return searchText
    End Function


    ''' <summary>
    ''' Runs on the worker thread and does nothing unless the temporary database file exists. It
    ''' stores the value of SearchParameters with today's date only, with no time part.
    ''' </summary>
    Private Sub bgw_HistoryUpdate_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_HistoryUpdate.DoWork
        If File.Exists(System.IO.Path.GetTempPath() & "tempEI.accdb") = True Then
            Dim dt As New DataTable()
            connIMS = New OleDbConnection(IMSConstring)
            command1 = New OleDbCommand("Insert into [History](SearchParameters, SearchDate) Values(?, ?)", connIMS)
            ' If() turns Nothing into an empty string, so the first positional placeholder always
            ' gets a value.
            command1.Parameters.AddWithValue("?", If(SearchParameters, ""))
            command1.Parameters.Add("?", OleDbType.Date).Value = Date.Now.Date
            connIMS.Open()
            ' Open either succeeds or throws, so the state is already Open and the loop leaves on
            ' its first pass.
            While True
                If connIMS.State.ToString = "Open" Then
                    Dim dbr As OleDbDataReader = command1.ExecuteReader
                    Exit While
                End If
            End While
            connIMS.Close()
            connIMS.Dispose()
            command1.Dispose()
            GC.Collect()
            connIMS = New OleDbConnection(IMSConstring)
            ' Takes the highest ID after the insert, which is the row just added. The snapshot
            ' file is named after it.
            adapter = New OleDbDataAdapter("SELECT top 1 [ID] FROM [History] order by [ID] desc", connIMS)
            adapter.Fill(dt)
            Dim historyFile As New FileInfo(System.IO.Path.GetTempPath() & "tempEI.accdb")
            ' Overwrites any existing file with the same ID. The History folder under the startup
            ' path must already exist.
            historyFile.CopyTo(Application.StartupPath & "\History\" & dt(0)(0).ToString & ".history", True)
        End If

    End Sub

    Private Sub TreeView3_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles TreeView3.NodeMouseClick
        If TreeView3.CheckBoxes = True Then

        End If
    End Sub

    ''' <summary>
    ''' Expands a node as the pointer rests on it, so child nodes show without a click.
    ''' </summary>
    Private Sub TreeView3_NodeMouseHover(sender As Object, e As TreeNodeMouseHoverEventArgs) Handles TreeView3.NodeMouseHover
        If e.Node.IsExpanded = False Then
            e.Node.Expand()

        End If
    End Sub

    Private Sub ViewDataToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ViewDataToolStripMenuItem1.Click

        ' With no node selected, SelectedNode is Nothing. The exception's message is shown and
        ' nothing is loaded.
        Try
            If TreeView3.SelectedNode.IsSelected Then
                ' The node Name is the History ID set when the list was loaded, so this path
                ' matches the file written by the worker.
                Dim historyFile As New FileInfo(Application.StartupPath & "\History\" & TreeView3.SelectedNode.Name & ".history")
                ' Replaces the current temporary database with the saved snapshot before anything
                ' reads from it.
                historyFile.CopyTo(System.IO.Path.GetTempPath() & "tempEI.accdb", True)
                Dim dt As New DataTable()
                searchData = New OleDbConnection(searchConstring)
                adapter = New OleDbDataAdapter("Select [ItemNo] from [Search]", searchData)
                adapter.Fill(dt)
                ' Counts the rows in the Search table into rowcount for the paging logic.
                rowcount = dt.Rows.Count
                searchData.Close()
                searchData.Dispose()
                ' Resets the paging window to the first 1000 rows, so Low_ID is 1 and High_ID is
                ' 1000.
                Rows = 1000
                Low_ID = 1
                High_ID = Rows
                If ToolStripButton11.Checked Then
                    fnw.dgv1.DataSource = dtMain
                    fnw.dgv1.Refresh()
                Else
                    TabsReady = False
                    TabCheck("", "")
                    FlowLayoutPanel2.Visible = True
                    DataGridView1.BringToFront()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub CloseHistoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseHistoryToolStripMenuItem.Click, Button14.Click
        SplitContainer3.Panel1Collapsed = True
        SplitContainer1.Panel1Collapsed = True
    End Sub

    Private Sub Obreza_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If SplitContainer3.Panel1Collapsed = True Then

        Else
            ' Keeps the side panel 320 pixels wide after a resize, but only while it is showing.
            SplitContainer3.SplitterDistance = 320
        End If
    End Sub

    Private Sub DeleteSelectedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteSelectedToolStripMenuItem.Click
        Try
            If TreeView3.SelectedNode.IsSelected Then
                ' The node Name holds the ID. CInt throws on a non-numeric name, and the Catch
                ' reports the error.
                Dim id As String = TreeView3.SelectedNode.Name
                connIMS = New OleDbConnection(IMSConstring)
                command = New OleDbCommand("DELETE History.* FROM History where [history].[ID]=?", connIMS)
                command.Parameters.AddWithValue("?", CInt(id))
                connIMS.Open()
                ' The row is deleted before the file. If File.Delete then fails, the row is
                ' already gone and the file stays on disk.
                command.ExecuteNonQuery()
                connIMS.Close()
                File.Delete(Application.StartupPath & "\History\" & id & ".history")
            End If
        Catch ex As Exception
            If connIMS IsNot Nothing Then connIMS.Close()
            MessageBox.Show(ex.Message)
        Finally
            ' Runs whether or not the delete worked, so the tree always reloads from the table.
            ToolStripButton14_Click(sender, e)

        End Try
    End Sub

    Private Sub DeleteAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteAllToolStripMenuItem.Click
        Dim result As DialogResult = MessageBox.Show("Do you really want to delete all history ??", "Confirm File Delete", MessageBoxButtons.YesNo)
        If result = DialogResult.Yes Then
            Try
                connIMS = New OleDbConnection(IMSConstring)
                ' Clears every History row and then every file in the History folder. Any error is
                ' swallowed, and the list is still reloaded in Finally.
                command = New OleDbCommand("DELETE History.* FROM History", connIMS)
                connIMS.Open()
                command.ExecuteNonQuery()
                connIMS.Close()
                Dim di As New IO.DirectoryInfo(Application.StartupPath & "\History\")
                For Each historyFile As System.IO.FileInfo In di.GetFiles
                    File.Delete(Application.StartupPath & "\History\" & historyFile.Name)
                Next
            Catch ex As Exception
            Finally
                ToolStripButton14_Click(sender, e)

            End Try
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' Opens a new, non-modal report window on each click. ToolStripButton15 does the same.
        Dim frm As New frmExcelReports()
        frm.Show()
    End Sub

    Private Sub ToolStripButton15_Click(sender As Object, e As EventArgs) Handles ToolStripButton15.Click
        Dim frm As New frmExcelReports()
        frm.Show()
    End Sub

    Private Sub HistoryToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles HistoryToolStripMenuItem1.Click
        ToolStripButton14_Click(sender, e)
    End Sub

    Private Sub ToolStripButton12_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton12.Click
        ' Refuses to bookmark unless at least one of code, description, country or port is given.
        If TextBox1.Text = "" And TextBox2.Text = "" And ListBox1.SelectedItems.Count = 0 And ListBox2.SelectedItems.Count = 0 Then
            MessageBox.Show("Please select atleast one query parameter as mentioned below :" & Environment.NewLine & "1.) ITC HS Code" & Environment.NewLine & "2.) Product Description" & Environment.NewLine & "3.) Country" & Environment.NewLine & "4.) Indian Port")
            Exit Sub
        End If
        Dim md As String = ""
        ' Index 0 of ComboBox2 is treated as no choice and stored as an empty string.
        If ComboBox2.SelectedIndex > 0 Then
            md = ComboBox2.Text
        Else
            md = ""
        End If
        Dim itcc, itemdesc As String
        itcc = TextBox1.Text
        itemdesc = TextBox2.Text
        Try
            connObreza = New OleDbConnection(IMSConstring)
            Dim cmd As New OleDbCommand("Insert into [BookMark](Type,ITCCode,ItemDescription,Mode,[Currency],Country,Port,[MonthFrom],[YearFrom],[MonthTo],[YearTo],[Date Modified]) Values(?,?,?,?,?,?,?,?,?,?,?,?)", connObreza)
            ' OleDb binds "?" placeholders by position, so these Add calls must stay in the same
            ' order as the column list. If() replaces Nothing with an empty string for each field.
            cmd.Parameters.AddWithValue("?", If(type, ""))
            cmd.Parameters.AddWithValue("?", If(itcc, ""))
            cmd.Parameters.AddWithValue("?", If(itemdesc, ""))
            cmd.Parameters.AddWithValue("?", If(TMode, ""))
            cmd.Parameters.AddWithValue("?", If(md, ""))
            cmd.Parameters.AddWithValue("?", If(_country, ""))
            cmd.Parameters.AddWithValue("?", If(_port, ""))
            cmd.Parameters.AddWithValue("?", If(smonth.Text, ""))
            cmd.Parameters.AddWithValue("?", If(syear.Text, ""))
            cmd.Parameters.AddWithValue("?", If(emonth.Text, ""))
            cmd.Parameters.AddWithValue("?", If(eyear.Text, ""))
            ' Unlike History, the modified date keeps the time of day.
            cmd.Parameters.Add("?", OleDbType.Date).Value = Date.Now
            If connObreza.State.ToString = "Open" Then
                connObreza.Close()
            End If
            connObreza.Open()
            cmd.ExecuteNonQuery()
            connObreza.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If connObreza.State.ToString = "Open" Then
                connObreza.Close()
            End If
        End Try
    End Sub

    Private Sub ToolStripButton14_Click(sender As Object, e As EventArgs) Handles ToolStripButton14.Click
        Dim dt As New DataTable
        ' Shows the history side panel, hides Panel2 of SplitContainer3, and fixes both splitters
        ' at 320.
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = True
        SplitContainer3.SplitterDistance = 320
        SplitContainer1.SplitterDistance = 320
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = False
        connIMS = New OleDbConnection(IMSConstring)
        adapter = New OleDbDataAdapter("SELECT * FROM [History] order by [ID] desc", connIMS)
        adapter.Fill(dt)
        TreeView3.Nodes.Clear()
        For Each r As DataRow In dt.Rows
            Dim trNode As New TreeNode
            ' The ID goes into the node Name, which the view and delete handlers read back. The
            ' text shows the parameters with the search date, newest first.
            trNode.Name = r.Item("id").ToString
            trNode.Text = r.Item("SearchParameters").ToString & " (" & r.Item("SearchDate").ToString & ")"
            TreeView3.Nodes.Add(trNode)
        Next
        ' If the tab was on Bookmarks, this index change raises TabControl3_SelectedIndexChanged,
        ' which calls this method once more. When the index is already 0, no second call happens.
        TabControl3.SelectedIndex = 0
        dt.Dispose()
        GC.Collect()
    End Sub

    Private Sub BookMarkToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BookMarkToolStripMenuItem.Click
        Dim dt As New DataTable
        SplitContainer3.Panel1Collapsed = False
        SplitContainer3.Panel2Collapsed = True
        SplitContainer3.SplitterDistance = 320
        SplitContainer1.SplitterDistance = 320
        SplitContainer1.Panel1Collapsed = False
        SplitContainer1.Panel2Collapsed = False
        connIMS = New OleDbConnection(IMSConstring)
        adapter = New OleDbDataAdapter("SELECT * FROM [BookMark] order by [ID] desc", connIMS)
        adapter.Fill(dt)
        Dim str As String = ""
        TreeView2.Nodes.Clear()
        For Each r As DataRow In dt.Rows
            str = ""
            ' Builds the label from the non-empty fields in order, each followed by a comma, then
            ' the date range. For example, type "Import", code "09" and Jan 2020 to Mar 2020 give
            ' "Import,09,Jan-2020 to Mar-2020".
            If IsDBNull(r.Item("type")) OrElse r.Item("type") = "" Then
            Else
                str = str & r.Item("type") & ","
            End If
            If IsDBNull(r.Item("ITCCode")) OrElse r.Item("ITCCode") = "" Then
            Else
                str = str & r.Item("ITCCode") & ","
            End If
            If IsDBNull(r.Item("ItemDescription")) OrElse r.Item("ItemDescription") = "" Then
            Else
                str = str & r.Item("ItemDescription") & ","
            End If
            If IsDBNull(r.Item("Mode")) OrElse r.Item("Mode") = "" Then
            Else
                str = str & r.Item("Mode") & ","
            End If
            If IsDBNull(r.Item("Country")) OrElse r.Item("Country") = "" Then
            Else
                str = str & r.Item("Country") & ","
            End If
            If IsDBNull(r.Item("Port")) OrElse r.Item("Port") = "" Then
            Else
                str = str & r.Item("Port") & ","
            End If
            str = str & r.Item("MonthFrom") & "-" & r.Item("YearFrom") & " to " & r.Item("MonthTo") & "-" & r.Item("YearTo")
            Dim trNode As New TreeNode
            ' The BookMark ID is kept as the node Name, in the same way as in the history tree.
            trNode.Name = r.Item("id").ToString
            trNode.Text = str
            TreeView2.Nodes.Add(trNode)
        Next
        ' Switching to tab 1 raises the tab event, which reloads the bookmarks once more if the
        ' index changes.
        TabControl3.SelectedIndex = 1
        dt.Dispose()
        GC.Collect()
    End Sub

    Private Sub ToolStripButton19_Click(sender As Object, e As EventArgs) Handles ToolStripButton19.Click
        BookMarkToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        SplitContainer3.Panel1Collapsed = True
        SplitContainer1.Panel1Collapsed = True

    End Sub

    ''' <summary>
    ''' Reloads the list behind whichever tab is selected. Index 0 shows history and index 1 shows
    ''' bookmarks.
    ''' </summary>
    Private Sub TabControl3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl3.SelectedIndexChanged
        If TabControl3.SelectedIndex = 0 Then
            ToolStripButton14_Click(sender, e)
        ElseIf TabControl3.SelectedIndex = 1 Then
            BookMarkToolStripMenuItem_Click(sender, e)
        End If

    End Sub

End Class
