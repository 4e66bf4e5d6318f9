' Runs as a tray application that scans the checked drives for cleanup on a background thread,
' logs the results, and then offers a wizard over the duplicate files the scan found. frmMain_Load
' fills the controls from the settings file, writes defaults on a first run and checks
' registration; Button_Apply_Click writes the settings back and keeps the login Run registry value
' in step. A run starts from the Start menu item or Timer_Background through cleanUpDisk, which
' creates the cCleanDisk object and thread t. Timer_Progress_Tick polls that object for tooltip
' text, per-drive balloons and log rows, then hands off to Timer_Ballon_Wait_Tick, which logs the
' summary, moves the duplicate list into colDups and resets the menus. While a run or a modal
' window is open, the menu items are disabled, and they are re-enabled afterwards, the wizard only
' when colDups holds items.
Imports DataStorageModule
Imports Product_Registration
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

Public Class frmMain
    'registration ids
    'bhdc.bh registration id = 3

    Dim lProdID As Long = 3
    'my product registration object.
    Dim oReg As New clReg(lProdID, Me.ProductVersion, Me.ProductName, Application.LocalUserAppDataPath, "bhdc.bh", 30)
    ''' <summary>
    ''' Set by frmMain_Load to either the registered name or the trial days left, and read only when
    ''' the About box is shown.
    ''' </summary>
    Dim sRegStatus As String = ""
    ''' <summary>
    ''' Each cleanUpDisk call creates a new one, and it is set back to Nothing once
    ''' Timer_Ballon_Wait_Tick has read its results, so Timer_Progress_Tick and the wrap-up tick are
    ''' the only readers while it is set.
    ''' </summary>
    Dim oCleanDisk As cCleanDisk = Nothing
    ''' <summary>
    ''' Values are stored as text: Booleans go in through ToString as "True" or "False", and lists
    ''' are single strings separated by "*".
    ''' </summary>
    Dim oSettings As New clSettings(Application.LocalUserAppDataPath & "\settings.xml")
    'collection of duplicate files.
    Dim colDups As New Collection
    ''' <summary>
    ''' True once the current colDups has been sorted, so the blocking sort runs only the first time
    ''' the wizard is opened after a run; cleanUpDisk clears it for each new run.
    ''' </summary>
    Dim bSorted As Boolean = False
    ''' <summary>
    ''' Worker thread of the current or last run. Nothing means no run has started or the last one
    ''' was wrapped up, and a dead thread that is not yet reset means the run ended but
    ''' Timer_Ballon_Wait_Tick has not run yet.
    ''' </summary>
    Dim t As Thread = Nothing
    ''' <summary>
    ''' Compared with the count of drive results to tell whether a new result has arrived since the
    ''' last tick; cleanUpDisk resets it to 0 at the start of each run.
    ''' </summary>
    Dim iDiskCount As Integer = 0

    ''' <summary>
    ''' tooltips for the tray icon are limited to 64 chars total. so we are going to work this in another way.
    ''' we are going to check every 2 seconds (timer interval is 2000) if the dupcheck object is alive. if it is, 
    ''' we update the tooltip to reflect the object's property values. otherwise we disable the timer and we trigger
    ''' a ballon window on  a successful scan letting the user know we are done.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Timer_Progress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Progress.Tick
        'set the tooltip with some information.

        If oCleanDisk.SpaceProcessed = "0 Bytes" Then
            ' SpaceProcessed is compared as text, and "0 Bytes" is taken to mean nothing has been
            ' processed yet, so the tooltip shows the scanning phase instead of a byte count.
            NotifyIcon_AppRunning.Text = My.Application.Info.Title & vbCrLf & " Scanning Disks for Cleaning ..."
        Else
            NotifyIcon_AppRunning.Text = "Searching For Duplicate Files ..." & vbCrLf & oCleanDisk.SpaceProcessed & " Processed"
        End If
        ' Pumps pending window messages so the tray icon picks up the new text during this tick.
        My.Application.DoEvents()

        'this will only runs once on a new drive clean result...
        If oCleanDisk.DriveResults.Count > iDiskCount Then
            iDiskCount = 1
            Dim oResults As cDriveResults = Nothing
            ' The Viewed flag is what makes each drive's balloon and log row appear only once,
            ' however many ticks pass over the same result.
            For Each oResults In oCleanDisk.DriveResults
                If oResults.Viewed = True Then Continue For
                oResults.Viewed = True
                NotifyIcon_AppRunning.ShowBalloonTip(2000, "Clean Up Results for Drive: " & oResults.DriveLetter, oResults.DriveResult, ToolTipIcon.Info)

                '--------------------------log the result ------------------------------------------
                Dim oLogData As New cldata
                Dim oLogset As clDataSet = Nothing
                Try
                    ' The Logs data set is created with its three columns on first use and saved
                    ' at once, so later opens in this method and in LogsToolStripMenuItem_Click
                    ' find it.
                    If oLogData.Open(oReg.DataFilePath, oReg.DataFile) = True Then
                        oLogset = oLogData.GetDataSet("Logs")
                        If oLogset Is Nothing Then
                            Dim sData() As String = {"LogName", "TimeStamp", "Result"}
                            oLogset = oLogData.CreateDataSet("Logs", sData)
                            ' This exception is caught below and shown in a message box, and the
                            ' loop then goes on to the next drive result.
                            If oLogset Is Nothing Then Throw New Exception("Data File is Corrupt!" & vbCrLf & "Please Contact Melravan Consulting.")
                            oLogData.Save()
                        End If
                        oLogset.AddRow()
                        oLogset.setField("LogName", "Clean Up Results for Drive: " & oResults.DriveLetter)
                        oLogset.setField("TimeStamp", Now.ToString)
                        oLogset.setField("Result", oResults.DriveResult)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Finally
                    ' Save runs whether or not an error was thrown, so rows added before a failure
                    ' are still written.
                    oLogData.Save()
                    oLogset = Nothing
                    oLogData = Nothing
                End Try
                '--------------------------log the result ------------------------------------------

                My.Application.DoEvents()
            Next
        End If

        ' The run counts as over once its thread has stopped, including after an Abort. The
        ' progress and blink timers stop here and the balloon-wait timer is enabled, so the
        ' summary balloon and log come from Timer_Ballon_Wait_Tick on a later tick, not from this
        ' one.
        If t IsNot Nothing Then
            If t.IsAlive = False Then
                'stop the timer.
                Timer_TrayIcon.Enabled = False
                Timer_Progress.Enabled = False
                Timer_Ballon_Wait.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The menu icons are picked by index from ImageList1. Index 0 is the idle Start/Stop image,
    ''' and cleanUpDisk swaps in index 1 while a run is going.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = My.Application.Info.Title & " - Settings"

        LogsToolStripMenuItem.Image = ImageList1.Images.Item(9)
        CheckForUpdatesToolStripMenuItem.Image = ImageList1.Images.Item(6)
        OnLineHelpToolStripMenuItem.Image = ImageList1.Images.Item(8)
        AboutToolStripMenuItem.Image = ImageList1.Images.Item(5)
        RegisterToolStripMenuItem.Image = ImageList1.Images.Item(7)
        ToolStripMenuItem_Exit.Image = ImageList1.Images.Item(3)
        ToolStripMenuItem_Settings.Image = ImageList1.Images.Item(2)
        ToolStripMenuItem_Duplicate_Files_Wizard.Image = ImageList1.Images.Item(4)
        ToolStripMenuItem_Start_Stop.Image = ImageList1.Images.Item(0)
        ' The wizard stays disabled until a finished run leaves duplicates in colDups.
        ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = False

    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again when ShowInTaskbar below recreates the window handle; the form
        ' loads once, as on Windows.
        Static bLoaded As Boolean = False
        If bLoaded Then Exit Sub
        bLoaded = True
        Try
            ' A major registration failure ends the process at once, before any settings are read.
            If oReg.MajorFailure = True Then End

            Dim oDataFile As New cldata
            ' When the data file opens, the saved settings fill the controls. Otherwise the Else
            ' branch either restarts after an updated data file is found or ends the program.
            If oDataFile.Open(oReg.DataFilePath, oReg.DataFile) = True Then
                Dim bFirstRun As Boolean = False
                'populate the drives to be monitored.
                Dim sValue As String = oSettings.getValue("Selected_Drives")
                ' With no saved selection, every ready fixed or removable drive is listed
                ' unchecked. Otherwise each such drive is listed and checked when its name occurs
                ' in the saved string.
                If sValue Is Nothing Then
                    For Each d As IO.DriveInfo In My.Computer.FileSystem.Drives
                        If (d.DriveType = IO.DriveType.Fixed Or _
                            d.DriveType = IO.DriveType.Removable) And _
                            d.IsReady = True Then
                            Me.CheckedListBox_Drives.Items.Add(d.Name, False)
                        End If
                    Next
                Else
                    'iterate through the drives and add, only the ones that are selected.
                    For Each d As IO.DriveInfo In My.Computer.FileSystem.Drives
                        If (d.DriveType = IO.DriveType.Fixed Or _
                            d.DriveType = IO.DriveType.Removable) And _
                            d.IsReady = True Then
                            ' A plain substring test against the form written by
                            ' Button_Apply_Click: with C:\ and D:\ saved, the string is
                            ' "*C:\**D:\*", so Contains("D:\") is true and D:\ is checked.
                            If sValue.Contains(d.Name) Then
                                Me.CheckedListBox_Drives.Items.Add(d.Name, True)
                            Else
                                Me.CheckedListBox_Drives.Items.Add(d.Name, False)
                            End If
                        End If
                    Next
                End If

                ' With no saved types, the default list is saved at once, so the Split below
                ' always has a string to work on.
                sValue = oSettings.getValue("Duplicated_File_Types")
                If sValue Is Nothing Then
                    sValue = ".jpg*.gif*.bmp*.txt*.pdf*.doc*.xls"
                    oSettings.setValue("Duplicated_File_Types", sValue)
                End If

                'populate the listbox with the sValue.
                Dim sTypes() As String = Split(sValue, "*")
                ' Splitting ".jpg*.gif" gives ".jpg" and ".gif", and each is shown as "*.jpg",
                ' "*.gif". A string saved by Apply starts with "*", which yields a leading empty
                ' piece that the length test skips.
                For Each sType As String In sTypes
                    If sType.Length > 0 Then
                        ListBox_DupTypes.Items.Add("*" & sType)
                    End If
                Next

                '#####################################################################
                'tooltip.
                sValue = oSettings.getValue("Auto_Run_Every_Hour")
                ' A missing key marks a first run and stores the checkbox's designer default as
                ' the saved value.
                If sValue IsNot Nothing Then
                    ' Relies on Visual Basic converting the saved "True" or "False" text to the
                    ' Boolean the checkbox needs.
                    CheckBox_Auto_Run_Every_Hour.Checked = sValue
                Else
                    bFirstRun = True
                    'default value.
                    oSettings.setValue("Auto_Run_Every_Hour", CheckBox_Auto_Run_Every_Hour.Checked.ToString)
                End If
                ' The background timer runs only while hourly auto-run is on, and the green icon
                ' and "Auto Clean On" text mark that state in the tray.
                Timer_Background.Enabled = CheckBox_Auto_Run_Every_Hour.Checked
                If CheckBox_Auto_Run_Every_Hour.Checked = True Then
                    'modify the tooltip for the auto clean.
                    NotifyIcon_AppRunning.Text = My.Application.Info.Title & " - Auto Clean On"
                    NotifyIcon_AppRunning.Icon = My.Resources.DiskCleanGreen
                Else
                    NotifyIcon_AppRunning.Text = My.Application.Info.Title
                    NotifyIcon_AppRunning.Icon = My.Resources.DiskClean
                End If
                '#####################################################################

                'get the value of check duplicates.
                sValue = oSettings.getValue("Check_For_Duplicated_Files")
                If sValue IsNot Nothing Then
                    CheckBox_Check_For_Duplicated_Files.Checked = sValue
                Else
                    bFirstRun = True
                    'default value.
                    oSettings.setValue("Check_For_Duplicated_Files", CheckBox_Check_For_Duplicated_Files.Checked.ToString)
                End If

                'get the value of auto start on login.
                sValue = oSettings.getValue("Auto_Run_On_Login")
                If sValue IsNot Nothing Then
                    'set the checkbox.
                    CheckBox_AutoStartOnLogin.Checked = sValue
                Else
                    ' On a first run the login Run value is written whatever the checkbox says,
                    ' pointing at this executable's path.
                    bFirstRun = True
                    'default value.
                    oSettings.setValue("Auto_Run_On_Login", CheckBox_AutoStartOnLogin.Checked.ToString)
                    'set the startup registry key.
                    With Registry.CurrentUser
                        'get the key.
                        Dim oStartKey As RegistryKey = .OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
                        'write keys as needed.
                        oStartKey.SetValue("GALBENO Disk Cleanup", Application.ExecutablePath)
                        oStartKey.Close()
                    End With
                End If

                ' A first run shows a welcome message, opens the cleanmgr options window and waits
                ' for it to close, then brings this form up in the taskbar so preferences can be
                ' chosen and applied. Other runs keep the form out of the taskbar and stay in the
                ' tray.
                If bFirstRun = True Then
                    'handle the initialization phase, when the app runs for the first time ever.
                    MsgBox("Thank-you for Installing """ & My.Application.Info.Title & """!" & vbCrLf & _
                           "Before using, please Select your preferences and Apply them." & vbCrLf & _
                           "After making your choices, the Application will start and run in the System Tray area every time you log on." & vbCrLf & _
                           "You can Access the Application by Right Mouse Clicking on the Icon in the System Tray", _
                           MsgBoxStyle.Information, "Inititialize Settings")
                    showDiskCleanUI(True)
                    Me.ShowInTaskbar = True
                    Me.Opacity = 100
                    Me.Activate()
                Else
                    ShowInTaskbar = False
                End If

                ' The sorting panel is placed exactly over the settings panel, so a sort can swap
                ' the two just by changing their visibility.
                Panel_Sorting.Top = Panel_Settings.Top
                Panel_Sorting.Left = Panel_Settings.Left
                Panel_Sorting.Visible = False

                Panel_Settings.Visible = True
            Else
                ' When the data file can't be opened, a newer data file found for this version
                ' triggers a restart. In either case the End below stops this process.
                If oReg.checkForUpdatedDataFile(oReg.AppVersion) = True Then
                    Application.Restart()
                Else
                    MsgBox("Unable to Locate Application Data!" & vbCrLf & _
                           "Please Contact Melravan Consulting for Help.", MsgBoxStyle.Exclamation, "Application Data")
                End If
                End
            End If


            ' Only a registered copy or a valid trial keeps running. A registered copy hides the
            ' Register menu item, and the status text is kept for the About box.
            If oReg.IsRegistered = True Or oReg.IsValidTrial Then
                If oReg.IsRegistered = True Then
                    Me.RegisterToolStripMenuItem.Visible = False
                    sRegStatus = "Registered to " & oReg.RegName
                Else
                    sRegStatus = "Trial Days Left: " & oReg.TrialDaysLeft

                End If
            Else
                ' As in Exit, the tray icon goes first: under Mono a tray icon still shown keeps
                ' the closing program from ending.
                NotifyIcon_AppRunning.Visible = False
                Me.Close()
            End If

        Catch ex As Exception
            ' Any error during load is passed to the registration object's handler instead of a
            ' message box.
            oReg.handleError(ex)
        End Try
    End Sub

    Private Sub ToolStripMenuItem_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Exit.Click
        'exit the app. remove the tray icon first.

        NotifyIcon_AppRunning.Visible = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Showing settings disables the other menu items until Apply or Cancel re-enables them.
    ''' Setting Opacity undoes the 0 that Apply or Cancel set when they hid the form.
    ''' </summary>
    Private Sub ToolStripMenuItem_Settings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Settings.Click
        Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = False
        Me.ToolStripMenuItem_Start_Stop.Enabled = False
        Me.ToolStripMenuItem_Settings.Enabled = False
        Me.LogsToolStripMenuItem.Enabled = False
        Me.Opacity = 100
        Me.ShowInTaskbar = True
        Me.Show()
        Me.Activate()
    End Sub

    ''' <summary>
    ''' The menu text doubles as the run state: "Start" launches a run and switches to "Stop", and
    ''' "Stop" aborts a live worker thread.
    ''' </summary>
    Private Sub ToolStripMenuItem_Start_Stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Start_Stop.Click
        If ToolStripMenuItem_Start_Stop.Text = "Start" Then
            ToolStripMenuItem_Start_Stop.Text = "Stop"
            'start the cleaning process here.

            If t Is Nothing Then
                Dim sDrives As String = ""
                ' Checked drives C:\ and D:\ build "C:\*D:\*", which trims to "C:\*D:\", and Split
                ' returns the two drive names.
                For Each sDrive As String In Me.CheckedListBox_Drives.CheckedItems
                    sDrives = sDrives & sDrive & "*"
                Next
                sDrives = sDrives.TrimEnd("*")
                sDrives = sDrives.TrimStart("*")
                cleanUpDisk(Split(sDrives, "*"))
            ElseIf t.IsAlive = False Then
                'start the cleaning process here.
                Dim sDrives As String = ""
                ' This branch covers a thread left from an earlier run that has already finished;
                ' a thread that is still alive falls through to the message instead.
                ToolStripMenuItem_Start_Stop.Text = "Stop"
                For Each sDrive As String In Me.CheckedListBox_Drives.CheckedItems
                    sDrives = sDrives & sDrive & "*"
                Next
                sDrives = sDrives.TrimEnd("*")
                cleanUpDisk(Split(sDrives, "*"))
            Else
                'msg already running.
                MsgBox(My.Application.Info.Title & " is already Running ...", MsgBoxStyle.Information, My.Application.Info.Title)
            End If

        Else
            'can we stop the background thread.
            If t IsNot Nothing Then
                If t.IsAlive = True Then
                    ' After the abort, Timer_Progress_Tick sees the dead thread and goes through
                    ' the usual wrap-up with whatever results exist.
                    t.Abort()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a clean run of the given drives on the thread t. Timer_Progress follows the run and
    ''' Timer_TrayIcon blinks the tray icon until Timer_Ballon_Wait_Tick ends it.
    ''' </summary>
    Private Sub cleanUpDisk(ByVal sDrives() As String)
        ' The file types come from the saved settings, not the list box, so edits that were never
        ' applied are not used by the run.
        oCleanDisk = New cCleanDisk(sDrives, True, CheckBox_Check_For_Duplicated_Files.Checked, oSettings.getValue("Duplicated_File_Types"))
        ' Resetting the counter and the sort flag ties both to this run's results.
        iDiskCount = 0
        bSorted = False

        Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = False
        Me.ToolStripMenuItem_Settings.Enabled = False
        Me.LogsToolStripMenuItem.Enabled = False
        ToolStripMenuItem_Start_Stop.Image = ImageList1.Images.Item(1)

        ' The thread runs the new object's cleanUpDisk method. IsBackground keeps it from holding
        ' the process open on exit, and the two timers started next are the only code that follows
        ' it.
        t = New Thread(AddressOf oCleanDisk.cleanUpDisk)
        t.IsBackground = True
        t.Start()
        Timer_Progress.Enabled = True
        Timer_TrayIcon.Enabled = True
    End Sub

    Private Sub ToolStripMenuItem_Duplicate_Files_Wizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_Duplicate_Files_Wizard.Click
        'turn off the menu.

        Dim oDups As New frmDups(colDups, oReg)
        Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = False
        Me.ToolStripMenuItem_Start_Stop.Enabled = False
        Me.ToolStripMenuItem_Settings.Enabled = False
        Me.LogsToolStripMenuItem.Enabled = False
        ' The first open after a run sorts colDups in place by FileName, re-keying by FilePath,
        ' while the form shows the sorting panel. DoEvents lets that panel paint before the sort
        ' blocks the UI thread.
        If bSorted = False Then
            Panel_Settings.Visible = False
            Panel_Sorting.Visible = True
            Dim sTitle As String = Me.Text
            Me.Text = My.Application.Info.Title & " - Dupicate File Clean Up - Sorting " & colDups.Count & " Files"
            Label_Sorting.Text = "Sorting " & colDups.Count & " Duplicate Files," & vbCrLf & vbCrLf & "Please Wait ..."
            Me.Opacity = 100
            Me.Show()
            Me.Activate()
            My.Application.DoEvents()

            ' The sort rearranges the same Collection instance that was passed to frmDups above.
            SortCollection(colDups, "FileName", , "FilePath")

            bSorted = True

            ' Hides the form again and restores its title and settings panel once the sort has
            ' finished.
            Me.Opacity = 0
            Me.Hide()
            Me.Text = sTitle
            Panel_Settings.Visible = True
            Panel_Sorting.Visible = False
        End If

        ' Shown modally, so the menus come back only after the wizard closes, and the wizard item
        ' only if duplicates remain.
        oDups.ShowDialog()

        If colDups.Count > 0 Then
            Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = True
        End If

        Me.ToolStripMenuItem_Start_Stop.Enabled = True
        Me.ToolStripMenuItem_Settings.Enabled = True
        Me.LogsToolStripMenuItem.Enabled = True

    End Sub

    Private Sub Button_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Apply.Click
        'save the settings.
        oSettings.setValue("Auto_Run_Every_Hour", CheckBox_Auto_Run_Every_Hour.Checked.ToString)
        ' Setting the timer here and again below has the same effect; the auto-run state controls
        ' whether background runs happen.
        Timer_Background.Enabled = CheckBox_Auto_Run_Every_Hour.Checked

        oSettings.setValue("Check_For_Duplicated_Files", CheckBox_Check_For_Duplicated_Files.Checked.ToString)

        '---------------------- SAVE THE DRIVES TO BE SCANNED --------------------------------
        Dim sDrives As String = ""
        For Each sDrive As String In Me.CheckedListBox_Drives.CheckedItems
            ' Each drive is wrapped in stars, so C:\ and D:\ save as "*C:\**D:\*", the form that
            ' frmMain_Load and Button_Cancel_Click test with Contains.
            sDrives = sDrives & "*" & sDrive & "*"
        Next
        oSettings.setValue("Selected_Drives", sDrives)
        '---------------------- SAVE THE DRIVES TO BE SCANNED --------------------------------

        '---------------------- SAVE THE FILE TYPES TO SEARCH FOR ----------------------------
        Dim sDupTypes As String = ""
        ' Items already carry their "*" prefix, so "*.jpg" and "*.gif" join into "*.jpg*.gif",
        ' which splits back into the same list at load.
        For Each sValue As String In Me.ListBox_DupTypes.Items
            sDupTypes = sDupTypes & sValue
        Next
        oSettings.setValue("Duplicated_File_Types", sDupTypes)
        '---------------------- SAVE THE FILE TYPES TO SEARCH FOR ----------------------------

        oSettings.setValue("Auto_Run_On_Login", CheckBox_AutoStartOnLogin.Checked.ToString)
        'set the startup registry key.
        With Registry.CurrentUser
            'get the key.
            Dim oStartKey As RegistryKey = .OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
            ' Checked writes or overwrites the Run value. Unchecked deletes it only when present,
            ' because DeleteValue on a missing name throws.
            If CheckBox_AutoStartOnLogin.Checked = True Then
                'write keys as needed.
                oStartKey.SetValue("GALBENO Disk Cleanup", Application.ExecutablePath)
            Else
                Dim sNames As String() = oStartKey.GetValueNames
                Dim bPresent As Boolean = False
                For Each s As String In sNames
                    If s = "GALBENO Disk Cleanup" Then
                        bPresent = True
                        Exit For
                    End If
                Next
                If bPresent Then
                    oStartKey.DeleteValue("GALBENO Disk Cleanup")
                End If
            End If
            oStartKey.Close()

        End With

        Timer_Background.Enabled = CheckBox_Auto_Run_Every_Hour.Checked
        ' The tray icon and tooltip are updated to match the applied auto-run state right away,
        ' not at the next run.
        If CheckBox_Auto_Run_Every_Hour.Checked = True Then
            'modify the tooltip for the auto clean.
            NotifyIcon_AppRunning.Text = My.Application.Info.Title & " - Auto Clean On"
            NotifyIcon_AppRunning.Icon = My.Resources.DiskCleanGreen
        Else
            NotifyIcon_AppRunning.Text = My.Application.Info.Title
            NotifyIcon_AppRunning.Icon = My.Resources.DiskClean
        End If

        ' Hiding the form and setting Opacity to 0 returns the form to its tray-only state.
        Me.Hide()
        Me.Opacity = 0

        If colDups.Count > 0 Then
            Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = True
        End If

        Me.ToolStripMenuItem_Start_Stop.Enabled = True
        Me.ToolStripMenuItem_Settings.Enabled = True
        Me.LogsToolStripMenuItem.Enabled = True

    End Sub

    ''' <summary>
    ''' Puts every control back to the saved settings, discarding edits that were not applied, then
    ''' hides the form and restores the menus as Apply does.
    ''' </summary>
    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        'restore all states.
        Dim sValue As String = oSettings.getValue("Selected_Drives")
        ' Without a saved drive selection the drive list is left as it is.
        If sValue IsNot Nothing Then
            Me.CheckedListBox_Drives.Items.Clear()
            For Each d As IO.DriveInfo In My.Computer.FileSystem.Drives
                If (d.DriveType = IO.DriveType.Fixed Or _
                    d.DriveType = IO.DriveType.Removable) And _
                    d.IsReady = True Then
                    If sValue.Contains(d.Name) Then
                        Me.CheckedListBox_Drives.Items.Add(d.Name, True)
                    Else
                        Me.CheckedListBox_Drives.Items.Add(d.Name, False)
                    End If
                End If
            Next
        End If
        'file types.
        Dim sTypes() As String = Split(oSettings.getValue("Duplicated_File_Types"), "*")
        ' The type list is rebuilt from the saved string with the same split and "*" prefix used
        ' at load.
        Me.ListBox_DupTypes.Items.Clear()
        For Each sType As String In sTypes
            If sType.Length > 0 Then Me.ListBox_DupTypes.Items.Add("*" & sType)
        Next
        ' These rely on the same conversion of saved "True" or "False" text to Boolean as at load.
        Me.CheckBox_Auto_Run_Every_Hour.Checked = oSettings.getValue("Auto_Run_Every_Hour")
        Me.CheckBox_Check_For_Duplicated_Files.Checked = oSettings.getValue("Check_For_Duplicated_Files")
        Me.CheckBox_AutoStartOnLogin.Checked = oSettings.getValue("Auto_Run_On_Login")

        Me.Hide()
        Me.Opacity = 0

        If colDups.Count > 0 Then
            Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = True
        End If

        Me.ToolStripMenuItem_Start_Stop.Enabled = True
        Me.ToolStripMenuItem_Settings.Enabled = True
        Me.LogsToolStripMenuItem.Enabled = True

    End Sub

    ''' <summary>
    ''' Disabling itself first makes this a one-shot after each run, so the summary balloon and log
    ''' rows are written once.
    ''' </summary>
    Private Sub Timer_Ballon_Wait_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Ballon_Wait.Tick
        Timer_Ballon_Wait.Enabled = False
        ToolStripMenuItem_Start_Stop.Text = "Start"
        'show the window with the results.
        NotifyIcon_AppRunning.Tag = oCleanDisk.TotalOfDrivesResults
        NotifyIcon_AppRunning.ShowBalloonTip(5000, "Clean Up Results", oCleanDisk.TotalOfDrivesResults, ToolTipIcon.Info)

        '--------------------------log the master result ------------------------------------------
        Dim oLogData As New cldata
        Dim oLogset As clDataSet = Nothing
        Try
            If oLogData.Open(oReg.DataFilePath, oReg.DataFile) = True Then
                oLogset = oLogData.GetDataSet("Logs")
                If oLogset Is Nothing Then
                    Dim sData() As String = {"LogName", "TimeStamp", "Result"}
                    oLogset = oLogData.CreateDataSet("Logs", sData)
                    If oLogset Is Nothing Then Throw New Exception("Data File is Corrupt!" & vbCrLf & "Please Contact Melravan Consulting.")
                    oLogData.Save()
                End If
                oLogset.AddRow()
                oLogset.setField("LogName", "Clean Up Results")
                oLogset.setField("TimeStamp", Now.ToString)
                oLogset.setField("Result", oCleanDisk.TotalOfDrivesResults)
                'write the errors log.
                If oCleanDisk.ErrorsExist = True Then
                    Dim sErrors As String = ""
                    For Each ex As Exception In oCleanDisk.ErrorMesseges
                        If ex.Message.Contains("unauthorized operation") = False Then
                            sErrors = sErrors & ex.Message & vbCrLf
                        End If
                    Next
                    If sErrors.Length = 0 Then sErrors = "None ..."
                    oLogset.AddRow()
                    oLogset.setField("LogName", "Clean Up Issues")
                    oLogset.setField("TimeStamp", Now.ToString)
                    oLogset.setField("Result", sErrors)
                End If

                oLogData.Save()

                ' Trims the log to 50 rows by deleting at the first row on each pass, stopping
                ' early if a move or delete fails. The save in Finally writes these deletions.
                While oLogset.RowCount > 50
                    If oLogset.FirstRow = False Then Exit While
                    If oLogset.DeleteRow = False Then Exit While
                End While
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Finally
            oLogData.Save()
            oLogset = Nothing
            oLogData = Nothing
        End Try
        '--------------------------log the master result ------------------------------------------
        t = Nothing
        ' colDups takes over the run's duplicate list before oCleanDisk is released, and from here
        ' on the wizard and the balloon click work from it.
        colDups = Me.oCleanDisk.DuplicateFiles
        oCleanDisk = Nothing

        ' Puts back the idle image. The Start/Stop item itself was never disabled by cleanUpDisk,
        ' so only its image and text change.
        ToolStripMenuItem_Start_Stop.Image = ImageList1.Images.Item(0)

        If colDups.Count > 0 Then
            Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = True
        End If
        Me.ToolStripMenuItem_Settings.Enabled = True
        Me.LogsToolStripMenuItem.Enabled = True

        If CheckBox_Auto_Run_Every_Hour.Checked = True Then
            'modify the tooltip for the auto clean.
            NotifyIcon_AppRunning.Text = My.Application.Info.Title & " - Auto Clean On"
            NotifyIcon_AppRunning.Icon = My.Resources.DiskCleanGreen
        Else
            NotifyIcon_AppRunning.Text = My.Application.Info.Title
            NotifyIcon_AppRunning.Icon = My.Resources.DiskClean
        End If
    End Sub

    Private Sub NotifyIcon_AppRunning_BalloonTipClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon_AppRunning.BalloonTipClicked
        ' Only a summary balloon whose text contains "Click Here" opens the wizard, with the same
        ' sort-once steps as the wizard menu item. Per-drive balloons never set Tag, so clicks on
        ' them do nothing.
        If NotifyIcon_AppRunning.Tag IsNot Nothing AndAlso NotifyIcon_AppRunning.Tag.Contains("Click Here") Then
            Dim oDups As New frmDups(colDups, oReg)
            Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = False
            Me.ToolStripMenuItem_Start_Stop.Enabled = False
            Me.ToolStripMenuItem_Settings.Enabled = False
            Me.LogsToolStripMenuItem.Enabled = False

            'if not sorted, start a sort.
            If bSorted = False Then
                Panel_Settings.Visible = False
                Panel_Sorting.Visible = True
                Dim sTitle As String = Me.Text
                Me.Text = My.Application.Info.Title & " - Dupicate File Clean Up - Sorting " & colDups.Count & " Files"
                Label_Sorting.Text = "Sorting " & colDups.Count & " Duplicate Files," & vbCrLf & vbCrLf & "Please Wait ..."
                Me.Opacity = 100
                Me.Show()
                Me.Activate()
                My.Application.DoEvents()

                SortCollection(colDups, "FileName", , "FilePath")

                bSorted = True

                Me.Opacity = 0
                Me.Hide()
                Me.Text = sTitle
                Panel_Settings.Visible = True
                Panel_Sorting.Visible = False
            End If

            oDups.ShowDialog()

            If colDups.Count > 0 Then
                Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = True
            End If

            Me.ToolStripMenuItem_Start_Stop.Enabled = True
            Me.ToolStripMenuItem_Settings.Enabled = True
            Me.LogsToolStripMenuItem.Enabled = True
        End If

        ' Clearing Tag means clicks on later balloons do nothing until the next summary sets it
        ' again.
        NotifyIcon_AppRunning.Tag = ""
    End Sub

    Private Sub Timer_TrayIcon_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_TrayIcon.Tick
        ' Flipping on each 500 ms tick alternates the red and green icons.
        Static bRed As Boolean = True

        ' Because the flag is Static, its value carries over between ticks.
        bRed = Not bRed

        If bRed Then
            NotifyIcon_AppRunning.Icon = My.Resources.DiskCleanRed
        Else
            NotifyIcon_AppRunning.Icon = My.Resources.DiskCleanGreen
        End If
    End Sub

    Private Sub Button_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Add.Click
        'add the file type to the list said it has a .*.
        Dim sDupType As String = Me.TextBox_DupType.Text.Trim
        ' Stars and dots are stripped and the result is rebuilt with a "*." prefix, so " *.PDF "
        ' becomes "*.PDF" and then "*.pdf" once lowered below.
        sDupType = "*." & sDupType.Replace("*", "").Replace(".", "")
        ' The duplicate check uses the lowercased form, so "PDF" and "pdf" don't both get added.
        If ListBox_DupTypes.Items.Contains(sDupType.ToLower) = False Then
            ListBox_DupTypes.Items.Add(sDupType.ToLower)
        End If
        TextBox_DupType.Text = ""
    End Sub

    Private Sub Button_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Remove.Click
        'remove the item from the list..
        Me.ListBox_DupTypes.Items.Remove(ListBox_DupTypes.SelectedItem)
        ' Stays disabled until a new selection in the list enables it again.
        Button_Remove.Enabled = False
    End Sub

    Private Sub ListBox_DupTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_DupTypes.SelectedIndexChanged
        'enable the remove button.
        Button_Remove.Enabled = True
    End Sub

    Private Sub TextBox_DupType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_DupType.TextChanged
        ' An empty text box disables Add, so Button_Add_Click never runs on blank input.
        If TextBox_DupType.Text.Length > 0 Then
            Button_Add.Enabled = True
        Else
            Button_Add.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' sort a collection of objects. the collection is going to be sorted by a property value.
    ''' so you need to pass the collection you want to sort, the property sorting, which asc/desc
    ''' and if this is a keyed collection, you need to pass the key property.
    ''' TESTED, WORKING! 07/07/09
    ''' </summary>
    ''' <param name="col"></param>
    ''' <param name="psSortPropertyName"></param>
    ''' <param name="pbAscending"></param>
    Private Sub SortCollection(ByVal col As Collection, ByVal psSortPropertyName As String, _
                               Optional ByVal pbAscending As Boolean = True, Optional ByVal psKeyPropertyName As String = "")
        ' A selection sort done in place. For each position ii it scans the later items for the
        ' smallest (or, when descending, largest) property value, then moves that item to ii with
        ' Remove and Add before ii.
        Dim bCompare As Boolean
        Dim bUseKey As Boolean = (psKeyPropertyName <> "")
        Dim oObject As Object

        ' Collection indexes start at 1. After the pass for position Count-1, the last item is
        ' already in place.
        For ii As Integer = 1 To col.Count - 1
            oObject = col(ii)

            Dim vSort As Object = CallByName(oObject, psSortPropertyName, CallType.Get)
            Dim iLoc As Integer = ii

            For jj As Integer = ii + 1 To col.Count
                oObject = col(jj)
                Dim vTest As Object = CallByName(oObject, psSortPropertyName, CallType.Get)

                If pbAscending Then
                    ' The values are Object, so the comparison is late-bound and works for any
                    ' property type that supports the "<" and ">" operators.
                    bCompare = vTest < vSort

                Else
                    bCompare = vTest > vSort
                End If

                If bCompare = True Then
                    vSort = vTest
                    iLoc = jj
                End If
                oObject = Nothing
            Next jj

            ' Example with FileName values B, A, C: at ii=1, A beats B at jj=2 and C doesn't beat
            ' A, so A is removed from position 2 and added before position 1, giving A, B, C.
            If iLoc <> ii Then
                oObject = col(iLoc)
                col.Remove(iLoc)

                If bUseKey Then
                    ' Remove drops the item's key, so the key is read back from the object's key
                    ' property and passed again when the item is re-added.
                    Dim sKey As String = CallByName(oObject, psKeyPropertyName, CallType.Get)
                    col.Add(oObject, sKey, ii)
                Else
                    col.Add(oObject, , ii)
                End If

                oObject = Nothing
            End If
            oObject = Nothing
        Next ii

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim oAbout As New AboutBox
        ' The About box shows the registration or trial text worked out at load.
        oAbout.LabelRegStatus.Text = sRegStatus
        oAbout.ShowDialog(Me)

    End Sub

    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        '<<reg code>>
        oReg.showRegistrationForm()
        ' After the registration form closes, a major failure ends the program, and a completed
        ' registration hides this menu item.
        If oReg.MajorFailure = True Then End
        If oReg.IsRegistered = True Then Me.RegisterToolStripMenuItem.Visible = False
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        '<<reg code>>
        If oReg.showUpdateForm() = Windows.Forms.DialogResult.OK Then
            Me.Close()
            End
        End If
    End Sub

    Private Sub OnLineHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnLineHelpToolStripMenuItem.Click
        '<<reg code>>
        oReg.showSupportForm()
    End Sub

    Private Sub CheckBox_Auto_Run_Every_Hour_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Auto_Run_Every_Hour.CheckedChanged
        'auto run on login must also be checked.
        If Me.CheckBox_Auto_Run_Every_Hour.Checked = True Then
            CheckBox_AutoStartOnLogin.Checked = True
        End If
    End Sub

    Private Sub CheckBox_AutoStartOnLogin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_AutoStartOnLogin.CheckedChanged
        If Me.CheckBox_AutoStartOnLogin.Checked = False Then
            CheckBox_Auto_Run_Every_Hour.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Builds one text block from the Logs and Dup_Files data sets, shows it in frmLogs, and
    ''' empties both sets when the dialog returns OK.
    ''' </summary>
    Private Sub LogsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogsToolStripMenuItem.Click
        Dim oLogs As New frmLogs

        ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = False
        ToolStripMenuItem_Start_Stop.Enabled = False
        ToolStripMenuItem_Settings.Enabled = False
        LogsToolStripMenuItem.Enabled = False

        Dim oLogData As New cldata
        Dim oLogset As clDataSet = Nothing
        Try
            Try
                Dim sText As String = "############### Disk Clean Up Results ################" & vbCrLf
                If oLogData.Open(oReg.DataFilePath, oReg.DataFile) = True Then
                    'get the log, summary name, time, result.
                    oLogset = oLogData.GetDataSet("Logs")
                    If oLogset Is Nothing Then
                        sText = sText & vbCrLf & "No Clean Logs Exist at Present ..." & vbCrLf & vbCrLf
                    ElseIf oLogset.RowCount > 0 Then
                        ' Rows are walked from FirstRow via NextRow and the label. Only the first
                        ' row is skipped when its LogName is empty; later rows print whatever
                        ' their name.
                        If oLogset.FirstRow = True Then
                            If oLogset.getField("LogName").Length > 0 Then
OtherLog:
                                sText = sText & "  Log Name: " & oLogset.getField("LogName") & vbCrLf
                                sText = sText & "Time Stamp: " & oLogset.getField("TimeStamp") & vbCrLf
                                sText = sText & "    Result: " & oLogset.getField("Result") & vbCrLf
                                sText = sText & "----------------------------------------" & vbCrLf
                            End If
                            If oLogset.NextRow = True Then GoTo OtherLog
                        End If
                    Else
                        sText = sText & vbCrLf & "No Clean Logs Exist at Present ..." & vbCrLf & vbCrLf
                    End If

                    sText = sText & "############################################" & vbCrLf & vbCrLf

                    'get the dup files log.
                    oLogset = oLogData.GetDataSet("Dup_Files")

                    sText = sText & "############ Duplicated Files Removal Results ############" & vbCrLf
                    If oLogset Is Nothing Then
                        sText = sText & vbCrLf & "No Duplicated Files Removal Logs Exist at Present ..." & vbCrLf & vbCrLf
                    ElseIf oLogset.RowCount > 0 Then
                        If oLogset.FirstRow = True Then
                            ' Same walk as above for the duplicate-file removal rows, keyed on
                            ' FileName.
                            If oLogset.getField("FileName").Length > 0 Then
OtherFilesLog:
                                sText = sText & "     File: " & oLogset.getField("FileName") & vbCrLf
                                sText = sText & "Processed: " & oLogset.getField("Processed") & vbCrLf
                                sText = sText & "   Result: " & oLogset.getField("Result") & vbCrLf
                                sText = sText & "----------------------------------------" & vbCrLf
                            End If
                            If oLogset.NextRow = True Then GoTo OtherFilesLog
                        End If

                    Else
                        sText = sText & vbCrLf & "No Duplicated Files Removal Logs Exist at Present ..." & vbCrLf & vbCrLf
                    End If
                    sText = sText & "############################################" & vbCrLf & vbCrLf
                    oLogs.TextBox_Log.AppendText(sText)
                    oLogs.TextBox_Log.AppendText("End Of Log ... ")

                Else
                    ' This is caught by the inner handler, so the logs dialog still opens after
                    ' the message, showing only the text appended so far.
                    Throw New Exception("Data File is Not Found!" & vbCrLf & "Please Contact Melravan Consulting.")
                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Finally
                oLogset = Nothing
            End Try

            ' The dialog opens whether or not reading succeeded, and its result decides whether
            ' the logs are cleared.
            oLogs.ShowDialog()

            If oLogs.DialogResult = Windows.Forms.DialogResult.OK Then

                Try
                    If oLogData.Open(oReg.DataFilePath, oReg.DataFile) = True Then
                        'get the log, summary name, time, result.
                        oLogset = oLogData.GetDataSet("Logs")
                        If Not oLogset Is Nothing Then
                            ' Deletes from the last row until the set is empty or a move or delete
                            ' fails, then saves. The Dup_Files set below is cleared the same way.
                            While oLogset.RowCount > 0
                                If oLogset.LastRow = False Then Exit While
                                If oLogset.DeleteRow = False Then Exit While
                            End While
                            oLogData.Save()
                        End If
                        'get the dup files log.
                        oLogset = oLogData.GetDataSet("Dup_Files")
                        If Not oLogset Is Nothing Then
                            While oLogset.RowCount > 0
                                If oLogset.LastRow = False Then Exit While
                                If oLogset.DeleteRow = False Then Exit While
                            End While
                            oLogData.Save()
                        End If
                    Else
                        Throw New Exception("Data File is Not Found!" & vbCrLf & "Please Contact Melravan Consulting.")
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End Try

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Finally
            oLogset = Nothing
            oLogData = Nothing
        End Try

        ' The menus come back whatever happened above, with the wizard only when duplicates are
        ' held.
        If colDups.Count > 0 Then
            Me.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = True
        End If

        Me.ToolStripMenuItem_Start_Stop.Enabled = True
        Me.ToolStripMenuItem_Settings.Enabled = True
        Me.LogsToolStripMenuItem.Enabled = True
    End Sub

    Private Sub Button_Disk_Clean_Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Disk_Clean_Options.Click
        showDiskCleanUI()
    End Sub

    ''' <summary>
    ''' start the cleanmgr.exe ui.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub showDiskCleanUI(Optional ByVal wait As Boolean = False)
        ' /sageset opens cleanmgr's options window and stores the chosen options under the number
        ' given; shell execute finds the tool by name.
        Try
            Dim oProcess As New Process
            Dim oProcessInfo As New ProcessStartInfo("cleanmgr")
            oProcessInfo.UseShellExecute = True
            oProcessInfo.WindowStyle = ProcessWindowStyle.Normal
            oProcessInfo.Arguments = "/sageset:6666"
            oProcess.StartInfo = oProcessInfo
            oProcess.Start()
            ' When wait is set, the UI thread blocks until cleanmgr exits. Only the first-run path
            ' in frmMain_Load asks for this.
            If wait Then
                oProcess.WaitForExit()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End Try
    End Sub

    Private Sub Timer_Background_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Background.Tick

        ' A tick starts a run only when no thread exists or the last one has finished. A live run
        ' is left alone, with no message, unlike the menu item.
        If t Is Nothing Then
            'start the cleaning process here.
            ToolStripMenuItem_Start_Stop.Text = "Stop"
            Dim sDrives As String = ""
            For Each sDrive As String In Me.CheckedListBox_Drives.CheckedItems
                sDrives = sDrives & sDrive & "*"
            Next
            sDrives = sDrives.TrimEnd("*")
            sDrives = sDrives.TrimStart("*")
            cleanUpDisk(Split(sDrives, "*"))
        ElseIf t.IsAlive = False Then
            'start the cleaning process here.
            ToolStripMenuItem_Start_Stop.Text = "Stop"
            Dim sDrives As String = ""
            For Each sDrive As String In Me.CheckedListBox_Drives.CheckedItems
                sDrives = sDrives & sDrive & "*"
            Next
            sDrives = sDrives.TrimEnd("*")
            cleanUpDisk(Split(sDrives, "*"))
        End If
    End Sub
End Class
