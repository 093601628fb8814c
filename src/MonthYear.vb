''' <summary>
''' Lets the user pick a start and end month/year from combo boxes, then loads the matching rows of
''' the Access-style Month table into the shared dtitc table and closes. Load fills the boxes from
''' the shared dtMonth and dtYear tables. Changing a year box calls GetMonths to refill the month
''' box paired with it. Button1 loads the chosen range, Button3 loads the newest month that has a
''' data file on disk, and Button2 cancels. SearchCheck ends True only after a successful fill, so
''' it tells the rest of the program whether dtitc holds a fresh result.
''' </summary>
Public Class MonthYear
    Dim dt3 As New DataTable
    Dim da As New OleDb.OleDbDataAdapter

    Private Sub MonthYear_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SearchCheck = False
        eyear.Items.Clear()
        syear.Items.Clear()
        emonth.Items.Clear()
        smonth.Items.Clear()

        ' Both boxes in each pair get the same list, so their SelectedIndex values can be compared
        ' directly in Button1_Click.
        For Each row As DataRow In dtMonth.Rows
            emonth.Items.Add(row.Item("Month"))
            smonth.Items.Add(row.Item("Month"))
        Next
        smonth.SelectedIndex = 0
        emonth.SelectedIndex = 0

        For Each row As DataRow In dtYear.Rows
            syear.Items.Add(row.Item("YEAR"))
            eyear.Items.Add(row.Item("YEAR"))
        Next
        ' Moving SelectedIndex from -1 to 0 raises SelectedIndexChanged, so GetMonths runs here
        ' for each year box with its first year.
        syear.SelectedIndex = 0
        eyear.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Validation compares list positions, not values, and treats a higher index as an earlier
        ' entry. Months are compared only when both year positions are equal.
        If eyear.SelectedIndex > syear.SelectedIndex Then MessageBox.Show("Starting Year does not come after ending year") : Exit Sub
        If eyear.SelectedIndex = syear.SelectedIndex Then
            If emonth.SelectedIndex > smonth.SelectedIndex Then MessageBox.Show("Starting Month does not come after ending month") : Exit Sub
        End If
        ' Turns a list position into a serialmonth value. Index 0 gives 12 and index 11 gives 1,
        ' so the third entry (index 2) gives 10.
        Dim startSerial As Integer = 12 - smonth.SelectedIndex
        Dim endSerial As Integer = 12 - emonth.SelectedIndex
        ' Clearing the columns as well as the rows lets Fill rebuild dtitc's schema from this
        ' query's three columns.
        If dtitc.Rows.Count > 0 Then
            dtitc.Columns.Clear()
            dtitc.Rows.Clear()
            dtitc.Clear()
        End If

        Try
            connObreza = New OleDb.OleDbConnection(obrezaConstring)
            ' Each subquery looks up the ID of one boundary row. The result is every Month row
            ' whose ID lies between those two IDs, inclusive. OleDb binds ? parameters by
            ' position, so the four AddWithValue calls must keep this order.
            da = New OleDb.OleDbDataAdapter("SELECT [month],[year],[completepath] FROM [Month] where [ID] >= (Select [id] from [Month] where [year]= ? and [serialmonth]= ?;) and [ID] <= (Select [id] from [Month] where [year]= ? and [serialmonth]= ?;);", connObreza)
            da.SelectCommand.Parameters.AddWithValue("?", CInt(syear.Text))
            da.SelectCommand.Parameters.AddWithValue("?", startSerial)
            da.SelectCommand.Parameters.AddWithValue("?", CInt(eyear.Text))
            da.SelectCommand.Parameters.AddWithValue("?", endSerial)
            da.Fill(dtitc)
        Catch ex As Exception
            MessageBox.Show("ADO.NET Library Error" & Environment.NewLine & ex.Message, "ADO.NET Library Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End Try

        SearchCheck = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Cancelling always leaves SearchCheck False, whatever an earlier search set.
        SearchCheck = False
        Me.Close()
    End Sub

    Private Sub syear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles syear.SelectedIndexChanged
        ' Refills smonth with the months available for the newly chosen start year.
        GetMonths(syear.Text, smonth)
    End Sub

    Private Sub eyear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles eyear.SelectedIndexChanged
        GetMonths(eyear.Text, emonth)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim LastMonthTable As New DataTable
        Dim lastmonthyear As String
        Dim lastmonthyear1 As String
        Dim lastserialmonth As Integer
        Dim lastserialmonth1 As Integer
        lastmonthyear = ""
        lastmonthyear1 = ""
        lastserialmonth = 0
        lastserialmonth1 = 0
        connObreza = New OleDb.OleDbConnection(obrezaConstring)
        dadapter = New OleDb.OleDbDataAdapter("Select * from [Month] order by [ID] desc", connObreza)
        dadapter.Fill(LastMonthTable)
        For i As Integer = 0 To LastMonthTable.Rows.Count - 1
            If IO.File.Exists(Application.StartupPath & "\App_Data\Data\E" & LastMonthTable(i)(5).ToString) Or IO.File.Exists(Application.StartupPath & "\App_Data\Data\I" & LastMonthTable(i)(5).ToString) Then
                ' The values from columns 2 and 3 of that row become both the start and the end
                ' bound.
                lastmonthyear = LastMonthTable(i)(2).ToString
                lastmonthyear1 = LastMonthTable(i)(2).ToString
                lastserialmonth = LastMonthTable(i)(3)
                lastserialmonth1 = LastMonthTable(i)(3)
                Exit For
            End If
        Next
        LastMonthTable.Dispose()
        dadapter.Dispose()
        connObreza.Dispose()
        GC.Collect()

        If dtitc.Rows.Count > 0 Then
            dtitc.Columns.Clear()
            dtitc.Rows.Clear()
            dtitc.Clear()
        End If
        Try
            connObreza = New OleDb.OleDbConnection(obrezaConstring)
            ' Both bounds come from the same row, so this range query returns just that row. The
            ' values are concatenated into the SQL text instead of being passed as parameters.
            da = New OleDb.OleDbDataAdapter("SELECT [month],[year],[completepath] FROM [Month] where [ID] >= (Select [id] from [Month] where [year]= " & lastmonthyear & " and [serialmonth]= " & lastserialmonth & ";) and [ID] <= (Select [id] from [Month] where [year]= " & lastmonthyear1 & " and [serialmonth]= " & lastserialmonth1 & ";);", connObreza)
            da.Fill(dtitc)
        Catch ex As Exception
            MessageBox.Show("ADO.NET Library Error" & Environment.NewLine & ex.Message, "ADO.NET Library Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Arrow
            Exit Sub
        End Try

        SearchCheck = True
        Me.Close()
    End Sub
End Class
