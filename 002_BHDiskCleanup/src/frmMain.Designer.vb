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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Timer_Progress = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon_AppRunning = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip_Tray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OnLineHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.LogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_Start_Stop = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_Duplicate_Files_Wizard = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_Settings = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer_Background = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ListBox_DupTypes = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.CheckBox_Check_For_Duplicated_Files = New System.Windows.Forms.CheckBox
        Me.TextBox_DupType = New System.Windows.Forms.TextBox
        Me.Button_Add = New System.Windows.Forms.Button
        Me.Button_Remove = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBox_AutoStartOnLogin = New System.Windows.Forms.CheckBox
        Me.CheckBox_Auto_Run_Every_Hour = New System.Windows.Forms.CheckBox
        Me.Button_Cancel = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button_Disk_Clean_Options = New System.Windows.Forms.Button
        Me.Button_Apply = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CheckedListBox_Drives = New System.Windows.Forms.CheckedListBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Timer_Ballon_Wait = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_TrayIcon = New System.Windows.Forms.Timer(Me.components)
        Me.Panel_Settings = New System.Windows.Forms.Panel
        Me.Panel_Sorting = New System.Windows.Forms.Panel
        Me.Label_Sorting = New System.Windows.Forms.Label
        Me.ContextMenuStrip_Tray.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel_Settings.SuspendLayout()
        Me.Panel_Sorting.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer_Progress
        '
        Me.Timer_Progress.Interval = 2000
        '
        'NotifyIcon_AppRunning
        '
        Me.NotifyIcon_AppRunning.ContextMenuStrip = Me.ContextMenuStrip_Tray
        Me.NotifyIcon_AppRunning.Text = "GALBENO Disk Cleaner"
        Me.NotifyIcon_AppRunning.Visible = True
        '
        'ContextMenuStrip_Tray
        '
        Me.ContextMenuStrip_Tray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnLineHelpToolStripMenuItem, Me.CheckForUpdatesToolStripMenuItem, Me.RegisterToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ToolStripSeparator1, Me.LogsToolStripMenuItem, Me.ToolStripMenuItem_Start_Stop, Me.ToolStripMenuItem_Duplicate_Files_Wizard, Me.ToolStripMenuItem_Settings, Me.ToolStripMenuItem_Exit})
        Me.ContextMenuStrip_Tray.Name = "ContextMenuStrip_Tray"
        Me.ContextMenuStrip_Tray.Size = New System.Drawing.Size(190, 208)
        '
        'OnLineHelpToolStripMenuItem
        '
        Me.OnLineHelpToolStripMenuItem.Name = "OnLineHelpToolStripMenuItem"
        Me.OnLineHelpToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.OnLineHelpToolStripMenuItem.Text = "On-Line Help"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for Updates"
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.RegisterToolStripMenuItem.Text = "Register"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(186, 6)
        '
        'LogsToolStripMenuItem
        '
        Me.LogsToolStripMenuItem.Name = "LogsToolStripMenuItem"
        Me.LogsToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.LogsToolStripMenuItem.Text = "Logs"
        '
        'ToolStripMenuItem_Start_Stop
        '
        Me.ToolStripMenuItem_Start_Stop.Name = "ToolStripMenuItem_Start_Stop"
        Me.ToolStripMenuItem_Start_Stop.Size = New System.Drawing.Size(189, 22)
        Me.ToolStripMenuItem_Start_Stop.Text = "Start"
        '
        'ToolStripMenuItem_Duplicate_Files_Wizard
        '
        Me.ToolStripMenuItem_Duplicate_Files_Wizard.Name = "ToolStripMenuItem_Duplicate_Files_Wizard"
        Me.ToolStripMenuItem_Duplicate_Files_Wizard.Size = New System.Drawing.Size(189, 22)
        Me.ToolStripMenuItem_Duplicate_Files_Wizard.Text = "Duplicate Files Wizard"
        '
        'ToolStripMenuItem_Settings
        '
        Me.ToolStripMenuItem_Settings.Name = "ToolStripMenuItem_Settings"
        Me.ToolStripMenuItem_Settings.Size = New System.Drawing.Size(189, 22)
        Me.ToolStripMenuItem_Settings.Text = "Settings"
        '
        'ToolStripMenuItem_Exit
        '
        Me.ToolStripMenuItem_Exit.Name = "ToolStripMenuItem_Exit"
        Me.ToolStripMenuItem_Exit.Size = New System.Drawing.Size(189, 22)
        Me.ToolStripMenuItem_Exit.Text = "Exit"
        '
        'Timer_Background
        '
        Me.Timer_Background.Interval = 3600000
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ListBox_DupTypes)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CheckBox_Check_For_Duplicated_Files)
        Me.GroupBox1.Controls.Add(Me.TextBox_DupType)
        Me.GroupBox1.Controls.Add(Me.Button_Add)
        Me.GroupBox1.Controls.Add(Me.Button_Remove)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(164, 236)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Duplicate File Options"
        '
        'ListBox_DupTypes
        '
        Me.ListBox_DupTypes.FormattingEnabled = True
        Me.ListBox_DupTypes.Location = New System.Drawing.Point(8, 120)
        Me.ListBox_DupTypes.Name = "ListBox_DupTypes"
        Me.ListBox_DupTypes.Size = New System.Drawing.Size(148, 108)
        Me.ListBox_DupTypes.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 28)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Add/Remove Duplicate File Types To Monitor"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox_Check_For_Duplicated_Files
        '
        Me.CheckBox_Check_For_Duplicated_Files.AutoSize = True
        Me.CheckBox_Check_For_Duplicated_Files.Checked = True
        Me.CheckBox_Check_For_Duplicated_Files.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_Check_For_Duplicated_Files.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Check_For_Duplicated_Files.Location = New System.Drawing.Point(8, 20)
        Me.CheckBox_Check_For_Duplicated_Files.Name = "CheckBox_Check_For_Duplicated_Files"
        Me.CheckBox_Check_For_Duplicated_Files.Size = New System.Drawing.Size(153, 17)
        Me.CheckBox_Check_For_Duplicated_Files.TabIndex = 0
        Me.CheckBox_Check_For_Duplicated_Files.Text = "Check For Duplicated Files"
        Me.CheckBox_Check_For_Duplicated_Files.UseVisualStyleBackColor = True
        '
        'TextBox_DupType
        '
        Me.TextBox_DupType.Location = New System.Drawing.Point(8, 76)
        Me.TextBox_DupType.Name = "TextBox_DupType"
        Me.TextBox_DupType.Size = New System.Drawing.Size(148, 20)
        Me.TextBox_DupType.TabIndex = 1
        '
        'Button_Add
        '
        Me.Button_Add.Enabled = False
        Me.Button_Add.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Add.Location = New System.Drawing.Point(8, 96)
        Me.Button_Add.Name = "Button_Add"
        Me.Button_Add.Size = New System.Drawing.Size(72, 23)
        Me.Button_Add.TabIndex = 2
        Me.Button_Add.Text = "Add"
        Me.Button_Add.UseVisualStyleBackColor = True
        '
        'Button_Remove
        '
        Me.Button_Remove.Enabled = False
        Me.Button_Remove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Remove.Location = New System.Drawing.Point(84, 96)
        Me.Button_Remove.Name = "Button_Remove"
        Me.Button_Remove.Size = New System.Drawing.Size(71, 23)
        Me.Button_Remove.TabIndex = 3
        Me.Button_Remove.Text = "Remove"
        Me.Button_Remove.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox_AutoStartOnLogin)
        Me.GroupBox2.Controls.Add(Me.CheckBox_Auto_Run_Every_Hour)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(172, 168)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(168, 72)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Other Options"
        '
        'CheckBox_AutoStartOnLogin
        '
        Me.CheckBox_AutoStartOnLogin.AutoSize = True
        Me.CheckBox_AutoStartOnLogin.Checked = True
        Me.CheckBox_AutoStartOnLogin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_AutoStartOnLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_AutoStartOnLogin.Location = New System.Drawing.Point(8, 44)
        Me.CheckBox_AutoStartOnLogin.Name = "CheckBox_AutoStartOnLogin"
        Me.CheckBox_AutoStartOnLogin.Size = New System.Drawing.Size(149, 17)
        Me.CheckBox_AutoStartOnLogin.TabIndex = 7
        Me.CheckBox_AutoStartOnLogin.Text = "Start Application On Login"
        Me.CheckBox_AutoStartOnLogin.UseVisualStyleBackColor = True
        '
        'CheckBox_Auto_Run_Every_Hour
        '
        Me.CheckBox_Auto_Run_Every_Hour.AutoSize = True
        Me.CheckBox_Auto_Run_Every_Hour.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Auto_Run_Every_Hour.Location = New System.Drawing.Point(8, 20)
        Me.CheckBox_Auto_Run_Every_Hour.Name = "CheckBox_Auto_Run_Every_Hour"
        Me.CheckBox_Auto_Run_Every_Hour.Size = New System.Drawing.Size(127, 17)
        Me.CheckBox_Auto_Run_Every_Hour.TabIndex = 6
        Me.CheckBox_Auto_Run_Every_Hour.Text = "Auto Run Every Hour"
        Me.CheckBox_Auto_Run_Every_Hour.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Cancel.Location = New System.Drawing.Point(256, 12)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel.TabIndex = 10
        Me.Button_Cancel.Text = "Cancel"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button_Disk_Clean_Options)
        Me.GroupBox3.Controls.Add(Me.Button_Apply)
        Me.GroupBox3.Controls.Add(Me.Button_Cancel)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(4, 240)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(336, 40)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'Button_Disk_Clean_Options
        '
        Me.Button_Disk_Clean_Options.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Disk_Clean_Options.Location = New System.Drawing.Point(8, 12)
        Me.Button_Disk_Clean_Options.Name = "Button_Disk_Clean_Options"
        Me.Button_Disk_Clean_Options.Size = New System.Drawing.Size(148, 23)
        Me.Button_Disk_Clean_Options.TabIndex = 8
        Me.Button_Disk_Clean_Options.Text = "Disk Clean Options"
        Me.Button_Disk_Clean_Options.UseVisualStyleBackColor = True
        '
        'Button_Apply
        '
        Me.Button_Apply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_Apply.Location = New System.Drawing.Point(172, 12)
        Me.Button_Apply.Name = "Button_Apply"
        Me.Button_Apply.Size = New System.Drawing.Size(76, 23)
        Me.Button_Apply.TabIndex = 9
        Me.Button_Apply.Text = "Apply"
        Me.Button_Apply.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckedListBox_Drives)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(172, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(168, 160)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Drives to Monitor"
        '
        'CheckedListBox_Drives
        '
        Me.CheckedListBox_Drives.FormattingEnabled = True
        Me.CheckedListBox_Drives.Location = New System.Drawing.Point(8, 16)
        Me.CheckedListBox_Drives.Name = "CheckedListBox_Drives"
        Me.CheckedListBox_Drives.Size = New System.Drawing.Size(152, 139)
        Me.CheckedListBox_Drives.Sorted = True
        Me.CheckedListBox_Drives.TabIndex = 5
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "TRFFC10A.ICO")
        Me.ImageList1.Images.SetKeyName(1, "TRFFC10C.ICO")
        Me.ImageList1.Images.SetKeyName(2, "WRENCH.ICO")
        Me.ImageList1.Images.SetKeyName(3, "OOFL.ICO")
        Me.ImageList1.Images.SetKeyName(4, "search4files.ico")
        Me.ImageList1.Images.SetKeyName(5, "INFO.ICO")
        Me.ImageList1.Images.SetKeyName(6, "searchweb.ico")
        Me.ImageList1.Images.SetKeyName(7, "SECUR08.ICO")
        Me.ImageList1.Images.SetKeyName(8, "QUESTION.ICO")
        Me.ImageList1.Images.SetKeyName(9, "NOTE06.ICO")
        '
        'Timer_Ballon_Wait
        '
        Me.Timer_Ballon_Wait.Interval = 5000
        '
        'Timer_TrayIcon
        '
        Me.Timer_TrayIcon.Interval = 500
        '
        'Panel_Settings
        '
        Me.Panel_Settings.AutoSize = True
        Me.Panel_Settings.Controls.Add(Me.GroupBox3)
        Me.Panel_Settings.Controls.Add(Me.GroupBox1)
        Me.Panel_Settings.Controls.Add(Me.GroupBox2)
        Me.Panel_Settings.Controls.Add(Me.GroupBox4)
        Me.Panel_Settings.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Settings.Name = "Panel_Settings"
        Me.Panel_Settings.Size = New System.Drawing.Size(348, 283)
        Me.Panel_Settings.TabIndex = 7
        '
        'Panel_Sorting
        '
        Me.Panel_Sorting.AutoSize = True
        Me.Panel_Sorting.Controls.Add(Me.Label_Sorting)
        Me.Panel_Sorting.Location = New System.Drawing.Point(376, 0)
        Me.Panel_Sorting.Name = "Panel_Sorting"
        Me.Panel_Sorting.Size = New System.Drawing.Size(348, 283)
        Me.Panel_Sorting.TabIndex = 8
        Me.Panel_Sorting.Visible = False
        '
        'Label_Sorting
        '
        Me.Label_Sorting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label_Sorting.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Sorting.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label_Sorting.Location = New System.Drawing.Point(0, 0)
        Me.Label_Sorting.Name = "Label_Sorting"
        Me.Label_Sorting.Size = New System.Drawing.Size(348, 283)
        Me.Label_Sorting.TabIndex = 0
        Me.Label_Sorting.Text = "Sorting Duplicate Files, Please Wait ..."
        Me.Label_Sorting.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMain
        '
        Me.AcceptButton = Me.Button_Apply
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_Cancel
        Me.ClientSize = New System.Drawing.Size(344, 284)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel_Sorting)
        Me.Controls.Add(Me.Panel_Settings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Opacity = 0
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        Me.ContextMenuStrip_Tray.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Panel_Settings.ResumeLayout(False)
        Me.Panel_Sorting.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer_Progress As System.Windows.Forms.Timer
    Friend WithEvents NotifyIcon_AppRunning As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip_Tray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Timer_Background As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Settings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Duplicate_Files_Wizard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Start_Stop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_Check_For_Duplicated_Files As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Auto_Run_Every_Hour As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Cancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Apply As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Timer_Ballon_Wait As System.Windows.Forms.Timer
    Friend WithEvents Timer_TrayIcon As System.Windows.Forms.Timer
    Friend WithEvents TextBox_DupType As System.Windows.Forms.TextBox
    Friend WithEvents Button_Remove As System.Windows.Forms.Button
    Friend WithEvents Button_Add As System.Windows.Forms.Button
    Friend WithEvents ListBox_DupTypes As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel_Settings As System.Windows.Forms.Panel
    Friend WithEvents Panel_Sorting As System.Windows.Forms.Panel
    Friend WithEvents Label_Sorting As System.Windows.Forms.Label
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnLineHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckBox_AutoStartOnLogin As System.Windows.Forms.CheckBox
    Friend WithEvents LogsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button_Disk_Clean_Options As System.Windows.Forms.Button
    Friend WithEvents CheckedListBox_Drives As System.Windows.Forms.CheckedListBox

End Class
