<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsDlg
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
        Me.dbBrowse = New System.Windows.Forms.Button()
        Me.docsBrowse = New System.Windows.Forms.Button()
        Me.dbpathT = New System.Windows.Forms.TextBox()
        Me.docspathT = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.okB = New System.Windows.Forms.Button()
        Me.cancelB = New System.Windows.Forms.Button()
        Me.licenceB = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'dbBrowse
        '
        Me.dbBrowse.Location = New System.Drawing.Point(277, 24)
        Me.dbBrowse.Name = "dbBrowse"
        Me.dbBrowse.Size = New System.Drawing.Size(60, 23)
        Me.dbBrowse.TabIndex = 0
        Me.dbBrowse.Text = "Browse"
        Me.dbBrowse.UseVisualStyleBackColor = True
        '
        'docsBrowse
        '
        Me.docsBrowse.Location = New System.Drawing.Point(277, 71)
        Me.docsBrowse.Name = "docsBrowse"
        Me.docsBrowse.Size = New System.Drawing.Size(60, 23)
        Me.docsBrowse.TabIndex = 1
        Me.docsBrowse.Text = "Browse"
        Me.docsBrowse.UseVisualStyleBackColor = True
        '
        'dbpathT
        '
        Me.dbpathT.Location = New System.Drawing.Point(12, 26)
        Me.dbpathT.Name = "dbpathT"
        Me.dbpathT.Size = New System.Drawing.Size(259, 20)
        Me.dbpathT.TabIndex = 2
        '
        'docspathT
        '
        Me.docspathT.Location = New System.Drawing.Point(12, 74)
        Me.docspathT.Name = "docspathT"
        Me.docspathT.Size = New System.Drawing.Size(259, 20)
        Me.docspathT.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Dropbox Folder Path"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Documents Folder Path"
        '
        'okB
        '
        Me.okB.Location = New System.Drawing.Point(181, 122)
        Me.okB.Name = "okB"
        Me.okB.Size = New System.Drawing.Size(75, 23)
        Me.okB.TabIndex = 6
        Me.okB.Text = "OK"
        Me.okB.UseVisualStyleBackColor = True
        '
        'cancelB
        '
        Me.cancelB.Location = New System.Drawing.Point(262, 122)
        Me.cancelB.Name = "cancelB"
        Me.cancelB.Size = New System.Drawing.Size(75, 23)
        Me.cancelB.TabIndex = 7
        Me.cancelB.Text = "Cancel"
        Me.cancelB.UseVisualStyleBackColor = True
        '
        'licenceB
        '
        Me.licenceB.ActiveLinkColor = System.Drawing.Color.Teal
        Me.licenceB.AutoSize = True
        Me.licenceB.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.licenceB.Location = New System.Drawing.Point(12, 124)
        Me.licenceB.Name = "licenceB"
        Me.licenceB.Size = New System.Drawing.Size(50, 17)
        Me.licenceB.TabIndex = 8
        Me.licenceB.TabStop = True
        Me.licenceB.Text = "Licence"
        '
        'SettingsDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 157)
        Me.Controls.Add(Me.licenceB)
        Me.Controls.Add(Me.cancelB)
        Me.Controls.Add(Me.okB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.docspathT)
        Me.Controls.Add(Me.dbpathT)
        Me.Controls.Add(Me.docsBrowse)
        Me.Controls.Add(Me.dbBrowse)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingsDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dbBrowse As System.Windows.Forms.Button
    Friend WithEvents docsBrowse As System.Windows.Forms.Button
    Friend WithEvents dbpathT As System.Windows.Forms.TextBox
    Friend WithEvents docspathT As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents okB As System.Windows.Forms.Button
    Friend WithEvents cancelB As System.Windows.Forms.Button
    Friend WithEvents licenceB As System.Windows.Forms.LinkLabel
End Class
