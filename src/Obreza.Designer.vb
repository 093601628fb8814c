Partial Class Obreza
    Inherits System.Windows.Forms.Form

    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SingleScreenViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CountryWiseViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortWiseViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultipleScreenViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CountryVsPortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortWithCountryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlyViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuarterlyViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YearlyViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CountryViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlyViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuarterlyViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CountryWithPortViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PortWithCountryViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveQueryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCMAW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgw_autocomplete As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwITCAuto As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContainsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New ToolTip(Me.components)
        Me.Timer1 = New Timer(Me.components)
        Me.AccessSearch = New System.ComponentModel.BackgroundWorker()
        Me.bgw_HistoryUpdate = New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True}
        Me.bgwITCAuto = New System.ComponentModel.BackgroundWorker()
        Me.bgw_autocomplete = New System.ComponentModel.BackgroundWorker()
        Me.SaveFileDialog1 = New SaveFileDialog()
        Me.FolderBrowserDialog1 = New FolderBrowserDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New PrintPreviewDialog With {.Name = "PrintPreviewDialog1", .Document = Me.PrintDocument1}
        Me.PrintDialog1 = New PrintDialog With {.Document = Me.PrintDocument1}

        'Main menu
        Me.MenuStrip = New MenuStrip With {.Name = "MenuStrip"}
        Me.ToolStripMenuItem2 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem2", .Text = "&File"}
        Me.SaveSearchToolStripMenuItem = New ToolStripMenuItem With {.Name = "SaveSearchToolStripMenuItem", .Text = "Save Search"}
        Me.SaveQueryToolStripMenuItem = New ToolStripMenuItem With {.Name = "SaveQueryToolStripMenuItem", .Text = "Save Query Preset"}
        Me.ToolStripMenuItem7 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem7", .Text = "Print Preview..."}
        Me.ToolStripSeparator4 = New ToolStripSeparator With {.Name = "ToolStripSeparator4"}
        Me.BackupDataToolStripMenuItem = New ToolStripMenuItem With {.Name = "BackupDataToolStripMenuItem", .Text = "Backup Data..."}
        Me.RestoreDataToolStripMenuItem = New ToolStripMenuItem With {.Name = "RestoreDataToolStripMenuItem", .Text = "Restore Data..."}
        Me.ToolStripSeparator1 = New ToolStripSeparator With {.Name = "ToolStripSeparator1"}
        Me.ExitToolStripMenuItem = New ToolStripMenuItem With {.Name = "ExitToolStripMenuItem", .Text = "E&xit"}
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New ToolStripItem() {Me.SaveSearchToolStripMenuItem, Me.SaveQueryToolStripMenuItem, Me.ToolStripMenuItem7, Me.ToolStripSeparator4, Me.BackupDataToolStripMenuItem, Me.RestoreDataToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.SearchToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "SearchToolStripMenuItem1", .Text = "&Search"}
        Me.ToolStripMenuItem4 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem4", .Text = "Saved Searches..."}
        Me.SearchPreferenceToolStripMenuItem = New ToolStripMenuItem With {.Name = "SearchPreferenceToolStripMenuItem", .Text = "Search Preferences..."}
        Me.SearchToolStripMenuItem1.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem4, Me.SearchPreferenceToolStripMenuItem})
        Me.ViewMenu = New ToolStripMenuItem With {.Name = "ViewMenu", .Text = "&View"}
        Me.YearWiseViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "YearWiseViewToolStripMenuItem", .Text = "Year-wise View"}
        Me.MonthlyViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "MonthlyViewToolStripMenuItem", .Text = "Month-wise View (Year, then Month)"}
        Me.QuarterlyViewToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "QuarterlyViewToolStripMenuItem1", .Text = "Quarterly View"}
        Me.CountryWiseViewToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "CountryWiseViewToolStripMenuItem1", .Text = "Country-wise View"}
        Me.PortWiseViewToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "PortWiseViewToolStripMenuItem1", .Text = "Port-wise View"}
        Me.CountryVsPortToolStripMenuItem = New ToolStripMenuItem With {.Name = "CountryVsPortToolStripMenuItem", .Text = "Country vs Port View"}
        Me.PortWithCountryToolStripMenuItem = New ToolStripMenuItem With {.Name = "PortWithCountryToolStripMenuItem", .Text = "Port with Country View"}
        Me.ITCHSViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "ITCHSViewToolStripMenuItem", .Text = "ITC HS Code-wise View"}
        Me.ChapterViewToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "ChapterViewToolStripMenuItem1", .Text = "Chapter-wise View"}
        Me.ToolStripSeparator11 = New ToolStripSeparator With {.Name = "ToolStripSeparator11"}
        Me.ITCHSCodeViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "ITCHSCodeViewToolStripMenuItem", .Text = "Show Results by ITC HS Code"}
        Me.ChapterViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "ChapterViewToolStripMenuItem", .Text = "Show Results by Chapter"}
        Me.ToolStripSeparator12 = New ToolStripSeparator With {.Name = "ToolStripSeparator12"}
        Me.ToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem1", .Text = "Excel Reports..."}
        Me.ToolStripMenuItem6 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem6", .Text = "Excel Data"}
        Me.ViewMenu.DropDownItems.AddRange(New ToolStripItem() {Me.YearWiseViewToolStripMenuItem, Me.MonthlyViewToolStripMenuItem, Me.QuarterlyViewToolStripMenuItem1, Me.CountryWiseViewToolStripMenuItem1, Me.PortWiseViewToolStripMenuItem1, Me.CountryVsPortToolStripMenuItem, Me.PortWithCountryToolStripMenuItem, Me.ITCHSViewToolStripMenuItem, Me.ChapterViewToolStripMenuItem1, Me.ToolStripSeparator11, Me.ITCHSCodeViewToolStripMenuItem, Me.ChapterViewToolStripMenuItem, Me.ToolStripSeparator12, Me.ToolStripMenuItem1, Me.ToolStripMenuItem6})
        Me.ToolsMenu = New ToolStripMenuItem With {.Name = "ToolsMenu", .Text = "&Tools"}
        Me.OptionsToolStripMenuItem = New ToolStripMenuItem With {.Name = "OptionsToolStripMenuItem", .Text = "Options..."}
        Me.ToolStripMenuItem3 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem3", .Text = "Subscription"}
        Me.AvailableSubscriptionToolStripMenuItem = New ToolStripMenuItem With {.Name = "AvailableSubscriptionToolStripMenuItem", .Text = "Subscribed Months..."}
        Me.NotSubscribedToolStripMenuItem = New ToolStripMenuItem With {.Name = "NotSubscribedToolStripMenuItem", .Text = "Not Subscribed Months..."}
        Me.ToolStripMenuItem3.DropDownItems.AddRange(New ToolStripItem() {Me.AvailableSubscriptionToolStripMenuItem, Me.NotSubscribedToolStripMenuItem})
        Me.ToolsMenu.DropDownItems.AddRange(New ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ToolStripMenuItem3})
        Me.HistoryToolStripMenuItem = New ToolStripMenuItem With {.Name = "HistoryToolStripMenuItem", .Text = "&History"}
        Me.HistoryToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "HistoryToolStripMenuItem1", .Text = "Search History"}
        Me.BookMarkToolStripMenuItem = New ToolStripMenuItem With {.Name = "BookMarkToolStripMenuItem", .Text = "Bookmarks"}
        Me.HistoryToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.HistoryToolStripMenuItem1, Me.BookMarkToolStripMenuItem})
        Me.HelpMenu = New ToolStripMenuItem With {.Name = "HelpMenu", .Text = "&Help"}
        Me.ContentsToolStripMenuItem = New ToolStripMenuItem With {.Name = "ContentsToolStripMenuItem", .Text = "&Contents"}
        Me.SearchToolStripMenuItem = New ToolStripMenuItem With {.Name = "SearchToolStripMenuItem", .Text = "&Search"}
        Me.ToolStripSeparator8 = New ToolStripSeparator With {.Name = "ToolStripSeparator8"}
        Me.AboutToolStripMenuItem = New ToolStripMenuItem With {.Name = "AboutToolStripMenuItem", .Text = "&About..."}
        Me.HelpMenu.DropDownItems.AddRange(New ToolStripItem() {Me.ContentsToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.MenuStrip.Items.AddRange(New ToolStripItem() {Me.ToolStripMenuItem2, Me.SearchToolStripMenuItem1, Me.ViewMenu, Me.ToolsMenu, Me.HistoryToolStripMenuItem, Me.HelpMenu})

        'Declared menu items no code uses: created, placed nowhere
        Me.AdvancedViewToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "AdvancedViewToolStripMenuItem1"}
        Me.ToolStripSeparator2 = New ToolStripSeparator With {.Name = "ToolStripSeparator2"}
        Me.ToolStripSeparator10 = New ToolStripSeparator With {.Name = "ToolStripSeparator10"}
        Me.ToolStripSeparator13 = New ToolStripSeparator With {.Name = "ToolStripSeparator13"}
        Me.ToolStripSeparator16 = New ToolStripSeparator With {.Name = "ToolStripSeparator16"}
        Me.SingleScreenViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "SingleScreenViewToolStripMenuItem"}
        Me.MultipleScreenViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "MultipleScreenViewToolStripMenuItem"}
        Me.ViewDataToolStripMenuItem = New ToolStripMenuItem With {.Name = "ViewDataToolStripMenuItem"}
        Me.YearlyViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "YearlyViewToolStripMenuItem"}
        Me.CountryViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "CountryViewToolStripMenuItem"}
        Me.PortViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "PortViewToolStripMenuItem"}
        Me.TabDataToolStripMenuItem = New ToolStripMenuItem With {.Name = "TabDataToolStripMenuItem"}
        Me.MonthlyViewToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "MonthlyViewToolStripMenuItem1"}
        Me.QuarterlyViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "QuarterlyViewToolStripMenuItem"}
        Me.CountryWithPortViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "CountryWithPortViewToolStripMenuItem"}
        Me.PortWithCountryViewToolStripMenuItem = New ToolStripMenuItem With {.Name = "PortWithCountryViewToolStripMenuItem"}
        Me.CopyToolStripMenuItem = New ToolStripMenuItem With {.Name = "CopyToolStripMenuItem"}
        Me.SaveToolStripMenuItem = New ToolStripMenuItem With {.Name = "SaveToolStripMenuItem"}
        Me.OptionsToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "OptionsToolStripMenuItem1"}
        Me.ToolStripMenuItem5 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem5"}
        Me.ExcelReportsToolStripMenuItem = New ToolStripMenuItem With {.Name = "ExcelReportsToolStripMenuItem"}
        Me.ToolStripMenuItem13 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem13"}

        'Tool strip
        Me.ToolStrip1 = New ToolStrip With {.Name = "ToolStrip1"}
        Me.ToolStripButton4 = New ToolStripButton With {.Name = "ToolStripButton4", .Text = "Home"}
        Me.ToolStripButton5 = New ToolStripButton With {.Name = "ToolStripButton5", .Text = "Results"}
        Me.ToolStripSeparator3 = New ToolStripSeparator With {.Name = "ToolStripSeparator3"}
        Me.ToolStripButton8 = New ToolStripButton With {.Name = "ToolStripButton8", .Text = "ITC Codes"}
        Me.ToolStripButton13 = New ToolStripButton With {.Name = "ToolStripButton13", .Text = "Value Filter"}
        Me.ToolStripButton11 = New ToolStripButton With {.Name = "ToolStripButton11", .Text = "New Window"}
        Me.ToolStripButton1 = New ToolStripButton With {.Name = "ToolStripButton1", .Text = "Top Panel", .ToolTipText = "Show/Hide the search and summary panel"}
        Me.ToolStripSeparator5 = New ToolStripSeparator With {.Name = "ToolStripSeparator5"}
        Me.ToolStripButton6 = New ToolStripButton With {.Name = "ToolStripButton6", .Text = "Save Search"}
        Me.ToolStripButton7 = New ToolStripButton With {.Name = "ToolStripButton7", .Text = "Save Query"}
        Me.ToolStripButton12 = New ToolStripButton With {.Name = "ToolStripButton12", .Text = "Bookmark", .ToolTipText = "Bookmark the search criteria"}
        Me.ToolStripSeparator7 = New ToolStripSeparator With {.Name = "ToolStripSeparator7"}
        Me.ToolStripButton3 = New ToolStripButton With {.Name = "ToolStripButton3", .Text = "Export"}
        Me.ToolStripButton15 = New ToolStripButton With {.Name = "ToolStripButton15", .Text = "Excel Reports"}
        Me.ToolStripSeparator9 = New ToolStripSeparator With {.Name = "ToolStripSeparator9"}
        Me.ToolStripButton14 = New ToolStripButton With {.Name = "ToolStripButton14", .Text = "History"}
        Me.ToolStripButton19 = New ToolStripButton With {.Name = "ToolStripButton19", .Text = "Bookmarks"}
        Me.ToolStripSeparator17 = New ToolStripSeparator With {.Name = "ToolStripSeparator17"}
        Me.ToolStripButton2 = New ToolStripButton With {.Name = "ToolStripButton2", .Text = "Options"}
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripSeparator3, Me.ToolStripButton8, Me.ToolStripButton13, Me.ToolStripButton11, Me.ToolStripButton1, Me.ToolStripSeparator5, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripButton12, Me.ToolStripSeparator7, Me.ToolStripButton3, Me.ToolStripButton15, Me.ToolStripSeparator9, Me.ToolStripButton14, Me.ToolStripButton19, Me.ToolStripSeparator17, Me.ToolStripButton2})
        'Declared tool items no code uses: created, placed nowhere
        Me.ToolStripButton9 = New ToolStripButton With {.Name = "ToolStripButton9"}
        Me.ToolStripButton10 = New ToolStripButton With {.Name = "ToolStripButton10"}
        Me.ToolStripButton16 = New ToolStripButton With {.Name = "ToolStripButton16"}
        Me.ToolStripButton17 = New ToolStripButton With {.Name = "ToolStripButton17"}
        Me.ToolStripButton18 = New ToolStripButton With {.Name = "ToolStripButton18"}
        Me.ToolStripSeparator20 = New ToolStripSeparator With {.Name = "ToolStripSeparator20"}
        Me.ToolStripSeparator6 = New ToolStripSeparator With {.Name = "ToolStripSeparator6"}

        'Context menus
        Me.DGV_Menu = New ContextMenuStrip(Me.components) With {.Name = "DGV_Menu"}
        Me.ExportToExcelToolStripMenuItem = New ToolStripMenuItem With {.Name = "ExportToExcelToolStripMenuItem", .Text = "Export to Excel"}
        Me.ExportSelectedItemToolStripMenuItem = New ToolStripMenuItem With {.Name = "ExportSelectedItemToolStripMenuItem", .Text = "Selected Cells"}
        Me.ExportAllDataToolStripMenuItem = New ToolStripMenuItem With {.Name = "ExportAllDataToolStripMenuItem", .Text = "All Data"}
        Me.ExportToExcelToolStripMenuItem.DropDownItems.AddRange(New ToolStripItem() {Me.ExportSelectedItemToolStripMenuItem, Me.ExportAllDataToolStripMenuItem})
        Me.ToolStripSeparator14 = New ToolStripSeparator With {.Name = "ToolStripSeparator14"}
        Me.ContainsToolStripMenuItem = New ToolStripMenuItem With {.Name = "ContainsToolStripMenuItem", .Text = "Keep Rows Whose Description Contains..."}
        Me.DoesNotContainToolStripMenuItem = New ToolStripMenuItem With {.Name = "DoesNotContainToolStripMenuItem", .Text = "Drop Rows Whose Description Contains..."}
        Me.ToolStripSeparator15 = New ToolStripSeparator With {.Name = "ToolStripSeparator15"}
        Me.ClearFilterToolStripMenuItem = New ToolStripMenuItem With {.Name = "ClearFilterToolStripMenuItem", .Text = "Clear Description Filter"}
        Me.DGV_Menu.Items.AddRange(New ToolStripItem() {Me.ExportToExcelToolStripMenuItem, Me.ToolStripSeparator14, Me.ContainsToolStripMenuItem, Me.DoesNotContainToolStripMenuItem, Me.ToolStripSeparator15, Me.ClearFilterToolStripMenuItem})
        Me.wordsearch = New ContextMenuStrip(Me.components) With {.Name = "wordsearch"}
        Me.mnuCMEP = New ToolStripMenuItem With {.Name = "mnuCMEP", .Text = "Exact Phrase", .Checked = True}
        Me.mnuCMAW = New ToolStripMenuItem With {.Name = "mnuCMAW", .Text = "All Words"}
        Me.mnuCMANW = New ToolStripMenuItem With {.Name = "mnuCMANW", .Text = "Any Word"}
        Me.StartingWithToolStripMenuItem = New ToolStripMenuItem With {.Name = "StartingWithToolStripMenuItem", .Text = "Starting With"}
        Me.wordsearch.Items.AddRange(New ToolStripItem() {Me.mnuCMEP, Me.mnuCMAW, Me.mnuCMANW, Me.StartingWithToolStripMenuItem})
        Me.menuHistory = New ContextMenuStrip(Me.components) With {.Name = "menuHistory"}
        Me.ViewDataToolStripMenuItem1 = New ToolStripMenuItem With {.Name = "ViewDataToolStripMenuItem1", .Text = "View Data"}
        Me.ToolStripSeparator18 = New ToolStripSeparator With {.Name = "ToolStripSeparator18"}
        Me.ToolStripMenuItem8 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem8", .Text = "Delete"}
        Me.DeleteSelectedToolStripMenuItem = New ToolStripMenuItem With {.Name = "DeleteSelectedToolStripMenuItem", .Text = "Selected Search"}
        Me.DeleteAllToolStripMenuItem = New ToolStripMenuItem With {.Name = "DeleteAllToolStripMenuItem", .Text = "All History"}
        Me.ToolStripMenuItem8.DropDownItems.AddRange(New ToolStripItem() {Me.DeleteSelectedToolStripMenuItem, Me.DeleteAllToolStripMenuItem})
        Me.ToolStripSeparator19 = New ToolStripSeparator With {.Name = "ToolStripSeparator19"}
        Me.CloseHistoryToolStripMenuItem = New ToolStripMenuItem With {.Name = "CloseHistoryToolStripMenuItem", .Text = "Close History"}
        Me.menuHistory.Items.AddRange(New ToolStripItem() {Me.ViewDataToolStripMenuItem1, Me.ToolStripSeparator18, Me.ToolStripMenuItem8, Me.ToolStripSeparator19, Me.CloseHistoryToolStripMenuItem})
        Me.menuBookmark = New ContextMenuStrip(Me.components) With {.Name = "menuBookmark"}
        Me.ToolStripMenuItem9 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem9", .Text = "Delete"}
        Me.ToolStripMenuItem10 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem10", .Text = "Selected Bookmark"}
        Me.ToolStripMenuItem11 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem11", .Text = "All Bookmarks"}
        Me.ToolStripMenuItem9.DropDownItems.AddRange(New ToolStripItem() {Me.ToolStripMenuItem10, Me.ToolStripMenuItem11})
        Me.ToolStripSeparator21 = New ToolStripSeparator With {.Name = "ToolStripSeparator21"}
        Me.ToolStripSeparator22 = New ToolStripSeparator With {.Name = "ToolStripSeparator22"}
        Me.ToolStripMenuItem12 = New ToolStripMenuItem With {.Name = "ToolStripMenuItem12", .Text = "Close Bookmarks"}
        Me.menuBookmark.Items.AddRange(New ToolStripItem() {Me.ToolStripMenuItem9, Me.ToolStripSeparator21, Me.ToolStripMenuItem12})

        'Status bar
        Me.FlowLayoutPanel1 = New FlowLayoutPanel With {.Name = "FlowLayoutPanel1", .Dock = DockStyle.Bottom, .Height = 22}
        Me.ToolStripStatusLabel1 = New Label With {.Name = "ToolStripStatusLabel1", .AutoSize = True, .Text = "Ready"}
        Me.ToolStripStatusLabel2 = New Label With {.Name = "ToolStripStatusLabel2", .AutoSize = True}
        Me.ToolStripStatusLabel3 = New Label With {.Name = "ToolStripStatusLabel3", .AutoSize = True}
        Me.ToolStripStatusLabel4 = New Label With {.Name = "ToolStripStatusLabel4", .AutoSize = True}
        Me.LinkLabel1 = New LinkLabel With {.Name = "LinkLabel1", .AutoSize = True, .Text = "App Counter"}
        Me.FlowLayoutPanel1.Controls.AddRange(New Control() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel4, Me.LinkLabel1})

        'Search criteria (SplitContainer2.Panel1, 125 high; the summary below it when shown)
        Me.Panel1 = New Panel With {.Name = "Panel1", .Dock = DockStyle.Top, .Height = 125, .AutoScroll = True}
        Me.GroupBox3 = New GroupBox With {.Name = "GroupBox3", .Text = "Search", .Location = New Point(3, 0), .Size = New Size(432, 122)}
        Me.RadioButton1 = New RadioButton With {.Name = "RadioButton1", .Text = "Export", .Location = New Point(8, 16), .Size = New Size(80, 22)}
        Me.RadioButton2 = New RadioButton With {.Name = "RadioButton2", .Text = "Import", .Location = New Point(92, 16), .Size = New Size(80, 22)}
        Me.Label4 = New Label With {.Name = "Label4", .Text = "Region", .AutoSize = True, .Location = New Point(190, 20)}
        Me.ComboBox4 = New ComboBox With {.Name = "ComboBox4", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(240, 16), .Width = 186}
        Me.TableLayoutPanel1 = New TableLayoutPanel With {.Name = "TableLayoutPanel1", .ColumnCount = 3, .RowCount = 1, .Location = New Point(4, 42), .Size = New Size(424, 26)}
        Me.TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 82))
        Me.TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Me.TableLayoutPanel1.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 56))
        Me.Label1 = New Label With {.Name = "Label1", .Text = "ITC HS Code", .AutoSize = True, .Anchor = AnchorStyles.Left}
        Me.TextBox1 = New ComboBox With {.Name = "TextBox1", .Dock = DockStyle.Fill}
        Me.Button5 = New Button With {.Name = "Button5", .Text = "...", .Dock = DockStyle.Fill, .BackColor = Color.SteelBlue}
        Me.TableLayoutPanel1.Controls.AddRange(New Control() {Me.Label1, Me.TextBox1, Me.Button5})
        Me.TableLayoutPanel4 = New TableLayoutPanel With {.Name = "TableLayoutPanel4", .ColumnCount = 3, .RowCount = 1, .Location = New Point(4, 68), .Size = New Size(424, 26)}
        Me.TableLayoutPanel4.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 82))
        Me.TableLayoutPanel4.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Me.TableLayoutPanel4.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 56))
        Me.Label2 = New Label With {.Name = "Label2", .Text = "Product", .AutoSize = True, .Anchor = AnchorStyles.Left}
        Me.TextBox2 = New ComboBox With {.Name = "TextBox2", .Dock = DockStyle.Fill}
        Me.btndesc = New Button With {.Name = "btndesc", .Text = "Match", .Dock = DockStyle.Fill, .BackColor = Color.SteelBlue}
        Me.TableLayoutPanel4.Controls.AddRange(New Control() {Me.Label2, Me.TextBox2, Me.btndesc})
        Me.TableLayoutPanel2 = New TableLayoutPanel With {.Name = "TableLayoutPanel2", .ColumnCount = 2, .RowCount = 1, .Location = New Point(4, 94), .Size = New Size(424, 26)}
        Me.TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        Me.TableLayoutPanel2.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        Me.mode = New ComboBox With {.Name = "mode", .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
        Me.mode.Items.AddRange(New Object() {"All Modes (Air,ICD,Sea)", "Air", "ICD", "Sea", "Air,Sea", "Air,ICD", "Sea,ICD"})
        Me.ComboBox2 = New ComboBox With {.Name = "ComboBox2", .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill, .MaxDropDownItems = 20}
        Me.ComboBox2.Items.AddRange(New Object() {"Indian Rupees (INR)", "Australian Dollar ($)", "Bahrain Dinar", "Canadian Dollar ($)", "Danish Kroner", "European Euro", "Hong Kong Dollar ($)", "Norwegian Kroner", "British Pound (£)", "Swedish Kroner", "Swiss Franc", "Singapore Dollar ($)", "US Dollar", "Japanese Yen (¥)", "Kenya Shlling", "Kuwait Dinar", "New Zealand Dollar ($)", "South African Rand", "Saudi Arabian Riyal", "UAE Dirham"})
        Me.TableLayoutPanel2.Controls.AddRange(New Control() {Me.mode, Me.ComboBox2})
        Me.Button4 = New Button With {.Name = "Button4", .Visible = False}
        Me.LinkLabel2 = New LinkLabel With {.Name = "LinkLabel2", .Visible = False}
        Me.TableLayoutPanel6 = New TableLayoutPanel With {.Name = "TableLayoutPanel6", .Visible = False}
        Me.RadioButton3 = New RadioButton With {.Name = "RadioButton3"}
        Me.RadioButton4 = New RadioButton With {.Name = "RadioButton4"}
        Me.RadioButton5 = New RadioButton With {.Name = "RadioButton5"}
        Me.RadioButton6 = New RadioButton With {.Name = "RadioButton6"}
        Me.RadioButton7 = New RadioButton With {.Name = "RadioButton7"}
        Me.RadioButton8 = New RadioButton With {.Name = "RadioButton8"}
        Me.RadioButton9 = New RadioButton With {.Name = "RadioButton9"}
        Me.RadioButton10 = New RadioButton With {.Name = "RadioButton10"}
        Me.RadioButton11 = New RadioButton With {.Name = "RadioButton11"}
        Me.RadioButton12 = New RadioButton With {.Name = "RadioButton12"}
        Me.TableLayoutPanel6.Controls.AddRange(New Control() {Me.RadioButton3, Me.RadioButton4, Me.RadioButton5, Me.RadioButton6, Me.RadioButton7, Me.RadioButton8, Me.RadioButton9, Me.RadioButton10, Me.RadioButton11, Me.RadioButton12})
        Me.GroupBox3.Controls.AddRange(New Control() {Me.RadioButton1, Me.RadioButton2, Me.Label4, Me.ComboBox4, Me.TableLayoutPanel1, Me.TableLayoutPanel4, Me.TableLayoutPanel2, Me.Button4, Me.LinkLabel2, Me.TableLayoutPanel6})

        Me.GroupBox1 = New GroupBox With {.Name = "GroupBox1", .Text = "Period", .Location = New Point(438, 0), .Size = New Size(240, 92)}
        Me.TableLayoutPanel3 = New TableLayoutPanel With {.Name = "TableLayoutPanel3", .ColumnCount = 3, .RowCount = 3, .Dock = DockStyle.Fill}
        Me.TableLayoutPanel3.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 40))
        Me.TableLayoutPanel3.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 60))
        Me.TableLayoutPanel3.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 40))
        Me.Label11 = New Label With {.Name = "Label11", .Text = "Month", .AutoSize = True}
        Me.Label12 = New Label With {.Name = "Label12", .Text = "Year", .AutoSize = True}
        Me.Label6 = New Label With {.Name = "Label6", .Text = "From", .AutoSize = True, .Anchor = AnchorStyles.Left}
        Me.smonth = New ComboBox With {.Name = "smonth", .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
        Me.syear = New ComboBox With {.Name = "syear", .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
        Me.Label7 = New Label With {.Name = "Label7", .Text = "To", .AutoSize = True, .Anchor = AnchorStyles.Left}
        Me.emonth = New ComboBox With {.Name = "emonth", .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
        Me.eyear = New ComboBox With {.Name = "eyear", .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Fill}
        Me.TableLayoutPanel3.Controls.Add(Me.Label11, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.smonth, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.syear, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.emonth, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.eyear, 2, 2)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel3)
        Me.FlowLayoutPanel4 = New FlowLayoutPanel With {.Name = "FlowLayoutPanel4", .Location = New Point(438, 94), .Size = New Size(240, 30)}
        Me.Button13 = New Button With {.Name = "Button13", .Text = "Clear", .AutoSize = True}
        Me.Label13 = New Label With {.Name = "Label13", .AutoSize = True, .MaximumSize = New Size(150, 0)}
        Me.FlowLayoutPanel4.Controls.AddRange(New Control() {Me.Button13, Me.Label13})

        Me.GroupBox4 = New GroupBox With {.Name = "GroupBox4", .Text = "Countries and Ports", .Location = New Point(681, 0), .Size = New Size(474, 122)}
        Me.Label9 = New Label With {.Name = "Label9", .Text = "Buyer Country", .AutoSize = True, .Location = New Point(6, 16)}
        Me.ListBox1 = New ListBox With {.Name = "ListBox1", .SelectionMode = SelectionMode.MultiExtended, .IntegralHeight = False, .Location = New Point(6, 32), .Size = New Size(140, 68)}
        Me.Label10 = New Label With {.Name = "Label10", .Text = "Indian Port", .AutoSize = True, .Location = New Point(152, 16)}
        Me.ListBox2 = New ListBox With {.Name = "ListBox2", .SelectionMode = SelectionMode.MultiExtended, .IntegralHeight = False, .Location = New Point(152, 32), .Size = New Size(140, 68)}
        Me.FlowLayoutPanel3 = New FlowLayoutPanel With {.Name = "FlowLayoutPanel3", .Location = New Point(6, 101), .Size = New Size(286, 18)}
        Me.Label5 = New Label With {.Name = "Label5", .AutoSize = True}
        Me.Label8 = New Label With {.Name = "Label8", .AutoSize = True}
        Me.FlowLayoutPanel3.Controls.AddRange(New Control() {Me.Label5, Me.Label8})
        Me.TableLayoutPanel5 = New TableLayoutPanel With {.Name = "TableLayoutPanel5", .ColumnCount = 2, .RowCount = 5, .Location = New Point(298, 14), .Size = New Size(172, 104)}
        Me.TableLayoutPanel5.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        Me.TableLayoutPanel5.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        For i As Integer = 1 To 5
            Me.TableLayoutPanel5.RowStyles.Add(New RowStyle(SizeType.Percent, 20))
        Next
        Me.rbIndia = New RadioButton With {.Name = "rbIndia", .Text = "India", .Dock = DockStyle.Fill, .Margin = New Padding(0), .Checked = True}
        Me.rbUSA = New RadioButton With {.Name = "rbUSA", .Text = "USA", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.rbChile = New RadioButton With {.Name = "rbChile", .Text = "Chile", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.rbPeru = New RadioButton With {.Name = "rbPeru", .Text = "Peru", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.rbColombia = New RadioButton With {.Name = "rbColombia", .Text = "Colombia", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.rbEquador = New RadioButton With {.Name = "rbEquador", .Text = "Equador", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.rbArgentina = New RadioButton With {.Name = "rbArgentina", .Text = "Argentina", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.rbPakistan = New RadioButton With {.Name = "rbPakistan", .Text = "Pakistan", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.rbSriLanka = New RadioButton With {.Name = "rbSriLanka", .Text = "Sri Lanka", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.rbVietnam = New RadioButton With {.Name = "rbVietnam", .Text = "Vietnam", .Dock = DockStyle.Fill, .Margin = New Padding(0)}
        Me.TableLayoutPanel5.Controls.AddRange(New Control() {Me.rbIndia, Me.rbUSA, Me.rbChile, Me.rbPeru, Me.rbColombia, Me.rbEquador, Me.rbArgentina, Me.rbPakistan, Me.rbSriLanka, Me.rbVietnam})
        Me.Button11 = New Button With {.Name = "Button11", .Visible = False}
        Me.Button12 = New Button With {.Name = "Button12", .Visible = False}
        Me.GroupBox4.Controls.AddRange(New Control() {Me.Label9, Me.ListBox1, Me.Label10, Me.ListBox2, Me.FlowLayoutPanel3, Me.TableLayoutPanel5, Me.Button11, Me.Button12})

        Me.Button1 = New Button With {.Name = "Button1", .Text = "Search", .Location = New Point(1160, 4), .Size = New Size(85, 26), .BackColor = Color.DodgerBlue}
        Me.Button2 = New Button With {.Name = "Button2", .Text = "Export", .Location = New Point(1160, 33), .Size = New Size(85, 26), .BackColor = Color.DodgerBlue}
        Me.Button6 = New Button With {.Name = "Button6", .Text = "Reset", .Location = New Point(1160, 62), .Size = New Size(85, 26), .BackColor = Color.DodgerBlue}
        Me.Button3 = New Button With {.Name = "Button3", .Text = "Exit", .Location = New Point(1160, 91), .Size = New Size(85, 26), .BackColor = Color.DodgerBlue}
        Me.Panel1.Controls.AddRange(New Control() {Me.GroupBox3, Me.GroupBox1, Me.FlowLayoutPanel4, Me.GroupBox4, Me.Button1, Me.Button2, Me.Button6, Me.Button3})

        'Summary: lists of counts per chapter, HS code, country, port, mode, unit
        Me.FlowLayoutPanel5 = New FlowLayoutPanel With {.Name = "FlowLayoutPanel5", .Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True}
        Me.GroupBox8 = New GroupBox With {.Name = "GroupBox8", .Text = "Chapter Summary", .Size = New Size(170, 84)}
        Me.ListBox8 = New ListBox With {.Name = "ListBox8", .Dock = DockStyle.Fill, .IntegralHeight = False}
        Me.GroupBox8.Controls.Add(Me.ListBox8)
        Me.GroupBox2 = New GroupBox With {.Name = "GroupBox2", .Text = "ITC HS Code Summary", .Size = New Size(170, 84)}
        Me.ListBox3 = New ListBox With {.Name = "ListBox3", .Dock = DockStyle.Fill, .IntegralHeight = False}
        Me.GroupBox2.Controls.Add(Me.ListBox3)
        Me.GroupBox5 = New GroupBox With {.Name = "GroupBox5", .Text = "Country Summary", .Size = New Size(170, 84)}
        Me.ListBox5 = New ListBox With {.Name = "ListBox5", .Dock = DockStyle.Fill, .IntegralHeight = False}
        Me.GroupBox5.Controls.Add(Me.ListBox5)
        Me.GroupBox6 = New GroupBox With {.Name = "GroupBox6", .Text = "Indian Port Summary", .Size = New Size(170, 84)}
        Me.ListBox6 = New ListBox With {.Name = "ListBox6", .Dock = DockStyle.Fill, .IntegralHeight = False}
        Me.GroupBox6.Controls.Add(Me.ListBox6)
        Me.GroupBox7 = New GroupBox With {.Name = "GroupBox7", .Text = "Mode Summary", .Size = New Size(170, 84)}
        Me.ListBox7 = New ListBox With {.Name = "ListBox7", .Dock = DockStyle.Fill, .IntegralHeight = False}
        Me.GroupBox7.Controls.Add(Me.ListBox7)
        Me.GroupBox9 = New GroupBox With {.Name = "GroupBox9", .Text = "Unit Summary", .Size = New Size(170, 84)}
        Me.ListBox9 = New ListBox With {.Name = "ListBox9", .Dock = DockStyle.Fill, .IntegralHeight = False}
        Me.GroupBox9.Controls.Add(Me.ListBox9)
        Me.FlowLayoutPanel6 = New FlowLayoutPanel With {.Name = "FlowLayoutPanel6", .FlowDirection = FlowDirection.TopDown, .Size = New Size(160, 84)}
        Me.Label17 = New Label With {.Name = "Label17", .AutoSize = True, .MaximumSize = New Size(155, 0)}
        Me.Button16 = New Button With {.Name = "Button16", .Text = "Show All", .AutoSize = True}
        Me.FlowLayoutPanel6.Controls.AddRange(New Control() {Me.Label17, Me.Button16})
        Me.ListBox4 = New ListBox With {.Name = "ListBox4", .Visible = False}
        Me.Panel4 = New Panel With {.Name = "Panel4", .Visible = False}
        Me.Button17 = New Button With {.Name = "Button17"}
        Me.Button18 = New Button With {.Name = "Button18"}
        Me.Panel4.Controls.AddRange(New Control() {Me.Button17, Me.Button18})
        Me.FlowLayoutPanel5.Controls.AddRange(New Control() {Me.GroupBox8, Me.GroupBox2, Me.GroupBox5, Me.GroupBox6, Me.GroupBox7, Me.GroupBox9, Me.FlowLayoutPanel6, Me.ListBox4, Me.Panel4})

        'History and bookmark tabs (SplitContainer3.Panel1) beside the home page (SplitContainer3.Panel2)
        Me.TabControl3 = New TabControl With {.Name = "TabControl3", .Dock = DockStyle.Fill}
        Me.TabPage1 = New TabPage With {.Name = "TabPage1", .Text = "History"}
        Me.TreeView3 = New TreeView With {.Name = "TreeView3", .Dock = DockStyle.Fill, .HideSelection = False, .ContextMenuStrip = Me.menuHistory}
        Me.TreeView1 = New TreeView With {.Name = "TreeView1", .Visible = False}
        Me.Label16 = New Label With {.Name = "Label16", .Text = "Right-click an entry for its menu.", .Dock = DockStyle.Bottom}
        Me.Panel2 = New Panel With {.Name = "Panel2", .Dock = DockStyle.Top, .Height = 28}
        Me.Label14 = New Label With {.Name = "Label14", .Text = "Search History", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        Me.Button14 = New Button With {.Name = "Button14", .Text = "Close", .Dock = DockStyle.Right}
        Me.Panel2.Controls.AddRange(New Control() {Me.Label14, Me.Button14})
        Me.TabPage1.Controls.AddRange(New Control() {Me.TreeView3, Me.TreeView1, Me.Label16, Me.Panel2})
        Me.TabPage2 = New TabPage With {.Name = "TabPage2", .Text = "Bookmarks"}
        Me.TreeView2 = New TreeView With {.Name = "TreeView2", .Dock = DockStyle.Fill, .HideSelection = False, .ContextMenuStrip = Me.menuBookmark}
        Me.Panel3 = New Panel With {.Name = "Panel3", .Dock = DockStyle.Top, .Height = 28}
        Me.Label15 = New Label With {.Name = "Label15", .Text = "Bookmarks", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}
        Me.Button15 = New Button With {.Name = "Button15", .Text = "Close", .Dock = DockStyle.Right}
        Me.Panel3.Controls.AddRange(New Control() {Me.Label15, Me.Button15})
        Me.TabPage2.Controls.AddRange(New Control() {Me.TreeView2, Me.Panel3})
        Me.TabControl3.TabPages.AddRange(New TabPage() {Me.TabPage1, Me.TabPage2})
        Me.WebBrowser1 = New WebBrowser With {.Name = "WebBrowser1", .Dock = DockStyle.Fill}
        Me.SplitContainer3 = New SplitContainer With {.Name = "SplitContainer3", .Dock = DockStyle.Fill, .FixedPanel = FixedPanel.Panel1, .Size = New Size(640, 440)}
        Me.SplitContainer3.SplitterDistance = 320
        Me.SplitContainer3.Panel1.Controls.Add(Me.TabControl3)
        Me.SplitContainer3.Panel2.Controls.Add(Me.WebBrowser1)

        'Results (SplitContainer1.Panel2): the grid, or TabControl1 with TabControl2 inside its pages
        Me.DataGridView1 = New DataGridView With {.Name = "DataGridView1", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .ContextMenuStrip = Me.DGV_Menu}
        Me.TabControl1 = New TabControl With {.Name = "TabControl1", .Dock = DockStyle.Fill, .Visible = False}
        Me.TabControl2 = New TabControl With {.Name = "TabControl2", .Dock = DockStyle.Fill, .Visible = False}
        Me.SplitContainer1 = New SplitContainer With {.Name = "SplitContainer1", .Dock = DockStyle.Fill, .FixedPanel = FixedPanel.Panel1, .Size = New Size(1264, 440)}
        Me.SplitContainer1.SplitterDistance = 640
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer1.Panel2.Controls.AddRange(New Control() {Me.DataGridView1, Me.TabControl1, Me.TabControl2})

        'Paging and totals stay below SplitContainer1: the code re-adds the grid to Panel2 with Dock Fill
        Me.FlowLayoutPanel2 = New FlowLayoutPanel With {.Name = "FlowLayoutPanel2", .Dock = DockStyle.Bottom, .Height = 30}
        Me.Button7 = New Button With {.Name = "Button7", .Text = "|<", .Width = 40}
        Me.Button8 = New Button With {.Name = "Button8", .Text = "<", .Width = 40}
        Me.TextBox3 = New TextBox With {.Name = "TextBox3", .ReadOnly = True, .Width = 140, .TextAlign = HorizontalAlignment.Center}
        Me.Button9 = New Button With {.Name = "Button9", .Text = ">", .Width = 40}
        Me.Button10 = New Button With {.Name = "Button10", .Text = ">|", .Width = 40}
        Me.FlowLayoutPanel2.Controls.AddRange(New Control() {Me.Button7, Me.Button8, Me.TextBox3, Me.Button9, Me.Button10})
        Me.Label3 = New Label With {.Name = "Label3", .Dock = DockStyle.Bottom, .Height = 32, .Visible = False}

        Me.SplitContainer2 = New SplitContainer With {.Name = "SplitContainer2", .Dock = DockStyle.Fill, .Orientation = Orientation.Horizontal, .FixedPanel = FixedPanel.Panel1, .Size = New Size(1264, 600)}
        Me.SplitContainer2.SplitterDistance = 125
        Me.SplitContainer2.Panel1.Controls.AddRange(New Control() {Me.FlowLayoutPanel5, Me.Panel1})
        Me.SplitContainer2.Panel2.Controls.AddRange(New Control() {Me.SplitContainer1, Me.Label3, Me.FlowLayoutPanel2})

        Me.Controls.AddRange(New Control() {Me.SplitContainer2, Me.FlowLayoutPanel1, Me.ToolStrip1, Me.MenuStrip})
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "Obreza"
        Me.Text = "TalriZo"
        Me.ClientSize = New Size(1264, 700)
        Me.PerformLayout()
        'Last: its CheckedChanged handler sets type and query and moves SplitContainer2's splitter
        Me.RadioButton1.Checked = True
    End Sub
End Class
