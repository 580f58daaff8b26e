''' <summary>
''' Holds the two root paths that Engine uses. Both always end with "\" (or are empty after Settings
''' saved an empty field), because Engine builds mapped paths by plain concatenation of a root and a
''' relative path.
''' </summary>
Module SettingsController

#Region "Variables"
    Public DropboxPath As String = ""
    Public DocumentsPath As String = ""
#End Region

#Region "Load/save settings"
    Public Sub InitSettings()
        DropboxPath = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile) & "\Dropbox\"
        DocumentsPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\"
        ' A saved registry value overrides the profile default. An empty value keeps the default.
        Dim settingtmp As String = GetSetting("DropboxArchiver", "GeneralSettings", "DBPath", "")
        If settingtmp <> "" Then
            If Not settingtmp.EndsWith("\") Then
                settingtmp = settingtmp & "\"
            End If
            DropboxPath = settingtmp
        End If
        settingtmp = GetSetting("DropboxArchiver", "GeneralSettings", "DocsPath", "")
        If settingtmp <> "" Then
            If Not settingtmp.EndsWith("\") Then
                settingtmp = settingtmp & "\"
            End If
            DocumentsPath = settingtmp
        End If
        ' This only warns. The paths stay in use as they are, even when a folder is missing.
        If Not System.IO.Directory.Exists(DropboxPath) Or Not System.IO.Directory.Exists(DocumentsPath) Then
            MsgBox("Check your settings: we could not find a suitable default path for Dropbox or your documents folder!", MsgBoxStyle.Exclamation, "Dropbox Archiver")
        End If
    End Sub

    Public Sub SavePaths()
        Try
            SaveSetting("DropboxArchiver", "GeneralSettings", "DBPath", DropboxPath)
            SaveSetting("DropboxArchiver", "GeneralSettings", "DocsPath", DocumentsPath)
        Catch ex As Exception
            MsgBox("Could not save settings: " & ex.Message)
        End Try
    End Sub

#End Region

End Module
