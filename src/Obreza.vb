<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Obreza
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Handles clauses depend on these fields being declared WithEvents. Removing WithEvents or
    ''' renaming a field breaks every handler bound to it.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.Label
    ''' <summary>
    ''' ToolStripStatusLabel2 and ToolStripStatusLabel3 are declared as Label, not as
    ''' ToolStripStatusLabel. They are ordinary controls that live in a parent's Controls collection
    ''' rather than in a ToolStrip's Items, and code that treats them as ToolStripItems will not
    ''' compile.
    ''' </summary>
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.Label
    ''' <summary>
    ''' ShowDialog on SaveFileDialog1 returns a DialogResult, and FileName should be read only after
    ''' it returns OK. On Cancel the property keeps whatever it held before the dialog opened.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' A ContextMenuStrip appears either when it is assigned to a control's ContextMenuStrip
    ''' property and the user right-clicks that control, or when code calls Show. The items under it
    ''' raise Click on the UI thread like any other menu item.
    ''' </summary>
    Friend WithEvents wordsearch As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCMEP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCMANW As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' MenuStrip holds only the top-level items, and each item's submenu entries live in its
    ''' DropDownItems. Moving an entry to another menu means moving it between those collections.
    ''' </summary>
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents SearchToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Separators are ToolStripItems too, so they take an index in Items and DropDownItems. Code
    ''' that reaches an item by position shifts when a separator is added or removed.
    ''' </summary>
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Items on ToolStrip1 are ToolStripItems, not Controls, so they have no window handle and
    ''' cannot be put in a Controls collection. They are enabled or hidden through their own Enabled
    ''' and Visible properties.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler may touch controls
    ''' directly, but long work inside Tick freezes the form until it returns.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so it must not touch any control on this form. Results
    ''' have to come back through ProgressChanged or RunWorkerCompleted, which run on the UI thread
    ''' when RunWorkerAsync is called from it. Calling RunWorkerAsync while the worker is still busy
    ''' throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents AccessSearch As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A ToolStripItem can belong to only one owner at a time, so adding an item of DGV_Menu to
    ''' wordsearch, menuHistory or menuBookmark removes it from DGV_Menu.
    ''' </summary>
    Friend WithEvents DGV_Menu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExportToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' FolderBrowserDialog1.SelectedPath holds a usable folder only after ShowDialog returns OK.
    ''' The dialog picks folders, never files, so any file name has to be built on top of this path.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ExportSelectedItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportAllDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' One ToolTip component serves any number of controls, each registered through SetToolTip. It
    ''' does not reach ToolStripButtons, whose hints come from their own ToolTipText.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AvailableSubscriptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotSubscribedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancedViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchPreferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents DoesNotContainToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Panel1 here is a stand-alone Panel field and not the same object as SplitContainer1.Panel1,
    ''' which is a property of the split container. Me.Panel1 and SplitContainer1.Panel1 therefore
    ''' refer to different controls.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Controls inside a SplitContainer are added to its Panel1 or Panel2, never to the
    ''' SplitContainer itself, and SplitterDistance sets where the two panels meet.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' When AllowUserToAddRows is True, DataGridView1.Rows includes the new-row placeholder. A
    ''' count taken from Rows is then one higher than the number of data rows.
    ''' </summary>
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' syear, smonth, emonth and eyear each report SelectedIndex -1 and SelectedItem Nothing when
    ''' no entry is chosen. Text can still hold typed text unless DropDownStyle is DropDownList, so
    ''' reading SelectedItem needs a check for Nothing.
    ''' </summary>
    Friend WithEvents syear As System.Windows.Forms.ComboBox
    Friend WithEvents smonth As System.Windows.Forms.ComboBox
    Friend WithEvents emonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents eyear As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TableLayoutPanel places each child in a row and column cell and manages its Location
    ''' itself. Positions in TableLayoutPanel5 are changed through SetCellPosition or the panel's
    ''' cell properties, not by moving the control.
    ''' </summary>
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Radio buttons that share a parent container are checked exclusively of one another. Moving
    ''' one into a different container takes it out of that group.
    ''' </summary>
    Friend WithEvents rbIndia As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' CheckedChanged is raised for both buttons when the choice moves, once on the button turned
    ''' off and once on the one turned on. A handler shared by rbUSA and its neighbours has to test
    ''' Checked before acting.
    ''' </summary>
    Friend WithEvents rbUSA As System.Windows.Forms.RadioButton
    Friend WithEvents rbChile As System.Windows.Forms.RadioButton
    Friend WithEvents rbVietnam As System.Windows.Forms.RadioButton
    Friend WithEvents rbSriLanka As System.Windows.Forms.RadioButton
    Friend WithEvents rbPakistan As System.Windows.Forms.RadioButton
    Friend WithEvents rbArgentina As System.Windows.Forms.RadioButton
    Friend WithEvents rbEquador As System.Windows.Forms.RadioButton
    Friend WithEvents rbColombia As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeru As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' ListBox2.SelectedItem is Nothing and SelectedIndex is -1 when no line is selected. With
    ''' multiple selection enabled, SelectedItems holds every choice and SelectedItem holds only the
    ''' first.
    ''' </summary>
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents mode As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox2 and TextBox1 are ComboBoxes despite their names. Code reading them gets ComboBox
    ''' members such as Items and SelectedIndex as well as Text.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents btndesc As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' With DropDownStyle set to DropDownList, a ComboBox's Text can only be one of its Items. With
    ''' the default DropDown style the user can type text that matches no item, and SelectedIndex
    ''' then stays -1.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' A LinkLabel reports clicks through LinkClicked, whose LinkLabelLinkClickedEventArgs carries
    ''' the clicked Link and its LinkData. Click alone does not say which link was hit.
    ''' </summary>
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' A Button's Click is also raised from the keyboard: Enter or Space while it has focus, or
    ''' Enter when it is the form's AcceptButton. Its handler cannot assume a mouse was used.
    ''' </summary>
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' bgw_HistoryUpdate is a second, independent BackgroundWorker, and its IsBusy says nothing
    ''' about AccessSearch. Both DoWork handlers can run at once on different threads, so any field
    ''' either of them writes is shared between those threads.
    ''' </summary>
    Friend WithEvents bgw_HistoryUpdate As System.ComponentModel.BackgroundWorker
    Friend WithEvents menuHistory As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewDataToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CloseHistoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton18 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HistoryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BookMarkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton12 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' TabPage2 is declared before TabPage1, but the order of tabs on screen comes from the parent
    ''' TabControl's TabPages collection. It does not follow field order or the numbers in the
    ''' names.
    ''' </summary>
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' TreeView2.SelectedNode is Nothing until a node is chosen, and Nodes holds only the top
    ''' level. Child nodes are reached through each node's own Nodes collection.
    ''' </summary>
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents ToolStripButton19 As System.Windows.Forms.ToolStripButton
    Friend WithEvents menuBookmark As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartingWithToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView3 As System.Windows.Forms.TreeView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ListBox shows each entry of Items through ToString or DisplayMember, but it stores the
    ''' object itself. Whatever is added to ListBox3 through ListBox9 has to be cast back to its own
    ''' type when read.
    ''' </summary>
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox5 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox4 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox6 As System.Windows.Forms.ListBox
    Friend WithEvents ListBox7 As System.Windows.Forms.ListBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button16 As System.Windows.Forms.Button
    ''' <summary>
    ''' A ToolStripMenuItem toggles Checked on its own only when CheckOnClick is set. Otherwise view
    ''' items such as this one and YearWiseViewToolStripMenuItem keep whatever Checked state code
    ''' gives them.
    ''' </summary>
    Friend WithEvents ITCHSCodeViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChapterViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox8 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents ListBox9 As System.Windows.Forms.ListBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YearWiseViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ITCHSViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChapterViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

#Region "Declaration Area"

    'Printing Variable Declaration
    Private oStringFormat As StringFormat
    ''' <summary>
    ''' StringFormat implements IDisposable, so each instance assigned to oStringFormat or
    ''' oStringFormatComboBox holds a GDI+ object until Dispose is called on it.
    ''' </summary>
    Private oStringFormatComboBox As StringFormat
    ''' <summary>
    ''' oButton, oCheckbox and oComboBox are declared without WithEvents, so no Handles clause can
    ''' bind to them and any event on them has to be wired with AddHandler. Declaring them does not
    ''' add anything to the form's controls.
    ''' </summary>
    Private oButton As Button
    Private oCheckbox As CheckBox
    Private oComboBox As ComboBox
    ''' <summary>
    ''' Int16 holds at most 32767, so a summed column width, row position or page number beyond that
    ''' cannot be stored in these fields.
    ''' </summary>
    Private nTotalWidth As Int16
    ''' <summary>
    ''' The row position, new-page flag and page number live at form level because PrintPage is
    ''' raised once per page and needs the values left by the previous page. They also carry over
    ''' into the next print run unless reset before it starts.
    ''' </summary>
    Private nRowPos As Int16
    ''' <summary>
    ''' Until code sets them, NewPage starts as False and nPageNo as 0, the defaults for Boolean and
    ''' Int16.
    ''' </summary>
    Private NewPage As Boolean
    Private nPageNo As Int16
    'Printing Variable Declaration Ends Here

    ''' <summary>
    ''' None of these lists, nor dgv, pages or listCollection, is created here. Each is Nothing
    ''' until assigned, so calling a member on it or looping over it first throws
    ''' NullReferenceException.
    ''' </summary>
    Private IndiaPortList As List(Of String)
    ''' <summary>
    ''' List(Of String).Contains and IndexOf compare strings with ordinal, case-sensitive equality,
    ''' so "India" and "india" count as different entries in CountryList and RegionList.
    ''' </summary>
    Private CountryList As List(Of String)
    Private RegionList As List(Of String)
    ''' <summary>
    ''' The parentheses belong to splitStrHSCODE alone, so it is a String array while strHSCODE is a
    ''' single String. Both stay Nothing until assigned, and indexing either one before that throws
    ''' NullReferenceException.
    ''' </summary>
    Dim strHSCODE, splitStrHSCODE() As String
    ''' <summary>
    ''' In a Dim list the As String clause applies to every name before it, so sid, eid,
    ''' databasename and tablename are all Strings. Dim at class level gives them Private access
    ''' like the fields around them.
    ''' </summary>
    Dim sid, eid, databasename, tablename As String
    ''' <summary>
    ''' splitStrmode is an array of String and stays Nothing until assigned. If it is filled by
    ''' String.Split it never comes back Nothing, because Split returns at least one element, the
    ''' whole input when no separator is found.
    ''' </summary>
    Dim splitStrmode() As String
    ''' <summary>
    ''' chapterFilter through unitFilter start as Nothing. Calling Length, Trim or another String
    ''' member on one before it is assigned throws NullReferenceException, whereas
    ''' String.IsNullOrEmpty accepts Nothing.
    ''' </summary>
    Private chapterFilter As String
    Private itchsFilter As String
    Private countryFilter As String
    Private portFilter As String
    Private modeFilter As String
    Private unitFilter As String
    ''' <summary>
    ''' Adding a page number that is already a key throws ArgumentException, while assigning through
    ''' the indexer replaces the existing entry.
    ''' </summary>
    Private pages As Dictionary(Of Integer, pageDetails)
    ''' <summary>
    ''' TotalRows, maxPagesWide and maxPagesTall start at 0 until assigned. A For loop from 1 To one
    ''' of them then runs no times, and integer division by one of them with the \ operator throws
    ''' DivideByZeroException.
    ''' </summary>
    Private TotalRows As Integer
    Private maxPagesWide As Integer
    Private maxPagesTall As Integer
#End Region

End Class
