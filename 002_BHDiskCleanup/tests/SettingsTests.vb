Imports System.IO
Imports DataStorageModule

''' <summary>
''' Drives the Settings window on a first start, where no settings file exists yet, and checks what
''' Apply writes and what Cancel puts back.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub ApplySavesTheSettingsAndCancelRestoresThem()
        FormRunner.Reset()
        Using oRunner As New FormRunner()
            ' With no settings file the program first asks to initialise them; closing that box
            ' leaves the Settings window shown in the taskbar.
            oRunner.AnswerMessage("Inititialize Settings")
            Dim oForm As frmMain = oRunner.Form
            oRunner.WaitUntil(Function() oForm.Visible AndAlso oForm.ShowInTaskbar, "the Settings window")
            oRunner.Invoke(Sub()
                               oForm.CheckedListBox_Drives.SetItemChecked(0, True)
                               ' The spaces and the capitals are expected to go, with a "*" put in
                               ' front, so " .PNG " is listed as "*.png".
                               oForm.TextBox_DupType.Text = " .PNG "
                               oForm.Button_Add.PerformClick()
                           End Sub)
            Assert.Contains("*.png", oRunner.Invoke(Function() oForm.ListBox_DupTypes.Items.Cast(Of String)().ToList()))
            Assert.False(oRunner.Invoke(Function() oForm.Button_Add.Enabled))
            oRunner.Invoke(Sub()
                               ' Removes "*.txt", one of the seven default types.
                               oForm.ListBox_DupTypes.SelectedItem = "*.txt"
                               oForm.Button_Remove.PerformClick()
                               oForm.CheckBox_Check_For_Duplicated_Files.Checked = False
                               oForm.CheckBox_Auto_Run_Every_Hour.Checked = True
                           End Sub)
            Assert.True(oRunner.Invoke(Function() oForm.CheckBox_AutoStartOnLogin.Checked))
            oRunner.Invoke(Sub() oForm.Button_Apply.PerformClick())

            Dim oSettings As New clSettings(Path.Combine(FormRunner.DataPath, "settings.xml"))
            Assert.Equal("*/*", oSettings.getValue("Selected_Drives"))
            ' Each remaining type is saved with its "*" and joined with no separator; "*.txt" is
            ' gone and "*.png" comes last, in the order of the list.
            Assert.Equal("*.jpg*.gif*.bmp*.pdf*.doc*.xls*.png", oSettings.getValue("Duplicated_File_Types"))
            Assert.Equal("True", oSettings.getValue("Auto_Run_Every_Hour"))
            Assert.Equal("False", oSettings.getValue("Check_For_Duplicated_Files"))
            Assert.Equal("True", oSettings.getValue("Auto_Run_On_Login"))
            ' Reset created the user's Run key, into which Apply writes the running executable's
            ' path while the login run is on.
            Assert.Equal(Application.ExecutablePath, Microsoft.Win32.Registry.CurrentUser.OpenSubKey(
                         "Software\Microsoft\Windows\CurrentVersion\Run").GetValue("GALBENO Disk Cleanup"))
            ' The hourly run shows in the tray icon's tooltip and switches Timer_Background on.
            Assert.EndsWith(" - Auto Clean On", oRunner.Invoke(Function() oForm.NotifyIcon_AppRunning.Text))
            Assert.True(oRunner.Invoke(Function() oForm.Timer_Background.Enabled))

            ' The Settings item shows frmMain itself again; Post keeps the test thread free while
            ' it opens.
            oRunner.Post(Sub() oForm.ToolStripMenuItem_Settings.PerformClick())
            oRunner.WaitUntil(Function() oForm.Visible, "the Settings window again")
            oRunner.Invoke(Sub()
                               oForm.CheckedListBox_Drives.SetItemChecked(0, False)
                               oForm.ListBox_DupTypes.Items.Clear()
                               oForm.CheckBox_AutoStartOnLogin.Checked = False
                               oForm.CheckBox_Check_For_Duplicated_Files.Checked = True
                               ' Cancel puts back what Apply saved: one drive checked, seven types
                               ' (six kept plus "*.png"), hourly and login runs on, duplicate scan
                               ' off.
                               oForm.Button_Cancel.PerformClick()
                           End Sub)
            Assert.Equal({"/"}, oRunner.Invoke(Function() oForm.CheckedListBox_Drives.CheckedItems.Cast(Of String)().ToArray()))
            Assert.Equal(7, oRunner.Invoke(Function() oForm.ListBox_DupTypes.Items.Count))
            Assert.True(oRunner.Invoke(Function() oForm.CheckBox_Auto_Run_Every_Hour.Checked AndAlso oForm.CheckBox_AutoStartOnLogin.Checked))
            Assert.False(oRunner.Invoke(Function() oForm.CheckBox_Check_For_Duplicated_Files.Checked))
        End Using
    End Sub

    <Fact>
    Public Sub DiskCleanOptionsStartsCleanMgrsSettings()
        FormRunner.Reset()
        Using oRunner As New FormRunner()
            oRunner.AnswerMessage("Inititialize Settings")
            oRunner.WaitUntil(Function() oRunner.Form.Visible, "the Settings window")
            ' The first start has already run cleanmgr with /sageset once; the button runs it
            ' again, so ToolLog ends with two equal lines.
            oRunner.Invoke(Sub() oRunner.Form.Button_Disk_Clean_Options.PerformClick())
            oRunner.WaitUntil(Function() File.ReadAllLines(FormRunner.ToolLog).Length = 2, "cleanmgr twice")
            Assert.Equal({"/sageset:6666", "/sageset:6666"}, File.ReadAllLines(FormRunner.ToolLog))
        End Using
    End Sub

End Class
