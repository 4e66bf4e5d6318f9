Imports System.IO
Imports DataStorageModule

''' <summary>
''' Checks what a first start and a later start show, and that a start on an expired trial ends the
''' program.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartShowsTheSettingsAndLaterStartsStayInTheTray()
        FormRunner.Reset()
        Using oRunner As New FormRunner()
            oRunner.AnswerMessage("Inititialize Settings")
            Dim oForm As frmMain = oRunner.Form
            ' Opacity 1 along with the taskbar entry means the window is fully shown, not only
            ' loaded.
            oRunner.WaitUntil(Function() oForm.Visible AndAlso oForm.ShowInTaskbar AndAlso oForm.Opacity = 1, "the Settings window")
            ' A first start runs cleanmgr's settings once, as the single line in ToolLog shows.
            Assert.Equal("/sageset:6666", File.ReadAllText(FormRunner.ToolLog).Trim())
            Assert.Equal({"/"}, oRunner.Invoke(Function() oForm.CheckedListBox_Drives.Items.Cast(Of String)().ToArray()))
            ' The default types are listed with a leading "*", while the settings file below
            ' stores them joined by "*" with none before the first.
            Assert.Equal({"*.jpg", "*.gif", "*.bmp", "*.txt", "*.pdf", "*.doc", "*.xls"},
                         oRunner.Invoke(Function() oForm.ListBox_DupTypes.Items.Cast(Of String)().ToArray()))
        End Using
        ' Read after the first program has ended: the defaults it saved are hourly run off,
        ' duplicate scan on and login run on.
        Dim oSettings As New clSettings(Path.Combine(FormRunner.DataPath, "settings.xml"))
        Assert.Equal(".jpg*.gif*.bmp*.txt*.pdf*.doc*.xls", oSettings.getValue("Duplicated_File_Types"))
        Assert.Equal("False", oSettings.getValue("Auto_Run_Every_Hour"))
        Assert.Equal("True", oSettings.getValue("Check_For_Duplicated_Files"))
        Assert.Equal("True", oSettings.getValue("Auto_Run_On_Login"))

        ' With the settings file now present the program stays in the tray: no taskbar entry,
        ' opacity 0, yet it loads the seven types and the one drive.
        Using oRunner As New FormRunner()
            Dim oForm As frmMain = oRunner.Form
            Assert.Equal(7, oRunner.Invoke(Function() oForm.ListBox_DupTypes.Items.Count))
            Assert.Equal(1, oRunner.Invoke(Function() oForm.CheckedListBox_Drives.Items.Count))
            Assert.False(oRunner.Invoke(Function() oForm.ShowInTaskbar))
            Assert.Equal(0.0, oRunner.Invoke(Function() oForm.Opacity))
        End Using
        ' A later start does not run cleanmgr's settings again, so ToolLog still holds the single
        ' line of the first start.
        Assert.Equal("/sageset:6666", File.ReadAllText(FormRunner.ToolLog).Trim())
    End Sub

    <Fact>
    Public Sub AnExpiredTrialClosesTheFormAtLoad()
        ' The program itself, in a process of its own with a home whose trial began 30 days ago.
        Dim sHome As String = Path.Combine(Path.GetTempPath(), "bhdc-expired-" & Guid.NewGuid().ToString("N"))
        Dim oInfo As New ProcessStartInfo("mono", "BHDiskCleanup.exe")
        oInfo.UseShellExecute = False
        oInfo.WorkingDirectory = Path.GetDirectoryName(GetType(frmMain).Assembly.Location)
        ' With HOME moved and XDG_DATA_HOME removed, the program's local app data lies under sHome
        ' at .local/share, then company, product and informational version, the path that sData
        ' rebuilds from the assembly's attributes.
        oInfo.EnvironmentVariables("HOME") = sHome
        oInfo.EnvironmentVariables.Remove("XDG_DATA_HOME")
        Dim oAssembly As Reflection.Assembly = GetType(frmMain).Assembly
        Dim sData As String = Path.Combine(sHome, ".local", "share",
            oAssembly.GetCustomAttributes(GetType(Reflection.AssemblyCompanyAttribute), False)(0).Company,
            oAssembly.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False)(0).Product,
            oAssembly.GetCustomAttributes(GetType(Reflection.AssemblyInformationalVersionAttribute), False)(0).InformationalVersion)
        Directory.CreateDirectory(sData)
        File.Copy(Path.Combine(oInfo.WorkingDirectory, "bhdc.bh"), Path.Combine(sData, "bhdc.bh"))
        ' The trial start date, written in yyyy-MM-dd form, lies 30 days back.
        File.WriteAllText(Path.Combine(sData, "trial.dat"), Today.AddDays(-30).ToString("yyyy-MM-dd"))
        Dim oSettings As New clSettings(Path.Combine(sData, "settings.xml"))
        ' All three switches are written as False, so this counts as a later start with nothing
        ' automatic turned on.
        For Each sKey As String In {"Auto_Run_Every_Hour", "Check_For_Duplicated_Files", "Auto_Run_On_Login"}
            oSettings.setValue(sKey, "False")
        Next
        Using oProgram As Process = Process.Start(oInfo)
            ' The process has to end on its own within 30 seconds and with exit code 0, as the
            ' form closes itself at load.
            Assert.True(oProgram.WaitForExit(30000))
            Assert.Equal(0, oProgram.ExitCode)
        End Using
        Directory.Delete(sHome, True)
    End Sub

End Class
