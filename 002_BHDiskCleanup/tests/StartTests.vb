Imports System.IO
Imports DataStorageModule

Public Class StartTests

    <Fact>
    Public Sub FirstStartShowsTheSettingsAndLaterStartsStayInTheTray()
        FormRunner.Reset()
        Using oRunner As New FormRunner()
            oRunner.AnswerMessage("Inititialize Settings")
            Dim oForm As frmMain = oRunner.Form
            oRunner.WaitUntil(Function() oForm.Visible AndAlso oForm.ShowInTaskbar AndAlso oForm.Opacity = 1, "the Settings window")
            Assert.Equal("/sageset:6666", File.ReadAllText(FormRunner.CleanMgrLog).Trim())
            Assert.Equal({"/"}, oRunner.Invoke(Function() oForm.CheckedListBox_Drives.Items.Cast(Of String)().ToArray()))
            Assert.Equal({"*.jpg", "*.gif", "*.bmp", "*.txt", "*.pdf", "*.doc", "*.xls"},
                         oRunner.Invoke(Function() oForm.ListBox_DupTypes.Items.Cast(Of String)().ToArray()))
        End Using
        Dim oSettings As New clSettings(Path.Combine(FormRunner.DataPath, "settings.xml"))
        Assert.Equal(".jpg*.gif*.bmp*.txt*.pdf*.doc*.xls", oSettings.getValue("Duplicated_File_Types"))
        Assert.Equal("False", oSettings.getValue("Auto_Run_Every_Hour"))
        Assert.Equal("True", oSettings.getValue("Check_For_Duplicated_Files"))
        Assert.Equal("True", oSettings.getValue("Auto_Run_On_Login"))

        Using oRunner As New FormRunner()
            Dim oForm As frmMain = oRunner.Form
            Assert.Equal(7, oRunner.Invoke(Function() oForm.ListBox_DupTypes.Items.Count))
            Assert.Equal(1, oRunner.Invoke(Function() oForm.CheckedListBox_Drives.Items.Count))
            Assert.False(oRunner.Invoke(Function() oForm.ShowInTaskbar))
            Assert.Equal(0.0, oRunner.Invoke(Function() oForm.Opacity))
        End Using
        Assert.Equal("/sageset:6666", File.ReadAllText(FormRunner.CleanMgrLog).Trim())
    End Sub

    <Fact>
    Public Sub AnExpiredTrialClosesTheFormAtLoad()
        FormRunner.Reset(Today.AddDays(-30))
        Using oRunner As New FormRunner()
            oRunner.AnswerMessage("Inititialize Settings")
            Assert.True(oRunner.Ended())
            Assert.True(oRunner.Form.IsDisposed)
        End Using
    End Sub

End Class
