' Stand-in for the maker's registration library (Product_Registration) and the licence, update and
' support servers behind it, which cannot be had here. It is not the real service: it keeps the
' trial in force, never registers, finds no update, and hands out the data file shipped beside the
' program as its update server's data file.

Namespace Product_Registration

    Public Class clReg
        Private sAppVersion As String
        Private sDataFilePath As String
        Private sDataFile As String
        Private iTrialDaysLeft As Integer = 0
        Private bMajorFailure As Boolean = False

        ''' <summary>
        ''' The first run records the day the trial starts in the data folder; later runs count
        ''' the days left from it. A record that cannot be kept is a major failure.
        ''' </summary>
        Public Sub New(ByVal productId As Long, ByVal version As String, ByVal product As String, _
                       ByVal dataFilePath As String, ByVal dataFile As String, ByVal trialDays As Integer)
            sAppVersion = version
            sDataFilePath = dataFilePath
            sDataFile = dataFile
            Try
                Dim sRecord As String = IO.Path.Combine(dataFilePath, "trial.dat")
                If Not IO.File.Exists(sRecord) Then
                    IO.Directory.CreateDirectory(dataFilePath)
                    IO.File.WriteAllText(sRecord, Date.Today.ToString("yyyy-MM-dd"))
                End If
                Dim dStart As Date = Date.ParseExact(IO.File.ReadAllText(sRecord).Trim(), "yyyy-MM-dd", _
                                                     Globalization.CultureInfo.InvariantCulture)
                ' A start after today leaves no days, so turning the clock back passes nothing.
                If dStart <= Date.Today Then iTrialDaysLeft = Math.Max(0, trialDays - (Date.Today - dStart).Days)
            Catch ex As Exception
                bMajorFailure = True
            End Try
        End Sub

        Public ReadOnly Property MajorFailure() As Boolean
            Get
                Return bMajorFailure
            End Get
        End Property

        Public ReadOnly Property DataFilePath() As String
            Get
                Return sDataFilePath
            End Get
        End Property

        Public ReadOnly Property DataFile() As String
            Get
                Return sDataFile
            End Get
        End Property

        Public ReadOnly Property AppVersion() As String
            Get
                Return sAppVersion
            End Get
        End Property

        Public ReadOnly Property IsRegistered() As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property RegName() As String
            Get
                Return ""
            End Get
        End Property

        Public ReadOnly Property TrialDaysLeft() As Integer
            Get
                Return iTrialDaysLeft
            End Get
        End Property

        Public ReadOnly Property IsValidTrial() As Boolean
            Get
                Return iTrialDaysLeft > 0
            End Get
        End Property

        ''' <summary>
        ''' Copies the data file shipped beside the program into the data folder; True when it did.
        ''' </summary>
        Public Function checkForUpdatedDataFile(ByVal version As String) As Boolean
            Dim sShipped As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sDataFile)
            If Not IO.File.Exists(sShipped) Then Return False
            IO.Directory.CreateDirectory(sDataFilePath)
            IO.File.Copy(sShipped, IO.Path.Combine(sDataFilePath, sDataFile), True)
            Return True
        End Function

        Public Sub handleError(ByVal ex As Exception)
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error")
        End Sub

        ''' <summary>
        ''' There is no licence server here, so every key is refused.
        ''' </summary>
        Public Sub showRegistrationForm()
            Dim sKey As String = InputBox("Enter your registration key:", "Register")
            If sKey.Length > 0 Then MsgBox("The registration key is not valid.", MsgBoxStyle.Exclamation, "Register")
        End Sub

        Public Function showUpdateForm() As DialogResult
            MsgBox("No update is available. You have the latest version (" & sAppVersion & ").", MsgBoxStyle.Information, "Check for Updates")
            Return DialogResult.Cancel
        End Function

        Public Sub showSupportForm()
            MsgBox("The support service cannot be reached from this stand-in." & vbCrLf & _
                   "Please see the README for help.", MsgBoxStyle.Information, "On-Line Help")
        End Sub
    End Class

End Namespace
