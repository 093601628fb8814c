' Manages saved search presets for trade data in a `SavedQuery` table through an OleDb connection,
' and runs a chosen preset as a search. `datarefresh` loads the table into `dt_ss` and binds it to
' the grid. The option controls keep shared variables such as `QITC`, `QProduct`, `_Mode`,
' `_countryname` and `_portname` in step with their contents. Save, update and delete read those
' controls and variables, then reload the grid. The search button rebuilds its filters straight
' from the selected `dt_ss` row, copies matching rows into a temporary Access file and loads the
' first page into `dtMain` before closing the form.
Imports System.Data.OleDb
Imports System.ComponentModel
Public Class frmPrefSearch
    ''' <summary>
    ''' Rebuilds `dt_ss` from `SavedQuery`, newest `ID` first, and binds it to the grid. The grid's
    ''' first row is the most recently saved preset, which is the row that update and delete fall
    ''' back to.
    ''' </summary>
    Sub datarefresh()
        dt_ss = New DataTable
        If dt_ss.Rows.Count > 0 Then
            dt_ss.Rows.Clear()
            dt_ss.Columns.Clear()
            dt_ss.Clear()
        End If

        connObreza = New OleDbConnection(IMSConstring)
        ' The adapter opens and closes the connection itself inside `Fill`, so no explicit `Open`
        ' call is needed here.
        da_ss = New OleDbDataAdapter("SELECT * FROM [SavedQuery] order by [ID] desc", connObreza)
        da_ss.Fill(dt_ss)
        DataGridView1.DataSource = dt_ss

        ' `ID` and `Region` stay in the table because update, delete and search read `ID`, but
        ' they are hidden from the user.
        DataGridView1.Columns("ID").Visible = False
        DataGridView1.Columns("Region").Visible = False

        If dt_ss.Rows.Count = 0 Then
            MessageBox.Show("No Data has been saved yet", "", MessageBoxButtons.OK)
        Else
            ' Selecting cell 1 of row 0 is the marker that `Button7_Click` and `Button8_Click`
            ' test first, so right after a reload they act on the newest preset.
            DataGridView1.Rows(0).Cells(1).Selected = True
        End If
        connObreza.Dispose()
        dt_ss.Dispose()
        da_ss.Dispose()
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Loads the presets, fills the port and country lists from the shared `dtIndiaPort` and
    ''' `dtCountry` tables, and resets the combos.
    ''' </summary>
    Private Sub frmPrefSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        datarefresh()

        For Each dr As DataRow In dtIndiaPort.Rows
            lbPort.Items.Add(dr("PORTS"))
        Next
        For Each dr As DataRow In dtCountry.Rows
            lbCountry.Items.Add(dr("Country"))
        Next
        ' Setting each `SelectedIndex` to 0 raises its `SelectedIndexChanged` handler. That leaves
        ' `_Mode` empty and the currency unchosen, and sets `QType` from `ComboBox1`.
        ComboBox4.SelectedIndex = 0
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        ' PrefSearchOpen is True while this form is open and is cleared in FormClosed.
        PrefSearchOpen = True

        ' A width of 666 is the collapsed width. `Button5_Click` and `Button7_Click` test for it,
        ' and `Button3_Click` animates away from it.
        Me.Width = 666
        Me.Height = 430
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens `frmITC` modally; when it closes, `addAdvSearch` holds the text to append to the ITC
    ''' box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim f As New frmITC
        f.ShowDialog(Me)
        ' A comma goes in only when both the box and the new text are non-empty. For example,
        ' "8501" plus "8502" gives "8501,8502", while an empty box plus "8502" gives just "8502".
        If TextBox1.Text.Trim <> "" And addAdvSearch <> "" Then
            TextBox1.Text &= ","
        End If
        TextBox1.Text &= addAdvSearch
        ' Clearing `addAdvSearch` keeps an earlier pick from being appended again the next time
        ' the dialog opens.
        addAdvSearch = ""
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim f As New frmITC
        f.ShowDialog(Me)
        ' `currTab` is set only after the dialog has closed, so it cannot affect the `frmITC`
        ' instance just shown.
        currTab = 1

        If TextBox2.Text.Trim <> "" And addAdvSearch <> "" Then
            TextBox2.Text &= ","
        End If
        TextBox2.Text &= addAdvSearch
        addAdvSearch = ""
    End Sub
    ''' <summary>
    ''' Keeps `QITC` equal to the ITC box on every edit, including edits made in code by `CellClick`
    ''' and `Button1_Click`.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        QITC = TextBox1.Text
    End Sub

    ''' <summary>
    ''' Keeps `QProduct` equal to the product description box on every edit.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        QProduct = TextBox2.Text

    End Sub

    ''' <summary>
    ''' Index 0 means no mode: `_Mode` is reset to "", which is what Save and Update then store.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged

        _Mode = ""

        If ComboBox2.SelectedIndex > 0 Then
            _Mode = ComboBox2.Text

            ' `_Mode1` is filled only when the chosen text holds a comma. For example, "Air,Sea"
            ' gives {"Air","Sea"}.
            If _Mode.Contains(",") Then
                _Mode1 = _Mode.Split(",")

            Else
            End If

        End If
    End Sub

    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Turns the currency combo position into the column code used by the search; index 0 leaves
    ''' `_currency` unchanged. The order must match the combo's item list. Index 5 gives "EURO",
    ''' matching the "European Euro" name that `Button6_Click_1` maps to the same code.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged
        If ComboBox4.SelectedIndex > 0 Then
            If ComboBox4.SelectedIndex = 1 Then
                _currency = "AUSD"
            ElseIf ComboBox4.SelectedIndex = 2 Then
                _currency = "BAHAR"

            ElseIf ComboBox4.SelectedIndex = 3 Then
                _currency = "CAND"

            ElseIf ComboBox4.SelectedIndex = 4 Then
                _currency = "DANKRO"

            ElseIf ComboBox4.SelectedIndex = 5 Then
                _currency = "EURO"

            ElseIf ComboBox4.SelectedIndex = 6 Then
                _currency = "HKD"

            ElseIf ComboBox4.SelectedIndex = 7 Then
                _currency = "NORKRO"

            ElseIf ComboBox4.SelectedIndex = 8 Then
                _currency = "BRPOUND"

            ElseIf ComboBox4.SelectedIndex = 9 Then
                _currency = "SWEKRO"

            ElseIf ComboBox4.SelectedIndex = 10 Then
                _currency = "SWIFRA"

            ElseIf ComboBox4.SelectedIndex = 11 Then
                _currency = "SINGD"

            ElseIf ComboBox4.SelectedIndex = 12 Then
                _currency = "USD"

            ElseIf ComboBox4.SelectedIndex = 13 Then
                _currency = "JAPYEN"

            ElseIf ComboBox4.SelectedIndex = 14 Then
                _currency = "KENS"

            ElseIf ComboBox4.SelectedIndex = 15 Then
                _currency = "KUWD"

            ElseIf ComboBox4.SelectedIndex = 16 Then
                _currency = "NEWD"

            ElseIf ComboBox4.SelectedIndex = 17 Then
                _currency = "SARAND"

            ElseIf ComboBox4.SelectedIndex = 18 Then
                _currency = "SARIYAL"

            ElseIf ComboBox4.SelectedIndex = 19 Then
                _currency = "UAED"


            End If
        End If
    End Sub
    ''' <summary>
    ''' Joins the selected country names into `_countryname` and also keeps them as an array and a
    ''' count. Save and Update store the joined string.
    ''' </summary>
    Private Sub lbCountry_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lbCountry.SelectedIndexChanged

        _Country_Split = New String() {}
        _Country_len = 0
        _countryname = ""
        Dim item As Object
        If lbCountry.SelectedItems.Count > 0 Then
            For Each item In lbCountry.SelectedItems
                _countryname &= item.ToString & ","
            Next
            ' Drops the trailing comma added by the loop. For example, "A,B," becomes "A,B", which
            ' splits back into two entries, so `_Country_len` is 2.
            _countryname = _countryname.Substring(0, _countryname.Length - 1)
            _Country_Split = _countryname.Split(",")
            _Country_len = _Country_Split.Count
        End If
    End Sub
    ''' <summary>
    ''' Same scheme as the country list: the selected ports become a comma-joined `_portname` plus
    ''' the `_Port_Split` array and `_Port_len` count.
    ''' </summary>
    Private Sub lbPort_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lbPort.SelectedIndexChanged
        _Port_Split = New String() {}
        _Port_len = 0
        _portname = ""
        Dim item As Object
        If lbPort.SelectedItems.Count > 0 Then
            For Each item In lbPort.SelectedItems
                _portname &= item.ToString & ","
            Next
            _portname = _portname.Substring(0, _portname.Length - 1)
            _Port_Split = _portname.Split(",")
            _Port_len = _Port_Split.Count
        End If
    End Sub

    ''' <summary>
    ''' Saves the query. While the panel is collapsed (width 666), a click only expands it, and
    ''' saving needs another click.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        If Me.Width <= 666 Then
            Button3_Click(sender, e)
        Else
            ' All four inputs empty means nothing to filter on, so the save stops before asking
            ' for confirmation.
            If TextBox1.Text = "" And TextBox2.Text = "" And lbCountry.SelectedItems.Count = 0 And lbPort.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select atleast one query parameter as mentioned below :" & System.Environment.NewLine & "1.) ITC HS Code" & System.Environment.NewLine & "2.) Product Description" & System.Environment.NewLine & "3.) Country" & System.Environment.NewLine & "4.) Indian Port")
                Exit Sub
            End If

            Dim res As DialogResult
            res = MessageBox.Show("Do you want to save the selected query values ?", "Confirm Save", MessageBoxButtons.YesNo)
            If res = DialogResult.No Then Exit Sub

            ' Type, ITC code and description come straight from the controls. Mode, country and
            ' port come from the variables their change handlers maintain.
            Dim type, itc_code, item_des As String
            type = ComboBox1.Text
            itc_code = TextBox1.Text
            item_des = TextBox2.Text

            connObreza = New OleDbConnection(IMSConstring)
            Dim cmdsearch As OleDbCommand
            ' OleDb fills `?` markers by position, not by name, so the `Parameters.Add` calls
            ' below must stay in the same order as the column list.
            cmdsearch = New OleDbCommand("Insert into [SavedQuery](Type,ITCCode,ItemDescription,Mode,[Currency],Country,Port,[Date Modified]) Values(?,?,?,?,?,?,?,?)", connObreza)
            cmdsearch.Parameters.AddWithValue("?", type)
            cmdsearch.Parameters.AddWithValue("?", itc_code)
            cmdsearch.Parameters.AddWithValue("?", item_des)
            ' `If(x, "")` turns a `Nothing` variable into an empty string so the column gets text
            ' rather than a null.
            cmdsearch.Parameters.AddWithValue("?", If(_Mode, ""))
            ' The currency is stored by its display name, as View Data reads it. INR is stored as "".
            cmdsearch.Parameters.AddWithValue("?", If(ComboBox4.SelectedIndex > 0, ComboBox4.Text, ""))
            cmdsearch.Parameters.AddWithValue("?", If(_countryname, ""))
            cmdsearch.Parameters.AddWithValue("?", If(_portname, ""))
            ' The date parameter is typed explicitly so the timestamp goes to `[Date Modified]` as
            ' a date value.
            cmdsearch.Parameters.Add("?", OleDbType.Date).Value = DateTime.Now
            If connObreza.State.ToString = "Open" Then connObreza.Close()
            connObreza.Open()
            cmdsearch.ExecuteNonQuery()
            connObreza.Close()
            ' Reloads the grid so the new row appears at the top, since rows are sorted by `ID`
            ' descending.
            RefreshToolStripMenuItem_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Toggles the options panel by animating the form width between 666 and 990. The button
    ''' caption records which state the form is in.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Me.Cursor = Cursors.AppStarting
        If Button3.Text = "View Options" Then
            Button3.Text = "Hide Options"
            GroupBox1.Visible = False
            ' 27 steps of 12 take the width from 666 to exactly 990. `GroupBox1` is hidden while
            ' the form resizes and shown again at the end.
            For i As Integer = 666 To 990 Step 12
                System.Threading.Thread.Sleep(1)
                Me.Width = i
            Next
            GroupBox1.Visible = True
        ElseIf Button3.Text = "Hide Options" Then
            Button3.Text = "View Options"
            GroupBox1.Visible = False
            ' When collapsing, `GroupBox1` is left hidden. It reappears on the next expand, or in
            ' `CellClick`.
            For i As Integer = 990 To 666 Step -12
                System.Threading.Thread.Sleep(1)
                Me.Width = i
            Next
        End If
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Empties the current `dt_ss` and then lets `datarefresh` replace it with a fresh table from
    ''' the database.
    ''' </summary>
    Private Sub RefreshToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RefreshToolStripMenuItem.Click
        If dt_ss.Rows.Count > 0 Then
            dt_ss.Columns.Clear()
            dt_ss.Rows.Clear()
            dt_ss.Clear()
        End If
        datarefresh()
    End Sub

    Private Sub DataGridView1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
    End Sub


    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
    End Sub
    Private Sub txtEdit_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    End Sub
    ''' <summary>
    ''' Loads the clicked preset into the option controls: everything is reset first, then each
    ''' non-empty column is copied back.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        GroupBox1.Visible = True
        Dim val As String = ""
        ' Resetting first matters because the branches below skip empty columns; without it,
        ' values from the previous preset would remain.
        ComboBox1.SelectedIndex = 0
        TextBox1.Text = ""
        TextBox2.Text = ""
        ComboBox2.SelectedIndex = 0
        ComboBox4.SelectedIndex = 0
        lbCountry.ClearSelected()
        lbPort.ClearSelected()

        ' Only "Export" and "Import" are recognised. Any other value leaves `ComboBox1` at index 0
        ' from the reset above, and `QType` then follows the combo's change handler.
        val = DataGridView1.Item("Type", DataGridView1.CurrentCell.RowIndex).Value.ToString
        If val = "Export" Then
            ComboBox1.SelectedIndex = 0
            QType = "Export"
        ElseIf val = "Import" Then
            ComboBox1.SelectedIndex = 1
            QType = "Import"
        End If

        ' Setting the text boxes raises their `TextChanged` handlers, so `QITC` and `QProduct`
        ' follow the loaded preset.
        val = DataGridView1.Item("ITCCode", DataGridView1.CurrentCell.RowIndex).Value.ToString
        If val <> "" Then
            TextBox1.Text = val
        End If

        val = DataGridView1.Item("ItemDescription", DataGridView1.CurrentCell.RowIndex).Value.ToString

        If val <> "" Then
            TextBox2.Text = val
        End If

        val = DataGridView1.Item("Mode", DataGridView1.CurrentCell.RowIndex).Value.ToString
        If val <> "" Then
            ' Setting `Text` to a matching item selects it, which raises
            ' `ComboBox2_SelectedIndexChanged` and refreshes `_Mode` and `_Mode1`.
            ComboBox2.Text = val
        End If

        ' Each known currency name is written back to the combo unchanged. A name outside the
        ' list, such as the INR entry, resets the combo to index 0.
        val = DataGridView1.Item("Currency", DataGridView1.CurrentCell.RowIndex).Value.ToString
        If val <> "" Then
            If val = "Australian Dollar ($)" Then

                ComboBox4.Text = "Australian Dollar ($)"

            ElseIf val = "Bahrain Dinar" Then
                ComboBox4.Text = "Bahrain Dinar"

            ElseIf val = "Canadian Dollar ($)" Then
                ComboBox4.Text = "Canadian Dollar ($)"

            ElseIf val = "Danish Kroner" Then
                ComboBox4.Text = "Danish Kroner"

            ElseIf val = "European Euro" Then
                ComboBox4.Text = "European Euro"

            ElseIf val = "Hong Kong Dollar ($)" Then
                ComboBox4.Text = "Hong Kong Dollar ($)"

            ElseIf val = "Norwegian Kroner" Then
                ComboBox4.Text = "Norwegian Kroner"

            ElseIf val = "British Pound (£)" Then
                ComboBox4.Text = "British Pound (£)"

            ElseIf val = "Swedish Kroner" Then
                ComboBox4.Text = "Swedish Kroner"

            ElseIf val = "Swiss Franc" Then
                ComboBox4.Text = "Swiss Franc"

            ElseIf val = "Singapore Dollar ($)" Then
                ComboBox4.Text = "Singapore Dollar ($)"

            ElseIf val = "US Dollar" Then
                ComboBox4.Text = "US Dollar"

            ElseIf val = "Japanese Yen (¥)" Then
                ComboBox4.Text = "Japanese Yen (¥)"

            ElseIf val = "Kenya Shlling" Then
                ComboBox4.Text = "Kenya Shlling"

            ElseIf val = "Kuwait Dinar" Then
                ComboBox4.Text = "Kuwait Dinar"

            ElseIf val = "New Zealand Dollar ($)" Then
                ComboBox4.Text = "New Zealand Dollar ($)"

            ElseIf val = "South African Rand" Then
                ComboBox4.Text = "South African Rand"

            ElseIf val = "Saudi Arabian Riyal" Then
                ComboBox4.Text = "Saudi Arabian Riyal"

            ElseIf val = "UAE Dirham" Then
                ComboBox4.Text = "UAE Dirham"
            Else
                ComboBox4.SelectedIndex = 0
            End If
        End If

        ' The stored country string is split on commas and each name is selected in the list. Each
        ' selection raises `lbCountry_SelectedIndexChanged`, which rebuilds `_countryname`.
        val = DataGridView1.Item("Country", DataGridView1.CurrentCell.RowIndex).Value.ToString
        If val <> "" Then
            Dim Country_Split() As String = val.Split(",")
            If Country_Split.Count > 0 Then
                For Each clb_val As String In Country_Split
                    lbCountry.SelectedItem = clb_val
                Next
            End If
        End If

        ' Ports are restored the same way, and `lbPort_SelectedIndexChanged` rebuilds `_portname`.
        val = DataGridView1.Item("Port", DataGridView1.CurrentCell.RowIndex).Value.ToString
        If val <> "" Then
            Dim Port_Split() As String = val.Split(",")
            If Port_Split.Count > 0 Then
                For Each clb_val As String In Port_Split
                    lbPort.SelectedItem = clb_val
                Next
            End If
        End If
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Updates the selected preset with the current option values, using the same parameter order
    ''' as the insert in `Button5_Click`. While the form is collapsed, a click only expands it.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As System.EventArgs) Handles Button7.Click
        If Me.Width <= 666 Then
            Button3_Click(sender, e)
        Else
            If TextBox1.Text = "" And TextBox2.Text = "" And lbCountry.SelectedItems.Count = 0 And lbPort.SelectedItems.Count = 0 Then
                MessageBox.Show("Please select atleast one query parameter as mentioned below :" & System.Environment.NewLine & "1.) ITC HS Code" & System.Environment.NewLine & "2.) Product Description" & System.Environment.NewLine & "3.) Country" & System.Environment.NewLine & "4.) Indian Port")
                ' When no parameter is set, the message is followed by a call to `Button3_Click`,
                ' which toggles the options panel.
                Button3_Click(sender, e)
                Exit Sub
            End If

            Dim res As DialogResult
            res = MessageBox.Show("Do you want to Update the selected query values ?", "Confirm Update", MessageBoxButtons.YesNo)
            If res = DialogResult.No Then Exit Sub

            Cursor = Cursors.AppStarting
            Dim row_id As String = ""
            Dim type, itc_code, item_des As String
            type = ComboBox1.Text
            itc_code = TextBox1.Text
            item_des = TextBox2.Text
            ' This branch runs only when the caption still reads "View Options" even though the
            ' width is above 666. It expands in 163 steps of 2, from 666 to 992.
            If Button3.Text = "View Options" Then
                Button3.Text = "Hide Options"
                GroupBox1.Visible = False
                For i As Integer = 666 To 992 Step 2
                    System.Threading.Thread.Sleep(1)
                    Me.Width = i
                Next
                GroupBox1.Visible = True
            End If
            ' The row is chosen by the cell 1 of row 0 marker from `datarefresh` first, then by
            ' the current cell. If neither applies, `row_id` stays "" and no update runs.
            If DataGridView1.Rows(0).Cells(1).Selected = True Then
                row_id = DataGridView1.Item("ID", 0).Value.ToString()
            ElseIf DataGridView1.SelectedCells.Count >= 1 Then
                row_id = DataGridView1.Item("ID", DataGridView1.CurrentCell.RowIndex).Value.ToString()
            Else
            End If

            If row_id <> "" Then
                connObreza = New OleDbConnection(IMSConstring)
                Dim cmdsearch As OleDbCommand
                ' `ID` is appended to the text from the hidden grid column, while the eight values
                ' go in as positional parameters.
                cmdsearch = New OleDbCommand("Update [SavedQuery] Set [Type]=?,[ITCCode]=?,[ItemDescription]=?,[Mode]=?,[Currency]=?,[Country]=?,[Port]=?,[Date Modified]=? where [ID]=" + row_id, connObreza)
                cmdsearch.Parameters.AddWithValue("?", type)
                cmdsearch.Parameters.AddWithValue("?", itc_code)
                cmdsearch.Parameters.AddWithValue("?", item_des)
                cmdsearch.Parameters.AddWithValue("?", If(_Mode, ""))
                cmdsearch.Parameters.AddWithValue("?", If(ComboBox4.SelectedIndex > 0, ComboBox4.Text, ""))
                cmdsearch.Parameters.AddWithValue("?", If(_countryname, ""))
                cmdsearch.Parameters.AddWithValue("?", If(_portname, ""))
                cmdsearch.Parameters.Add("?", OleDbType.Date).Value = DateTime.Now
                If connObreza.State.ToString = "Open" Then connObreza.Close()
                connObreza.Open()
                cmdsearch.ExecuteNonQuery()
                connObreza.Close()
                ' Reloading sorts by `ID` again, so the updated row keeps its place and row 0 is
                ' selected again.
                RefreshToolStripMenuItem_Click(sender, e)
            End If
            Cursor = Cursors.Arrow
        End If
    End Sub

    ''' <summary>
    ''' Keeps `QType` equal to the visible type, "Export" or "Import", whenever the selection
    ''' changes.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        QType = ComboBox1.Text
    End Sub

    Private Sub bgwLoad_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwLoad.DoWork
    End Sub

    ''' <summary>
    ''' With one or no grid rows, the delete is skipped without any message.
    ''' </summary>
    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        If DataGridView1.Rows.Count <= 1 Then

        Else
            Dim res As DialogResult
            res = MessageBox.Show("Do you want to Delete the selected query values ?", "Confirm Delete", MessageBoxButtons.YesNo)
            If res = DialogResult.No Then Exit Sub

            Dim row_id As String = ""
            ' The target row is chosen the same way as in `Button7_Click`: the newest row when its
            ' marker cell is selected, otherwise the current row.
            If DataGridView1.Rows(0).Cells(1).Selected = True Then
                row_id = DataGridView1.Item("ID", 0).Value.ToString()
            ElseIf DataGridView1.SelectedCells.Count >= 1 Then
                row_id = DataGridView1.Item("ID", DataGridView1.CurrentCell.RowIndex).Value.ToString()
            ElseIf DataGridView1.SelectedCells.Count = 0 Then
            End If

            If row_id <> "" Then
                connObreza = New OleDbConnection(IMSConstring)
                Dim cmdsearch As OleDbCommand
                ' `CInt` converts the `ID` text to an integer, so a non-numeric value throws here
                ' instead of reaching the SQL text.
                cmdsearch = New OleDbCommand("Delete * from [SavedQuery] where [SavedQuery].[ID] = " & CInt(row_id), connObreza)
                If connObreza.State.ToString = "Open" Then connObreza.Close()
                connObreza.Open()
                cmdsearch.ExecuteNonQuery()
                connObreza.Close()
                RefreshToolStripMenuItem_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Runs the selected preset as a search: picks a month and year range, prepares a temporary
    ''' Access file, copies matching rows from each data file into it, and loads the first page into
    ''' `dtMain`.
    ''' </summary>
    Private Sub Button6_Click_1(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        If DataGridView1.Rows.Count = 0 Then

            Exit Sub
        End If
        ' `MonthYear` reports through the shared `SearchCheck` flag. When it is `False`, nothing
        ' below runs and the form stays open.
        Dim monthYearForm As New MonthYear
        monthYearForm.ShowDialog(Me)
        If SearchCheck = False Then
            Exit Sub
        End If
        searchData = New OleDbConnection(searchConstring)

        ' The temp file is always replaced with a fresh copy of `dll\db.dll`, so each search
        ' starts from that file's contents. Only a missing source file is caught; it shows a
        ' message and stops.
        If IO.File.Exists(IO.Path.GetTempPath & "tempEI.accdb") Then
            Try
                IO.File.Delete(IO.Path.GetTempPath & "tempEI.accdb")

                Dim s As New IO.FileInfo(Application.StartupPath & "\dll\db.dll")
                s.CopyTo(IO.Path.Combine(IO.Path.GetTempPath, "tempEI.accdb"), True)

            Catch f As IO.FileNotFoundException
                MessageBox.Show(f.Message)
                Exit Sub
            End Try
        Else
            Try
                Dim s As New IO.FileInfo(Application.StartupPath & "\dll\db.dll")
                s.CopyTo(IO.Path.Combine(IO.Path.GetTempPath, "tempEI.accdb"), True)

            Catch f As IO.FileNotFoundException
                MessageBox.Show(f.Message)
                Exit Sub
            End Try
        End If


        ' Resets the query strings, the filter arrays and `QITC`/`QProduct` before reading the
        ' preset, so values from the form controls do not leak into this search.
        query = ""
        Dim arritc As String() = {}
        Dim s_currency As String = ""
        Dim sqlquery As String = ""
        Dim sqlparams As New List(Of String)
        QITC = ""
        QProduct = ""
        _Mode1 = New String() {} : _Country_Split = New String() {} : _Port_Split = New String() {}

        rowcount = 0                'numbers of rows exported
        ' Columns are read by position in `dt_ss`: 1 is type, 2 ITC code, 3 description, 4 mode, 6
        ' currency display name, 7 countries, 8 ports. Changing the `SavedQuery` column order
        ' would shift these reads.
        QType = dt_ss(DataGridView1.CurrentCell.RowIndex)(1).ToString
        QITC = dt_ss(DataGridView1.CurrentCell.RowIndex)(2).ToString
        QProduct = dt_ss(DataGridView1.CurrentCell.RowIndex)(3).ToString
        If dt_ss(DataGridView1.CurrentCell.RowIndex)(4).ToString <> "" Then
            _Mode1 = dt_ss(DataGridView1.CurrentCell.RowIndex)(4).ToString.Split(",")
        Else
            _Mode1 = New String() {}
        End If
        ' A saved currency other than INR adds a converted value and rate column to the output. An
        ' empty value or "Indian Rupees (INR)" gives only the INR, USD and Euro columns.
        If dt_ss(DataGridView1.CurrentCell.RowIndex)(6).ToString <> "" Then
            s_currency = dt_ss(DataGridView1.CurrentCell.RowIndex)(6).ToString
            If s_currency <> "Indian Rupees (INR)" Then
                If s_currency = "Australian Dollar ($)" Then

                    _currency = "AUSD"

                ElseIf s_currency = "Bahrain Dinar" Then

                    _currency = "BAHAR"

                ElseIf s_currency = "Canadian Dollar ($)" Then
                    _currency = "CAND"

                ElseIf s_currency = "Danish Kroner" Then
                    _currency = "DANKRO"

                ElseIf s_currency = "European Euro" Then
                    _currency = "EURO"

                ElseIf s_currency = "Hong Kong Dollar ($)" Then
                    _currency = "HKD"

                ElseIf s_currency = "Norwegian Kroner" Then
                    _currency = "NORKRO"

                ElseIf s_currency = "British Pound (£)" Then
                    _currency = "BRPOUND"

                ElseIf s_currency = "Swedish Kroner" Then
                    _currency = "SWEKRO"

                ElseIf s_currency = "Swiss Franc" Then
                    _currency = "SWIFRA"

                ElseIf s_currency = "Singapore Dollar ($)" Then
                    _currency = "SINGD"

                ElseIf s_currency = "US Dollar" Then
                    _currency = "USD"

                ElseIf s_currency = "Japanese Yen (¥)" Then
                    _currency = "JAPYEN"

                ElseIf s_currency = "Kenya Shlling" Then
                    _currency = "KENS"

                ElseIf s_currency = "Kuwait Dinar" Then
                    _currency = "KUWD"

                ElseIf s_currency = "New Zealand Dollar ($)" Then
                    _currency = "NEWD"

                ElseIf s_currency = "South African Rand" Then
                    _currency = "SARAND"

                ElseIf s_currency = "Saudi Arabian Riyal" Then
                    _currency = "SARIYAL"

                ElseIf s_currency = "UAE Dirham" Then
                    _currency = "UAED"

                End If
                ' `query` is the select list read from the temp `Search` table.
                ' `Round([Value(INR)]/[Currency],2)` divides by the rate that `query2` copied in
                ' as `[Currency]`. For example, "Swiss Franc" maps to "SWIFRA", and the result
                ' column is named "Value in Swiss Franc".
                query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" + type + "ed Product Description], [Qty] as [Quantity], [Unit], " + _
                    "[Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], " + _
                    "[Value(€Euro)] as [Value in Euro], " + "Round([Value(INR)]/[Currency],2) as [Value in " + s_currency + "], " + _
                    "[Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], " + _
                    "[Rate(€Euro)] as [Rate in Euro], " + "Round([Rate(INR)]/[Currency],2) as [Rate in " + s_currency + "], " + _
                    "[FPort] as [Foreign Port], [CountName] as [Foreign Country], " + _
                    "[Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty],[Total Duty],[Total Value With Duty],[Rate With Duty]"
                ' `query2` is the list copied from each data table into `Search`. The chosen
                ' currency column, for example `[SWIFRA]`, is renamed `[Currency]` so `query` can
                ' refer to it without knowing the code.
                query2 = "[Date], [ItemNo], [ItemDes], [Qty], [Unit], [Value(INR)], [Value($USD)], [Value(€Euro)], [Rate(INR)], [Rate($USD)], [Rate(€Euro)], [FPort], [CountName], [Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty], [Total Duty], [Total Value with Duty], [Rate with Duty], [" + _currency + "] As [Currency]"
            Else
                query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" + type + "ed Product Description], [Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], [Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], [Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], [Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], [Total Duty], [Total Value with Duty], [Rate with Duty]"
                query2 = "[Date], [ItemNo], [ItemDes], [Qty], [Unit], [Value(INR)], [Value($USD)], [Value(€Euro)], [Rate(INR)], [Rate($USD)], [Rate(€Euro)], [FPort], [CountName], [Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty], [Total Duty], [Total Value with Duty], [Rate with Duty]"
            End If
        Else
            query = "[Date],[ItemNo] as [ITC HS Code], [ItemDes] as [" + type + "ed Product Description], [Qty] as [Quantity], [Unit], [Value(INR)] as [Value in Indian Rupees], [Value($USD)] as [Value in US Dollar], [Value(€Euro)] as [Value in Euro], [Rate(INR)] as [Rate in Indian Rupees], [Rate($USD)] as [Rate in US Dollar], [Rate(€Euro)] as [Rate in Euro], [FPort] as [Foreign Port], [CountName] as [Foreign Country], [Port] as [Indian Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty] as [Basic Duty], [Total Duty], [Total Value with Duty], [Rate with Duty]"
            query2 = "[Date], [ItemNo], [ItemDes], [Qty], [Unit], [Value(INR)], [Value($USD)], [Value(€Euro)], [Rate(INR)], [Rate($USD)], [Rate(€Euro)], [FPort], [CountName], [Port], [Mode], [Parname], [Shippers Name], [Month], [Year], [Duty], [Total Duty], [Total Value with Duty], [Rate with Duty]"

        End If

        ' Country and port filters come from the saved comma-separated strings; an empty column
        ' gives an empty array and adds no filter.
        If dt_ss(DataGridView1.CurrentCell.RowIndex)(7).ToString <> "" Then
            _Country_Split = dt_ss(DataGridView1.CurrentCell.RowIndex)(7).ToString.Split(",")
        Else
            _Country_Split = New String() {}
        End If
        If dt_ss(DataGridView1.CurrentCell.RowIndex)(8).ToString <> "" Then
            _Port_Split = dt_ss(DataGridView1.CurrentCell.RowIndex)(8).ToString.Split(",")
        Else
            _Port_Split = New String() {}
        End If

        ' Each filter group becomes an OR of `LIKE` prefix matches, and the groups are joined with
        ' AND. For example, `QITC` "8501,8502" gives "([ItemNo] like ? or [ItemNo] like ?) and "
        ' with parameters "8501%" and "8502%".
        If QITC <> "" Then
            sqlquery += "("
            arritc = QITC.Split(",")
            For i As Integer = 0 To arritc.Count - 1
                sqlquery += "[ItemNo] like ? or "
                sqlparams.Add(arritc(i) + "%")
            Next
            ' Cutting 4 characters removes the last " or " before the group is closed.
            sqlquery = sqlquery.Substring(0, sqlquery.Length - 4)
            sqlquery += ") and "
            arritc = New String() {}
        End If
        If QProduct <> "" Then
            sqlquery += "("
            arritc = QProduct.Split(",")
            For i As Integer = 0 To arritc.Count - 1
                sqlquery += "[ItemDes] like ? or "
                sqlparams.Add(arritc(i) + "%")
            Next
            sqlquery = sqlquery.Substring(0, sqlquery.Length - 4)
            sqlquery += ") and "
            arritc = New String() {}
        End If

        If _Mode1.Count > 0 Then
            sqlquery += "("
            For i As Integer = 0 To _Mode1.Count - 1
                sqlquery += "[Mode] like ? or "
                sqlparams.Add(_Mode1(i) + "%")
            Next
            sqlquery = sqlquery.Substring(0, sqlquery.Length - 4)
            sqlquery += ") and "
        End If

        If _Country_Split.Count > 0 Then
            sqlquery += "("
            For i As Integer = 0 To _Country_Split.Count - 1
                sqlquery += "[CountName] like ? or "
                sqlparams.Add(_Country_Split(i) + "%")
            Next
            sqlquery = sqlquery.Substring(0, sqlquery.Length - 4)
            sqlquery += ") and "
        End If
        If _Port_Split.Count > 0 Then
            sqlquery += "("
            For i As Integer = 0 To _Port_Split.Count - 1
                sqlquery += "[Port] like ? or "
                sqlparams.Add(_Port_Split(i) + "%")
            Next
            sqlquery = sqlquery.Substring(0, sqlquery.Length - 4)
            sqlquery += ") and "
        End If
        ' Removes the final " and " (5 characters). This step is skipped only when no filter was
        ' added at all.
        If sqlquery.EndsWith(" and ") Then
            sqlquery = sqlquery.Substring(0, sqlquery.Length - 5)
        End If
        Dim ExpImpft As String = ""
        Dim data_table As String = ""
        i = 0
        rowcount = 0

        ' Each `dtitc` row names one data file and one table to search. If `dtitc` is empty,
        ' nothing is copied and the form stays open.
        If dtitc.Rows.Count <> 0 Then
            While i < dtitc.Rows.Count
                ' The file name is the first letter of the type plus column 2, so "Import" gives a
                ' name starting with "I". The table name is the full type plus columns 0 and 1.
                ExpImpft = QType.Substring(0, 1) + dtitc(i)(2).ToString
                data_table = QType + dtitc(i)(0).ToString + dtitc(i)(1).ToString
                connData = New OleDbConnection(dataConstring + ExpImpft)
                If connData.State.ToString = "Open" Then connData.Close()
                If IO.File.Exists(Application.StartupPath + "\App_data\Data\" + ExpImpft) Then
                    If connData.State.ToString = "Open" Then connData.Close()

                    command1 = New OleDbCommand("INSERT INTO [Search] IN '" + IO.Path.GetTempPath + "tempEI.accdb' SELECT " + query2 + " FROM [" + data_table + "] where " + sqlquery, connData)
                    For Each sqlparam As String In sqlparams
                        command1.Parameters.AddWithValue("?", sqlparam)
                    Next
                    connData.Open()
                    ' `ExecuteNonQuery` returns the number of rows inserted, so `rowcount` ends up
                    ' as the total copied across all files. Files that do not exist on disk are
                    ' skipped.
                    rowcount += command1.ExecuteNonQuery()
                    connData.Close()
                End If
                i += 1
            End While
            ' Sets the page size: up to 10000 matches gives 1000, more gives 10000. For example,
            ' 20000 rows give a first page with `id` from 1 to 10000.
            If rowcount > 0 Then
                If rowcount > 1000 And rowcount <= 10000 Then
                    Rows = 1000
                ElseIf rowcount > 10000 Then
                    Rows = 10000
                Else
                    Rows = 1000
                End If
                Low_ID = 1
                High_ID = Rows
                dtMain = New DataTable
                If dtMain.Rows.Count > 0 Or dtMain.Columns.Count > 0 Then
                    dtMain.Rows.Clear()
                    dtMain.Columns.Clear()
                    dtMain.Clear()
                End If

                searchData.Open()

                ' Only the first page is loaded into `dtMain`. `Low_ID` and `High_ID` record that
                ' range.
                dadapter = New OleDbDataAdapter("Select " + query + " from [Search] where [id] between 1 and " & Rows, searchData)
                dadapter.Fill(dtMain)
                searchData.Close()
                searchData.Dispose()
                dadapter.Dispose()
                GC.Collect()
            End If
            ' The form closes after the copy whether or not any rows matched, leaving the results
            ' and counts in the shared variables.
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Pairs with the PrefSearchOpen = True set in Load.
    ''' </summary>
    Private Sub frmPrefSearch_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        PrefSearchOpen = False
    End Sub
End Class
