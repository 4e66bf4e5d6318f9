Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Threading


Public Class cCleanDisk

    Private sDupFileExtensionList As String = ""
    Private oErrorMsgs As New Collection
    Private oMasterFileListCol As New Collection
    Private oDupFileListCol As New Collection
    Private oDriveResultCol As New Collection
    Private sCurrentDriveLetter As String = "C:\"
    Private sDrives() As String 'List of all the drives to be processed.
    Private bCheckForDupFiles As Boolean = False
    ''' <summary>
    ''' This is never reset, so it sums over all drives in the run.
    ''' </summary>
    Private lBytesProcessed As Long = 0 'Static value for determine the amount of stace processed on each drive.
    Private oDiskInfo As DriveInfo 'stores the properties of a disk as it is being processed.

    ''' <summary>
    ''' This text remains if cleanUpDisk never finishes.
    ''' </summary>
    Private sTotalDrivesResults As String = "Clean Aborted ..." 'Final results message.
    Private bCleanDisks As Boolean = False 'Flag variable to force sub routine(s) called to bypass execution.

#Region "Public Properties"

    Public ReadOnly Property TotalOfDrivesResults() As String
        Get
            Return sTotalDrivesResults
        End Get
    End Property

    Public ReadOnly Property DriveResults() As Collection 'Collection of sDriveLetter(s) and detailed results of each drive.
        Get
            Return oDriveResultCol
        End Get
    End Property

    Public ReadOnly Property ErrorsExist() As Boolean 'Boolean quick flag to indicate there is one or more errors stored.
        Get
            If oErrorMsgs.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    Public ReadOnly Property ErrorMesseges() As Collection 'Collection of exceptions that occured during the cleanup of different drives.
        Get
            Return oErrorMsgs
        End Get
    End Property

    Public ReadOnly Property CurrentDriveLetter() As String 'Identical to the current sCurrentDriveLetter but better for external use.
        Get
            Return sCurrentDriveLetter
        End Get
    End Property

    Public ReadOnly Property SpaceProcessed() As String
        Get
            Return spaceCalc(lBytesProcessed) 'Estimated total disk space processed so far.

        End Get
    End Property

    Public ReadOnly Property DuplicateFiles() As Collection
        Get
            Return oDupFileListCol 'A collection of duplicate files found.
        End Get
    End Property

#End Region

    Public Sub cleanUpDisk()
        Dim dStartTimeTotal As DateTime = Now
        Dim dEndTimeTotal As DateTime = Now
        Dim dStartTimeEachDisk As DateTime = Now
        Dim lBeforeDiskCleanSpace As Long = 0
        Dim bRunClearMngr As Boolean = True

        ' The field itself is the loop variable, so CurrentDriveLetter reports the drive being
        ' processed while the loop runs.
        For Each sCurrentDriveLetter In sDrives
            ' The single empty entry handed on when no drive is checked names no drive.
            If sCurrentDriveLetter = "" Then Continue For
            dStartTimeEachDisk = Now
            oDiskInfo = New DriveInfo(sCurrentDriveLetter)
            ' Free space is read before cleanmgr runs, so its effect on this drive falls between
            ' the before and after values.
            lBeforeDiskCleanSpace = oDiskInfo.AvailableFreeSpace
            ' cleanmgr runs at most once, during the first drive. Later drives only get the
            ' duplicate scan or the used-space count.
            If bCleanDisks And bRunClearMngr Then
                cleanDisk()
                bRunClearMngr = False
            End If

            If bCheckForDupFiles = True Then
                processFiles(sCurrentDriveLetter)
            Else
                ' Without a file scan, the used space of the drive (total minus free) counts as
                ' processed.
                lBytesProcessed += oDiskInfo.TotalSize - oDiskInfo.AvailableFreeSpace
            End If

            'Collect the results of each drive processed.
            oDriveResultCol.Add(New cDriveResults(sCurrentDriveLetter, dStartTimeEachDisk, Now, lBeforeDiskCleanSpace, oDiskInfo.AvailableFreeSpace), sCurrentDriveLetter)
        Next

        dEndTimeTotal = Now
        Dim totalRunTime = dEndTimeTotal - dStartTimeTotal
        ' Example: 1 hour, 5 minutes, 9 seconds gives "1:05:09".
        Dim TotalDrivesRunTime As String = String.Format("{0:0}:{1:00}:{2:00}", totalRunTime.Hours, totalRunTime.Minutes, totalRunTime.Seconds)

        sTotalDrivesResults = "      Disks Cleaned Up: " & oDriveResultCol.Count
        sTotalDrivesResults &= vbNewLine & "    Cleanup Start Time: " & Format(dStartTimeTotal, "h:mm:ss tt")
        sTotalDrivesResults &= vbNewLine & "      Cleanup End Time: " & Format(dEndTimeTotal, "h:mm:ss tt")
        sTotalDrivesResults &= vbNewLine & "      Cleanup Run Time: " & TotalDrivesRunTime
        sTotalDrivesResults &= vbNewLine & " Total Space Processed: " & spaceCalc(lBytesProcessed)
        ' These counts appear only when a duplicate scan added files.
        If oMasterFileListCol.Count > 0 Then sTotalDrivesResults &= vbNewLine & " Total Files Processed: " & oMasterFileListCol.Count
        If oDupFileListCol.Count > 0 Then sTotalDrivesResults &= vbNewLine & "Duplicated Files Found: " & oDupFileListCol.Count & " Click Here to View"

    End Sub

    Private Sub cleanDisk()

        Try
            Dim cleanmgr As New Process 'Create a new class instance to use to run the windows clear manager.
            Dim psi As New ProcessStartInfo("cleanmgr") 'Create the process object that needs to be executed.
            psi.UseShellExecute = True 'Ensure that one process does not get carried over to the other instance(Move on to the next drive with carrying the cleanmgr from one to the next).
            psi.WindowStyle = ProcessWindowStyle.Hidden 'To make the app window run in the background. The cmd window that runs is always hidden no matter what you choose.
            psi.Arguments = "/sagerun:6666" 'Uses the Clear Manager options that we configured the first time using the clearmgr GUI.
            cleanmgr.StartInfo = psi
            cleanmgr.Start()
            ' This blocks until cleanmgr exits, so the free space read afterwards for this drive
            ' includes its work.
            cleanmgr.WaitForExit()
            cleanmgr.Dispose()

        Catch ex As Exception
            ' A failure to start cleanmgr is recorded and processing of the drives continues.
            oErrorMsgs.Add(ex, oErrorMsgs.Count)
        End Try

    End Sub

    ''' <summary>
    ''' The thresholds are strict. 1024 bytes gives "1024 Bytes", 1536 gives "1.50 Kilobytes", and
    ''' zero or negative gives "0 Bytes".
    ''' </summary>
    Private Function spaceCalc(ByVal spaceInBytes As Long) As String
        If spaceInBytes > 0 Then
            Select Case spaceInBytes
                Case Is > 1073741824
                    Return Format(spaceInBytes / 1073741824, "0.00") & " Gigabytes"
                Case Is > 1048576
                    Return Format(spaceInBytes / 1048576, "0.00") & " Megabytes"
                Case Is > 1024
                    Return Format(spaceInBytes / 1024, "0.00") & " Kilobytes"
                Case Else
                    Return spaceInBytes & " Bytes"
            End Select
        Else
            Return "0 Bytes"
        End If

    End Function

    Private Sub processFiles(ByVal path As String)

        Dim directory As New DirectoryInfo(path)
        Dim files As FileInfo()
        Dim subDirs As DirectoryInfo()
        Dim sFileKey As String
        Dim oFileInfo As cMyFile

        Try
            If CanReadFrom(directory) Then
                files = directory.GetFiles("*.*")

                For Each oFile As FileInfo In files
                    Try
                        lBytesProcessed += oFile.Length 'Add file size to the total space of processed files.

                        ' The key is the lower-cased name plus the size. For example, "Report.DOC"
                        ' of 2048 bytes gives "report.doc-2048", so files match by name and size
                        ' only, never by content.
                        sFileKey = oFile.Name.ToLower & "-" & oFile.Length.ToString
                        oFileInfo = Nothing

                        'Determine if the file is already in the master list of files.
                        If oMasterFileListCol.Contains(sFileKey) Then
                            ' Only the first file seen with a key goes into the master list. Later
                            ' files with that key are compared against it and never replace it.
                            oFileInfo = oMasterFileListCol.Item(sFileKey)
                        End If

                        'Does it exist in the master list?
                        If oFileInfo Is Nothing Then
                            'If NO then add the file to the master list and id it as a duplicate with the file name and file size.
                            oMasterFileListCol.Add(New cMyFile(oFile.Name, oFile.FullName, oFile.Length, oFile.LastWriteTimeUtc, oFile.Extension), sFileKey)
                        Else
                            'If Yes then do a couple more checks to make sure that file should be deleted.
                            'Carry out the following actions for anything other than a zip file.
                            If (Not (oFileInfo.FilePath.ToLower.Contains(".zip\") Or oFile.FullName.ToLower.Contains(".zip\"))) Then
                                'Does the file extension exist in our programmed list of extensions to look for duplicates or does the file extension have a value?
                                If sDupFileExtensionList.Contains(oFileInfo.FileExtension.ToLower) And oFile.Extension.Length > 0 Then
                                    'Process when the file into the duplicate list if it has an extension or if the file extension exists in our list of extensions that need to be cleaned.
                                    If Not oDupFileListCol.Contains(oFileInfo.FilePath) Then oDupFileListCol.Add(oFileInfo, oFileInfo.FilePath)
                                    oDupFileListCol.Add(New cMyFile(oFile.Name, oFile.FullName, oFile.Length, oFile.LastWriteTimeUtc, oFile.Extension), oFile.FullName)
                                End If

                            End If
                        End If

                    Catch ex As Exception
                        ' A failure on one file is recorded and the loop moves on to the next
                        ' file.
                        oErrorMsgs.Add(ex, oErrorMsgs.Count)
                    End Try
                Next

                ' Subdirectories are walked only after all files in this folder. A folder that
                ' fails CanReadFrom is skipped with its whole subtree and no error is recorded.
                subDirs = directory.GetDirectories
                For Each dir As DirectoryInfo In subDirs
                    processFiles(dir.FullName)
                Next

            End If

        Catch ex As Exception
            ' Errors are keyed by the current count, giving "0", "1", "2" and so on. The keys stay
            ' unique as long as no entry is removed.
            oErrorMsgs.Add(ex, oErrorMsgs.Count)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a rule for the user or one of their roles allows ReadData and no such
    ''' rule denies Read or ReadData. Inherited rules are included.
    ''' </summary>
    Private Function CanReadFrom(ByVal dirInfo As DirectoryInfo) As Boolean

        Dim dSecurity As DirectorySecurity = dirInfo.GetAccessControl()
        Dim arrAuthoRuleCol As AuthorizationRuleCollection = dSecurity.GetAccessRules(True, True, GetType(SecurityIdentifier))
        Dim curUser As WindowsIdentity = WindowsIdentity.GetCurrent
        Dim bReadDenied As Boolean = False
        Dim bReadAllowed As Boolean = False

        Dim currentPrincipal As WindowsPrincipal = Thread.CurrentPrincipal

        For i As Integer = 0 To arrAuthoRuleCol.Count - 1
            Dim rule As FileSystemAccessRule = arrAuthoRuleCol.Item(i)
            If curUser.User.Equals(rule.IdentityReference) Or currentPrincipal.IsInRole(rule.IdentityReference) Then
                If rule.AccessControlType.Equals(System.Security.AccessControl.AccessControlType.Deny) Then
                    If (rule.FileSystemRights And FileSystemRights.Read) = FileSystemRights.Read Then bReadDenied = True
                    If (rule.FileSystemRights And FileSystemRights.ReadData) = FileSystemRights.ReadData Then bReadDenied = True
                ElseIf rule.AccessControlType.Equals(System.Security.AccessControl.AccessControlType.Allow) Then
                    If (rule.FileSystemRights And FileSystemRights.ReadData) = FileSystemRights.ReadData Then bReadAllowed = True
                End If

            End If
        Next

        If bReadAllowed And Not bReadDenied Then
            Return True
        Else
            Return False
        End If

    End Function


#Region "Class Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' driveLetters must hold at least one entry, because the first one is read right away.
    ''' </summary>
    Public Sub New(ByVal driveLetters() As String, Optional ByVal cleanDisks As Boolean = False, _
                   Optional ByVal checkForDupFiles As Boolean = False, Optional ByVal dupFileExtensionList As String = "")

        sDrives = driveLetters
        sCurrentDriveLetter = sDrives(0)
        bCleanDisks = cleanDisks
        bCheckForDupFiles = checkForDupFiles
        ' The list is lower-cased here, and extensions are lower-cased before each comparison.
        sDupFileExtensionList = dupFileExtensionList.ToLower

    End Sub

#End Region

End Class

''' <summary>
''' Timing and free space for one drive. The drive letter is also its key in DriveResults.
''' </summary>
Public Class cDriveResults
    Private sDriveLetter As String = ""
    Private dStartTime As Date = Now
    Private dEndTime As Date = Now
    Private dRunTime As TimeSpan
    Private lCleanedUpSpace As Long = 0
    Private lBeforeFreeSpace As Long = 0
    Private lAfterFreeSpace As Long = 0
    Private bViewed As Boolean = False

    Public Property Viewed() As Boolean
        Get
            Return bViewed
        End Get
        Set(ByVal value As Boolean)
            bViewed = value
        End Set
    End Property

    Public ReadOnly Property DriveLetter() As String
        Get
            Return sDriveLetter
        End Get
    End Property

    Public ReadOnly Property DriveResult() As String
        Get
            Dim sSingleDrives As String
            Dim sRunTime = String.Format("{0:0}:{1:00}:{2:00}", dRunTime.Hours, dRunTime.Minutes, dRunTime.Seconds)
            sSingleDrives = "             Start Time: " & Format(dStartTime, "h:mm:ss tt")
            sSingleDrives &= vbNewLine & "               End Time: " & Format(dEndTime, "h:mm:ss tt")
            sSingleDrives &= vbNewLine & "               Run Time: " & sRunTime
            sSingleDrives &= vbNewLine & "Free Space Before Clean: " & spaceCalc(lBeforeFreeSpace)
            sSingleDrives &= vbNewLine & " Free Space After Clean: " & spaceCalc(lAfterFreeSpace)
            sSingleDrives &= vbNewLine & "       Cleaned Up Space: " & spaceCalc(lCleanedUpSpace)

            Return sSingleDrives

        End Get
    End Property

    ''' <summary>
    ''' Same rules as the copy in cCleanDisk. 1536 gives "1.50 Kilobytes", and zero or negative
    ''' gives "0 Bytes".
    ''' </summary>
    Private Function spaceCalc(ByVal spaceInBytes As Long) As String
        If spaceInBytes > 0 Then
            Select Case spaceInBytes
                Case Is > 1073741824
                    Return Format(spaceInBytes / 1073741824, "0.00") & " Gigabytes"
                Case Is > 1048576
                    Return Format(spaceInBytes / 1048576, "0.00") & " Megabytes"
                Case Is > 1024
                    Return Format(spaceInBytes / 1024, "0.00") & " Kilobytes"
                Case Else
                    Return spaceInBytes & " Bytes"
            End Select
        Else
            Return "0 Bytes"
        End If

    End Function


#Region "Class Constructors"

    Public Sub New(ByVal driveLetter As String, ByVal startTime As DateTime, ByVal endTime As DateTime, _
                     ByVal beforeFreeSpace As Long, ByVal afterFreeSpace As Long)

        sDriveLetter = driveLetter
        dStartTime = startTime
        dEndTime = endTime
        ' Run time and cleaned space are fixed when the object is built and never recomputed.
        dRunTime = endTime - startTime
        lBeforeFreeSpace = beforeFreeSpace
        lAfterFreeSpace = afterFreeSpace
        lCleanedUpSpace = afterFreeSpace - beforeFreeSpace

    End Sub

#End Region

End Class

''' <summary>
''' A snapshot of one file's name, path, size, UTC last-write time and extension, taken at scan
''' time.
''' </summary>
Public Class cMyFile
    Private sFileName As String
    Private sFilePath As String
    Private lFileSize As Long
    Private dFileDate As DateTime
    Private sFileExtension As String

#Region "Public Properties"

    Public ReadOnly Property FileName() As String
        Get
            Return sFileName
        End Get
    End Property

    Public ReadOnly Property FilePath() As String
        Get
            Return sFilePath
        End Get
    End Property

    Public ReadOnly Property FileSize() As Long
        Get
            Return lFileSize
        End Get
    End Property

    Public ReadOnly Property FileDate() As DateTime
        Get
            Return dFileDate
        End Get
    End Property

    Public ReadOnly Property FileExtension() As String
        Get
            Return sFileExtension
        End Get
    End Property

#End Region

#Region "Class Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal fileName As String, ByVal filePath As String, ByVal fileSize As Long, _
                   ByVal fileDate As DateTime, ByVal fileExtension As String)

        sFileName = fileName
        sFilePath = filePath
        lFileSize = fileSize
        dFileDate = fileDate
        sFileExtension = fileExtension

    End Sub

#End Region

End Class
