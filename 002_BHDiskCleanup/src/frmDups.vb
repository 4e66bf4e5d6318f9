''' <summary>
''' Shows the duplicate files passed in by the caller in a grid and lets the user tick the ones to
''' remove. On OK, each ticked path is written to the "Dup_Files" data set in the registration's
''' data file. When the OS major version is above 5 and the process is admin or can elevate, those
''' rows are only marked unprocessed and GalnoTor.exe is started to do the deleting. Otherwise each
''' file is deleted here and its result is stored. A double click or the View menu item opens a file
''' with its associated application. colDups is the caller's own Collection object, so removals made
''' here show up there too.
''' </summary>
Public Class frmDups

    ''' <summary>
    ''' Serves as the grid's data source, and ticked files are removed from it by key.
    ''' </summary>
    Private colDups As Collection
    ''' <summary>
    ''' Supplies DataFilePath and DataFile, which give the location of the data file that is written
    ''' before the helper starts.
    ''' </summary>
    Private oReg As Product_Registration.clReg

#Region "Constructor"

    Public Sub New(ByRef colDupFiles As Collection, ByRef reg As Product_Registration.clReg)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        colDups = colDupFiles
        oReg = reg
        Me.Text = My.Application.Info.Title & " - Dupicate File Clean Up"

    End Sub

#End Region 'Constructor

#Region "Form Contr"
    Private Sub frmDups_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Binding to the Collection makes the grid build its columns from the item properties. The
        ' Select renames the four known columns and makes them read-only and unsortable, leaving
        ' any other column editable.
        DataGridView_Dups.DataSource = colDups

        For Each Column As DataGridViewColumn In DataGridView_Dups.Columns
            Select Case Column.HeaderText
                Case "FileName"
                    Column.HeaderText = "File Name"
                    Column.ReadOnly = True
                    Column.SortMode = DataGridViewColumnSortMode.NotSortable
                    Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                Case "FilePath"
                    Column.HeaderText = "File Path"
                    Column.ReadOnly = True
                    Column.SortMode = DataGridViewColumnSortMode.NotSortable
                    ' Fill gives the path all the width left over by the other columns.
                    Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                Case "FileSize"
                    Column.HeaderText = "File Size in Bytes"
                    Column.ReadOnly = True
                    Column.SortMode = DataGridViewColumnSortMode.NotSortable
                    Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                Case "FileDate"
                    Column.HeaderText = "File Date"
                    Column.ReadOnly = True
                    Column.SortMode = DataGridViewColumnSortMode.NotSortable
                    Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            End Select
        Next

        Me.Button_Cancel.AccessibleDescription = "Click Here to Cancel and Close ..."
        Me.Button_OK.AccessibleDescription = "Click Here to Delete Selected Duplicate Files and Close ..."
        ' The count is taken once, before any file is removed from colDups.
        Me.Label_Status.Text = colDups.Count & " Duplicated Files Found, Check the Files to Delete and then Click ""OK""." & vbCrLf & "To View a file, Right Mouse Click on it and Select ""View""."

    End Sub
#End Region 'Form Contr

#Region "Private Methods"

    ''' <summary>
    ''' Starts the helper without waiting for it, so the data set must already be saved when this is
    ''' called; deleteSelectedFiles saves in its Finally before calling here.
    ''' </summary>
    Private Sub deleteFiles()

        Try

            Dim oProcess As New Process()
            oProcess.StartInfo.FileName = "GalnoTor.exe"
            ' Example: DataFilePath C:\My Data and DataFile x.dat give ###/P:C:\My
            ' Data###/F:x.dat###, and the Replace turns this into
            ' ###/P:C:\My%+%Data###/F:x.dat###, a single argument with no spaces.
            Dim sArgs As String = "###/P:" & _
                                  oReg.DataFilePath & _
                                  "###/F:" & _
                                  oReg.DataFile & _
                                  "###"
            oProcess.StartInfo.Arguments = sArgs.Replace(" ", "%+%")
            oProcess.StartInfo.UseShellExecute = True
            oProcess.Start()

        Catch ex As Exception

            ' A failure to start is only shown to the user and is not passed back, so the caller
            ' carries on as if the helper ran.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the file with whatever the shell associates with it; on Unix the path is quoted so
    ''' that spaces stay in one argument to xdg-open.
    ''' </summary>
    Private Sub displayFile(ByVal path As String)

        Try

            Dim oproc = New Process()
            Dim oPSI As New ProcessStartInfo(path)
            ' Mono's shell execute does not hand a document on to xdg-open, so it is started by name there.
            If Environment.OSVersion.Platform = PlatformID.Unix Then oPSI = New ProcessStartInfo("xdg-open", """" & path & """")

            oPSI.UseShellExecute = True
            oPSI.WindowStyle = ProcessWindowStyle.Normal
            oproc.StartInfo = oPSI

            oproc.Start()

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' Gathers the ticked paths and adds one Dup_Files row per path, then either deletes each file
    ''' here or leaves it for the helper.
    ''' </summary>
    Private Sub deleteSelectedFiles()

        Dim colFiles As New Collection
        Dim sDeleteFile As String
        Dim oDataSet As DataStorageModule.clDataSet
        Dim fields() As String
        Dim bIsAdmin, bCanElevate As Boolean

        Try

            ' Both flags are read once, so the per-file choice and the later helper launch use the
            ' same answer.
            bIsAdmin = cAdminRights.IsRunningAsAdmin()
            bCanElevate = cAdminRights.CanElevateToAdmin()

            sDeleteFile = ""

            For Each row As DataGridViewRow In DataGridView_Dups.Rows
                Dim oCell As DataGridViewCell = row.Cells(0)
                ' Column 0 holds the tick and column 2 holds the full path, the same index the
                ' View handlers read.
                If oCell.Value Then
                    oCell = row.Cells(2)
                    sDeleteFile = oCell.Value
                    ' The path is both the item and the key, so a path ticked twice makes Add
                    ' raise; the outer Catch reports this before anything is recorded.
                    colFiles.Add(sDeleteFile, sDeleteFile)
                End If
            Next

            ' With nothing ticked, the data file is not opened, but the helper check at the end
            ' still runs.
            If colFiles.Count > 0 Then

                Dim oData As New DataStorageModule.cldata()
                oDataSet = Nothing

                Try

                    ' open the data base
                    If oData.Open(oReg.DataFilePath, oReg.DataFile) Then

                        ' Reuses the table if it exists; otherwise it creates the table with the
                        ' three fields written below and saves, so the table exists before rows
                        ' are added.
                        oDataSet = oData.GetDataSet("Dup_Files")
                        If oDataSet Is Nothing Then

                            fields = {"FileName", "Processed", "Result"}
                            oDataSet = oData.CreateDataSet("Dup_Files", fields)

                            If oDataSet Is Nothing Then
                                ' Raised to the inner Catch, whose Finally still calls Save.
                                Throw New Exception("Data File is Corrupt!" & vbNewLine & _
                                                    "Please Contact Melravan Consulting.")
                            End If

                            oData.Save()

                        End If

                        For Each sDeleteFile In colFiles

                            oDataSet.AddRow()
                            oDataSet.setField("FileName", sDeleteFile)

                            ' With version above 5 and admin or elevation, the row gets Processed
                            ' False and no Result, leaving the delete to the helper. Otherwise
                            ' Processed ends up True and Result holds either the success text or
                            ' the exception message.
                            If Environment.OSVersion.Version.Major > 5 And (bIsAdmin Or bCanElevate) Then
                                oDataSet.setField("Processed", "False")
                            Else
                                Try
                                    IO.File.Delete(sDeleteFile)
                                    oDataSet.setField("Result", "Deleted Successfully")
                                Catch ex As Exception
                                    oDataSet.setField("Result", ex.Message)
                                Finally
                                    oDataSet.setField("Processed", "True")
                                End Try
                            End If

                            ' Remove from the Collection
                            If colDups.Contains(sDeleteFile) Then
                                ' Contains and Remove work by key, so only items added to colDups
                                ' with their path as key are taken out.
                                colDups.Remove(sDeleteFile)
                            End If

                        Next

                    Else
                        ' Nothing was recorded, so the helper is not started.
                        MsgBox("Data File is Not Found!" & vbNewLine & "Please Contact Melravan Consulting.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        ' Exit Sub still runs both Finally blocks, so Save is called and colFiles
                        ' is cleared.
                        Exit Sub
                    End If


                Catch ex As Exception

                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Finally

                    ' Saving in Finally keeps the rows added before any error, and it happens
                    ' before the helper below is started, so the helper can read them.
                    oData.Save()
                    oDataSet = Nothing
                    oData = Nothing

                End Try

            End If

            ' Same test as the per-file branch, so the helper is launched under the same condition
            ' that left rows with Processed False.
            If Environment.OSVersion.Version.Major > 5 And (bIsAdmin Or bCanElevate) Then
                deleteFiles()
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

        Finally

            colFiles.Clear()

        End Try

    End Sub

#End Region 'Private Methods

#Region "Button Contr"

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        ' The form closes whatever the outcome, because deleteSelectedFiles reports its own
        ' errors.
        deleteSelectedFiles()
        Me.Close()
    End Sub

    Private Sub Button_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel.Click
        Me.Close()
    End Sub

#End Region 'Button Contr

#Region "Menu Contr"

    ''' <summary>
    ''' View Selected File
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Select the View Right Click Menu Item and the File is displayed with
    ''' the Default Associated Application</remarks>
    Private Sub ToolStripMenuItem_View_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_View.Click

        Try

            ' Takes the first selected row, so the file opened depends on the grid selection, not
            ' on where the menu was opened.
            Dim oRow As DataGridViewRow = DataGridView_Dups.SelectedRows.Item(0)

            If oRow Is Nothing Then
                MsgBox("Please Select a File ...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' the full path for the file is in the 3rd colummn - index = 2 
            Dim oCell As DataGridViewCell = oRow.Cells.Item(2)

            If oCell Is Nothing Then
                MsgBox("Please Select a File ...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                ' get the file path at the 3rd column
                Dim sPath As String = oCell.Value
                ' Any error opening the file is reported inside displayFile.
                displayFile(sPath)
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

        End Try

    End Sub

    ''' <summary>
    ''' View Selected File
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Double Clicking the File cell, it is displayed with
    ''' the Default Associated Application</remarks>
    Private Sub DataGridView_Dups_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView_Dups.CellContentDoubleClick

        Try

            ' Uses the first selected row rather than e.RowIndex, so it opens the selected file,
            ' not necessarily the cell that was double-clicked.
            Dim oRow As DataGridViewRow = DataGridView_Dups.SelectedRows.Item(0)

            If oRow Is Nothing Then
                MsgBox("Please Select a File ...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' the full path for the file is in the 3rd colummn - index = 2 
            Dim oCell As DataGridViewCell = oRow.Cells.Item(2)

            If oCell Is Nothing Then
                MsgBox("Please Select a File ...", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else
                ' get the file path at the 3rd column
                Dim sPath As String = oCell.Value
                displayFile(sPath)
            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)

        End Try

    End Sub
#End Region 'Menu Contr

End Class
