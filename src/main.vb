''' <summary>
''' Main window that starts Engine's archive, empty and recopy operations on the Dropbox and
''' documents folders held by SettingsController. Settings are initialized on load, before any
''' button reads DropboxPath or DocumentsPath. Each operation button cancels with a message unless
''' both folders exist. The two deleting buttons first ask Yes/No confirmation.
''' </summary>
Public Class main
    Private Sub main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SettingsController.InitSettings()
    End Sub
    Private Sub archiveB_Click(sender As Object, e As EventArgs) Handles archiveB.Click
        'Checks before starting 'archive/recopy' operations
        If Not IO.Directory.Exists(SettingsController.DropboxPath) Or Not IO.Directory.Exists(SettingsController.DocumentsPath) Then
            MsgBox("Check settings: paths do not exist.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Operation cancelled")
            Exit Sub
        End If

        Engine.CopyDropboxToArchive()
    End Sub

    Private Sub emptyB_Click(sender As Object, e As EventArgs) Handles emptyB.Click
        ' Answering No returns before any path check or deletion.
        If MsgBox("This operation will delete the contents of your Dropbox. Continue?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Delete and recopy") = MsgBoxResult.No Then
            Exit Sub
        End If

        If Not IO.Directory.Exists(SettingsController.DropboxPath) Or Not IO.Directory.Exists(SettingsController.DocumentsPath) Then
            MsgBox("Check settings: paths do not exist.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Operation cancelled")
            Exit Sub
        End If

        Engine.DeleteDropboxContentsOnly()
    End Sub

    Private Sub recopyB_Click(sender As Object, e As EventArgs) Handles recopyB.Click
        If MsgBox("This operation will delete the contents of your Dropbox. Continue?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Delete and recopy") = MsgBoxResult.No Then
            Exit Sub
        End If

        If Not IO.Directory.Exists(SettingsController.DropboxPath) Or Not IO.Directory.Exists(SettingsController.DocumentsPath) Then
            MsgBox("Check settings: paths do not exist.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Operation cancelled")
            Exit Sub
        End If

        Engine.DeleteDropboxFull()
    End Sub

    Private Sub settingsB_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles settingsB.LinkClicked
        SettingsDlg.dbpathT.Text = SettingsController.DropboxPath
        SettingsDlg.docspathT.Text = SettingsController.DocumentsPath
        ' Offsets the dialog from this window's top-left corner, so a form at (100, 200) places it
        ' at (130, 270).
        SettingsDlg.Location = Me.Location + New Point(30, 70)
        ' Shown modeless with this form as owner, so main stays usable.
        SettingsDlg.Show(Me)
    End Sub

    Private Sub stopB_Click(sender As Object, e As EventArgs) Handles stopB.Click
        Engine.StopAction()
    End Sub
End Class
