Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program through My.MyApplication on a UI thread of its own, so that a test can work
''' frmMain's tray menu from outside and answer the dialogs it opens. The data folder and a
''' cleanmgr and an xdg-open that record their arguments are set up fresh for every test.
''' </summary>
Friend NotInheritable Class FormRunner
    Implements IDisposable

    Public Shared ReadOnly DataPath As String = Application.LocalUserAppDataPath
    Public Shared ReadOnly ToolLog As String = Path.Combine(Path.GetTempPath(), "cleanmgr-test", "tools.log")

    Public Form As frmMain
    Private ReadOnly oThread As Thread
    Private oInvoker As Control

    ''' <summary>
    ''' A fresh data folder holding the shipped data file (and, for a program started before, the
    ''' settings with "/" checked and the duplicate scan off), the login Run key that Windows always
    ''' has, and an empty log of the tools' arguments. The current folder is the program's, as its start needs.
    ''' </summary>
    Public Shared Sub Reset(Optional ByVal startedBefore As Boolean = False)
        Environment.CurrentDirectory = Path.GetDirectoryName(GetType(FormRunner).Assembly.Location)
        If Directory.Exists(DataPath) Then Directory.Delete(DataPath, True)
        Directory.CreateDirectory(DataPath)
        File.Copy("bhdc.bh", Path.Combine(DataPath, "bhdc.bh"))
        If startedBefore Then
            Dim oSettings As New DataStorageModule.clSettings(Path.Combine(DataPath, "settings.xml"))
            oSettings.setValue("Selected_Drives", "*/*")
            oSettings.setValue("Duplicated_File_Types", ".jpg")
            oSettings.setValue("Auto_Run_Every_Hour", "False")
            oSettings.setValue("Check_For_Duplicated_Files", "False")
            oSettings.setValue("Auto_Run_On_Login", "True")
        End If
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()

        Dim sFolder As String = Path.GetDirectoryName(ToolLog)
        Directory.CreateDirectory(sFolder)
        For Each sTool As String In {"cleanmgr", "xdg-open"}
            File.WriteAllText(Path.Combine(sFolder, sTool), "#!/bin/sh" & vbLf & "echo ""$@"" >> """ & ToolLog & """" & vbLf)
            Process.Start("chmod", "+x """ & Path.Combine(sFolder, sTool) & """").WaitForExit()
        Next
        File.WriteAllText(ToolLog, "")
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(sFolder) Then
            Environment.SetEnvironmentVariable("PATH", sFolder & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
    End Sub

    Public Sub New()
        Dim oReady As New ManualResetEvent(False)
        oThread = New Thread(Sub()
                                 oInvoker = New Control()
                                 oInvoker.CreateControl()
                                 oReady.Set()
                                 Call New Global.BH_Disk_Cleanup.My.MyApplication().Run(New String() {})
                             End Sub)
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.IsBackground = True
        oThread.Start()
        oReady.WaitOne()
        Dim dEnd As Date = Now.AddSeconds(60)
        While Form Is Nothing AndAlso Not oThread.Join(100) AndAlso Now < dEnd
            Form = Invoke(Function() Application.OpenForms.OfType(Of frmMain)().FirstOrDefault())
        End While
    End Sub

    Public Sub Invoke(ByVal action As Action)
        oInvoker.Invoke(action)
    End Sub

    Public Function Invoke(Of T)(ByVal func As Func(Of T)) As T
        Return CType(oInvoker.Invoke(func), T)
    End Function

    ''' <summary>
    ''' Starts an action that may open a modal dialog, without waiting for it to end.
    ''' </summary>
    Public Sub Post(ByVal action As Action)
        oInvoker.BeginInvoke(action)
    End Sub

    Public Sub WaitUntil(ByVal condition As Func(Of Boolean), ByVal what As String)
        WaitOnThisThread(Function() Invoke(condition), what)
    End Sub

    ''' <summary>
    ''' Tests the condition on the calling thread every 100 ms, for at most 60 seconds.
    ''' </summary>
    Private Shared Sub WaitOnThisThread(ByVal condition As Func(Of Boolean), ByVal what As String)
        Dim dEnd As Date = Now.AddSeconds(60)
        While Not condition()
            If Now > dEnd Then Throw New TimeoutException("Waited in vain for " & what)
            Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>
    ''' Waits for a shown form of type T, and with the given caption when one is given.
    ''' </summary>
    Public Function WaitFor(Of T As Form)(Optional ByVal caption As String = Nothing) As T
        Dim oFound As T = Nothing
        WaitUntil(Function()
                      oFound = Application.OpenForms.OfType(Of T)().FirstOrDefault(
                          Function(f) f.Visible AndAlso (caption Is Nothing OrElse f.Text = caption))
                      Return oFound IsNot Nothing
                  End Function, If(caption, GetType(T).Name))
        Return oFound
    End Function

    ''' <summary>
    ''' Closes the message box with the given caption.
    ''' </summary>
    Public Sub AnswerMessage(ByVal caption As String)
        Dim oBox As Form = WaitFor(Of Form)(caption)
        Invoke(Sub() oBox.Close())
    End Sub

    Public Function Ended() As Boolean
        Return oThread.Join(30000)
    End Function

    ''' <summary>
    ''' Exit from the tray menu, as a user ends the program. The program has ended once its form is
    ''' disposed: after a start hidden in the tray, Mono's loop on this extra thread misses its quit,
    ''' which the program's own main thread gets, so the thread is left to wait in the background.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If oThread.IsAlive AndAlso Not Form.IsDisposed Then
            ' Dialogs that a failed test left open go first, as an open modal one holds Exit back.
            Invoke(Sub()
                       For Each oOpen As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot Form).ToList()
                           oOpen.Close()
                       Next
                   End Sub)
            Post(Sub() Form.ToolStripMenuItem_Exit.PerformClick())
            ' Read from this thread: an Invoke would never return once the program's thread has ended.
            WaitOnThisThread(Function() Form.IsDisposed, "the end of the program")
        End If
    End Sub

End Class
