''' <summary>
''' Turns the overwrite prompt's two buttons into four results, Yes or No for this file alone, and
''' Retry or Abort when the all-others box is checked, then closes the dialog.
''' </summary>
Public Class OverwriteDlg

    Private Sub yesB_Click(sender As Object, e As EventArgs) Handles yesB.Click
        If Me.allOthersC.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.Retry
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Yes
        End If
        Me.Close()
    End Sub

    Private Sub noB_Click(sender As Object, e As EventArgs) Handles noB.Click
        If Me.allOthersC.Checked Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        Else
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If
        Me.Close()
    End Sub
End Class
