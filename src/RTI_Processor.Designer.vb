<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RTI_Processor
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
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.dlgDataFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.dlgCommonDialog = New System.Windows.Forms.OpenFileDialog()
        Me.cmdFolder = New System.Windows.Forms.Button()
        Me.lblFolderPathName = New System.Windows.Forms.Label()
        Me.lblFolderPath = New System.Windows.Forms.Label()
        Me.txtObjectID = New System.Windows.Forms.TextBox()
        Me.lblObjectID = New System.Windows.Forms.Label()
        Me.cmdOpen_Image = New System.Windows.Forms.Button()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lbllpsFile = New System.Windows.Forms.Label()
        Me.cmdMake_Batch = New System.Windows.Forms.Button()
        Me.chkPostpone_Process = New System.Windows.Forms.CheckBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenLpsFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveCurrentLpsAsDefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReloadDefaultLpsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateLpsFromLpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgLpsload = New System.Windows.Forms.OpenFileDialog()
        Me.cmdClear_Notes = New System.Windows.Forms.Button()
        Me.dlgOpenLP = New System.Windows.Forms.OpenFileDialog()
        Me.dlgSaveLPS = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkHSH_3 = New System.Windows.Forms.CheckBox()
        Me.chkHSH_2 = New System.Windows.Forms.CheckBox()
        Me.chkPTM_RGB = New System.Windows.Forms.CheckBox()
        Me.chkPTM_LRGB = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnPTMFit = New System.Windows.Forms.RadioButton()
        Me.btnPTMFitter = New System.Windows.Forms.RadioButton()
        Me.btnRun_Master = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdExit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.Location = New System.Drawing.Point(550, 357)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.Size = New System.Drawing.Size(116, 58)
        Me.cmdExit.TabIndex = 0
        Me.cmdExit.Text = "Exit"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'dlgDataFolder
        '
        Me.dlgDataFolder.Description = "Please select the folder in which you store your PTM Files."
        '
        'dlgCommonDialog
        '
        Me.dlgCommonDialog.Filter = "Image files (*.jpg; *.tif; *.bmp)|*.jpg;*.tif;*.bmp"
        Me.dlgCommonDialog.Title = "Select First Image In PTM Sequence"
        '
        'cmdFolder
        '
        Me.cmdFolder.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdFolder.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdFolder.Location = New System.Drawing.Point(12, 48)
        Me.cmdFolder.Name = "cmdFolder"
        Me.cmdFolder.Size = New System.Drawing.Size(191, 100)
        Me.cmdFolder.TabIndex = 1
        Me.cmdFolder.Text = "Select Data Folder"
        Me.cmdFolder.UseVisualStyleBackColor = False
        '
        'lblFolderPathName
        '
        Me.lblFolderPathName.AutoSize = True
        Me.lblFolderPathName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolderPathName.Location = New System.Drawing.Point(19, 165)
        Me.lblFolderPathName.Name = "lblFolderPathName"
        Me.lblFolderPathName.Size = New System.Drawing.Size(94, 16)
        Me.lblFolderPathName.TabIndex = 2
        Me.lblFolderPathName.Text = "Data Folder:"
        '
        'lblFolderPath
        '
        Me.lblFolderPath.AutoSize = True
        Me.lblFolderPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolderPath.Location = New System.Drawing.Point(117, 165)
        Me.lblFolderPath.Name = "lblFolderPath"
        Me.lblFolderPath.Size = New System.Drawing.Size(62, 16)
        Me.lblFolderPath.TabIndex = 3
        Me.lblFolderPath.Text = "Holding"
        '
        'txtObjectID
        '
        Me.txtObjectID.Location = New System.Drawing.Point(234, 76)
        Me.txtObjectID.Name = "txtObjectID"
        Me.txtObjectID.Size = New System.Drawing.Size(209, 24)
        Me.txtObjectID.TabIndex = 5
        Me.txtObjectID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblObjectID
        '
        Me.lblObjectID.AutoSize = True
        Me.lblObjectID.Location = New System.Drawing.Point(299, 108)
        Me.lblObjectID.Name = "lblObjectID"
        Me.lblObjectID.Size = New System.Drawing.Size(78, 18)
        Me.lblObjectID.TabIndex = 6
        Me.lblObjectID.Text = "Object ID"
        '
        'cmdOpen_Image
        '
        Me.cmdOpen_Image.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdOpen_Image.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdOpen_Image.Location = New System.Drawing.Point(482, 48)
        Me.cmdOpen_Image.Name = "cmdOpen_Image"
        Me.cmdOpen_Image.Size = New System.Drawing.Size(184, 100)
        Me.cmdOpen_Image.TabIndex = 7
        Me.cmdOpen_Image.Text = "Select image and process files"
        Me.cmdOpen_Image.UseVisualStyleBackColor = False
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(689, 65)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(563, 350)
        Me.txtNotes.TabIndex = 8
        '
        'lblNotes
        '
        Me.lblNotes.AutoSize = True
        Me.lblNotes.Location = New System.Drawing.Point(860, 33)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(250, 18)
        Me.lblNotes.TabIndex = 9
        Me.lblNotes.Text = "Object Notes (saved as text file)"
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(23, 454)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(58, 16)
        Me.lblText.TabIndex = 10
        Me.lblText.Text = "lps file:"
        '
        'lbllpsFile
        '
        Me.lbllpsFile.AutoSize = True
        Me.lbllpsFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbllpsFile.Location = New System.Drawing.Point(88, 454)
        Me.lbllpsFile.Name = "lbllpsFile"
        Me.lbllpsFile.Size = New System.Drawing.Size(62, 16)
        Me.lbllpsFile.TabIndex = 11
        Me.lbllpsFile.Text = "Holding"
        '
        'cmdMake_Batch
        '
        Me.cmdMake_Batch.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdMake_Batch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdMake_Batch.Location = New System.Drawing.Point(234, 247)
        Me.cmdMake_Batch.Name = "cmdMake_Batch"
        Me.cmdMake_Batch.Size = New System.Drawing.Size(190, 88)
        Me.cmdMake_Batch.TabIndex = 12
        Me.cmdMake_Batch.Text = "Create PTM/RTI Files"
        Me.cmdMake_Batch.UseVisualStyleBackColor = False
        '
        'chkPostpone_Process
        '
        Me.chkPostpone_Process.AutoSize = True
        Me.chkPostpone_Process.Location = New System.Drawing.Point(463, 280)
        Me.chkPostpone_Process.Name = "chkPostpone_Process"
        Me.chkPostpone_Process.Size = New System.Drawing.Size(187, 22)
        Me.chkPostpone_Process.TabIndex = 13
        Me.chkPostpone_Process.Text = "Postpone processing"
        Me.chkPostpone_Process.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1264, 24)
        Me.MenuStrip1.TabIndex = 16
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenLpsFileToolStripMenuItem, Me.SaveCurrentLpsAsDefaultToolStripMenuItem, Me.ReloadDefaultLpsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenLpsFileToolStripMenuItem
        '
        Me.OpenLpsFileToolStripMenuItem.Name = "OpenLpsFileToolStripMenuItem"
        Me.OpenLpsFileToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.OpenLpsFileToolStripMenuItem.Text = "Open lps file"
        '
        'SaveCurrentLpsAsDefaultToolStripMenuItem
        '
        Me.SaveCurrentLpsAsDefaultToolStripMenuItem.Name = "SaveCurrentLpsAsDefaultToolStripMenuItem"
        Me.SaveCurrentLpsAsDefaultToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.SaveCurrentLpsAsDefaultToolStripMenuItem.Text = "Save current lps as default"
        '
        'ReloadDefaultLpsToolStripMenuItem
        '
        Me.ReloadDefaultLpsToolStripMenuItem.Name = "ReloadDefaultLpsToolStripMenuItem"
        Me.ReloadDefaultLpsToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ReloadDefaultLpsToolStripMenuItem.Text = "Reload default lps"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateLpsFromLpToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.ToolsToolStripMenuItem.Text = "LP Tools"
        '
        'CreateLpsFromLpToolStripMenuItem
        '
        Me.CreateLpsFromLpToolStripMenuItem.Name = "CreateLpsFromLpToolStripMenuItem"
        Me.CreateLpsFromLpToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.CreateLpsFromLpToolStripMenuItem.Text = "Create lps from lp"
        '
        'dlgLpsload
        '
        Me.dlgLpsload.Filter = "lps files (*.lps)|*.lps"
        Me.dlgLpsload.Title = "Open lps file"
        '
        'cmdClear_Notes
        '
        Me.cmdClear_Notes.Location = New System.Drawing.Point(1145, 421)
        Me.cmdClear_Notes.Name = "cmdClear_Notes"
        Me.cmdClear_Notes.Size = New System.Drawing.Size(107, 32)
        Me.cmdClear_Notes.TabIndex = 18
        Me.cmdClear_Notes.Text = "Clear notes"
        Me.cmdClear_Notes.UseVisualStyleBackColor = True
        '
        'dlgOpenLP
        '
        Me.dlgOpenLP.Filter = "lp files (*.lp)|*.lp"
        Me.dlgOpenLP.Title = "Open lp file to be converted to lps file"
        '
        'dlgSaveLPS
        '
        Me.dlgSaveLPS.DefaultExt = "lps"
        Me.dlgSaveLPS.Title = "Name to save lps/flps files under ..."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkHSH_3)
        Me.GroupBox1.Controls.Add(Me.chkHSH_2)
        Me.GroupBox1.Controls.Add(Me.chkPTM_RGB)
        Me.GroupBox1.Controls.Add(Me.chkPTM_LRGB)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 197)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(204, 157)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Output Options"
        '
        'chkHSH_3
        '
        Me.chkHSH_3.AutoSize = True
        Me.chkHSH_3.Location = New System.Drawing.Point(14, 129)
        Me.chkHSH_3.Name = "chkHSH_3"
        Me.chkHSH_3.Size = New System.Drawing.Size(179, 22)
        Me.chkHSH_3.TabIndex = 3
        Me.chkHSH_3.Text = "RTI (HSH 3rd order)"
        Me.chkHSH_3.UseVisualStyleBackColor = True
        '
        'chkHSH_2
        '
        Me.chkHSH_2.AutoSize = True
        Me.chkHSH_2.Location = New System.Drawing.Point(14, 96)
        Me.chkHSH_2.Name = "chkHSH_2"
        Me.chkHSH_2.Size = New System.Drawing.Size(182, 22)
        Me.chkHSH_2.TabIndex = 2
        Me.chkHSH_2.Text = "RTI (HSH 2nd order)"
        Me.chkHSH_2.UseVisualStyleBackColor = True
        '
        'chkPTM_RGB
        '
        Me.chkPTM_RGB.AutoSize = True
        Me.chkPTM_RGB.Location = New System.Drawing.Point(14, 63)
        Me.chkPTM_RGB.Name = "chkPTM_RGB"
        Me.chkPTM_RGB.Size = New System.Drawing.Size(115, 22)
        Me.chkPTM_RGB.TabIndex = 1
        Me.chkPTM_RGB.Text = "PTM (RGB)"
        Me.chkPTM_RGB.UseVisualStyleBackColor = True
        '
        'chkPTM_LRGB
        '
        Me.chkPTM_LRGB.AutoSize = True
        Me.chkPTM_LRGB.Location = New System.Drawing.Point(14, 30)
        Me.chkPTM_LRGB.Name = "chkPTM_LRGB"
        Me.chkPTM_LRGB.Size = New System.Drawing.Size(124, 22)
        Me.chkPTM_LRGB.TabIndex = 0
        Me.chkPTM_LRGB.Text = "PTM (LRGB)"
        Me.chkPTM_LRGB.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1163, 469)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "1/18/2019"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnPTMFit)
        Me.GroupBox2.Controls.Add(Me.btnPTMFitter)
        Me.GroupBox2.Location = New System.Drawing.Point(21, 363)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(170, 84)
        Me.GroupBox2.TabIndex = 31
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "PTM Fitter options"
        '
        'btnPTMFit
        '
        Me.btnPTMFit.AutoSize = True
        Me.btnPTMFit.Location = New System.Drawing.Point(7, 52)
        Me.btnPTMFit.Name = "btnPTMFit"
        Me.btnPTMFit.Size = New System.Drawing.Size(80, 22)
        Me.btnPTMFit.TabIndex = 1
        Me.btnPTMFit.TabStop = True
        Me.btnPTMFit.Text = "PTMFit"
        Me.btnPTMFit.UseVisualStyleBackColor = True
        '
        'btnPTMFitter
        '
        Me.btnPTMFitter.AutoSize = True
        Me.btnPTMFitter.Location = New System.Drawing.Point(7, 28)
        Me.btnPTMFitter.Name = "btnPTMFitter"
        Me.btnPTMFitter.Size = New System.Drawing.Size(100, 22)
        Me.btnPTMFitter.TabIndex = 0
        Me.btnPTMFitter.TabStop = True
        Me.btnPTMFitter.Text = "PTMFitter"
        Me.btnPTMFitter.UseVisualStyleBackColor = True
        '
        'btnRun_Master
        '
        Me.btnRun_Master.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnRun_Master.Enabled = False
        Me.btnRun_Master.Location = New System.Drawing.Point(255, 341)
        Me.btnRun_Master.Name = "btnRun_Master"
        Me.btnRun_Master.Size = New System.Drawing.Size(153, 32)
        Me.btnRun_Master.TabIndex = 32
        Me.btnRun_Master.Text = "Run Master Batch"
        Me.btnRun_Master.UseVisualStyleBackColor = False
        '
        'RTI_Processor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(1264, 494)
        Me.Controls.Add(Me.btnRun_Master)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmdClear_Notes)
        Me.Controls.Add(Me.chkPostpone_Process)
        Me.Controls.Add(Me.cmdMake_Batch)
        Me.Controls.Add(Me.lbllpsFile)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.cmdOpen_Image)
        Me.Controls.Add(Me.lblObjectID)
        Me.Controls.Add(Me.txtObjectID)
        Me.Controls.Add(Me.lblFolderPath)
        Me.Controls.Add(Me.lblFolderPathName)
        Me.Controls.Add(Me.cmdFolder)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.MaximizeBox = False
        Me.Name = "RTI_Processor"
        Me.Text = "RTI Processor"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdExit As System.Windows.Forms.Button
    Friend WithEvents dlgDataFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents dlgCommonDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdFolder As System.Windows.Forms.Button
    Friend WithEvents lblFolderPathName As System.Windows.Forms.Label
    Friend WithEvents lblFolderPath As System.Windows.Forms.Label
    Friend WithEvents txtObjectID As System.Windows.Forms.TextBox
    Friend WithEvents lblObjectID As System.Windows.Forms.Label
    Friend WithEvents cmdOpen_Image As System.Windows.Forms.Button
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents lbllpsFile As System.Windows.Forms.Label
    Friend WithEvents cmdMake_Batch As System.Windows.Forms.Button
    Friend WithEvents chkPostpone_Process As System.Windows.Forms.CheckBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenLpsFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveCurrentLpsAsDefaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReloadDefaultLpsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateLpsFromLpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgLpsload As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdClear_Notes As System.Windows.Forms.Button
    Friend WithEvents dlgOpenLP As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dlgSaveLPS As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkHSH_3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkHSH_2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkPTM_RGB As System.Windows.Forms.CheckBox
    Friend WithEvents chkPTM_LRGB As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPTMFit As System.Windows.Forms.RadioButton
    Friend WithEvents btnPTMFitter As System.Windows.Forms.RadioButton
    Friend WithEvents btnRun_Master As System.Windows.Forms.Button

End Class
