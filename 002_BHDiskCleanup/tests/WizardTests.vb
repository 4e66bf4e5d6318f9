Imports System.IO
Imports System.Reflection
Imports DataStorageModule

''' <summary>
''' xUnit makes a new instance for each test, so every test gets its own sFolder, which Dispose
''' removes with everything in it.
''' </summary>
Public Class WizardTests
    Implements IDisposable

    Private ReadOnly sFolder As String = Path.Combine(Path.GetTempPath(), "wizard test " & Guid.NewGuid().ToString("N"))

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(sFolder) Then Directory.Delete(sFolder, True)
    End Sub

    ''' <summary>
    ''' Real files handed to frmMain as Timer_Ballon_Wait_Tick hands a scan's duplicates: colDups,
    ''' a Collection of cMyFile keyed by full path, in the order the scan found them.
    ''' </summary>
    Private Function HandDuplicates(ByVal oRunner As FormRunner, ByVal ParamArray names() As String) As Collection
        Directory.CreateDirectory(sFolder)
        Dim colDups As New Collection
        For Each sName As String In names
            Dim oFile As New FileInfo(Path.Combine(sFolder, sName))
            File.WriteAllText(oFile.FullName, "same")
            ' Each file is keyed by its full path, as HandDuplicates' summary gives for colDups;
            ' all get the same content and so the same length.
            colDups.Add(New cMyFile(oFile.Name, oFile.FullName, oFile.Length, oFile.LastWriteTimeUtc, oFile.Extension), oFile.FullName)
        Next
        oRunner.Invoke(Sub()
                           ' colDups is private and is set through reflection on the UI thread,
                           ' and the Wizard item is enabled by hand, as a finished scan would
                           ' leave it.
                           GetType(frmMain).GetField("colDups", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(oRunner.Form, colDups)
                           oRunner.Form.ToolStripMenuItem_Duplicate_Files_Wizard.Enabled = True
                       End Sub)
        Return colDups
    End Function

    Private Shared Function OpenWizard(ByVal oRunner As FormRunner) As frmDups
        ' Post, as the wizard is modal; WaitFor then returns it once it is shown.
        oRunner.Post(Sub() oRunner.Form.ToolStripMenuItem_Duplicate_Files_Wizard.PerformClick())
        Return oRunner.WaitFor(Of frmDups)()
    End Function

    Private Shared Function Column(ByVal oRunner As FormRunner, ByVal oDups As frmDups, ByVal index As Integer) As String()
        ' Reads one column of every grid row as strings; column 1 holds the file name.
        Return oRunner.Invoke(Function() oDups.DataGridView_Dups.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(index).Value)).ToArray())
    End Function

    ''' <summary>
    ''' Whether a GalnoTor started on this data folder still runs. Mono names it after its runtime,
    ''' so it is found by its arguments.
    ''' </summary>
    Private Shared Function GalnoTorRuns() As Boolean
        ' The data path goes into the helper's /P: argument with each space written as "%+%", so
        ' the search looks for that form.
        Dim sArgument As String = "/P:" & FormRunner.DataPath.Replace(" ", "%+%")
        ' Each entry of /proc whose cmdline can be read is searched; cmdline separates arguments
        ' with NUL bytes, which Contains passes over.
        For Each sProcess As String In Directory.GetDirectories("/proc")
            Try
                If File.ReadAllText(Path.Combine(sProcess, "cmdline")).Contains(sArgument) Then Return True
            Catch ex As Exception
                ' Not a process, or one that has ended since.
            End Try
        Next
        Return False
    End Function

    <Fact>
    Public Sub MarkedDuplicatesAreDeletedThroughGalnoTor()
        FormRunner.Reset(True)
        Using oRunner As New FormRunner()
            ' Handed out of order, yet the grid lists the files sorted by name.
            HandDuplicates(oRunner, "c.txt", "a.txt", "b.txt")
            Dim oDups As frmDups = OpenWizard(oRunner)
            Assert.Equal({"a.txt", "b.txt", "c.txt"}, Column(oRunner, oDups, 1))
            Assert.Equal({"Mark For Deletion", "File Name", "File Path", "File Size in Bytes", "File Date"},
                         oRunner.Invoke(Function() oDups.DataGridView_Dups.Columns.Cast(Of DataGridViewColumn)().Take(5).Select(Function(c) c.HeaderText).ToArray()))
            Assert.StartsWith("3 Duplicated Files Found", oRunner.Invoke(Function() oDups.Label_Status.Text))
            oRunner.Invoke(Sub()
                               ' After the sort rows 0 and 1 are a.txt and b.txt, so c.txt is the
                               ' one left unmarked.
                               oDups.DataGridView_Dups.Rows(0).Cells(0).Value = True
                               oDups.DataGridView_Dups.Rows(1).Cells(0).Value = True
                           End Sub)
            oRunner.Post(Sub() oDups.Button_OK.PerformClick())

            ' A new cldata on each try rereads the file; the last Dup_Files row marked Processed
            ' is taken as the helper's result.
            oRunner.WaitUntil(Function()
                                  Dim oData As New cldata
                                  oData.Open(FormRunner.DataPath, "bhdc.bh")
                                  Dim oSet As clDataSet = oData.GetDataSet("Dup_Files")
                                  Return oSet IsNot Nothing AndAlso oSet.LastRow() AndAlso oSet.getField("Processed") = "True"
                              End Function, "GalnoTor's result")
            Assert.False(File.Exists(Path.Combine(sFolder, "a.txt")) OrElse File.Exists(Path.Combine(sFolder, "b.txt")))
            Assert.True(File.Exists(Path.Combine(sFolder, "c.txt")))

            ' Opening the wizard again lists only c.txt, so the deleted files have left colDups.
            oDups = OpenWizard(oRunner)
            Assert.Equal({"c.txt"}, Column(oRunner, oDups, 1))
            oRunner.Invoke(Sub() oDups.Button_Cancel.PerformClick())
        End Using
    End Sub

    <Fact>
    Public Sub SummaryBalloonOpensTheWizardAndViewOpensTheSelectedFile()
        FormRunner.Reset(True)
        Using oRunner As New FormRunner()
            HandDuplicates(oRunner, "b.txt", "a.txt")
            ' The Tag holds the balloon's text; the private click handler is then called through
            ' reflection with no sender.
            oRunner.Invoke(Sub() oRunner.Form.NotifyIcon_AppRunning.Tag = "Duplicated Files Found: 2 Click Here to View")
            oRunner.Post(Sub() GetType(frmMain).GetMethod("NotifyIcon_AppRunning_BalloonTipClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oRunner.Form, {Nothing, EventArgs.Empty}))
            Dim oDups As frmDups = oRunner.WaitFor(Of frmDups)()
            Assert.Equal({"a.txt", "b.txt"}, Column(oRunner, oDups, 1))
            oRunner.Invoke(Sub() oDups.DataGridView_Dups.Rows(1).Selected = True)
            ' View hands the selected row's full path to xdg-open, whose script writes it to
            ' ToolLog.
            oRunner.Post(Sub() oDups.ToolStripMenuItem_View.PerformClick())
            oRunner.WaitUntil(Function() File.ReadAllText(FormRunner.ToolLog) <> "", "xdg-open")
            Assert.Equal(Path.Combine(sFolder, "b.txt"), File.ReadAllText(FormRunner.ToolLog).Trim())
            oRunner.Invoke(Sub() oDups.Button_Cancel.PerformClick())
        End Using
    End Sub

    <Fact>
    Public Sub OkWithNothingMarkedKeepsEveryFile()
        FormRunner.Reset(True)
        Using oRunner As New FormRunner()
            Dim colDups As Collection = HandDuplicates(oRunner, "b.txt", "a.txt")
            Dim oDups As frmDups = OpenWizard(oRunner)
            oRunner.Post(Sub() oDups.Button_OK.PerformClick())
            ' The Settings item enabled again is taken as the wizard's end.
            oRunner.WaitUntil(Function() oRunner.Form.ToolStripMenuItem_Settings.Enabled, "the wizard's end")
            ' OK starts GalnoTor even with nothing marked, and it rewrites the data file as it ends.
            oRunner.WaitUntil(Function() Not GalnoTorRuns(), "GalnoTor's end")
            ' Nothing leaves colDups or the disk, and with no Dup_Files set in the data file
            ' nothing was logged either.
            Assert.Equal(2, colDups.Count)
            Assert.True(File.Exists(Path.Combine(sFolder, "a.txt")) AndAlso File.Exists(Path.Combine(sFolder, "b.txt")))
            Dim oData As New cldata
            Assert.True(oData.Open(FormRunner.DataPath, "bhdc.bh"))
            Assert.Null(oData.GetDataSet("Dup_Files"))
        End Using
    End Sub

    <Fact>
    Public Sub SortCollectionOrdersByThePropertyAndKeepsTheKeys()
        ' Makes a frmMain without running its constructor, so no window is built; SortCollection
        ' is then called on it through reflection.
        Dim oMain As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frmMain))
        Dim oSort As MethodInfo = GetType(frmMain).GetMethod("SortCollection", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim colFiles As New Collection
        For Each sName As String In {"b", "c", "a"}
            colFiles.Add(New cMyFile(sName, "/dups/" & sName, 1, Date.Now, ""), "/dups/" & sName)
        Next
        ' The arguments are the collection, the property to sort by, True for ascending, and the
        ' property whose value becomes each item's key again, so lookups by path still work after
        ' the sort.
        oSort.Invoke(oMain, {colFiles, "FileName", True, "FilePath"})
        Assert.Equal({"a", "b", "c"}, colFiles.Cast(Of cMyFile)().Select(Function(f) f.FileName))
        Assert.True({"a", "b", "c"}.All(Function(n) colFiles.Contains("/dups/" & n)))
        ' False sorts the other way, and the item under key "/dups/b" is still b.txt.
        oSort.Invoke(oMain, {colFiles, "FileName", False, "FilePath"})
        Assert.Equal({"c", "b", "a"}, colFiles.Cast(Of cMyFile)().Select(Function(f) f.FileName))
        Assert.Equal("b", CType(colFiles("/dups/b"), cMyFile).FileName)
    End Sub

End Class
