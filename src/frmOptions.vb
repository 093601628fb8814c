' Shows and edits options stored in Obreza.accdb: one flag per column in ImpField, a msgState flag
' in AppSettings and a SummaryState flag in SummarySettings. Loading the form first fills the
' ImpField boxes through OnLoadEvent, then reads the two single flags into CheckBox1 and
' CheckBox2. Each box writes itself back from its CheckedChanged handler. Loading, the select-all
' button and the INR box's cascade therefore all reach the database through the same path: one
' UPDATE on its own connection for each change. Globals.MsgState and Globals.SummaryState are set
' alongside their writes, so they hold the last value stored.
Imports System.Data.OleDb
''' <summary>
''' Options dialog. Every checkbox saves its state to Obreza.accdb as soon as it changes, whether the
''' user or code changed it.
''' </summary>
Public Class frmOptions

    ''' <summary>
    ''' Writes one box's state into the named ImpField column.
    ''' </summary>
    Friend Sub SaveField(ByRef box As CheckBox, ByVal _field As String)
        ' Convert.ToInt32 turns True into 1 and False into 0, the same encoding OnLoadEvent tests
        ' for when it compares each cell's text with "1".
        Dim val = Convert.ToInt32(box.Checked)

        Dim command1 As New OleDbCommand
        ' Data Source is a relative path, so Obreza.accdb is opened from the process's current
        ' directory. OnLoadEvent reads through obrezaConstring instead, so both must reach the same
        ' file for the boxes to show what is written.
        Dim ConString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=Obreza.accdb;Persist Security Info=true"
        Dim myconn As New OleDbConnection(ConString)

        ' The column name goes inside square brackets, so names such as Date, Value, Month and
        ' Year work as column names. There is no WHERE clause, so every ImpField row receives the
        ' value.
        command1.CommandText = "UPDATE ImpField SET [" & _field & "] = " & val.ToString & " ;"
        command1.Connection = myconn
        ' A connection is opened and closed for each call, so checking several boxes in a row
        ' makes one round trip per box.
        myconn.Open()
        command1.ExecuteNonQuery()
        myconn.Close()
        val = Nothing
    End Sub

    ''' <summary>
    ''' This writes to AppSettings rather than ImpField, so it builds its own UPDATE instead of
    ''' calling SaveField. It fires for user clicks and for the assignment made in frmOptions_Load.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Dim command1 As New OleDbCommand
        Dim ConString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=Obreza.accdb;Persist Security Info=true"
        Dim myconn As New OleDbConnection(ConString)

        ' A value of 1 means the file-saved message is turned off. After any change made here,
        ' Globals.MsgState matches the stored msgState.
        If CheckBox1.Checked = True Then
            Globals.MsgState = 1
        Else
            Globals.MsgState = 0
        End If

        ' With no WHERE clause every AppSettings row gets the value, while frmOptions_Load reads
        ' back only the first row.
        command1.CommandText = "UPDATE AppSettings SET [msgState] = " & Globals.MsgState.ToString()
        command1.Connection = myconn
        myconn.Open()
        command1.ExecuteNonQuery()
        myconn.Close()
    End Sub
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OnLoadEvent runs first, so the ImpField boxes are filled, and any changed ones are
        ' written back, before msgState and SummaryState are read on their own connection.
        OnLoadEvent()
        Dim val As Integer
        Dim val1 As Integer
        Dim command1 As New OleDbCommand
        Dim command2 As OleDbCommand
        Dim aReader, aReader2 As OleDbDataReader

        Dim ConString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=Obreza.accdb;Persist Security Info=true"
        Dim myconn As New OleDbConnection(connectionString:=ConString)

        command1.CommandText = "Select [msgState] from [AppSettings]"
        command1.Connection = myconn
        myconn.Open()
        aReader = command1.ExecuteReader
        aReader.Read()
        ' Read is called before HasRows, so only the first AppSettings row is used. A DBNull there
        ' fails the implicit conversion to Integer. Values other than 0 and 1 leave the box
        ' unchecked. Setting Checked fires CheckBox1_CheckedChanged, which writes the value back
        ' and sets Globals.MsgState, but only when the state actually changes.
        If aReader.HasRows Then
            val = aReader(0)
            If val = 0 Then
                CheckBox1.Checked = False
            ElseIf val = 1 Then
                CheckBox1.Checked = True
            End If
        End If

        ' command2 reuses myconn, which is still open from the msgState read. The same
        ' first-row-only, 0-or-1 rule applies to SummaryState and CheckBox2, whose handler writes
        ' SummarySettings back when the state changes.
        command2 = New OleDbCommand("Select [SummaryState] from [SummarySettings]", myconn)
        aReader2 = command2.ExecuteReader
        aReader2.Read()
        If aReader2.HasRows Then
            val1 = aReader2(0)
            If val1 = 0 Then
                CheckBox2.Checked = False
            ElseIf val1 = 1 Then
                CheckBox2.Checked = True
            End If
        End If
        myconn.Close()
    End Sub

    ''' <summary>
    ''' This does nothing unless the first tab is selected. It is called from Load and from every
    ''' tab switch, so returning to the first tab re-reads ImpField and resyncs the boxes.
    ''' </summary>
    Private Sub OnLoadEvent()
        If TabControl1.SelectedIndex = 0 Then
            Dim dt As New DataTable
            ' Fill is given a closed connection, so it opens and closes cn on its own.
            Dim cn As New OleDbConnection(obrezaConstring)
            Dim da As New OleDbDataAdapter("SELECT * FROM [ImpField]", cn)
            da.Fill(dt)
            Dim FieldNo As Integer = 0

            ' Each row sets all 23 boxes, so when there are several rows the last row's values are
            ' what the boxes show. Each assignment that changes a box fires its handler, which
            ' writes that value to every row through SaveField. An empty table leaves the boxes as
            ' they were.
            For Each row As DataRow In dt.Rows()

                ' There are 23 pauses of 50 ms for each row, about 1.15 seconds per row, and they
                ' run on the UI thread, so the form does not respond while this loop runs.
                System.Threading.Thread.Sleep(50)
                ' A cell counts as set only when its text is exactly "1". A 0, a DBNull (which
                ' gives empty text) or any other number unchecks the box.
                If row.Item("Date").ToString = "1" Then
                    Me.chkIDate.Checked = True
                Else
                    Me.chkIDate.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("ItemDes").ToString = "1" Then
                    Me.chkIItemDes.Checked = True
                Else
                    Me.chkIItemDes.Checked = False
                End If


                System.Threading.Thread.Sleep(50)
                If row.Item("Unit").ToString = "1" Then
                    Me.chkIUnit.Checked = True
                Else
                    Me.chkIUnit.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Rate").ToString = "1" Then
                    Me.chkIRate.Checked = True
                Else
                    Me.chkIRate.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Mode").ToString = "1" Then
                    Me.chkIMode.Checked = True
                Else
                    Me.chkIMode.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Month").ToString = "1" Then
                    Me.chkIMonth.Checked = True
                Else
                    Me.chkIMonth.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("ItemCode").ToString = "1" Then
                    Me.chkIItem.Checked = True
                Else
                    Me.chkIItem.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Qty").ToString = "1" Then
                    Me.chkIQty.Checked = True
                Else
                    Me.chkIQty.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Value").ToString = "1" Then
                    Me.chkIValue.Checked = True
                Else
                    Me.chkIValue.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Port").ToString = "1" Then
                    Me.chkIPort.Checked = True
                Else
                    Me.chkIPort.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Country").ToString = "1" Then
                    Me.chkICountry.Checked = True
                Else
                    Me.chkICountry.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Year").ToString = "1" Then
                    Me.chkIYear.Checked = True
                Else
                    Me.chkIYear.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("USD").ToString = "1" Then
                    Me.chkIUSD.Checked = True
                Else
                    Me.chkIUSD.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Euro").ToString = "1" Then
                    Me.chkIEU.Checked = True
                Else
                    Me.chkIEU.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Party").ToString = "1" Then
                    Me.chkIParName.Checked = True
                Else
                    Me.chkIParName.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("Shipper").ToString = "1" Then
                    Me.chkISteamer.Checked = True
                Else
                    Me.chkISteamer.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("DIP").ToString = "1" Then
                    Me.chkDIP.Checked = True
                Else
                    Me.chkDIP.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("TD").ToString = "1" Then
                    Me.chkTD.Checked = True
                Else
                    Me.chkTD.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("TVWD").ToString = "1" Then
                    Me.chkTVWD.Checked = True
                Else
                    Me.chkTVWD.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("RWD").ToString = "1" Then
                    Me.chkRWD.Checked = True
                Else
                    Me.chkRWD.Checked = False
                End If
                System.Threading.Thread.Sleep(50)

                If row.Item("RateEURO").ToString = "1" Then
                    Me.chkIRateEURO.Checked = True
                Else
                    Me.chkIRateEURO.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("FPort").ToString = "1" Then
                    Me.chkIFPort.Checked = True
                Else
                    Me.chkIFPort.Checked = False
                End If

                System.Threading.Thread.Sleep(50)
                If row.Item("RateUSD").ToString = "1" Then
                    Me.chkIRateUSD.Checked = True
                Else
                    Me.chkIRateUSD.Checked = False
                End If
            Next
            ' INR has no ImpField column and is derived here: it is checked when USD or Euro is
            ' set. For example, USD=1 and Euro=0 give INR checked with both currency boxes
            ' enabled. Setting INR fires chkIINR_CheckedChanged, and when INR becomes False that
            ' handler clears USD and Euro, which are already False at this point.
            If chkIUSD.Checked = True Or chkIEU.Checked = True Then
                chkIINR.Checked = True
                ' chkIINR_CheckedChanged also sets Enabled, but it only fires when INR's state
                ' actually changes. These explicit assignments cover the case where INR keeps its
                ' previous state.
                chkIUSD.Enabled = True
                chkIEU.Enabled = True
            Else
                chkIINR.Checked = False
                chkIUSD.Enabled = False
                chkIEU.Enabled = False
            End If

        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' iColl is rebuilt and then every listed box is checked. Each box that was unchecked fires
        ' its handler and is saved. chkIINR comes before chkIUSD and chkIEU in the list, so those
        ' two are enabled before they are checked.
        AddCheckBoxes()
        Dim i As Integer
        Dim chBox As CheckBox
        Dim max As Integer = iColl.Count
        ' Collection indexes start at 1, so the loop runs from 1 to Count, which is 24 after
        ' AddCheckBoxes.
        For i = 1 To max
            chBox = iColl.Item(i)
            chBox.Checked = True
        Next
        chBox = Nothing
    End Sub

    ''' <summary>
    ''' Holds the 24 boxes the select-all button checks. Only Button2_Click fills it, through
    ''' AddCheckBoxes, and reads it.
    ''' </summary>
    Dim iColl As New Collection

    Private Sub AddCheckBoxes()
        ' Clearing first keeps repeated clicks from adding the same boxes to the collection again.
        iColl.Clear()
        iColl.Add(Me.chkIDate)
        iColl.Add(Me.chkIItem)
        iColl.Add(Me.chkIItemDes)
        iColl.Add(Me.chkIQty)
        iColl.Add(Me.chkIUnit)
        iColl.Add(Me.chkIValue)
        iColl.Add(Me.chkIRate)
        iColl.Add(Me.chkDIP)
        iColl.Add(Me.chkTD)
        iColl.Add(Me.chkTVWD)
        iColl.Add(Me.chkRWD)
        iColl.Add(Me.chkIPort)
        iColl.Add(Me.chkIMode)
        iColl.Add(Me.chkICountry)
        iColl.Add(Me.chkIParName)
        iColl.Add(Me.chkISteamer)
        iColl.Add(Me.chkIMonth)
        iColl.Add(Me.chkIYear)
        iColl.Add(Me.chkIINR)
        iColl.Add(Me.chkIUSD)
        iColl.Add(Me.chkIEU)
        iColl.Add(Me.chkIFPort)
        iColl.Add(Me.chkIRateUSD)
        iColl.Add(Me.chkIRateEURO)

    End Sub

    ''' <summary>
    ''' Closing needs no save step, because every change was already written when its box changed.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub TabControl1_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.TabIndexChanged

    End Sub

    ''' <summary>
    ''' Each handler below pairs a box with one ImpField column, and in several pairs the names
    ''' differ: chkIItem writes ItemCode, chkIParName writes Party, chkISteamer writes Shipper and
    ''' chkIEU writes Euro. These pairs must match the ones OnLoadEvent reads, or a box will show
    ''' one column and save to another.
    ''' </summary>
    Private Sub chkIDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIDate.CheckedChanged
        SaveField(chkIDate, "Date")
    End Sub
    Private Sub chkIItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIItem.CheckedChanged
        SaveField(chkIItem, "ItemCode")
    End Sub
    Private Sub chkIItemDes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIItemDes.CheckedChanged
        SaveField(chkIItemDes, "ItemDes")
    End Sub
    Private Sub chkIPort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIPort.CheckedChanged
        SaveField(chkIPort, "Port")
    End Sub
    Private Sub chkICountry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkICountry.CheckedChanged
        SaveField(chkICountry, "Country")
    End Sub
    Private Sub chkIQty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIQty.CheckedChanged
        SaveField(chkIQty, "Qty")
    End Sub
    Private Sub chkIUnit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIUnit.CheckedChanged
        SaveField(chkIUnit, "Unit")
    End Sub
    Private Sub chkIValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIValue.CheckedChanged
        SaveField(chkIValue, "Value")
    End Sub
    Private Sub chkIRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIRate.CheckedChanged
        SaveField(chkIRate, "Rate")
    End Sub
    Private Sub chkIMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIMode.CheckedChanged
        SaveField(chkIMode, "Mode")
    End Sub
    Private Sub chkIMonth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIMonth.CheckedChanged
        SaveField(chkIMonth, "Month")
    End Sub
    Private Sub chkIYear_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIYear.CheckedChanged
        SaveField(chkIYear, "Year")
    End Sub
    Private Sub chkIParName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIParName.CheckedChanged
        SaveField(chkIParName, "Party")
    End Sub
    Private Sub chkISteamer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkISteamer.CheckedChanged
        SaveField(chkISteamer, "Shipper")
    End Sub
    Private Sub chkDIP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDIP.CheckedChanged
        SaveField(chkDIP, "DIP")
    End Sub
    Private Sub chkTD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTD.CheckedChanged
        SaveField(chkTD, "TD")
    End Sub
    Private Sub chkTVWD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTVWD.CheckedChanged
        SaveField(chkTVWD, "TVWD")
    End Sub
    Private Sub chkRWD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRWD.CheckedChanged
        SaveField(chkRWD, "RWD")
    End Sub
    Private Sub chkIUSD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIUSD.CheckedChanged
        SaveField(chkIUSD, "USD")
    End Sub
    Private Sub chkIEU_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIEU.CheckedChanged
        SaveField(chkIEU, "Euro")
    End Sub

    ''' <summary>
    ''' Re-reading on every tab switch keeps the first tab showing the stored values, and each
    ''' switch to it pays the per-row pauses in OnLoadEvent.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        OnLoadEvent()
    End Sub
    Private Sub chkIINR_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIINR.CheckedChanged
        ' Unchecking the INR box clears USD and Euro, and each clear writes 0 through SaveField.
        ' The two Rate boxes are not tied to it.
        If chkIINR.Checked = False Then
            chkIUSD.Checked = False
            chkIEU.Checked = False
            chkIUSD.Enabled = False
            chkIEU.Enabled = False
        ElseIf chkIINR.Checked = True Then
            chkIUSD.Enabled = True
            chkIEU.Enabled = True
        End If
    End Sub
    Private Sub chkIFPort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIFPort.CheckedChanged
        SaveField(chkIFPort, "FPort")
    End Sub
    Private Sub chkIRateUSD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIRateUSD.CheckedChanged
        SaveField(chkIRateUSD, "RateUSD")
    End Sub
    Private Sub chkIRateEURO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIRateEURO.CheckedChanged
        SaveField(chkIRateEURO, "RateEURO")
    End Sub

    ''' <summary>
    ''' This is the same pattern as CheckBox1_CheckedChanged, applied to SummaryState.
    ''' frmOptions_Load sets CheckBox2 from the first SummarySettings row, and that fires this
    ''' handler only when the value changes.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        Dim command1 As New OleDbCommand
        Dim ConString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=Obreza.accdb;Persist Security Info=true"
        Dim myconn As New OleDbConnection(ConString)

        If CheckBox2.Checked = True Then
            Globals.SummaryState = 1
        Else
            Globals.SummaryState = 0
        End If

        ' There is no WHERE clause, so every SummarySettings row gets this SummaryState.
        ' Globals.SummaryState matches it after the write.
        command1.CommandText = "UPDATE SummarySettings SET [SummaryState] = " & Globals.SummaryState.ToString()
        command1.Connection = myconn
        myconn.Open()
        command1.ExecuteNonQuery()
        myconn.Close()
    End Sub


End Class
