<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.gbxDestinationOptions = New System.Windows.Forms.GroupBox()
        Me.txtBiggest = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudMin = New System.Windows.Forms.NumericUpDown()
        Me.nudLetters = New System.Windows.Forms.NumericUpDown()
        Me.rdbFreeHand = New System.Windows.Forms.RadioButton()
        Me.rbnOriginal = New System.Windows.Forms.RadioButton()
        Me.rbnNoSubs = New System.Windows.Forms.RadioButton()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnExtractionPath = New System.Windows.Forms.Button()
        Me.txtDestination = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.llbGB64 = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.btnBrowseGamesPath = New System.Windows.Forms.Button()
        Me.txtGamesPath = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnBrowseMDB = New System.Windows.Forms.Button()
        Me.txtMDB = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.btnClose = New System.Windows.Forms.Button()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadGamesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DumpZipsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gbxDestinationOptions.SuspendLayout()
        CType(Me.nudMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnStart
        '
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(19, 566)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(108, 26)
        Me.btnStart.TabIndex = 15
        Me.btnStart.Text = "&Start Extraction"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'gbxDestinationOptions
        '
        Me.gbxDestinationOptions.Controls.Add(Me.txtBiggest)
        Me.gbxDestinationOptions.Controls.Add(Me.Label10)
        Me.gbxDestinationOptions.Controls.Add(Me.Label9)
        Me.gbxDestinationOptions.Controls.Add(Me.Label8)
        Me.gbxDestinationOptions.Controls.Add(Me.nudMin)
        Me.gbxDestinationOptions.Controls.Add(Me.nudLetters)
        Me.gbxDestinationOptions.Controls.Add(Me.rdbFreeHand)
        Me.gbxDestinationOptions.Controls.Add(Me.rbnOriginal)
        Me.gbxDestinationOptions.Controls.Add(Me.rbnNoSubs)
        Me.gbxDestinationOptions.Enabled = False
        Me.gbxDestinationOptions.Location = New System.Drawing.Point(19, 380)
        Me.gbxDestinationOptions.Name = "gbxDestinationOptions"
        Me.gbxDestinationOptions.Size = New System.Drawing.Size(261, 177)
        Me.gbxDestinationOptions.TabIndex = 16
        Me.gbxDestinationOptions.TabStop = False
        Me.gbxDestinationOptions.Text = "Destination options"
        '
        'txtBiggest
        '
        Me.txtBiggest.Location = New System.Drawing.Point(39, 114)
        Me.txtBiggest.Name = "txtBiggest"
        Me.txtBiggest.ReadOnly = True
        Me.txtBiggest.Size = New System.Drawing.Size(50, 20)
        Me.txtBiggest.TabIndex = 35
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(95, 117)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(115, 13)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Largest single directory"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(95, 142)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(138, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Number of files per directory"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(95, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Number of letters"
        '
        'nudMin
        '
        Me.nudMin.Enabled = False
        Me.nudMin.Location = New System.Drawing.Point(39, 140)
        Me.nudMin.Maximum = New Decimal(New Integer() {25000, 0, 0, 0})
        Me.nudMin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMin.Name = "nudMin"
        Me.nudMin.Size = New System.Drawing.Size(50, 20)
        Me.nudMin.TabIndex = 4
        Me.nudMin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudLetters
        '
        Me.nudLetters.Enabled = False
        Me.nudLetters.Location = New System.Drawing.Point(39, 88)
        Me.nudLetters.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudLetters.Name = "nudLetters"
        Me.nudLetters.Size = New System.Drawing.Size(50, 20)
        Me.nudLetters.TabIndex = 3
        Me.nudLetters.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'rdbFreeHand
        '
        Me.rdbFreeHand.AutoSize = True
        Me.rdbFreeHand.Location = New System.Drawing.Point(16, 65)
        Me.rdbFreeHand.Name = "rdbFreeHand"
        Me.rdbFreeHand.Size = New System.Drawing.Size(169, 17)
        Me.rdbFreeHand.TabIndex = 2
        Me.rdbFreeHand.TabStop = True
        Me.rdbFreeHand.Text = "Free hand (aa - ab, ac - ad, ...)"
        Me.rdbFreeHand.UseVisualStyleBackColor = True
        '
        'rbnOriginal
        '
        Me.rbnOriginal.AutoSize = True
        Me.rbnOriginal.Location = New System.Drawing.Point(16, 41)
        Me.rbnOriginal.Name = "rbnOriginal"
        Me.rbnOriginal.Size = New System.Drawing.Size(227, 17)
        Me.rbnOriginal.TabIndex = 1
        Me.rbnOriginal.TabStop = True
        Me.rbnOriginal.Text = "Original GB subdirectories (0, a1, a2, b1 ...)"
        Me.rbnOriginal.UseVisualStyleBackColor = True
        '
        'rbnNoSubs
        '
        Me.rbnNoSubs.AutoSize = True
        Me.rbnNoSubs.Checked = True
        Me.rbnNoSubs.Location = New System.Drawing.Point(16, 17)
        Me.rbnNoSubs.Name = "rbnNoSubs"
        Me.rbnNoSubs.Size = New System.Drawing.Size(107, 17)
        Me.rbnNoSubs.TabIndex = 0
        Me.rbnNoSubs.TabStop = True
        Me.rbnNoSubs.Text = "No subdirectories"
        Me.rbnNoSubs.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(133, 567)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(425, 23)
        Me.ProgressBar1.TabIndex = 17
        '
        'btnExtractionPath
        '
        Me.btnExtractionPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExtractionPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExtractionPath.ForeColor = System.Drawing.SystemColors.GrayText
        Me.btnExtractionPath.Location = New System.Drawing.Point(530, 341)
        Me.btnExtractionPath.Name = "btnExtractionPath"
        Me.btnExtractionPath.Size = New System.Drawing.Size(28, 23)
        Me.btnExtractionPath.TabIndex = 32
        Me.btnExtractionPath.Text = "..."
        Me.btnExtractionPath.UseVisualStyleBackColor = True
        '
        'txtDestination
        '
        Me.txtDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDestination.Location = New System.Drawing.Point(146, 343)
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.ReadOnly = True
        Me.txtDestination.Size = New System.Drawing.Size(378, 20)
        Me.txtDestination.TabIndex = 31
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(17, 346)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Extraction path"
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label6.Location = New System.Drawing.Point(17, 296)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(541, 45)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = resources.GetString("Label6.Text")
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label5.Location = New System.Drawing.Point(17, 192)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(541, 42)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = resources.GetString("Label5.Text")
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label4.Location = New System.Drawing.Point(17, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(541, 30)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = resources.GetString("Label4.Text")
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'llbGB64
        '
        Me.llbGB64.AutoSize = True
        Me.llbGB64.Location = New System.Drawing.Point(17, 83)
        Me.llbGB64.Name = "llbGB64"
        Me.llbGB64.Size = New System.Drawing.Size(112, 13)
        Me.llbGB64.TabIndex = 26
        Me.llbGB64.TabStop = True
        Me.llbGB64.Text = "http://www.gb64.com"
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(16, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(542, 56)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnDownload
        '
        Me.btnDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownload.Location = New System.Drawing.Point(15, 255)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(112, 26)
        Me.btnDownload.TabIndex = 24
        Me.btnDownload.Text = "&Download games ..."
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'btnBrowseGamesPath
        '
        Me.btnBrowseGamesPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseGamesPath.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBrowseGamesPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseGamesPath.Location = New System.Drawing.Point(530, 234)
        Me.btnBrowseGamesPath.Name = "btnBrowseGamesPath"
        Me.btnBrowseGamesPath.Size = New System.Drawing.Size(28, 23)
        Me.btnBrowseGamesPath.TabIndex = 23
        Me.btnBrowseGamesPath.Text = "..."
        Me.btnBrowseGamesPath.UseVisualStyleBackColor = True
        '
        'txtGamesPath
        '
        Me.txtGamesPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGamesPath.Location = New System.Drawing.Point(146, 236)
        Me.txtGamesPath.Name = "txtGamesPath"
        Me.txtGamesPath.ReadOnly = True
        Me.txtGamesPath.Size = New System.Drawing.Size(378, 20)
        Me.txtGamesPath.TabIndex = 22
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 239)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Local games path"
        '
        'btnBrowseMDB
        '
        Me.btnBrowseMDB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowseMDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseMDB.Location = New System.Drawing.Point(530, 149)
        Me.btnBrowseMDB.Name = "btnBrowseMDB"
        Me.btnBrowseMDB.Size = New System.Drawing.Size(28, 23)
        Me.btnBrowseMDB.TabIndex = 20
        Me.btnBrowseMDB.Text = "..."
        Me.btnBrowseMDB.UseVisualStyleBackColor = True
        '
        'txtMDB
        '
        Me.txtMDB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMDB.Location = New System.Drawing.Point(146, 151)
        Me.txtMDB.Name = "txtMDB"
        Me.txtMDB.ReadOnly = True
        Me.txtMDB.Size = New System.Drawing.Size(378, 20)
        Me.txtMDB.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 154)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "GameBase 64 Database"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(483, 598)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 26)
        Me.btnClose.TabIndex = 33
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'lblProgress
        '
        Me.lblProgress.AutoSize = True
        Me.lblProgress.Location = New System.Drawing.Point(130, 593)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(0, 13)
        Me.lblProgress.TabIndex = 34
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label11.Location = New System.Drawing.Point(286, 397)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(272, 160)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = resources.GetString("Label11.Text")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(573, 24)
        Me.MenuStrip1.TabIndex = 36
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolToolStripMenuItem
        '
        Me.ToolToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadGamesToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ExitToolStripMenuItem, Me.DumpZipsToolStripMenuItem})
        Me.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem"
        Me.ToolToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.ToolToolStripMenuItem.Text = "&Tool"
        '
        'DownloadGamesToolStripMenuItem
        '
        Me.DownloadGamesToolStripMenuItem.Name = "DownloadGamesToolStripMenuItem"
        Me.DownloadGamesToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.DownloadGamesToolStripMenuItem.Text = "&Download games..."
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'DumpZipsToolStripMenuItem
        '
        Me.DumpZipsToolStripMenuItem.Name = "DumpZipsToolStripMenuItem"
        Me.DumpZipsToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.DumpZipsToolStripMenuItem.Text = "Dump zips"
        Me.DumpZipsToolStripMenuItem.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(573, 635)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnExtractionPath)
        Me.Controls.Add(Me.txtDestination)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.llbGB64)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.btnBrowseGamesPath)
        Me.Controls.Add(Me.txtGamesPath)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBrowseMDB)
        Me.Controls.Add(Me.txtMDB)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.gbxDestinationOptions)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Name = "frmMain"
        Me.Text = "GameBase 64 - to - SD"
        Me.gbxDestinationOptions.ResumeLayout(False)
        Me.gbxDestinationOptions.PerformLayout()
        CType(Me.nudMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLetters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents gbxDestinationOptions As System.Windows.Forms.GroupBox
    Friend WithEvents rbnOriginal As System.Windows.Forms.RadioButton
    Friend WithEvents rbnNoSubs As System.Windows.Forms.RadioButton
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents nudLetters As System.Windows.Forms.NumericUpDown
    Friend WithEvents rdbFreeHand As System.Windows.Forms.RadioButton
    Friend WithEvents btnExtractionPath As System.Windows.Forms.Button
    Friend WithEvents txtDestination As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents llbGB64 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents btnBrowseGamesPath As System.Windows.Forms.Button
    Friend WithEvents txtGamesPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBrowseMDB As System.Windows.Forms.Button
    Friend WithEvents txtMDB As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtBiggest As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadGamesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DumpZipsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
