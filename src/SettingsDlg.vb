''' <summary>
''' Lets the user set the Dropbox and Documents folder paths by typing or by picking them in a
''' folder browser. Each box turns pink while its text names no existing folder. OK asks before
''' saving a missing path, adds a trailing backslash, then hands both paths to SettingsController
''' and calls SavePaths. Cancel closes without saving.
''' </summary>
Public Class SettingsDlg
    ''' <summary>
    ''' Closes without touching SettingsController, so any edits are discarded.
    ''' </summary>
    Private Sub cancelB_Click(sender As Object, e As EventArgs) Handles cancelB.Click
        Me.Close()
    End Sub

    Private Sub okB_Click(sender As Object, e As EventArgs) Handles okB.Click
        ' A missing folder is only a warning. Answering No returns early and leaves the dialog
        ' open with the user's text, while Yes falls through to save it.
        If Not IO.Directory.Exists(dbpathT.Text) Then
            If MsgBox("The path you specified for Dropbox does not exist, save anyway?", MsgBoxStyle.YesNo, "Settings") = MsgBoxResult.No Then
                Return
            End If
        End If
        If Not IO.Directory.Exists(docspathT.Text) Then
            If MsgBox("The path you specified for Documents does not exist, save anyway?", MsgBoxStyle.YesNo, "Settings") = MsgBoxResult.No Then
                Return
            End If
        End If

        ' The existence checks above use the text as typed, while the stored paths always end in a
        ' backslash, so C:\Dropbox is saved as C:\Dropbox\. An empty field stays empty, so the next
        ' start takes the default path.
        If dbpathT.Text <> "" And Not dbpathT.Text.EndsWith("\") Then
            dbpathT.Text &= "\"
        End If
        If docspathT.Text <> "" And Not docspathT.Text.EndsWith("\") Then
            docspathT.Text &= "\"
        End If

        ' All checks done, save
        SettingsController.DropboxPath = dbpathT.Text
        SettingsController.DocumentsPath = docspathT.Text
        ' Both properties are assigned before SavePaths is called, so the save sees the new value
        ' of each.
        SettingsController.SavePaths()
        Me.Close()
    End Sub

    Private Sub dbpathT_TextChanged(sender As Object, e As EventArgs) Handles dbpathT.TextChanged
        ' Runs on every keystroke and after a browse, so the colour follows the current text. An
        ' empty box counts as missing and turns pink.
        If IO.Directory.Exists(dbpathT.Text) Then
            dbpathT.BackColor = Color.White
        Else
            dbpathT.BackColor = Color.LightPink
        End If
    End Sub

    Private Sub docspathT_TextChanged(sender As Object, e As EventArgs) Handles docspathT.TextChanged
        If IO.Directory.Exists(docspathT.Text) Then
            docspathT.BackColor = Color.White
        Else
            docspathT.BackColor = Color.LightPink
        End If
    End Sub

    Private Sub dbBrowse_Click(sender As Object, e As EventArgs) Handles dbBrowse.Click
        Dim dbdlg As New FolderBrowserDialog()
        dbdlg.Description = "Choose a folder that is the location of your Dropbox"
        ' Only OK copies the chosen folder into the box, and Cancel leaves the typed path alone.
        ' The assignment raises TextChanged, which recolours the box.
        If dbdlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            dbpathT.Text = dbdlg.SelectedPath
        End If
    End Sub

    Private Sub docsBrowse_Click(sender As Object, e As EventArgs) Handles docsBrowse.Click
        Dim docsdlg As New FolderBrowserDialog()
        docsdlg.Description = "Choose a folder that is the location of your documents"
        ' Follows the same pattern as the Dropbox browser but fills the Documents box.
        If docsdlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            docspathT.Text = docsdlg.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Shows the licence and warranty text in a message box and changes no settings.
    ''' </summary>
    Private Sub licenceB_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles licenceB.LinkClicked
        MsgBox("This software is covered under the Standard BrimeVo Licence available at http://brimevo.example/license." + vbCrLf +
                "Copyright (c) 2013 - BrimeVo Technologies - All Rights Reserved" + vbCrLf + vbCrLf +
                "THE SOFTWARE IS PROVIDED AS-IS, WITHOUT ANY WARRANTY OF ANY KIND, EXPRESS OR IMPLIED, INCLUDING, BUT LIMITED TO, WARRANTIES ON ITS MERCHANTIBILITY, OR FITNESS FOR A PARTICULAR PURPOSE." + vbCrLf + vbCrLf +
                "BrimeVo Technologies and its employees are to be held harmless from any liability for any damage to the machine or the user that may occur as a result of using our software. The software is provided in the hope that it will be useful, but no guarantees are made that it will work properly or that it will not cause unwanted damage.", MsgBoxStyle.OkOnly, "Licence")
    End Sub
End Class
