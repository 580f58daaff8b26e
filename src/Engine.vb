''' <summary>
''' Runs four long file jobs between the Dropbox folder and the documents folder on BackgroundWorker
''' threads: wiping the whole Dropbox tree and rebuilding the documents folder tree inside it,
''' deleting only the files under Dropbox, and copying the Dropbox folders and files back into
''' documents. Each starter sets up the main form's progress bar and stop button, records the active
''' job in StopMode, and starts its worker, so StopAction can cancel the right one. The full wipe
''' chains into the folder rebuild through its completed handler, while the other workers end in
''' ClearUp, which reports a stop or the worker's Result text. Paths move between the two roots by
''' cutting the source root's length off the front of a full path and prepending the other root.
''' </summary>
Module Engine

#Region "Enum"
    Public Enum StopOptions
        DeleteDropboxFull
        DeleteDropboxContentsOnly
        CopyFoldersToDropbox
        CopyDropboxToArchive
    End Enum
#End Region

#Region "Declarations"
    ''' <summary>
    ''' Holds only the most recently started job. Starting a job whose worker is still busy makes
    ''' RunWorkerAsync throw InvalidOperationException.
    ''' </summary>
    Private StopMode As StopOptions
    ''' <summary>
    ''' The full-delete and folder-copy workers have progress reporting off, so calling
    ''' ReportProgress on them would throw. Their starters therefore use a Marquee bar instead of
    ''' percentages.
    ''' </summary>
    Public WithEvents W_DeleteDropboxFull As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = False}
    Public WithEvents W_DeleteDropboxContentsOnly As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = True}
    Public WithEvents W_CopyFoldersToDropbox As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = False}
    Public WithEvents W_CopyDropboxToArchive As New System.ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = True}
#End Region

#Region "Subs"

    Public Sub DeleteDropboxFull()
        main.progressB.Style = ProgressBarStyle.Marquee
        main.progressB.Value = 0
        main.progressB.Show()
        main.stopB.Show()
        StopMode = StopOptions.DeleteDropboxFull
        W_DeleteDropboxFull.RunWorkerAsync()
    End Sub

    Public Sub DeleteDropboxContentsOnly()
        main.progressB.Style = ProgressBarStyle.Continuous
        main.progressB.Value = 0
        main.progressB.Show()
        main.stopB.Show()
        StopMode = StopOptions.DeleteDropboxContentsOnly
        W_DeleteDropboxContentsOnly.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Also runs whenever the full delete worker completes, so a full wipe is followed by
    ''' rebuilding the archive's folder tree, unless it was stopped or failed. The progress bar and
    ''' stop button stay visible between the two steps.
    ''' </summary>
    Public Sub CopyFoldersToDropbox(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles W_DeleteDropboxFull.RunWorkerCompleted
        If e.Cancelled Then ClearUp(sender, e) : Exit Sub
        main.progressB.Style = ProgressBarStyle.Marquee
        main.progressB.Show()
        main.stopB.Show()
        StopMode = StopOptions.CopyFoldersToDropbox
        W_CopyFoldersToDropbox.RunWorkerAsync()
    End Sub
    Public Sub CopyDropboxToArchive()
        main.progressB.Style = ProgressBarStyle.Continuous
        ' Starts at 10 because the worker's reports run from 10 to 40 for folders and from 40 to
        ' 100 for files.
        main.progressB.Value = 10
        main.progressB.Show()
        main.stopB.Show()
        StopMode = StopOptions.CopyDropboxToArchive
        W_CopyDropboxToArchive.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' CancelAsync only sets CancellationPending, and the worker keeps running until its next
    ''' check. The controls hide at once, and ClearUp or the chain handler runs when the worker
    ''' really finishes.
    ''' </summary>
    Public Sub StopAction()
        Select Case StopMode
            Case StopOptions.DeleteDropboxFull
                W_DeleteDropboxFull.CancelAsync()
            Case StopOptions.DeleteDropboxContentsOnly
                W_DeleteDropboxContentsOnly.CancelAsync()
            Case StopOptions.CopyDropboxToArchive
                W_CopyDropboxToArchive.CancelAsync()
            Case StopOptions.CopyFoldersToDropbox
                W_CopyFoldersToDropbox.CancelAsync()
        End Select
        main.progressB.Hide()
        main.stopB.Hide()
    End Sub

    ''' <summary>
    ''' The full delete worker is left out of this handler on purpose. Its completion starts the
    ''' folder rebuild instead of ending the operation, and comes here only when it was stopped
    ''' or failed.
    ''' </summary>
    Public Sub ClearUp(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles W_CopyDropboxToArchive.RunWorkerCompleted, W_CopyFoldersToDropbox.RunWorkerCompleted, W_DeleteDropboxContentsOnly.RunWorkerCompleted
        main.progressB.Hide()
        main.stopB.Hide()
        ' Cancelled is also true when a DoWork handler set e.Cancel after catching an error, so
        ' that case shows this message too.
        If e.Cancelled Then
            MsgBox("Operation stopped.", MsgBoxStyle.Information)
        ElseIf Not IsNothing(e.Result) Then
            MsgBox(e.Result)
        End If
    End Sub

    Public Sub ShowProgress(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles W_DeleteDropboxContentsOnly.ProgressChanged, W_CopyDropboxToArchive.ProgressChanged
        ' Callers pass percentages computed with "/", a floating-point division, which VB rounds
        ' to Integer (to even on .5). For example, 1 of 3 files gives 33.33, which becomes 33, and
        ' the values stay within the bar's 0 to 100 range.
        main.progressB.Value = e.ProgressPercentage
    End Sub

#End Region

#Region "Delete dropbox - all files and folders"
    Public Sub W_DeleteDropboxFull_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles W_DeleteDropboxFull.DoWork
        System.Threading.Thread.Sleep(600)
        Try
            ' DeleteDirFull removes the root folder itself. It is recreated empty only if no stop
            ' was requested, so a stopped wipe can leave a partly deleted tree and no chained
            ' rebuild.
            DeleteDirFull(SettingsController.DropboxPath)
            If W_DeleteDropboxFull.CancellationPending Then e.Cancel = True : Exit Sub
            System.IO.Directory.CreateDirectory(SettingsController.DropboxPath)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
            ' Marks the run as cancelled so CopyFoldersToDropbox skips the rebuild and hands over
            ' to ClearUp, which then also shows "Operation stopped." after this error box.
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Works depth-first: files, then each subfolder, then the folder itself. Directory.Delete
    ''' without the recursive flag succeeds only on an empty folder. After a stop, every level
    ''' returns early, and parents skip their own deletion at the check before Directory.Delete.
    ''' </summary>
    Public Sub DeleteDirFull(ByVal Dirpath As String)
        Dim s As String
        If W_DeleteDropboxFull.CancellationPending Then Exit Sub
        For Each s In System.IO.Directory.GetFiles(Dirpath)
            If W_DeleteDropboxFull.CancellationPending Then Exit Sub
            System.IO.File.Delete(s)
        Next
        For Each s In System.IO.Directory.GetDirectories(Dirpath)
            DeleteDirFull(s)
        Next
        If W_DeleteDropboxFull.CancellationPending Then Exit Sub
        System.IO.Directory.Delete(Dirpath)
    End Sub

#End Region

#Region "Delete all files from dropbox folders in tree"
    Public Sub W_DeleteDropboxContentsOnly_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles W_DeleteDropboxContentsOnly.DoWork
        System.Threading.Thread.Sleep(600)
        Dim xFileCounter As Integer
        Dim xFileList As New List(Of String)
        ' Every file is listed first so the total is known before any deletion and the percentage
        ' can be computed.
        AddFilesToList(SettingsController.DropboxPath, xFileList)
        Dim xItems As Integer = xFileList.Count
        xFileCounter = 0
        For Each xFile As String In xFileList
            ' If a stop arrives while listing, this first check catches it. With an empty list the
            ' loop never runs and the result reads as 0 files deleted.
            If W_DeleteDropboxContentsOnly.CancellationPending Then e.Cancel = True : Exit Sub
            xFileCounter += 1
            ' With 3 files the reports are 33, 67 and 100. An empty list never reaches this line,
            ' so the division by zero cannot happen.
            W_DeleteDropboxContentsOnly.ReportProgress((xFileCounter * 100) / xItems)
            System.IO.File.Delete(xFile)
        Next
        e.Result = "Deleted " & xItems & " files from the Dropbox folders"
    End Sub

    ''' <summary>
    ''' Collects file paths only. Folders are walked but never added, so they survive the deletion
    ''' loop.
    ''' </summary>
    Public Sub AddFilesToList(ByVal Dirpath As String, ByVal fileList As List(Of String))
        Dim s As String
        For Each s In System.IO.Directory.GetFiles(Dirpath)
            If W_DeleteDropboxContentsOnly.CancellationPending Then Exit Sub
            fileList.Add(s)
        Next
        For Each s In System.IO.Directory.GetDirectories(Dirpath)
            AddFilesToList(s, fileList)
        Next
    End Sub

#End Region

#Region "Recreate all directories in the Dropbox folder"

    Public Sub W_CopyFoldersToDropbox_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles W_CopyFoldersToDropbox.DoWork
        ' The count includes the documents root itself. For example, a root with two subfolders,
        ' one of which has a child, gives 4.
        e.Result = "Copied " & CopyDirToDropbox(SettingsController.DocumentsPath) & " folders to Dropbox!"
    End Sub

    ''' <summary>
    ''' Returns how many folders it created in this subtree. The root maps to DropboxPath followed
    ''' by an empty string, which is the Dropbox root itself. Each subfolder path from
    ''' GetDirectories begins with the parent path, so the Substring prefix holds. For example, with
    ''' DocumentsPath "C:\Docs\", "C:\Docs\Work\A" maps to DropboxPath &amp; "Work\A".
    ''' </summary>
    Public Function CopyDirToDropbox(ByVal Path As String) As Integer
        Dim xItems As Integer = 0
        Dim xDir As String
        Try
            If W_CopyFoldersToDropbox.CancellationPending Then Return xItems
            'recreate the directory in the dropbox folder by substituting a part of the dir name
            System.IO.Directory.CreateDirectory(SettingsController.DropboxPath & Path.Substring(SettingsController.DocumentsPath.Length))
            xItems += 1
            For Each xDir In System.IO.Directory.GetDirectories(Path)
                xItems = xItems + CopyDirToDropbox(xDir)
            Next
            Return xItems
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
            Return xItems
        End Try
    End Function


#End Region

#Region "Copy all files from dropbox folders to documents"
    Public Sub W_CopyDropboxToArchive_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles W_CopyDropboxToArchive.DoWork
        System.Threading.Thread.Sleep(600)
        'redo the dropbox folder tree to the documents folder, then copy the files
        Dim xFileList As New List(Of String)
        Dim xFolderList As New List(Of String)
        ' Folders are listed parent before child and start with the Dropbox root itself. That root
        ' maps to DocumentsPath, so it is counted as copied only if that folder is missing.
        AddToCopyList(SettingsController.DropboxPath, xFileList, xFolderList)
        Dim xItems As Integer = xFileList.Count
        Dim xCopiedFiles As Integer = 0
        Dim xFileCounter As Integer = 0
        Dim xFolders As Integer = xFolderList.Count
        Dim xCopiedFolders As Integer = 0
        Dim xCycleCounter As Integer = 0
        Dim IgnoreExisting As Boolean = False
        Dim IgnoreAll As Boolean = False
        For Each xFolder As String In xFolderList
            If W_CopyDropboxToArchive.CancellationPending Then e.Cancel = True : Exit Sub
            xCycleCounter = xCycleCounter + 1
            ' Folders fill 10 to 40. With 3 folders the reports are 20, 30 and 40. The list always
            ' holds at least the root, so xFolders is never zero.
            W_CopyDropboxToArchive.ReportProgress(10 + ((xCycleCounter * 30) / xFolders))
            If Not System.IO.Directory.Exists(SettingsController.DocumentsPath & xFolder.Substring(SettingsController.DropboxPath.Length)) Then
                xCopiedFolders = xCopiedFolders + 1
                System.IO.Directory.CreateDirectory(SettingsController.DocumentsPath & xFolder.Substring(SettingsController.DropboxPath.Length))
            End If
        Next

        For Each xFileSource As String In xFileList
            If W_CopyDropboxToArchive.CancellationPending Then e.Cancel = True : Exit Sub
            xFileCounter += 1
            ' Files fill 40 to 100. With 4 files the reports are 55, 70, 85 and 100.
            W_CopyDropboxToArchive.ReportProgress(40 + ((xFileCounter * 60) / xItems))
            If System.IO.File.Exists(SettingsController.DocumentsPath & xFileSource.Substring(SettingsController.DropboxPath.Length)) Then
                If Not IgnoreExisting And Not IgnoreAll Then
                    Dim sourceFile As New System.IO.FileInfo(xFileSource)
                    Dim destFile As New System.IO.FileInfo(SettingsController.DocumentsPath & xFileSource.Substring(SettingsController.DropboxPath.Length))
                    Dim DateComparison As String = "Source is newer"
                    ' When both times are equal the first test fails and the nested If picks "Same
                    ' last modified date". Only a strictly later source keeps the default text.
                    If sourceFile.LastWriteTime < destFile.LastWriteTime Then DateComparison = "Destination is newer" Else If sourceFile.LastWriteTime = destFile.LastWriteTime Then DateComparison = "Same last modified date"
                    Dim FilesizeComparison As String = "Source is larger"
                    If sourceFile.Length < destFile.Length Then FilesizeComparison = "Destination is larger" Else If sourceFile.Length = destFile.Length Then FilesizeComparison = "Same size"
                    OverwriteDlg.fileL.Text = "The file " & xFileSource & vbNewLine & "already exists in the destination folder." & vbNewLine & vbNewLine & DateComparison & vbNewLine & FilesizeComparison

                    ' Cleared before every prompt so an earlier answer does not carry into the
                    ' dialog's starting state.
                    OverwriteDlg.allOthersC.Checked = False
                    OverwriteDlg.ShowDialog(main)

                    ' Retry means every later existing file is overwritten without asking. Abort
                    ' means every later one is skipped, because DialogResult stays Abort while
                    ' IgnoreExisting stays False.
                    If OverwriteDlg.DialogResult = Windows.Forms.DialogResult.Retry Then
                        IgnoreExisting = True
                    End If
                    If OverwriteDlg.DialogResult = Windows.Forms.DialogResult.Abort Then
                        IgnoreAll = True
                    End If
                End If
                ' Yes overwrites only this file, and any other answer, such as No, skips it. Once
                ' IgnoreExisting is set, the dialog is not shown again and its result stays Retry.
                If OverwriteDlg.DialogResult = Windows.Forms.DialogResult.Yes Or OverwriteDlg.DialogResult = Windows.Forms.DialogResult.Retry Or IgnoreExisting Then
                    xCopiedFiles = xCopiedFiles + 1
                    System.IO.File.Copy(xFileSource, SettingsController.DocumentsPath & xFileSource.Substring(SettingsController.DropboxPath.Length), True)
                End If
            Else
                xCopiedFiles = xCopiedFiles + 1
                System.IO.File.Copy(xFileSource, SettingsController.DocumentsPath & xFileSource.Substring(SettingsController.DropboxPath.Length))
            End If
        Next
        ' Counts only folders actually created and files actually copied, so skipped existing
        ' files are not included.
        e.Result = "Copied " & xCopiedFiles & " files and " & xCopiedFolders & " directories from the Dropbox folders"

    End Sub

    Public Sub AddToCopyList(ByVal Dirpath As String, ByVal fileList As List(Of String), ByVal dirList As List(Of String))
        ' The folder is added before its contents, which keeps parents ahead of children for the
        ' folder-creation loop.
        dirList.Add(Dirpath)
        Dim s As String
        For Each s In System.IO.Directory.GetFiles(Dirpath)
            If W_CopyDropboxToArchive.CancellationPending Then Exit Sub
            fileList.Add(s)
        Next
        For Each s In System.IO.Directory.GetDirectories(Dirpath)
            AddToCopyList(s, fileList, dirList)
        Next
    End Sub

#End Region

End Module
