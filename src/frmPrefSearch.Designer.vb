<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrefSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.bgwLoad = New System.ComponentModel.BackgroundWorker
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.lbCountry = New System.Windows.Forms.ListBox
        Me.lbPort = New System.Windows.Forms.ListBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.cmsDataGridView1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.AddNewDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpdateDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.Label9 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.CMSMonths = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Last1MonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Last1MonthToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Last3MonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Last4MonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Last5MonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Last6MonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Last7MonthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Last1MonthToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsDataGridView1.SuspendLayout()
        Me.CMSMonths.SuspendLayout()
        Me.SuspendLayout()
        '
        'bgwLoad
        '
        Me.bgwLoad.WorkerReportsProgress = True
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(105, 44)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(182, 20)
        Me.TextBox1.TabIndex = 0
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(105, 70)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(205, 20)
        Me.TextBox2.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ITC-HS Code"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Item Description"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Export/Import"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Export", "Import"})
        Me.ComboBox1.Location = New System.Drawing.Point(105, 17)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(205, 21)
        Me.ComboBox1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(59, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Mode"
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"All Modes (Air,ICD,Sea)", "Air", "ICD", "Sea", "Air,Sea", "Air,ICD", "Sea,ICD"})
        Me.ComboBox2.Location = New System.Drawing.Point(105, 96)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(205, 21)
        Me.ComboBox2.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(44, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Currency"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(50, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Country"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.IntegralHeight = False
        Me.ComboBox4.Items.AddRange(New Object() {"Indian Rupees (INR)", "Australian Dollar ($)", "Bahrain Dinar", "Canadian Dollar ($)", "Danish Kroner", "European Euro", "Hong Kong Dollar ($)", "Norwegian Kroner", "British Pound (£)", "Swedish Kroner", "Swiss Franc", "Singapore Dollar ($)", "US Dollar", "Japanese Yen (¥)", "Kenya Shlling", "Kuwait Dinar", "New Zealand Dollar ($)", "South African Rand", "Saudi Arabian Riyal", "UAE Dirham"})
        Me.ComboBox4.Location = New System.Drawing.Point(105, 123)
        Me.ComboBox4.MaxDropDownItems = 20
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox4.Size = New System.Drawing.Size(205, 21)
        Me.ComboBox4.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(35, 251)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Indian Port"
        '
        'lbCountry
        '
        Me.lbCountry.FormattingEnabled = True
        Me.lbCountry.Location = New System.Drawing.Point(105, 150)
        Me.lbCountry.Name = "lbCountry"
        Me.lbCountry.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbCountry.Size = New System.Drawing.Size(205, 95)
        Me.lbCountry.TabIndex = 4
        '
        'lbPort
        '
        Me.lbPort.FormattingEnabled = True
        Me.lbPort.Location = New System.Drawing.Point(105, 251)
        Me.lbPort.Name = "lbPort"
        Me.lbPort.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lbPort.Size = New System.Drawing.Size(205, 95)
        Me.lbPort.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(285, 41)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = ">"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(285, 67)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 25)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = ">"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lbPort)
        Me.GroupBox1.Controls.Add(Me.lbCountry)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.ComboBox4)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(647, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(321, 383)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Manually Select Values"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(556, 242)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(85, 40)
        Me.Button4.TabIndex = 5
        Me.Button4.Text = "Close"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(556, 56)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(85, 40)
        Me.Button5.TabIndex = 5
        Me.Button5.Text = "Save"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(556, 195)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(85, 40)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "View Options"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.ContextMenuStrip = Me.cmsDataGridView1
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnKeystroke
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(550, 393)
        Me.DataGridView1.StandardTab = True
        Me.DataGridView1.TabIndex = 2
        Me.DataGridView1.VirtualMode = True
        '
        'cmsDataGridView1
        '
        Me.cmsDataGridView1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshToolStripMenuItem, Me.ToolStripSeparator1, Me.AddNewDataToolStripMenuItem, Me.UpdateDataToolStripMenuItem, Me.DeleteSelectedToolStripMenuItem, Me.ToolStripSeparator2})
        Me.cmsDataGridView1.Name = "cmsDataGridView1"
        Me.cmsDataGridView1.Size = New System.Drawing.Size(198, 104)
        '
        'RefreshToolStripMenuItem
        '
        Me.RefreshToolStripMenuItem.Name = "RefreshToolStripMenuItem"
        Me.RefreshToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me.RefreshToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.RefreshToolStripMenuItem.Text = "Refresh"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(194, 6)
        '
        'AddNewDataToolStripMenuItem
        '
        Me.AddNewDataToolStripMenuItem.Name = "AddNewDataToolStripMenuItem"
        Me.AddNewDataToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AddNewDataToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.AddNewDataToolStripMenuItem.Text = "&Add New Data"
        '
        'UpdateDataToolStripMenuItem
        '
        Me.UpdateDataToolStripMenuItem.Name = "UpdateDataToolStripMenuItem"
        Me.UpdateDataToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.U), System.Windows.Forms.Keys)
        Me.UpdateDataToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.UpdateDataToolStripMenuItem.Text = "&Update Selected"
        '
        'DeleteSelectedToolStripMenuItem
        '
        Me.DeleteSelectedToolStripMenuItem.Name = "DeleteSelectedToolStripMenuItem"
        Me.DeleteSelectedToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.DeleteSelectedToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.DeleteSelectedToolStripMenuItem.Text = "&Delete Selected"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(194, 6)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(413, 396)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(0, 13)
        Me.Label9.TabIndex = 6
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(556, 102)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(85, 40)
        Me.Button7.TabIndex = 7
        Me.Button7.Text = "Update Selected"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(556, 148)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(85, 40)
        Me.Button8.TabIndex = 7
        Me.Button8.Text = "Delete Selected"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(556, 10)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(85, 40)
        Me.Button6.TabIndex = 5
        Me.Button6.Text = "View Data"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'CMSMonths
        '
        Me.CMSMonths.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Last1MonthToolStripMenuItem, Me.Last1MonthToolStripMenuItem1, Me.Last3MonthToolStripMenuItem, Me.Last4MonthToolStripMenuItem, Me.Last5MonthToolStripMenuItem, Me.Last6MonthToolStripMenuItem, Me.Last7MonthToolStripMenuItem, Me.Last1MonthToolStripMenuItem2})
        Me.CMSMonths.Name = "CMSMonths"
        Me.CMSMonths.Size = New System.Drawing.Size(144, 180)
        '
        'Last1MonthToolStripMenuItem
        '
        Me.Last1MonthToolStripMenuItem.Name = "Last1MonthToolStripMenuItem"
        Me.Last1MonthToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Last1MonthToolStripMenuItem.Text = "Last 1 Month"
        '
        'Last1MonthToolStripMenuItem1
        '
        Me.Last1MonthToolStripMenuItem1.Name = "Last1MonthToolStripMenuItem1"
        Me.Last1MonthToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.Last1MonthToolStripMenuItem1.Text = "Last 2 Month"
        '
        'Last3MonthToolStripMenuItem
        '
        Me.Last3MonthToolStripMenuItem.Name = "Last3MonthToolStripMenuItem"
        Me.Last3MonthToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Last3MonthToolStripMenuItem.Text = "Last 3 Month"
        '
        'Last4MonthToolStripMenuItem
        '
        Me.Last4MonthToolStripMenuItem.Name = "Last4MonthToolStripMenuItem"
        Me.Last4MonthToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Last4MonthToolStripMenuItem.Text = "Last 4 Month"
        '
        'Last5MonthToolStripMenuItem
        '
        Me.Last5MonthToolStripMenuItem.Name = "Last5MonthToolStripMenuItem"
        Me.Last5MonthToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Last5MonthToolStripMenuItem.Text = "Last 5 Month"
        '
        'Last6MonthToolStripMenuItem
        '
        Me.Last6MonthToolStripMenuItem.Name = "Last6MonthToolStripMenuItem"
        Me.Last6MonthToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Last6MonthToolStripMenuItem.Text = "Last 6 Month"
        '
        'Last7MonthToolStripMenuItem
        '
        Me.Last7MonthToolStripMenuItem.Name = "Last7MonthToolStripMenuItem"
        Me.Last7MonthToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.Last7MonthToolStripMenuItem.Text = "Last 7 Month"
        '
        'Last1MonthToolStripMenuItem2
        '
        Me.Last1MonthToolStripMenuItem2.Name = "Last1MonthToolStripMenuItem2"
        Me.Last1MonthToolStripMenuItem2.Size = New System.Drawing.Size(143, 22)
        Me.Last1MonthToolStripMenuItem2.Text = "Last 1 Month"
        '
        'frmPrefSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1062, 393)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmPrefSearch"
        Me.Text = "Save your preferred Query Values to Search Again without Re-Entering the values "
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsDataGridView1.ResumeLayout(False)
        Me.CMSMonths.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bgwLoad As System.ComponentModel.BackgroundWorker
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbCountry As System.Windows.Forms.ListBox
    Friend WithEvents lbPort As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents cmsDataGridView1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddNewDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents CMSMonths As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Last1MonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last1MonthToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last3MonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last4MonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last5MonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last6MonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last7MonthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Last1MonthToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
End Class
