<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(main))
        Me.recopyB = New System.Windows.Forms.Button()
        Me.emptyB = New System.Windows.Forms.Button()
        Me.archiveB = New System.Windows.Forms.Button()
        Me.settingsB = New System.Windows.Forms.LinkLabel()
        Me.stopB = New System.Windows.Forms.Button()
        Me.progressB = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'recopyB
        '
        Me.recopyB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.recopyB.Image = My.Resources.Resources.restructure_fw
        Me.recopyB.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.recopyB.Location = New System.Drawing.Point(12, 197)
        Me.recopyB.Name = "recopyB"
        Me.recopyB.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.recopyB.Size = New System.Drawing.Size(384, 80)
        Me.recopyB.TabIndex = 4
        Me.recopyB.Text = "Delete Dropbox completely and copy structure from archive"
        Me.recopyB.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.recopyB.UseVisualStyleBackColor = True
        '
        'emptyB
        '
        Me.emptyB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.emptyB.Image = My.Resources.Resources.emptyfolder_fw
        Me.emptyB.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.emptyB.Location = New System.Drawing.Point(12, 106)
        Me.emptyB.Name = "emptyB"
        Me.emptyB.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.emptyB.Size = New System.Drawing.Size(384, 80)
        Me.emptyB.TabIndex = 3
        Me.emptyB.Text = "Delete the contents of Dropbox, keeping the folder structure"
        Me.emptyB.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.emptyB.UseVisualStyleBackColor = True
        '
        'archiveB
        '
        Me.archiveB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.archiveB.Image = My.Resources.Resources.toarchive_fw
        Me.archiveB.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.archiveB.Location = New System.Drawing.Point(12, 15)
        Me.archiveB.Name = "archiveB"
        Me.archiveB.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.archiveB.Size = New System.Drawing.Size(384, 80)
        Me.archiveB.TabIndex = 2
        Me.archiveB.Text = "Copy files from Dropbox to the archive in My Documents"
        Me.archiveB.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.archiveB.UseVisualStyleBackColor = True
        '
        'settingsB
        '
        Me.settingsB.ActiveLinkColor = System.Drawing.Color.Teal
        Me.settingsB.AutoSize = True
        Me.settingsB.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.settingsB.Location = New System.Drawing.Point(9, 294)
        Me.settingsB.Name = "settingsB"
        Me.settingsB.Size = New System.Drawing.Size(54, 17)
        Me.settingsB.TabIndex = 5
        Me.settingsB.TabStop = True
        Me.settingsB.Text = "Settings"
        '
        'stopB
        '
        Me.stopB.Location = New System.Drawing.Point(332, 289)
        Me.stopB.Name = "stopB"
        Me.stopB.Size = New System.Drawing.Size(64, 29)
        Me.stopB.TabIndex = 6
        Me.stopB.Text = "Stop"
        Me.stopB.UseVisualStyleBackColor = True
        Me.stopB.Visible = False
        '
        'progressB
        '
        Me.progressB.Location = New System.Drawing.Point(93, 291)
        Me.progressB.Name = "progressB"
        Me.progressB.Size = New System.Drawing.Size(233, 25)
        Me.progressB.TabIndex = 7
        Me.progressB.Visible = False
        '
        'main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 330)
        Me.Controls.Add(Me.progressB)
        Me.Controls.Add(Me.stopB)
        Me.Controls.Add(Me.settingsB)
        Me.Controls.Add(Me.recopyB)
        Me.Controls.Add(Me.emptyB)
        Me.Controls.Add(Me.archiveB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dropbox Folder Archiver"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents emptyB As System.Windows.Forms.Button
    Friend WithEvents archiveB As System.Windows.Forms.Button
    Friend WithEvents recopyB As System.Windows.Forms.Button
    Friend WithEvents settingsB As System.Windows.Forms.LinkLabel
    Friend WithEvents stopB As System.Windows.Forms.Button
    Friend WithEvents progressB As System.Windows.Forms.ProgressBar

End Class
