Imports DataStorageModule

''' <summary>
''' Works the Logs, About, Register, Check for Updates and On-Line Help items of the tray menu on a
''' program that has been started before.
''' </summary>
Public Class LogsAndHelpTests

    <Fact>
    Public Sub LogsShowsBothSetsAndOkClearsThem()
        FormRunner.Reset(True)
        Dim oData As New cldata
        Assert.True(oData.Open(FormRunner.DataPath, "bhdc.bh"))
        ' Two log rows and one duplicate-file row are saved before the program starts, so the Logs
        ' window has both sets to show.
        Dim oLogs As clDataSet = oData.CreateDataSet("Logs", {"LogName", "TimeStamp", "Result"})
        For Each sName As String In {"Clean Up Results for Drive: /", "Clean Up Results"}
            oLogs.AddRow()
            oLogs.setField("LogName", sName)
            oLogs.setField("TimeStamp", "12/15/2026 10:00:00")
            oLogs.setField("Result", "Result of " & sName)
        Next
        Dim oFiles As clDataSet = oData.CreateDataSet("Dup_Files", {"FileName", "Processed", "Result"})
        oFiles.AddRow()
        oFiles.setField("FileName", "/dups/a.txt")
        oFiles.setField("Processed", "True")
        oFiles.setField("Result", "Deleted Successfully")
        oData.Save()

        Using oRunner As New FormRunner()
            Dim oItem As ToolStripMenuItem = oRunner.Form.LogsToolStripMenuItem
            ' Post, not Invoke, as the Logs window is modal and an Invoke would not return until
            ' it closed.
            oRunner.Post(Sub() oItem.PerformClick())
            Dim oLogsForm As frmLogs = oRunner.WaitFor(Of frmLogs)()
            Dim sText As String = oRunner.Invoke(Function() oLogsForm.TextBox_Log.Text)
            ' Each row is shown as lines whose labels are padded to a right-aligned colon, each
            ' line ending in CR LF; file rows use their own labels, and the whole text ends in the
            ' end marker.
            Assert.Contains("  Log Name: Clean Up Results for Drive: /" & vbCrLf & "Time Stamp: 12/15/2026 10:00:00" & vbCrLf &
                            "    Result: Result of Clean Up Results for Drive: /" & vbCrLf, sText)
            Assert.Contains("  Log Name: Clean Up Results" & vbCrLf, sText)
            Assert.Contains("     File: /dups/a.txt" & vbCrLf & "Processed: True" & vbCrLf & "   Result: Deleted Successfully" & vbCrLf, sText)
            Assert.EndsWith("End Of Log ... ", sText)
            oRunner.Post(Sub() oLogsForm.Button_OK.PerformClick())
            ' The data file is read only once the Logs item is enabled again, taken as the sign
            ' that the dialog has closed and OK's clearing is done.
            oRunner.WaitUntil(Function() oItem.Enabled, "the Logs item back")

            ' The same cldata is opened again to read the file as the program left it; OK empties
            ' both sets but keeps them, as RowCount is read from each.
            Assert.True(oData.Open(FormRunner.DataPath, "bhdc.bh"))
            Assert.Equal(0, oData.GetDataSet("Logs").RowCount)
            Assert.Equal(0, oData.GetDataSet("Dup_Files").RowCount)
            oRunner.Post(Sub() oItem.PerformClick())
            oLogsForm = oRunner.WaitFor(Of frmLogs)()
            sText = oRunner.Invoke(Function() oLogsForm.TextBox_Log.Text)
            ' With both sets empty each one gets its own placeholder line.
            Assert.Contains("No Clean Logs Exist at Present ...", sText)
            Assert.Contains("No Duplicated Files Removal Logs Exist at Present ...", sText)
            ' Invoke is enough here, as this click ends the modal dialog instead of opening one.
            oRunner.Invoke(Sub() oLogsForm.Button_Close.PerformClick())
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheTrialDaysLeft()
        FormRunner.Reset(True)
        Using oRunner As New FormRunner()
            oRunner.Post(Sub() oRunner.Form.AboutToolStripMenuItem.PerformClick())
            Dim oAbout As AboutBox = oRunner.WaitFor(Of AboutBox)()
            ' In a data folder just made by Reset the About box reports all 30 trial days.
            Assert.Equal("Trial Days Left: 30", oRunner.Invoke(Function() oAbout.LabelRegStatus.Text))
            oRunner.Invoke(Sub() oAbout.OKButton.PerformClick())
        End Using
    End Sub

    <Fact>
    Public Sub RegisterUpdatesAndHelpLeaveTheProgramAsItWas()
        FormRunner.Reset(True)
        Using oRunner As New FormRunner()
            Dim oForm As frmMain = oRunner.Form
            oRunner.Post(Sub() oForm.RegisterToolStripMenuItem.PerformClick())
            Dim oAsk As Form = oRunner.WaitFor(Of Form)("Register")
            oRunner.Invoke(Sub()
                               ' The register prompt is found by its caption and filled through
                               ' its only TextBox; its AcceptButton submits the key, after which a
                               ' message box, also captioned Register, has to be closed.
                               oAsk.Controls.OfType(Of TextBox)().Single().Text = "ABCD-1234"
                               oAsk.AcceptButton.PerformClick()
                           End Sub)
            oRunner.AnswerMessage("Register")
            oRunner.Post(Sub() oForm.CheckForUpdatesToolStripMenuItem.PerformClick())
            oRunner.AnswerMessage("Check for Updates")
            oRunner.Post(Sub() oForm.OnLineHelpToolStripMenuItem.PerformClick())
            oRunner.AnswerMessage("On-Line Help")
            ' Available rather than Visible, as the item lies in a menu that is not open; after
            ' the key and both other items the program must still run with the item on offer.
            Assert.True(oRunner.Invoke(Function() oForm.RegisterToolStripMenuItem.Available AndAlso Not oForm.IsDisposed))
        End Using
    End Sub

End Class
