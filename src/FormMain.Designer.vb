<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.TabTextBox = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddTablatureStaffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddTablatureDividerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveTablatureDividerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddWhiteSpaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Add1LineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Add2LinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Add3LinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Add4LinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Add5LinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NumberOfStringsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SevenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TwelveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpgradeTablatureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntervalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourStringTextBox = New System.Windows.Forms.TextBox()
        Me.PipeTxtBox = New System.Windows.Forms.TextBox()
        Me.StringsLbl = New System.Windows.Forms.Label()
        Me.SixStringTextBox = New System.Windows.Forms.TextBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SpaceTextBox = New System.Windows.Forms.TextBox()
        Me.LineTextBox = New System.Windows.Forms.TextBox()
        Me.ChangeLbl = New System.Windows.Forms.Label()
        Me.DashTxtBox = New System.Windows.Forms.TextBox()
        Me.FiveStringTextBox = New System.Windows.Forms.TextBox()
        Me.SevenStringTextBox = New System.Windows.Forms.TextBox()
        Me.TwelveStringTextBox = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FileNameLbl = New System.Windows.Forms.Label()
        Me.StringNumTextBox = New System.Windows.Forms.TextBox()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabTextBox
        '
        Me.TabTextBox.AcceptsReturn = True
        Me.TabTextBox.AcceptsTab = True
        Me.TabTextBox.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabTextBox.Location = New System.Drawing.Point(12, 37)
        Me.TabTextBox.Multiline = True
        Me.TabTextBox.Name = "TabTextBox"
        Me.TabTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabTextBox.Size = New System.Drawing.Size(594, 461)
        Me.TabTextBox.TabIndex = 0
        Me.TabTextBox.WordWrap = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.SetupToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(612, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.PageSetupToolStripMenuItem, Me.PrintToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save As"
        '
        'PageSetupToolStripMenuItem
        '
        Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
        Me.PageSetupToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.PageSetupToolStripMenuItem.Text = "Page Setup"
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.PrintToolStripMenuItem.Text = "Print"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllToolStripMenuItem, Me.CopyToolStripMenuItem, Me.AddTablatureStaffToolStripMenuItem, Me.AddTablatureDividerToolStripMenuItem, Me.RemoveTablatureDividerToolStripMenuItem, Me.AddWhiteSpaceToolStripMenuItem, Me.RemoveLineToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select All"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'AddTablatureStaffToolStripMenuItem
        '
        Me.AddTablatureStaffToolStripMenuItem.Name = "AddTablatureStaffToolStripMenuItem"
        Me.AddTablatureStaffToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.AddTablatureStaffToolStripMenuItem.Text = "Add Tablature Staff"
        '
        'AddTablatureDividerToolStripMenuItem
        '
        Me.AddTablatureDividerToolStripMenuItem.Name = "AddTablatureDividerToolStripMenuItem"
        Me.AddTablatureDividerToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.AddTablatureDividerToolStripMenuItem.Text = "Add Tablature Divider"
        '
        'RemoveTablatureDividerToolStripMenuItem
        '
        Me.RemoveTablatureDividerToolStripMenuItem.Name = "RemoveTablatureDividerToolStripMenuItem"
        Me.RemoveTablatureDividerToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.RemoveTablatureDividerToolStripMenuItem.Text = "Remove Divider"
        '
        'AddWhiteSpaceToolStripMenuItem
        '
        Me.AddWhiteSpaceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Add1LineToolStripMenuItem, Me.Add2LinesToolStripMenuItem, Me.Add3LinesToolStripMenuItem, Me.Add4LinesToolStripMenuItem, Me.Add5LinesToolStripMenuItem})
        Me.AddWhiteSpaceToolStripMenuItem.Name = "AddWhiteSpaceToolStripMenuItem"
        Me.AddWhiteSpaceToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.AddWhiteSpaceToolStripMenuItem.Text = "Add Blank Lines"
        '
        'Add1LineToolStripMenuItem
        '
        Me.Add1LineToolStripMenuItem.Name = "Add1LineToolStripMenuItem"
        Me.Add1LineToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Add1LineToolStripMenuItem.Text = "1 Line"
        '
        'Add2LinesToolStripMenuItem
        '
        Me.Add2LinesToolStripMenuItem.Name = "Add2LinesToolStripMenuItem"
        Me.Add2LinesToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Add2LinesToolStripMenuItem.Text = "2 Lines"
        '
        'Add3LinesToolStripMenuItem
        '
        Me.Add3LinesToolStripMenuItem.Name = "Add3LinesToolStripMenuItem"
        Me.Add3LinesToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Add3LinesToolStripMenuItem.Text = "3 Lines"
        '
        'Add4LinesToolStripMenuItem
        '
        Me.Add4LinesToolStripMenuItem.Name = "Add4LinesToolStripMenuItem"
        Me.Add4LinesToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Add4LinesToolStripMenuItem.Text = "4 Lines"
        '
        'Add5LinesToolStripMenuItem
        '
        Me.Add5LinesToolStripMenuItem.Name = "Add5LinesToolStripMenuItem"
        Me.Add5LinesToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.Add5LinesToolStripMenuItem.Text = "5 Lines"
        '
        'RemoveLineToolStripMenuItem
        '
        Me.RemoveLineToolStripMenuItem.Name = "RemoveLineToolStripMenuItem"
        Me.RemoveLineToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.RemoveLineToolStripMenuItem.Text = "Remove Line"
        '
        'SetupToolStripMenuItem
        '
        Me.SetupToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NumberOfStringsToolStripMenuItem, Me.UpgradeTablatureToolStripMenuItem, Me.IntervalToolStripMenuItem})
        Me.SetupToolStripMenuItem.Name = "SetupToolStripMenuItem"
        Me.SetupToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.SetupToolStripMenuItem.Text = "Setup"
        '
        'NumberOfStringsToolStripMenuItem
        '
        Me.NumberOfStringsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FourToolStripMenuItem, Me.FiveToolStripMenuItem, Me.SixToolStripMenuItem, Me.SevenToolStripMenuItem, Me.TwelveToolStripMenuItem})
        Me.NumberOfStringsToolStripMenuItem.Name = "NumberOfStringsToolStripMenuItem"
        Me.NumberOfStringsToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.NumberOfStringsToolStripMenuItem.Text = "Number of Strings"
        '
        'FourToolStripMenuItem
        '
        Me.FourToolStripMenuItem.CheckOnClick = True
        Me.FourToolStripMenuItem.Name = "FourToolStripMenuItem"
        Me.FourToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.FourToolStripMenuItem.Text = "Four"
        '
        'FiveToolStripMenuItem
        '
        Me.FiveToolStripMenuItem.CheckOnClick = True
        Me.FiveToolStripMenuItem.Name = "FiveToolStripMenuItem"
        Me.FiveToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.FiveToolStripMenuItem.Text = "Five"
        '
        'SixToolStripMenuItem
        '
        Me.SixToolStripMenuItem.Checked = True
        Me.SixToolStripMenuItem.CheckOnClick = True
        Me.SixToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SixToolStripMenuItem.Name = "SixToolStripMenuItem"
        Me.SixToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.SixToolStripMenuItem.Text = "Six"
        '
        'SevenToolStripMenuItem
        '
        Me.SevenToolStripMenuItem.CheckOnClick = True
        Me.SevenToolStripMenuItem.Name = "SevenToolStripMenuItem"
        Me.SevenToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.SevenToolStripMenuItem.Text = "Seven"
        '
        'TwelveToolStripMenuItem
        '
        Me.TwelveToolStripMenuItem.CheckOnClick = True
        Me.TwelveToolStripMenuItem.Name = "TwelveToolStripMenuItem"
        Me.TwelveToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.TwelveToolStripMenuItem.Text = "Twelve"
        '
        'UpgradeTablatureToolStripMenuItem
        '
        Me.UpgradeTablatureToolStripMenuItem.Name = "UpgradeTablatureToolStripMenuItem"
        Me.UpgradeTablatureToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.UpgradeTablatureToolStripMenuItem.Text = "Upgrade Tablature"
        '
        'IntervalToolStripMenuItem
        '
        Me.IntervalToolStripMenuItem.Name = "IntervalToolStripMenuItem"
        Me.IntervalToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.IntervalToolStripMenuItem.Text = "Interval"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.AboutToolStripMenuItem, Me.RegisterToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(116, 22)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.RegisterToolStripMenuItem.Text = "Register"
        '
        'FourStringTextBox
        '
        Me.FourStringTextBox.Enabled = False
        Me.FourStringTextBox.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FourStringTextBox.Location = New System.Drawing.Point(33, 209)
        Me.FourStringTextBox.Multiline = True
        Me.FourStringTextBox.Name = "FourStringTextBox"
        Me.FourStringTextBox.Size = New System.Drawing.Size(536, 109)
        Me.FourStringTextBox.TabIndex = 3
        Me.FourStringTextBox.Text = resources.GetString("FourStringTextBox.Text")
        Me.FourStringTextBox.Visible = False
        '
        'PipeTxtBox
        '
        Me.PipeTxtBox.Enabled = False
        Me.PipeTxtBox.Location = New System.Drawing.Point(33, 324)
        Me.PipeTxtBox.Multiline = True
        Me.PipeTxtBox.Name = "PipeTxtBox"
        Me.PipeTxtBox.Size = New System.Drawing.Size(38, 22)
        Me.PipeTxtBox.TabIndex = 4
        Me.PipeTxtBox.Text = "|"
        Me.PipeTxtBox.Visible = False
        '
        'StringsLbl
        '
        Me.StringsLbl.AutoSize = True
        Me.StringsLbl.Location = New System.Drawing.Point(285, 11)
        Me.StringsLbl.Name = "StringsLbl"
        Me.StringsLbl.Size = New System.Drawing.Size(13, 13)
        Me.StringsLbl.TabIndex = 5
        Me.StringsLbl.Text = "6"
        Me.StringsLbl.Visible = False
        '
        'SixStringTextBox
        '
        Me.SixStringTextBox.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SixStringTextBox.Location = New System.Drawing.Point(33, 58)
        Me.SixStringTextBox.Multiline = True
        Me.SixStringTextBox.Name = "SixStringTextBox"
        Me.SixStringTextBox.Size = New System.Drawing.Size(536, 145)
        Me.SixStringTextBox.TabIndex = 6
        Me.SixStringTextBox.Text = resources.GetString("SixStringTextBox.Text")
        Me.SixStringTextBox.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'SpaceTextBox
        '
        Me.SpaceTextBox.Location = New System.Drawing.Point(33, 364)
        Me.SpaceTextBox.Multiline = True
        Me.SpaceTextBox.Name = "SpaceTextBox"
        Me.SpaceTextBox.Size = New System.Drawing.Size(536, 97)
        Me.SpaceTextBox.TabIndex = 10
        Me.SpaceTextBox.Text = "                                                                           " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.SpaceTextBox.Visible = False
        '
        'LineTextBox
        '
        Me.LineTextBox.Location = New System.Drawing.Point(33, 467)
        Me.LineTextBox.Multiline = True
        Me.LineTextBox.Name = "LineTextBox"
        Me.LineTextBox.Size = New System.Drawing.Size(536, 20)
        Me.LineTextBox.TabIndex = 11
        Me.LineTextBox.Text = "                                                                           " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.LineTextBox.Visible = False
        '
        'ChangeLbl
        '
        Me.ChangeLbl.AutoSize = True
        Me.ChangeLbl.Location = New System.Drawing.Point(304, 11)
        Me.ChangeLbl.Name = "ChangeLbl"
        Me.ChangeLbl.Size = New System.Drawing.Size(13, 13)
        Me.ChangeLbl.TabIndex = 12
        Me.ChangeLbl.Text = "0"
        Me.ChangeLbl.Visible = False
        '
        'DashTxtBox
        '
        Me.DashTxtBox.Location = New System.Drawing.Point(117, 325)
        Me.DashTxtBox.Name = "DashTxtBox"
        Me.DashTxtBox.Size = New System.Drawing.Size(45, 20)
        Me.DashTxtBox.TabIndex = 13
        Me.DashTxtBox.Text = "-"
        Me.DashTxtBox.Visible = False
        '
        'FiveStringTextBox
        '
        Me.FiveStringTextBox.Font = New System.Drawing.Font("Consolas", 9.75!)
        Me.FiveStringTextBox.Location = New System.Drawing.Point(33, 152)
        Me.FiveStringTextBox.Multiline = True
        Me.FiveStringTextBox.Name = "FiveStringTextBox"
        Me.FiveStringTextBox.Size = New System.Drawing.Size(536, 135)
        Me.FiveStringTextBox.TabIndex = 14
        Me.FiveStringTextBox.Text = resources.GetString("FiveStringTextBox.Text")
        Me.FiveStringTextBox.Visible = False
        '
        'SevenStringTextBox
        '
        Me.SevenStringTextBox.Font = New System.Drawing.Font("Consolas", 9.75!)
        Me.SevenStringTextBox.Location = New System.Drawing.Point(33, 153)
        Me.SevenStringTextBox.Multiline = True
        Me.SevenStringTextBox.Name = "SevenStringTextBox"
        Me.SevenStringTextBox.Size = New System.Drawing.Size(536, 165)
        Me.SevenStringTextBox.TabIndex = 15
        Me.SevenStringTextBox.Text = resources.GetString("SevenStringTextBox.Text")
        Me.SevenStringTextBox.Visible = False
        '
        'TwelveStringTextBox
        '
        Me.TwelveStringTextBox.Font = New System.Drawing.Font("Consolas", 9.75!)
        Me.TwelveStringTextBox.Location = New System.Drawing.Point(33, 58)
        Me.TwelveStringTextBox.Multiline = True
        Me.TwelveStringTextBox.Name = "TwelveStringTextBox"
        Me.TwelveStringTextBox.Size = New System.Drawing.Size(549, 294)
        Me.TwelveStringTextBox.TabIndex = 16
        Me.TwelveStringTextBox.Text = resources.GetString("TwelveStringTextBox.Text")
        Me.TwelveStringTextBox.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'FileNameLbl
        '
        Me.FileNameLbl.AutoSize = True
        Me.FileNameLbl.Location = New System.Drawing.Point(323, 11)
        Me.FileNameLbl.Name = "FileNameLbl"
        Me.FileNameLbl.Size = New System.Drawing.Size(0, 13)
        Me.FileNameLbl.TabIndex = 18
        Me.FileNameLbl.Visible = False
        '
        'StringNumTextBox
        '
        Me.StringNumTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StringNumTextBox.CausesValidation = False
        Me.StringNumTextBox.Location = New System.Drawing.Point(300, 413)
        Me.StringNumTextBox.Name = "StringNumTextBox"
        Me.StringNumTextBox.Size = New System.Drawing.Size(17, 13)
        Me.StringNumTextBox.TabIndex = 19
        Me.StringNumTextBox.TabStop = False
        Me.StringNumTextBox.Visible = False
        '
        'btnPlay
        '
        Me.btnPlay.Location = New System.Drawing.Point(12, 516)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(75, 23)
        Me.btnPlay.TabIndex = 20
        Me.btnPlay.Text = "Play"
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 554)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.StringNumTextBox)
        Me.Controls.Add(Me.FileNameLbl)
        Me.Controls.Add(Me.TwelveStringTextBox)
        Me.Controls.Add(Me.SevenStringTextBox)
        Me.Controls.Add(Me.FiveStringTextBox)
        Me.Controls.Add(Me.DashTxtBox)
        Me.Controls.Add(Me.ChangeLbl)
        Me.Controls.Add(Me.LineTextBox)
        Me.Controls.Add(Me.SpaceTextBox)
        Me.Controls.Add(Me.SixStringTextBox)
        Me.Controls.Add(Me.StringsLbl)
        Me.Controls.Add(Me.PipeTxtBox)
        Me.Controls.Add(Me.FourStringTextBox)
        Me.Controls.Add(Me.TabTextBox)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddTablatureDividerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddTablatureStaffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PipeTxtBox As System.Windows.Forms.TextBox
    Friend WithEvents SetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StringsLbl As System.Windows.Forms.Label
    Friend WithEvents SixStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddWhiteSpaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LineTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ChangeLbl As System.Windows.Forms.Label
    Friend WithEvents RemoveTablatureDividerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DashTxtBox As System.Windows.Forms.TextBox
    Friend WithEvents FiveStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NumberOfStringsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FourToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SixToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SevenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TwelveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SevenStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TwelveStringTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileNameLbl As System.Windows.Forms.Label
    Friend WithEvents Add1LineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Add2LinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Add3LinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Add4LinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Add5LinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StringNumTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UpgradeTablatureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntervalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPlay As System.Windows.Forms.Button

End Class
