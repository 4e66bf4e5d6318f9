Imports System.Globalization
Imports System.Threading

Public Class ResultTextTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so this sets the invariant culture on the running
    ''' thread each time, fixing the AM/PM times and the dot as decimal separator that the expected
    ''' texts use.
    ''' </summary>
    Public Sub New()
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
    End Sub

    <Fact>
    Public Sub ADriveResultGivesItsTimesAndSpacesAroundTheKilobyteThreshold()
        Dim dStart As New Date(2026, 1, 2, 13, 4, 5)
        ' 13:04:05 plus 1:05:09 ends at 14:09:14; free space grows from 1024 to 1536, so 512 bytes
        ' were cleaned, and 1024 itself still shows in Bytes while 1536 shows as 1.50 Kilobytes.
        Dim oResult As New cDriveResults("/", dStart, dStart.Add(New TimeSpan(1, 5, 9)), 1024, 1536)
        Assert.Equal("             Start Time: 1:04:05 PM" & vbNewLine &
                     "               End Time: 2:09:14 PM" & vbNewLine &
                     "               Run Time: 1:05:09" & vbNewLine &
                     "Free Space Before Clean: 1024 Bytes" & vbNewLine &
                     " Free Space After Clean: 1.50 Kilobytes" & vbNewLine &
                     "       Cleaned Up Space: 512 Bytes", oResult.DriveResult)
        ' When free space falls, here from 2048 to 1024, the cleaned space reads 0 Bytes, not a
        ' negative amount.
        Assert.EndsWith("Cleaned Up Space: 0 Bytes", New cDriveResults("/", dStart, dStart, 2048, 1024).DriveResult)
    End Sub

    <Fact>
    Public Sub TheSummaryCountsTheDrivesAndTheirUsedSpaceWithoutAScan()
        Dim oClean As New cCleanDisk({"/"})
        ' Before cleanUpDisk has run the summary holds only the aborted text.
        Assert.Equal("Clean Aborted ...", oClean.TotalOfDrivesResults)
        oClean.cleanUpDisk()
        Dim sLines() As String = Split(oClean.TotalOfDrivesResults, vbNewLine)
        Assert.Equal(5, sLines.Length)
        Assert.Equal("      Disks Cleaned Up: 1", sLines(0))
        Assert.Matches("^    Cleanup Start Time: \d{1,2}:\d\d:\d\d [AP]M$", sLines(1))
        Assert.Equal("      Cleanup Run Time: 0:00:00", sLines(3))
        Assert.Matches("^ Total Space Processed: \d+\.\d\d Gigabytes$", sLines(4))
        Assert.Equal("/", Assert.Single(oClean.DriveResults.Cast(Of cDriveResults)()).DriveLetter)
        ' With no drive checked the program hands on Split("", "*"), a single empty entry.
        Dim oNone As New cCleanDisk(Split("", "*"))
        oNone.cleanUpDisk()
        Assert.StartsWith("      Disks Cleaned Up: 0" & vbNewLine, oNone.TotalOfDrivesResults)
    End Sub

End Class
