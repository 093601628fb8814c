<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkDIP = New System.Windows.Forms.CheckBox
        Me.chkTD = New System.Windows.Forms.CheckBox
        Me.chkTVWD = New System.Windows.Forms.CheckBox
        Me.chkRWD = New System.Windows.Forms.CheckBox
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.chkIRateEURO = New System.Windows.Forms.CheckBox
        Me.chkIEU = New System.Windows.Forms.CheckBox
        Me.chkIRateUSD = New System.Windows.Forms.CheckBox
        Me.chkIUSD = New System.Windows.Forms.CheckBox
        Me.chkIINR = New System.Windows.Forms.CheckBox
        Me.chkIYear = New System.Windows.Forms.CheckBox
        Me.chkIMonth = New System.Windows.Forms.CheckBox
        Me.chkISteamer = New System.Windows.Forms.CheckBox
        Me.chkIParName = New System.Windows.Forms.CheckBox
        Me.chkICountry = New System.Windows.Forms.CheckBox
        Me.chkIMode = New System.Windows.Forms.CheckBox
        Me.chkIPort = New System.Windows.Forms.CheckBox
        Me.chkIRate = New System.Windows.Forms.CheckBox
        Me.chkIValue = New System.Windows.Forms.CheckBox
        Me.chkIFPort = New System.Windows.Forms.CheckBox
        Me.chkIUnit = New System.Windows.Forms.CheckBox
        Me.chkIQty = New System.Windows.Forms.CheckBox
        Me.chkIItemDes = New System.Windows.Forms.CheckBox
        Me.chkIItem = New System.Windows.Forms.CheckBox
        Me.chkIDate = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button1.Location = New System.Drawing.Point(137, 502)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button2.Location = New System.Drawing.Point(36, 502)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(95, 23)
        Me.Button2.TabIndex = 0
        Me.Button2.Text = "Default Values"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Button3.Location = New System.Drawing.Point(218, 502)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Cancel"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(347, 389)
        Me.TabControl1.TabIndex = 6
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.SteelBlue
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.ForeColor = System.Drawing.Color.Black
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(339, 363)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "     Select Data Fields     "
        Me.TabPage2.ToolTipText = "Click to Select Fields : when searching for Import Data."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(49, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Kindly Check the Fields you want to view"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.chkIYear)
        Me.Panel3.Controls.Add(Me.chkIMonth)
        Me.Panel3.Controls.Add(Me.chkISteamer)
        Me.Panel3.Controls.Add(Me.chkIParName)
        Me.Panel3.Controls.Add(Me.chkICountry)
        Me.Panel3.Controls.Add(Me.chkIMode)
        Me.Panel3.Controls.Add(Me.chkIPort)
        Me.Panel3.Controls.Add(Me.chkIRate)
        Me.Panel3.Controls.Add(Me.chkIValue)
        Me.Panel3.Controls.Add(Me.chkIFPort)
        Me.Panel3.Controls.Add(Me.chkIUnit)
        Me.Panel3.Controls.Add(Me.chkIQty)
        Me.Panel3.Controls.Add(Me.chkIItemDes)
        Me.Panel3.Controls.Add(Me.chkIItem)
        Me.Panel3.Controls.Add(Me.chkIDate)
        Me.Panel3.Location = New System.Drawing.Point(1, 17)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(338, 342)
        Me.Panel3.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkDIP)
        Me.GroupBox2.Controls.Add(Me.chkTD)
        Me.GroupBox2.Controls.Add(Me.chkTVWD)
        Me.GroupBox2.Controls.Add(Me.chkRWD)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 271)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(327, 67)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Select to view Data with Duty Details"
        '
        'chkDIP
        '
        Me.chkDIP.AutoSize = True
        Me.chkDIP.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkDIP.Location = New System.Drawing.Point(21, 19)
        Me.chkDIP.Name = "chkDIP"
        Me.chkDIP.Size = New System.Drawing.Size(97, 17)
        Me.chkDIP.TabIndex = 7
        Me.chkDIP.Tag = "[Duty]"
        Me.chkDIP.Text = "Duty in Percent"
        Me.chkDIP.UseVisualStyleBackColor = True
        '
        'chkTD
        '
        Me.chkTD.AutoSize = True
        Me.chkTD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkTD.Location = New System.Drawing.Point(21, 42)
        Me.chkTD.Name = "chkTD"
        Me.chkTD.Size = New System.Drawing.Size(73, 17)
        Me.chkTD.TabIndex = 8
        Me.chkTD.Tag = "[Total Duty]"
        Me.chkTD.Text = "Total Duty"
        Me.chkTD.UseVisualStyleBackColor = True
        '
        'chkTVWD
        '
        Me.chkTVWD.AutoSize = True
        Me.chkTVWD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkTVWD.Location = New System.Drawing.Point(177, 19)
        Me.chkTVWD.Name = "chkTVWD"
        Me.chkTVWD.Size = New System.Drawing.Size(125, 17)
        Me.chkTVWD.TabIndex = 9
        Me.chkTVWD.Tag = "[Total Value with Duty]"
        Me.chkTVWD.Text = "Total Value with Duty"
        Me.chkTVWD.UseVisualStyleBackColor = True
        '
        'chkRWD
        '
        Me.chkRWD.AutoSize = True
        Me.chkRWD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkRWD.Location = New System.Drawing.Point(177, 42)
        Me.chkRWD.Name = "chkRWD"
        Me.chkRWD.Size = New System.Drawing.Size(94, 17)
        Me.chkRWD.TabIndex = 10
        Me.chkRWD.Tag = "[Rate with Duty]"
        Me.chkRWD.Text = "Rate with Duty"
        Me.chkRWD.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Panel4.Controls.Add(Me.chkIRateEURO)
        Me.Panel4.Controls.Add(Me.chkIEU)
        Me.Panel4.Controls.Add(Me.chkIRateUSD)
        Me.Panel4.Controls.Add(Me.chkIUSD)
        Me.Panel4.Controls.Add(Me.chkIINR)
        Me.Panel4.Location = New System.Drawing.Point(15, 197)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(307, 71)
        Me.Panel4.TabIndex = 18
        '
        'chkIRateEURO
        '
        Me.chkIRateEURO.AutoSize = True
        Me.chkIRateEURO.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIRateEURO.Location = New System.Drawing.Point(169, 52)
        Me.chkIRateEURO.Name = "chkIRateEURO"
        Me.chkIRateEURO.Size = New System.Drawing.Size(67, 17)
        Me.chkIRateEURO.TabIndex = 3
        Me.chkIRateEURO.Tag = "EU"
        Me.chkIRateEURO.Text = "Rate in €"
        Me.chkIRateEURO.UseVisualStyleBackColor = True
        '
        'chkIEU
        '
        Me.chkIEU.AutoSize = True
        Me.chkIEU.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIEU.Location = New System.Drawing.Point(169, 29)
        Me.chkIEU.Name = "chkIEU"
        Me.chkIEU.Size = New System.Drawing.Size(110, 17)
        Me.chkIEU.TabIndex = 3
        Me.chkIEU.Tag = "EU"
        Me.chkIEU.Text = "Euporean Euro (€)"
        Me.chkIEU.UseVisualStyleBackColor = True
        '
        'chkIRateUSD
        '
        Me.chkIRateUSD.AutoSize = True
        Me.chkIRateUSD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIRateUSD.Location = New System.Drawing.Point(29, 52)
        Me.chkIRateUSD.Name = "chkIRateUSD"
        Me.chkIRateUSD.Size = New System.Drawing.Size(121, 17)
        Me.chkIRateUSD.TabIndex = 2
        Me.chkIRateUSD.Tag = "USD"
        Me.chkIRateUSD.Text = "Rate in US Dollar ($)"
        Me.chkIRateUSD.UseVisualStyleBackColor = True
        '
        'chkIUSD
        '
        Me.chkIUSD.AutoSize = True
        Me.chkIUSD.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIUSD.Location = New System.Drawing.Point(29, 29)
        Me.chkIUSD.Name = "chkIUSD"
        Me.chkIUSD.Size = New System.Drawing.Size(84, 17)
        Me.chkIUSD.TabIndex = 2
        Me.chkIUSD.Tag = "USD"
        Me.chkIUSD.Text = "US Dollar ($)"
        Me.chkIUSD.UseVisualStyleBackColor = True
        '
        'chkIINR
        '
        Me.chkIINR.AutoSize = True
        Me.chkIINR.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIINR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIINR.Location = New System.Drawing.Point(11, 5)
        Me.chkIINR.Name = "chkIINR"
        Me.chkIINR.Size = New System.Drawing.Size(289, 17)
        Me.chkIINR.TabIndex = 1
        Me.chkIINR.Tag = "INR"
        Me.chkIINR.Text = "Show Following Currencies with Indian Rupees"
        Me.chkIINR.UseVisualStyleBackColor = True
        '
        'chkIYear
        '
        Me.chkIYear.AutoSize = True
        Me.chkIYear.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIYear.Location = New System.Drawing.Point(182, 105)
        Me.chkIYear.Name = "chkIYear"
        Me.chkIYear.Size = New System.Drawing.Size(46, 17)
        Me.chkIYear.TabIndex = 17
        Me.chkIYear.Tag = "[Year]"
        Me.chkIYear.Text = "Year"
        Me.chkIYear.UseVisualStyleBackColor = True
        '
        'chkIMonth
        '
        Me.chkIMonth.AutoSize = True
        Me.chkIMonth.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIMonth.Location = New System.Drawing.Point(182, 82)
        Me.chkIMonth.Name = "chkIMonth"
        Me.chkIMonth.Size = New System.Drawing.Size(54, 17)
        Me.chkIMonth.TabIndex = 16
        Me.chkIMonth.Tag = "[Month]"
        Me.chkIMonth.Text = "Month"
        Me.chkIMonth.UseVisualStyleBackColor = True
        '
        'chkISteamer
        '
        Me.chkISteamer.AutoSize = True
        Me.chkISteamer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkISteamer.Location = New System.Drawing.Point(182, 151)
        Me.chkISteamer.Name = "chkISteamer"
        Me.chkISteamer.Size = New System.Drawing.Size(101, 17)
        Me.chkISteamer.TabIndex = 15
        Me.chkISteamer.Tag = "[Shippers Name] as [Steamer's Name]"
        Me.chkISteamer.Text = "Steamer's Name"
        Me.chkISteamer.UseVisualStyleBackColor = True
        '
        'chkIParName
        '
        Me.chkIParName.AutoSize = True
        Me.chkIParName.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIParName.Location = New System.Drawing.Point(182, 128)
        Me.chkIParName.Name = "chkIParName"
        Me.chkIParName.Size = New System.Drawing.Size(111, 17)
        Me.chkIParName.TabIndex = 14
        Me.chkIParName.Tag = "[ParName]"
        Me.chkIParName.Text = "Indian Party Name"
        Me.chkIParName.UseVisualStyleBackColor = True
        '
        'chkICountry
        '
        Me.chkICountry.AutoSize = True
        Me.chkICountry.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkICountry.Location = New System.Drawing.Point(26, 128)
        Me.chkICountry.Name = "chkICountry"
        Me.chkICountry.Size = New System.Drawing.Size(98, 17)
        Me.chkICountry.TabIndex = 13
        Me.chkICountry.Tag = "[CountName]"
        Me.chkICountry.Text = "Foreign Country"
        Me.chkICountry.UseVisualStyleBackColor = True
        '
        'chkIMode
        '
        Me.chkIMode.AutoSize = True
        Me.chkIMode.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIMode.Location = New System.Drawing.Point(182, 59)
        Me.chkIMode.Name = "chkIMode"
        Me.chkIMode.Size = New System.Drawing.Size(51, 17)
        Me.chkIMode.TabIndex = 12
        Me.chkIMode.Tag = "[Mode]"
        Me.chkIMode.Text = "Mode"
        Me.chkIMode.UseVisualStyleBackColor = True
        '
        'chkIPort
        '
        Me.chkIPort.AutoSize = True
        Me.chkIPort.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIPort.Location = New System.Drawing.Point(26, 82)
        Me.chkIPort.Name = "chkIPort"
        Me.chkIPort.Size = New System.Drawing.Size(75, 17)
        Me.chkIPort.TabIndex = 11
        Me.chkIPort.Tag = "[Port]"
        Me.chkIPort.Text = "Indian Port"
        Me.chkIPort.UseVisualStyleBackColor = True
        '
        'chkIRate
        '
        Me.chkIRate.AutoSize = True
        Me.chkIRate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIRate.Location = New System.Drawing.Point(182, 36)
        Me.chkIRate.Name = "chkIRate"
        Me.chkIRate.Size = New System.Drawing.Size(47, 17)
        Me.chkIRate.TabIndex = 6
        Me.chkIRate.Tag = "[Rate]"
        Me.chkIRate.Text = "Rate"
        Me.chkIRate.UseVisualStyleBackColor = True
        '
        'chkIValue
        '
        Me.chkIValue.AutoSize = True
        Me.chkIValue.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIValue.Location = New System.Drawing.Point(182, 13)
        Me.chkIValue.Name = "chkIValue"
        Me.chkIValue.Size = New System.Drawing.Size(51, 17)
        Me.chkIValue.TabIndex = 5
        Me.chkIValue.Tag = "[Value]"
        Me.chkIValue.Text = "Value"
        Me.chkIValue.UseVisualStyleBackColor = True
        '
        'chkIFPort
        '
        Me.chkIFPort.AutoSize = True
        Me.chkIFPort.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIFPort.Location = New System.Drawing.Point(26, 105)
        Me.chkIFPort.Name = "chkIFPort"
        Me.chkIFPort.Size = New System.Drawing.Size(81, 17)
        Me.chkIFPort.TabIndex = 3
        Me.chkIFPort.Tag = "[Foreign Port]"
        Me.chkIFPort.Text = "Foreign Port"
        Me.chkIFPort.UseVisualStyleBackColor = True
        '
        'chkIUnit
        '
        Me.chkIUnit.AutoSize = True
        Me.chkIUnit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIUnit.Location = New System.Drawing.Point(26, 174)
        Me.chkIUnit.Name = "chkIUnit"
        Me.chkIUnit.Size = New System.Drawing.Size(43, 17)
        Me.chkIUnit.TabIndex = 4
        Me.chkIUnit.Tag = "[Unit]"
        Me.chkIUnit.Text = "Unit"
        Me.chkIUnit.UseVisualStyleBackColor = True
        '
        'chkIQty
        '
        Me.chkIQty.AutoSize = True
        Me.chkIQty.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIQty.Location = New System.Drawing.Point(26, 151)
        Me.chkIQty.Name = "chkIQty"
        Me.chkIQty.Size = New System.Drawing.Size(63, 17)
        Me.chkIQty.TabIndex = 3
        Me.chkIQty.Tag = "[Qty]"
        Me.chkIQty.Text = "Quantity"
        Me.chkIQty.UseVisualStyleBackColor = True
        '
        'chkIItemDes
        '
        Me.chkIItemDes.AutoSize = True
        Me.chkIItemDes.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIItemDes.Location = New System.Drawing.Point(26, 59)
        Me.chkIItemDes.Name = "chkIItemDes"
        Me.chkIItemDes.Size = New System.Drawing.Size(100, 17)
        Me.chkIItemDes.TabIndex = 2
        Me.chkIItemDes.Tag = "[ItemDes]"
        Me.chkIItemDes.Text = "Item Description"
        Me.chkIItemDes.UseVisualStyleBackColor = True
        '
        'chkIItem
        '
        Me.chkIItem.AutoSize = True
        Me.chkIItem.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIItem.Location = New System.Drawing.Point(26, 36)
        Me.chkIItem.Name = "chkIItem"
        Me.chkIItem.Size = New System.Drawing.Size(140, 17)
        Me.chkIItem.TabIndex = 1
        Me.chkIItem.Tag = "[ItemNo]"
        Me.chkIItem.Text = "Item Code/ITC-HS Code"
        Me.chkIItem.UseVisualStyleBackColor = True
        '
        'chkIDate
        '
        Me.chkIDate.AutoSize = True
        Me.chkIDate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkIDate.Location = New System.Drawing.Point(26, 13)
        Me.chkIDate.Name = "chkIDate"
        Me.chkIDate.Size = New System.Drawing.Size(47, 17)
        Me.chkIDate.TabIndex = 0
        Me.chkIDate.Tag = "[Date]"
        Me.chkIDate.Text = "Date"
        Me.chkIDate.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 446)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(331, 52)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Interaction Settings"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(16, 22)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(180, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Don't Show File Saved Message"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 391)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(331, 52)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Search Summary Settings"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(16, 22)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(201, 17)
        Me.CheckBox2.TabIndex = 0
        Me.CheckBox2.Text = "Don't Show Current Search Summary" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(349, 530)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkIEU As System.Windows.Forms.CheckBox
    Friend WithEvents chkIUSD As System.Windows.Forms.CheckBox
    Friend WithEvents chkIINR As System.Windows.Forms.CheckBox
    Friend WithEvents chkIYear As System.Windows.Forms.CheckBox
    Friend WithEvents chkIMonth As System.Windows.Forms.CheckBox
    Friend WithEvents chkISteamer As System.Windows.Forms.CheckBox
    Friend WithEvents chkIParName As System.Windows.Forms.CheckBox
    Friend WithEvents chkICountry As System.Windows.Forms.CheckBox
    Friend WithEvents chkIMode As System.Windows.Forms.CheckBox
    Friend WithEvents chkIPort As System.Windows.Forms.CheckBox
    Friend WithEvents chkRWD As System.Windows.Forms.CheckBox
    Friend WithEvents chkTVWD As System.Windows.Forms.CheckBox
    Friend WithEvents chkTD As System.Windows.Forms.CheckBox
    Friend WithEvents chkDIP As System.Windows.Forms.CheckBox
    Friend WithEvents chkIRate As System.Windows.Forms.CheckBox
    Friend WithEvents chkIValue As System.Windows.Forms.CheckBox
    Friend WithEvents chkIUnit As System.Windows.Forms.CheckBox
    Friend WithEvents chkIQty As System.Windows.Forms.CheckBox
    Friend WithEvents chkIItemDes As System.Windows.Forms.CheckBox
    Friend WithEvents chkIItem As System.Windows.Forms.CheckBox
    Friend WithEvents chkIDate As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkIRateEURO As System.Windows.Forms.CheckBox
    Friend WithEvents chkIRateUSD As System.Windows.Forms.CheckBox
    Friend WithEvents chkIFPort As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
End Class
