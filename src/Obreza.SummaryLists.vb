' Filters the [Search] table by one value picked in any of six list boxes and shows the matching
' rows. Each SelectedIndexChanged handler cuts the last selected item down to a key and clears the
' selections of the other five boxes. It then builds a SELECT from the shared column list query,
' with a WHERE on its own column. The rows are filled into a new dtMain through a new connection
' from searchConstring and dadapter, and main_query_string keeps the SQL last run. When
' ToolStripButton11 is checked the table goes to fnw.dgv1; otherwise the tab controls are emptied
' and hidden and DataGridView1 fills Panel2 of SplitContainer1 with the table.
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds a column count, a row count and the starting column and row of a page.
    ''' </summary>
    Private Structure pageDetails

        Dim columns As Integer
        Dim rows As Integer
        Dim startCol As Integer
        Dim startRow As Integer
    End Structure

    ''' <summary>
    ''' Unlike the other five handlers, this one keys on a fixed two-character prefix and matches
    ''' ItemNo by prefix rather than by whole value.
    ''' </summary>
    Private Sub ListBox8_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox8.SelectedIndexChanged 'chapter listbox
        Dim selectedList As String = ""
        Dim myvar As Object
        If ListBox8.SelectedItems.Count > 0 Then
            ' With several items selected, each pass overwrites selectedList, so the key comes
            ' from the last item in SelectedItems order.
            For Each myvar In ListBox8.SelectedItems
                ' The key is the first two characters: an item "84 - Machinery" gives "84". An
                ' item shorter than two characters makes Substring throw.
                selectedList = myvar.ToString.Substring(0, 2)
            Next myvar
        End If

        ' This is also reached when the box loses its selection, including through the Clear calls
        ' in the sibling handlers. Exiting here keeps those cascaded events from running a second
        ' query.
        If selectedList = "" Or selectedList = Nothing Then
            Exit Sub
        End If
        ' Clearing the other boxes raises their SelectedIndexChanged, but with nothing selected
        ' they reach their early exit, so only this filter runs and only one box shows a
        ' selection.
        ListBox3.SelectedItems.Clear()
        ListBox5.SelectedItems.Clear()
        ListBox6.SelectedItems.Clear()
        ListBox7.SelectedItems.Clear()
        ListBox9.SelectedItems.Clear()

        ' A new table each time keeps rows from the previous filter out of the result.
        dtMain = New DataTable
        searchData = New OleDb.OleDbConnection(searchConstring)
        ' DataGridView1 is detached here and re-bound only further down, so on the
        ' ToolStripButton11 path it is left without data.
        DataGridView1.DataSource = Nothing
        Button16.Visible = True

        ' The label shows the key as cut from the item, before quotes are doubled for the SQL.
        Label17.Text = "Showing Data for : Chapter - " + selectedList

        ' The trailing % makes this a prefix match: key "84" takes every ItemNo starting with 84.
        ' Doubling single quotes keeps a quote in the key inside the SQL string literal.
        main_query_string = "Select " + query + " from [Search] where [ItemNo] like '" + selectedList.Replace("'", "''") + "%'"
        dadapter = New OleDbDataAdapter(main_query_string, searchData)
        ' Fill opens the closed connection itself and closes it again afterwards, so no Open call
        ' is needed.
        dadapter.Fill(dtMain)
        ' The exit here skips the tab and grid reset below, leaving the main window layout as it
        ' was.
        If ToolStripButton11.Checked Then
            fnw.dgv1.DataSource = dtMain
            fnw.dgv1.Refresh()
            Exit Sub
        End If
        TabsReady = False
        TabsReadyCheck = False
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        ' The tab pages are removed and both tab controls hidden, so only the single grid shows
        ' the filtered rows.
        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        TabControl1.Visible = False
        TabControl2.Visible = False

        DataGridView1.DataSource = dtMain
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        FlowLayoutPanel2.Visible = False
    End Sub

    Private Sub ListBox3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.SelectedIndexChanged 'itc hs code listbox
        Dim selectedList As String = ""
        Dim tempSelection As Object
        If ListBox3.SelectedItems.Count > 0 Then
            For Each tempSelection In ListBox3.SelectedItems
                Dim tempString As String = tempSelection.ToString
                ' LastIndexOf lets the key itself contain dashes, since only the final dash
                ' separates it from the trailing text.
                Dim index As Integer = tempString.LastIndexOf("-")
                ' One more character is dropped for the space before the dash: "8471 - 120" gives
                ' index 5 and Substring(0, 4) = "8471". An item with no dash gives index -1, and
                ' Substring then throws.
                selectedList = tempSelection.ToString.Substring(0, index - 1)
            Next tempSelection
        End If

        If selectedList = "" Or selectedList = Nothing Then
            Exit Sub
        End If
        ' Clearing the sibling selections fires their handlers, which exit early because nothing
        ' is selected in them.
        ListBox8.SelectedItems.Clear()
        ListBox5.SelectedItems.Clear()
        ListBox6.SelectedItems.Clear()
        ListBox7.SelectedItems.Clear()
        ListBox9.SelectedItems.Clear()

        dtMain = New DataTable
        searchData = New OleDb.OleDbConnection(searchConstring)
        DataGridView1.DataSource = Nothing
        Button16.Visible = True

        Label17.Text = "Showing Data for : ITC HS Code - " + selectedList

        ' The whole code is matched, as the summary counted it.
        main_query_string = "Select " + query + " from [Search] where [ItemNo] like '" + selectedList.Replace("'", "''") + "'"
        dadapter = New OleDbDataAdapter(main_query_string, searchData)
        ' An empty result still replaces the shown rows, leaving the grid with columns but no
        ' rows.
        dadapter.Fill(dtMain)

        If ToolStripButton11.Checked Then
            fnw.dgv1.DataSource = dtMain
            fnw.dgv1.Refresh()
            Exit Sub
        End If
        TabsReady = False
        TabsReadyCheck = False
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        TabControl1.Visible = False
        TabControl2.Visible = False

        DataGridView1.DataSource = dtMain
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        FlowLayoutPanel2.Visible = False
    End Sub

    Private Sub ListBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox5.SelectedIndexChanged ' foreign country listbox
        Dim selectedList As String = ""
        Dim tempSelection As Object
        If ListBox5.SelectedItems.Count > 0 Then
            For Each tempSelection In ListBox5.SelectedItems
                Dim tempString As String = tempSelection.ToString
                ' "Germany - 12" gives a dash index of 8 and a key of "Germany", the seven
                ' characters before the space.
                Dim index As Integer = tempString.LastIndexOf("-")
                selectedList = tempSelection.ToString.Substring(0, index - 1)
            Next tempSelection
        End If

        If selectedList = "" Or selectedList = Nothing Then
            Exit Sub
        End If
        ' The chapter box is cleared as well, so a previous prefix filter no longer shows as
        ' active.
        ListBox8.SelectedItems.Clear()
        ListBox3.SelectedItems.Clear()
        ListBox6.SelectedItems.Clear()
        ListBox7.SelectedItems.Clear()
        ListBox9.SelectedItems.Clear()

        dtMain = New DataTable
        searchData = New OleDb.OleDbConnection(searchConstring)
        DataGridView1.DataSource = Nothing
        Button16.Visible = True

        Label17.Text = "Showing Data for : Foreign Country - " + selectedList

        ' The whole name is matched, so a longer name that starts with it is not taken.
        main_query_string = "Select " + query + " from [Search] where [CountName] like '" + selectedList.Replace("'", "''") + "'"
        dadapter = New OleDbDataAdapter(main_query_string, searchData)
        ' The table is rebuilt from the database on every selection, with no caching of earlier
        ' results.
        dadapter.Fill(dtMain)

        If ToolStripButton11.Checked Then
            fnw.dgv1.DataSource = dtMain
            fnw.dgv1.Refresh()
            Exit Sub
        End If
        TabsReady = False
        TabsReadyCheck = False
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        TabControl1.Visible = False
        TabControl2.Visible = False

        DataGridView1.DataSource = dtMain
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        FlowLayoutPanel2.Visible = False
    End Sub

    Private Sub ListBox6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox6.SelectedIndexChanged ' port listbox
        Dim selectedList As String = ""
        Dim tempSelection As Object
        If ListBox6.SelectedItems.Count > 0 Then
            For Each tempSelection In ListBox6.SelectedItems
                Dim tempString As String = tempSelection.ToString
                Dim index As Integer = tempString.LastIndexOf("-")
                ' The key must have exactly one space before the dash; with no space, the last
                ' character of the key is cut off.
                selectedList = tempSelection.ToString.Substring(0, index - 1)
            Next tempSelection
        End If

        If selectedList = "" Or selectedList = Nothing Then
            Exit Sub
        End If
        ListBox8.SelectedItems.Clear()
        ListBox3.SelectedItems.Clear()
        ListBox5.SelectedItems.Clear()
        ListBox7.SelectedItems.Clear()
        ListBox9.SelectedItems.Clear()

        dtMain = New DataTable
        searchData = New OleDb.OleDbConnection(searchConstring)
        DataGridView1.DataSource = Nothing
        Button16.Visible = True

        Label17.Text = "Showing Data for : Indian Port - " + selectedList

        ' Without %, the LIKE pattern has to cover the whole [Port] value, so only that exact port
        ' is taken.
        main_query_string = "Select " + query + " from [Search] where [Port] like '" + selectedList.Replace("'", "''") + "'"
        dadapter = New OleDbDataAdapter(main_query_string, searchData)
        dadapter.Fill(dtMain)

        ' When the separate grid is in use, the tab and layout state from an earlier search stays
        ' untouched.
        If ToolStripButton11.Checked Then
            fnw.dgv1.DataSource = dtMain
            fnw.dgv1.Refresh()
            Exit Sub
        End If
        TabsReady = False
        TabsReadyCheck = False
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        TabControl1.Visible = False
        TabControl2.Visible = False

        DataGridView1.DataSource = dtMain
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        FlowLayoutPanel2.Visible = False
    End Sub

    Private Sub ListBox7_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox7.SelectedIndexChanged 'mode listbox
        Dim selectedList As String = ""
        Dim tempSelection As Object
        If ListBox7.SelectedItems.Count > 0 Then
            For Each tempSelection In ListBox7.SelectedItems
                Dim tempString As String = tempSelection.ToString
                Dim index As Integer = tempString.LastIndexOf("-")
                ' "SEA - 40" gives a dash index of 4 and a key of "SEA".
                selectedList = tempSelection.ToString.Substring(0, index - 1)
            Next tempSelection
        End If

        If selectedList = "" Or selectedList = Nothing Then
            Exit Sub
        End If
        ListBox8.SelectedItems.Clear()
        ListBox3.SelectedItems.Clear()
        ListBox5.SelectedItems.Clear()
        ListBox6.SelectedItems.Clear()
        ListBox9.SelectedItems.Clear()

        dtMain = New DataTable
        searchData = New OleDb.OleDbConnection(searchConstring)
        DataGridView1.DataSource = Nothing
        Button16.Visible = True

        Label17.Text = "Showing Data for : Mode of Transport - " + selectedList

        ' Quote doubling keeps a mode name holding an apostrophe inside the literal, so the
        ' statement still parses.
        main_query_string = "Select " + query + " from [Search] where [Mode] like '" + selectedList.Replace("'", "''") + "'"
        dadapter = New OleDbDataAdapter(main_query_string, searchData)
        dadapter.Fill(dtMain)

        If ToolStripButton11.Checked Then
            fnw.dgv1.DataSource = dtMain
            fnw.dgv1.Refresh()
            Exit Sub
        End If
        TabsReady = False
        TabsReadyCheck = False
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        TabControl1.Visible = False
        TabControl2.Visible = False

        DataGridView1.DataSource = dtMain
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        FlowLayoutPanel2.Visible = False
    End Sub

    Private Sub ListBox9_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox9.SelectedIndexChanged ' Unit Name
        Dim selectedList As String = ""
        Dim tempSelection As Object
        If ListBox9.SelectedItems.Count > 0 Then
            For Each tempSelection In ListBox9.SelectedItems
                Dim tempString As String = tempSelection.ToString
                Dim index As Integer = tempString.LastIndexOf("-")
                ' "KGS - 3" gives a dash index of 4 and a key of "KGS", matched against [Unit]
                ' below.
                selectedList = tempSelection.ToString.Substring(0, index - 1)
            Next tempSelection
        End If

        If selectedList = "" Or selectedList = Nothing Then
            Exit Sub
        End If
        ListBox8.SelectedItems.Clear()
        ListBox3.SelectedItems.Clear()
        ListBox5.SelectedItems.Clear()
        ListBox6.SelectedItems.Clear()
        ListBox7.SelectedItems.Clear()

        dtMain = New DataTable
        searchData = New OleDb.OleDbConnection(searchConstring)
        DataGridView1.DataSource = Nothing
        Button16.Visible = True

        Label17.Text = "Showing Data for : Unit - " + selectedList

        ' The same column list query is used here as in the other five filters, so every filter
        ' yields the same grid columns.
        main_query_string = "Select " + query + " from [Search] where [Unit] like '" + selectedList.Replace("'", "''") + "'"
        dadapter = New OleDbDataAdapter(main_query_string, searchData)
        dadapter.Fill(dtMain)

        If ToolStripButton11.Checked Then
            fnw.dgv1.DataSource = dtMain
            fnw.dgv1.Refresh()
            Exit Sub
        End If
        TabsReady = False
        TabsReadyCheck = False
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        TabControl1.TabPages.Clear()
        TabControl2.TabPages.Clear()
        TabControl1.Visible = False
        TabControl2.Visible = False

        ' The grid is bound only after the tab controls are cleared, so it alone fills the panel.
        DataGridView1.DataSource = dtMain
        DataGridView1.Dock = DockStyle.Fill
        SplitContainer1.Panel2.Controls.Add(DataGridView1)
        FlowLayoutPanel2.Visible = False
    End Sub

#Region "Declarations"
#End Region

End Class
