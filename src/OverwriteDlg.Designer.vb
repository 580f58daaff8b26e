<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OverwriteDlg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.fileL = New System.Windows.Forms.Label()
        Me.yesB = New System.Windows.Forms.Button()
        Me.noB = New System.Windows.Forms.Button()
        Me.allOthersC = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'fileL
        '
        Me.fileL.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileL.Location = New System.Drawing.Point(12, 9)
        Me.fileL.Name = "fileL"
        Me.fileL.Size = New System.Drawing.Size(347, 152)
        Me.fileL.TabIndex = 0
        Me.fileL.Text = "File"
        '
        'yesB
        '
        Me.yesB.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.yesB.Location = New System.Drawing.Point(12, 191)
        Me.yesB.Name = "yesB"
        Me.yesB.Size = New System.Drawing.Size(347, 57)
        Me.yesB.TabIndex = 1
        Me.yesB.Text = "Overwrite file"
        Me.yesB.UseVisualStyleBackColor = True
        '
        'noB
        '
        Me.noB.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.noB.Location = New System.Drawing.Point(12, 264)
        Me.noB.Name = "noB"
        Me.noB.Size = New System.Drawing.Size(347, 57)
        Me.noB.TabIndex = 2
        Me.noB.Text = "Skip this file"
        Me.noB.UseVisualStyleBackColor = True
        '
        'allOthersC
        '
        Me.allOthersC.AutoSize = True
        Me.allOthersC.Location = New System.Drawing.Point(16, 331)
        Me.allOthersC.Name = "allOthersC"
        Me.allOthersC.Size = New System.Drawing.Size(156, 17)
        Me.allOthersC.TabIndex = 3
        Me.allOthersC.Text = "Do this for all other conflicts"
        Me.allOthersC.UseVisualStyleBackColor = True
        '
        'OverwriteDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 358)
        Me.ControlBox = False
        Me.Controls.Add(Me.allOthersC)
        Me.Controls.Add(Me.noB)
        Me.Controls.Add(Me.yesB)
        Me.Controls.Add(Me.fileL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OverwriteDlg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conflicting file"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fileL As System.Windows.Forms.Label
    Friend WithEvents yesB As System.Windows.Forms.Button
    Friend WithEvents noB As System.Windows.Forms.Button
    Friend WithEvents allOthersC As System.Windows.Forms.CheckBox
End Class
