''' <summary>
''' One test for each job of the program, on folders made under the temp folder. The workers'
''' DoWork handlers run on the test thread, so no completion handler and no MsgBox waits for a click.
''' </summary>
Public Class JobTests
    Implements IDisposable

    Private ReadOnly Root As String = IO.Path.GetTempPath() & "dba" & Guid.NewGuid().ToString("N") & "\"
    Private ReadOnly Dropbox As String = Root & "db\"
    Private ReadOnly Docs As String = Root & "docs\"
    Private ReadOnly SavedDBPath As String = GetSetting("DropboxArchiver", "GeneralSettings", "DBPath", "")
    Private ReadOnly SavedDocsPath As String = GetSetting("DropboxArchiver", "GeneralSettings", "DocsPath", "")
    ''' <summary>The answers to give OverwriteDlg in turn: overwrite (else skip), and "all other conflicts".</summary>
    Private ReadOnly Answers As New Queue(Of Tuple(Of Boolean, Boolean))
    ''' <summary>The program's default forms (My.Forms), the ones that main and Engine use.</summary>
    Private ReadOnly Forms As Global.DropboxArchiver.My.MyProject.MyForms = Global.DropboxArchiver.My.MyProject.Forms

    Public Sub New()
        IO.Directory.CreateDirectory(Dropbox)
        IO.Directory.CreateDirectory(Docs)
        SettingsController.DropboxPath = Dropbox
        SettingsController.DocumentsPath = Docs
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SaveSetting("DropboxArchiver", "GeneralSettings", "DBPath", SavedDBPath)
        SaveSetting("DropboxArchiver", "GeneralSettings", "DocsPath", SavedDocsPath)
        IO.Directory.Delete(Root, True)
    End Sub

    ''' <summary>Writes each file, with its folders, holding the text and its own name.</summary>
    Private Sub MakeFiles(folder As String, text As String, ParamArray files() As String)
        For Each f As String In files
            IO.Directory.CreateDirectory(folder & f.Substring(0, f.LastIndexOf("\") + 1))
            IO.File.WriteAllText(folder & f, text & f)
        Next
    End Sub

    Private Function FilesUnder(folder As String) As String()
        Return IO.Directory.GetFiles(folder, "*", IO.SearchOption.AllDirectories)
    End Function

    ''' <summary>While it runs, presses the first button (Yes or OK) of each MsgBox on the test thread.</summary>
    Private WithEvents MsgBoxAnswerer As New Timer With {.Interval = 50}

    Private Sub AnswerMsgBox() Handles MsgBoxAnswerer.Tick
        For Each box As Form In Application.OpenForms.OfType(Of Form).Where(Function(f) f.Modal).ToList()
            box.AcceptButton.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub Start_MainWindowLoadsTheSavedPathsEndingInBackslash()
        SaveSetting("DropboxArchiver", "GeneralSettings", "DBPath", Root & "db")
        SaveSetting("DropboxArchiver", "GeneralSettings", "DocsPath", Docs)
        SettingsController.DropboxPath = ""
        SettingsController.DocumentsPath = ""
        Using window As New main
            window.Show()
            Assert.Equal("Dropbox Folder Archiver", window.Text)
        End Using
        Assert.Equal(Dropbox, SettingsController.DropboxPath)
        Assert.Equal(Docs, SettingsController.DocumentsPath)
    End Sub

    <Fact>
    Public Sub Copy_RebuildsTheFolderTreeAndCopiesEveryFile()
        Dim files = {"r1.txt", "r2.txt", "a\a1.txt", "a\b\b1.txt"}
        MakeFiles(Dropbox, "new ", files)
        Dim e As New ComponentModel.DoWorkEventArgs(Nothing)
        Engine.W_CopyDropboxToArchive_DoWork(Engine.W_CopyDropboxToArchive, e)
        Assert.Equal("Copied 4 files and 2 directories from the Dropbox folders", e.Result)
        For Each f As String In files
            Assert.Equal("new " & f, IO.File.ReadAllText(Docs & f))
        Next
    End Sub

    Private Sub AnswerOverwriteDlg(sender As Object, e As EventArgs)
        If Not Forms.OverwriteDlg.Visible Then Return
        Dim answer = Answers.Dequeue()
        Forms.OverwriteDlg.allOthersC.Checked = answer.Item2
        If answer.Item1 Then Forms.OverwriteDlg.yesB.PerformClick() Else Forms.OverwriteDlg.noB.PerformClick()
    End Sub

    <Fact>
    Public Sub Copy_ExistingFilesFollowTheOverwriteDlgAnswers()
        ' One file a folder, each folder inside the last, so the conflicts come in this order.
        Dim files = {"1.txt", "a\2.txt", "a\b\3.txt", "a\b\c\4.txt"}
        MakeFiles(Dropbox, "new ", files)
        MakeFiles(Docs, "old ", files)
        AddHandler Forms.OverwriteDlg.VisibleChanged, AddressOf AnswerOverwriteDlg
        Try
            ' Overwrite, skip, then overwrite for all others: the last file is not asked about.
            Answers.Enqueue(Tuple.Create(True, False))
            Answers.Enqueue(Tuple.Create(False, False))
            Answers.Enqueue(Tuple.Create(True, True))
            Dim e As New ComponentModel.DoWorkEventArgs(Nothing)
            Engine.W_CopyDropboxToArchive_DoWork(Engine.W_CopyDropboxToArchive, e)
            Assert.Empty(Answers)
            Assert.Equal("Copied 3 files and 0 directories from the Dropbox folders", e.Result)
            Assert.Equal({"new 1.txt", "old a\2.txt", "new a\b\3.txt", "new a\b\c\4.txt"}, files.Select(Function(f) IO.File.ReadAllText(Docs & f)))

            ' Skip for all others: one question, nothing copied.
            MakeFiles(Docs, "old ", files)
            Answers.Enqueue(Tuple.Create(False, True))
            e = New ComponentModel.DoWorkEventArgs(Nothing)
            Engine.W_CopyDropboxToArchive_DoWork(Engine.W_CopyDropboxToArchive, e)
            Assert.Empty(Answers)
            Assert.Equal("Copied 0 files and 0 directories from the Dropbox folders", e.Result)
            Assert.All(files, Sub(f) Assert.Equal("old " & f, IO.File.ReadAllText(Docs & f)))
        Finally
            RemoveHandler Forms.OverwriteDlg.VisibleChanged, AddressOf AnswerOverwriteDlg
        End Try
    End Sub

    <Fact>
    Public Sub Empty_DeletesEveryFileAndKeepsTheFolders()
        MakeFiles(Dropbox, "", "r1.txt", "a\a1.txt", "a\a2.txt", "a\b\b1.txt")
        Dim e As New ComponentModel.DoWorkEventArgs(Nothing)
        Engine.W_DeleteDropboxContentsOnly_DoWork(Engine.W_DeleteDropboxContentsOnly, e)
        Assert.Equal("Deleted 4 files from the Dropbox folders", e.Result)
        Assert.Empty(FilesUnder(Dropbox))
        Assert.True(IO.Directory.Exists(Dropbox & "a\b"))
    End Sub

    <Fact>
    Public Sub Recopy_ReplacesDropboxByTheArchiveFolderTreeWithoutFiles()
        MakeFiles(Dropbox, "", "r1.txt", "gone\g1.txt")
        MakeFiles(Docs, "", "d1.txt", "x\y\y1.txt", "z\z1.txt")
        Engine.W_DeleteDropboxFull_DoWork(Engine.W_DeleteDropboxFull, New ComponentModel.DoWorkEventArgs(Nothing))
        Dim e As New ComponentModel.DoWorkEventArgs(Nothing)
        Engine.W_CopyFoldersToDropbox_DoWork(Engine.W_CopyFoldersToDropbox, e)
        Assert.Equal("Copied 4 folders to Dropbox!", e.Result)
        Assert.Empty(FilesUnder(Dropbox))
        Assert.False(IO.Directory.Exists(Dropbox & "gone"))
        Assert.True(IO.Directory.Exists(Dropbox & "x\y"))
        Assert.True(IO.Directory.Exists(Dropbox & "z"))

        ' Stop during the wipe, as the window runs it: the worker ends as stopped, no rebuild starts.
        MakeFiles(Dropbox, "", "r1.txt")
        MakeFiles(Docs, "", "new\n1.txt")
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        MsgBoxAnswerer.Start()
        Engine.DeleteDropboxFull()
        Engine.StopAction()
        Do While Engine.W_DeleteDropboxFull.IsBusy Or Engine.W_CopyFoldersToDropbox.IsBusy
            Application.DoEvents()
        Loop
        MsgBoxAnswerer.Stop()
        Assert.True(IO.File.Exists(Dropbox & "r1.txt"))
        Assert.False(IO.Directory.Exists(Dropbox & "new"))
    End Sub

    <Fact>
    Public Sub Stop_LeavesTheFilesNotReachedAndReportsCancelled()
        MakeFiles(Dropbox, "", "1.txt", "2.txt", "3.txt", "4.txt")
        ' Stop is pressed while the first file is being deleted.
        AddHandler Engine.W_DeleteDropboxContentsOnly.ProgressChanged, Sub() Engine.W_DeleteDropboxContentsOnly.CancelAsync()
        Try
            Dim e As New ComponentModel.DoWorkEventArgs(Nothing)
            Engine.W_DeleteDropboxContentsOnly_DoWork(Engine.W_DeleteDropboxContentsOnly, e)
            Assert.True(e.Cancel)
            Assert.Equal(3, FilesUnder(Dropbox).Length)

            ' The stop belongs to that worker alone: the copy still lists and copies every file.
            e = New ComponentModel.DoWorkEventArgs(Nothing)
            Engine.W_CopyDropboxToArchive_DoWork(Engine.W_CopyDropboxToArchive, e)
            Assert.Equal("Copied 3 files and 0 directories from the Dropbox folders", e.Result)
        Finally
            ' A worker that never ran keeps its cancellation pending: the other tests get a new one.
            Engine.W_DeleteDropboxContentsOnly = New ComponentModel.BackgroundWorker With {.WorkerSupportsCancellation = True, .WorkerReportsProgress = True}
        End Try
    End Sub

    <Fact>
    Public Sub Settings_OkSavesBothPathsForTheNextStartAndCancelDropsEdits()
        Forms.SettingsDlg.Show()
        Forms.SettingsDlg.dbpathT.Text = Root & "missing"
        Assert.Equal(Color.LightPink, Forms.SettingsDlg.dbpathT.BackColor)
        Forms.SettingsDlg.dbpathT.Text = Root & "db"
        Assert.Equal(Color.White, Forms.SettingsDlg.dbpathT.BackColor)
        Forms.SettingsDlg.docspathT.Text = Root & "docs"
        Forms.SettingsDlg.okB.PerformClick()
        SettingsController.DropboxPath = ""
        SettingsController.DocumentsPath = ""
        SettingsController.InitSettings()
        Assert.Equal(Dropbox, SettingsController.DropboxPath)
        Assert.Equal(Docs, SettingsController.DocumentsPath)

        Forms.SettingsDlg.Show()
        Forms.SettingsDlg.dbpathT.Text = Root
        Forms.SettingsDlg.cancelB.PerformClick()
        Assert.Equal(Dropbox, SettingsController.DropboxPath)
        Assert.Equal(Dropbox, GetSetting("DropboxArchiver", "GeneralSettings", "DBPath", ""))

        ' A cleared field saved anyway stays empty, and not "\", the drive root.
        MsgBoxAnswerer.Start()
        Forms.SettingsDlg.Show()
        Forms.SettingsDlg.dbpathT.Text = ""
        Forms.SettingsDlg.okB.PerformClick()
        MsgBoxAnswerer.Stop()
        Assert.Equal("", SettingsController.DropboxPath)
    End Sub
End Class
