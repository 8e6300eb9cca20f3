Partial Class frmApp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdBrowseS As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseT As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents fbdPaths As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents chkPrefix As System.Windows.Forms.CheckBox
    Friend WithEvents chkOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkDelete As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents pProcess As System.Windows.Forms.Panel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTimer As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents lblEval As System.Windows.Forms.Label
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuActivate As System.Windows.Forms.MenuItem
    Friend WithEvents chkRotate As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents rbBlank As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents chkBlankDelete As System.Windows.Forms.CheckBox
    Friend WithEvents txtSPrefix As System.Windows.Forms.TextBox
    Friend WithEvents rbBC39 As System.Windows.Forms.RadioButton
    Friend WithEvents tbBlank As System.Windows.Forms.TrackBar
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents udRotate As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkBCDelete As System.Windows.Forms.CheckBox
    Friend WithEvents lblBlank As System.Windows.Forms.Label
    Friend WithEvents lblPrefix As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmApp))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdBrowseT = New System.Windows.Forms.Button()
        Me.cmdBrowseS = New System.Windows.Forms.Button()
        Me.txtTarget = New System.Windows.Forms.TextBox()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkOverwrite = New System.Windows.Forms.CheckBox()
        Me.chkDelete = New System.Windows.Forms.CheckBox()
        Me.udRotate = New System.Windows.Forms.NumericUpDown()
        Me.chkRotate = New System.Windows.Forms.CheckBox()
        Me.chkCopy = New System.Windows.Forms.CheckBox()
        Me.chkPrefix = New System.Windows.Forms.CheckBox()
        Me.rbBC39 = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.fbdPaths = New System.Windows.Forms.FolderBrowserDialog()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.pProcess = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuTimer = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuActivate = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.mnuExit = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuOpen = New System.Windows.Forms.MenuItem()
        Me.mnuSave = New System.Windows.Forms.MenuItem()
        Me.mnuDelete = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.lblEval = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.rbBlank = New System.Windows.Forms.RadioButton()
        Me.lblPrefix = New System.Windows.Forms.Label()
        Me.txtSPrefix = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblBlank = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbBlank = New System.Windows.Forms.TrackBar()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.chkBlankDelete = New System.Windows.Forms.CheckBox()
        Me.chkBCDelete = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.udRotate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pProcess.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.tbBlank, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdBrowseT)
        Me.GroupBox1.Controls.Add(Me.cmdBrowseS)
        Me.GroupBox1.Controls.Add(Me.txtTarget)
        Me.GroupBox1.Controls.Add(Me.txtSource)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkOverwrite)
        Me.GroupBox1.Controls.Add(Me.chkDelete)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 144)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Files"
        '
        'cmdBrowseT
        '
        Me.cmdBrowseT.Location = New System.Drawing.Point(360, 80)
        Me.cmdBrowseT.Name = "cmdBrowseT"
        Me.cmdBrowseT.TabIndex = 3
        Me.cmdBrowseT.Text = "Browse"
        '
        'cmdBrowseS
        '
        Me.cmdBrowseS.Location = New System.Drawing.Point(360, 32)
        Me.cmdBrowseS.Name = "cmdBrowseS"
        Me.cmdBrowseS.TabIndex = 1
        Me.cmdBrowseS.Text = "Browse"
        '
        'txtTarget
        '
        Me.txtTarget.Location = New System.Drawing.Point(32, 80)
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(320, 20)
        Me.txtTarget.TabIndex = 2
        Me.txtTarget.Text = ""
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(32, 32)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(320, 20)
        Me.txtSource.TabIndex = 0
        Me.txtSource.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Target Directory:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Source Directory:"
        '
        'chkOverwrite
        '
        Me.chkOverwrite.Location = New System.Drawing.Point(32, 112)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Size = New System.Drawing.Size(192, 16)
        Me.chkOverwrite.TabIndex = 4
        Me.chkOverwrite.Text = "Overwrite files in target directory"
        '
        'chkDelete
        '
        Me.chkDelete.Location = New System.Drawing.Point(232, 112)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(120, 16)
        Me.chkDelete.TabIndex = 8
        Me.chkDelete.Text = "Delete source files"
        '
        'udRotate
        '
        Me.udRotate.Increment = New Decimal(New Integer() {90, 0, 0, 0})
        Me.udRotate.Location = New System.Drawing.Point(120, 13)
        Me.udRotate.Maximum = New Decimal(New Integer() {270, 0, 0, 0})
        Me.udRotate.Minimum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.udRotate.Name = "udRotate"
        Me.udRotate.ReadOnly = True
        Me.udRotate.Size = New System.Drawing.Size(40, 20)
        Me.udRotate.TabIndex = 7
        Me.udRotate.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'chkRotate
        '
        Me.chkRotate.Location = New System.Drawing.Point(8, 13)
        Me.chkRotate.Name = "chkRotate"
        Me.chkRotate.Size = New System.Drawing.Size(112, 16)
        Me.chkRotate.TabIndex = 6
        Me.chkRotate.Text = "Rotate All Pages"
        '
        'chkCopy
        '
        Me.chkCopy.Location = New System.Drawing.Point(8, 13)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Size = New System.Drawing.Size(344, 16)
        Me.chkCopy.TabIndex = 7
        Me.chkCopy.Text = "Copy file when no break points are found"
        '
        'chkPrefix
        '
        Me.chkPrefix.Location = New System.Drawing.Point(24, 32)
        Me.chkPrefix.Name = "chkPrefix"
        Me.chkPrefix.Size = New System.Drawing.Size(360, 16)
        Me.chkPrefix.TabIndex = 6
        Me.chkPrefix.Text = "Break document only when specified prefix is found in a barcode"
        '
        'rbBC39
        '
        Me.rbBC39.Checked = True
        Me.rbBC39.Location = New System.Drawing.Point(8, 8)
        Me.rbBC39.Name = "rbBC39"
        Me.rbBC39.Size = New System.Drawing.Size(136, 24)
        Me.rbBC39.TabIndex = 5
        Me.rbBC39.TabStop = True
        Me.rbBC39.Text = "Code 39 Barcode"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(312, 320)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "&Start"
        '
        'cmdExit
        '
        Me.cmdExit.Location = New System.Drawing.Point(400, 320)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.TabIndex = 10
        Me.cmdExit.Text = "E&xit"
        '
        'pProcess
        '
        Me.pProcess.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(224, Byte), CType(192, Byte))
        Me.pProcess.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pProcess.Controls.Add(Me.Label3)
        Me.pProcess.Controls.Add(Me.lblFile)
        Me.pProcess.Controls.Add(Me.PictureBox1)
        Me.pProcess.Controls.Add(Me.cmdCancel)
        Me.pProcess.Location = New System.Drawing.Point(8, 112)
        Me.pProcess.Name = "pProcess"
        Me.pProcess.Size = New System.Drawing.Size(16, 112)
        Me.pProcess.TabIndex = 10
        Me.pProcess.Visible = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(88, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Processing File:"
        '
        'lblFile
        '
        Me.lblFile.Location = New System.Drawing.Point(88, 32)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(372, 32)
        Me.lblFile.TabIndex = 4
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(198, 80)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "&Cancel"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTimer, Me.MenuItem3, Me.mnuActivate, Me.MenuItem6, Me.mnuExit})
        Me.MenuItem1.Text = "&File"
        '
        'mnuTimer
        '
        Me.mnuTimer.Index = 0
        Me.mnuTimer.Text = "&Set Timer"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuActivate
        '
        Me.mnuActivate.Index = 2
        Me.mnuActivate.Text = "&Activation"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 4
        Me.mnuExit.Text = "E&xit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpen, Me.mnuSave, Me.mnuDelete})
        Me.MenuItem2.Text = "&Scripts"
        '
        'mnuOpen
        '
        Me.mnuOpen.Index = 0
        Me.mnuOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuOpen.Text = "&Open Script"
        '
        'mnuSave
        '
        Me.mnuSave.Index = 1
        Me.mnuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuSave.Text = "&Save Script"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 2
        Me.mnuDelete.Text = "&Delete Script"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbout})
        Me.MenuItem5.Text = "Help"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 0
        Me.mnuAbout.Text = "&About"
        '
        'lblEval
        '
        Me.lblEval.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEval.ForeColor = System.Drawing.Color.Red
        Me.lblEval.Location = New System.Drawing.Point(16, 328)
        Me.lblEval.Name = "lblEval"
        Me.lblEval.Size = New System.Drawing.Size(280, 16)
        Me.lblEval.TabIndex = 11
        Me.lblEval.Text = "lblEval"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(16, 168)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(456, 136)
        Me.TabControl1.TabIndex = 12
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.rbBlank)
        Me.TabPage1.Controls.Add(Me.lblPrefix)
        Me.TabPage1.Controls.Add(Me.txtSPrefix)
        Me.TabPage1.Controls.Add(Me.rbBC39)
        Me.TabPage1.Controls.Add(Me.chkPrefix)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(448, 110)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Separation"
        '
        'rbBlank
        '
        Me.rbBlank.Location = New System.Drawing.Point(8, 80)
        Me.rbBlank.Name = "rbBlank"
        Me.rbBlank.Size = New System.Drawing.Size(104, 16)
        Me.rbBlank.TabIndex = 9
        Me.rbBlank.Text = "Blank Page"
        '
        'lblPrefix
        '
        Me.lblPrefix.Location = New System.Drawing.Point(40, 48)
        Me.lblPrefix.Name = "lblPrefix"
        Me.lblPrefix.Size = New System.Drawing.Size(40, 16)
        Me.lblPrefix.TabIndex = 8
        Me.lblPrefix.Text = "Prefix:"
        '
        'txtSPrefix
        '
        Me.txtSPrefix.Enabled = False
        Me.txtSPrefix.Location = New System.Drawing.Point(88, 48)
        Me.txtSPrefix.Name = "txtSPrefix"
        Me.txtSPrefix.Size = New System.Drawing.Size(56, 20)
        Me.txtSPrefix.TabIndex = 7
        Me.txtSPrefix.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblBlank)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.tbBlank)
        Me.TabPage2.Controls.Add(Me.chkCopy)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(448, 110)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Documents"
        '
        'lblBlank
        '
        Me.lblBlank.Location = New System.Drawing.Point(16, 88)
        Me.lblBlank.Name = "lblBlank"
        Me.lblBlank.Size = New System.Drawing.Size(136, 16)
        Me.lblBlank.TabIndex = 13
        Me.lblBlank.Text = "lblBlank"
        Me.lblBlank.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(248, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Blank Page Percentage"
        '
        'tbBlank
        '
        Me.tbBlank.Location = New System.Drawing.Point(16, 56)
        Me.tbBlank.Maximum = 20
        Me.tbBlank.Minimum = 1
        Me.tbBlank.Name = "tbBlank"
        Me.tbBlank.Size = New System.Drawing.Size(136, 45)
        Me.tbBlank.TabIndex = 11
        Me.tbBlank.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.tbBlank.Value = 1
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chkBlankDelete)
        Me.TabPage3.Controls.Add(Me.chkRotate)
        Me.TabPage3.Controls.Add(Me.udRotate)
        Me.TabPage3.Controls.Add(Me.chkBCDelete)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(448, 110)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Pages"
        '
        'chkBlankDelete
        '
        Me.chkBlankDelete.Location = New System.Drawing.Point(8, 40)
        Me.chkBlankDelete.Name = "chkBlankDelete"
        Me.chkBlankDelete.Size = New System.Drawing.Size(152, 16)
        Me.chkBlankDelete.TabIndex = 8
        Me.chkBlankDelete.Text = "Delete Blank Pages"
        '
        'chkBCDelete
        '
        Me.chkBCDelete.Location = New System.Drawing.Point(8, 64)
        Me.chkBCDelete.Name = "chkBCDelete"
        Me.chkBCDelete.Size = New System.Drawing.Size(224, 16)
        Me.chkBCDelete.TabIndex = 8
        Me.chkBCDelete.Text = "Delete Barcode Page"
        '
        'frmApp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 355)
        Me.Controls.Add(Me.pProcess)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.lblEval)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmApp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tiff Ninja"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.udRotate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pProcess.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.tbBlank, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
