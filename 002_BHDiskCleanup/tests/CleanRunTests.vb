Imports System.IO
Imports DataStorageModule

''' <summary>
''' Runs whole cleans from the tray menu against the data folder that FormRunner prepares, then
''' checks the arguments cleanmgr got and the rows the run left in the "Logs" set.
''' </summary>
Public Class CleanRunTests

    ''' <summary>
    ''' A later start whose saved settings check "/" and turn the duplicate scan on or off, with
    ''' the given number of old rows in the "Logs" set.
    ''' </summary>
    Private Shared Function StartWith(ByVal checkForDuplicates As Boolean, ByVal oldLogs As Integer) As FormRunner
        ' Reset(True) writes the settings of an earlier start, and only the duplicate-scan key is
        ' overwritten, so the two tests differ in that value and in the old rows.
        FormRunner.Reset(True)
        Call New clSettings(Path.Combine(FormRunner.DataPath, "settings.xml")).setValue("Check_For_Duplicated_Files", checkForDuplicates.ToString)
        Dim oData As New cldata
        Assert.True(oData.Open(FormRunner.DataPath, "bhdc.bh"))
        Dim oLogs As clDataSet = oData.CreateDataSet("Logs", {"LogName", "TimeStamp", "Result"})
        For i As Integer = 1 To oldLogs
            oLogs.AddRow()
            oLogs.setField("LogName", "Old " & i)
        Next
        ' Saved before FormRunner starts the program, so the program finds the old rows already in
        ' the file.
        oData.Save()
        Return New FormRunner()
    End Function

    ''' <summary>
    ''' Start from the tray menu, then wait until the run has ended and the item reads Start again.
    ''' </summary>
    Private Shared Sub RunFromTheMenu(ByVal oRunner As FormRunner)
        Dim oItem As ToolStripMenuItem = oRunner.Form.ToolStripMenuItem_Start_Stop
        oRunner.Invoke(Sub() oItem.PerformClick())
        ' The item reads Stop while a run lasts; waiting for Start alone would also pass if the
        ' click had started no run.
        Assert.Equal("Stop", oRunner.Invoke(Function() oItem.Text))
        oRunner.WaitUntil(Function() oItem.Text = "Start", "the end of the run")
    End Sub

    Private Shared Function LogRows() As List(Of String())
        Dim oData As New cldata
        Assert.True(oData.Open(FormRunner.DataPath, "bhdc.bh"))
        Dim oLogs As clDataSet = oData.GetDataSet("Logs")
        Dim oRows As New List(Of String())
        ' FirstRow and NextRow give False once no row is left, which ends the loop; each row
        ' yields its log name and its result text.
        Dim bRow As Boolean = oLogs.FirstRow()
        While bRow
            oRows.Add({oLogs.getField("LogName"), oLogs.getField("Result")})
            bRow = oLogs.NextRow()
        End While
        Return oRows
    End Function

    <Fact>
    Public Sub StartCleansTheCheckedDriveAndLogsTheResults()
        Using oRunner As FormRunner = StartWith(False, 0)
            RunFromTheMenu(oRunner)
            ' The cleanmgr script that Reset puts on PATH appends one line per call, so a single
            ' /sagerun line means exactly one clean and no call for cleanmgr's settings.
            Assert.Equal({"/sagerun:6666"}, File.ReadAllLines(FormRunner.ToolLog))
            Dim oRows As List(Of String()) = LogRows()
            ' A run adds one row per checked drive and then a summary row; with the scan off no
            ' issues row follows.
            Assert.Equal({"Clean Up Results for Drive: /", "Clean Up Results"}, oRows.Select(Function(r) r(0)))
            Assert.StartsWith("             Start Time: ", oRows(0)(1))
            Assert.StartsWith("      Disks Cleaned Up: 1" & vbNewLine, oRows(1)(1))
            Assert.Matches(" Total Space Processed: [0-9.]+ \w+bytes", oRows(1)(1))
            Assert.True(oRunner.Invoke(Function() oRunner.Form.ToolStripMenuItem_Settings.Enabled AndAlso oRunner.Form.LogsToolStripMenuItem.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub ARunWithTheDuplicateScanLogsItsIssuesAndKeepsFiftyRows()
        ' 55 old rows plus this run's 3 make 58, and the set is cut to 50, so rows Old 1 to Old 8
        ' are dropped, Old 9 comes first and the new rows sit at indexes 47 to 49.
        Using oRunner As FormRunner = StartWith(True, 55)
            RunFromTheMenu(oRunner)
            Dim oRows As List(Of String()) = LogRows()
            Assert.Equal(50, oRows.Count)
            Assert.Equal("Old 9", oRows(0)(0))
            Assert.Equal({"Clean Up Results for Drive: /", "Clean Up Results", "Clean Up Issues"}, oRows.Skip(47).Select(Function(r) r(0)))
            Assert.NotEqual("None ...", oRows(49)(1))
        End Using
    End Sub

End Class
