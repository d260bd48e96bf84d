''' <summary>
''' Prepares machine-wide state for an application: it creates a folder under the common application
''' data directory, grants the Everyone group Modify rights that its child folders and files
''' inherit, and writes a one-line file into the system folder if none exists. Each step runs in its
''' own Try block and reports failures in a message box. Only a failure to create the folder ends
''' the program, because the permission step needs that folder.
''' </summary>
Module Main
    Private Company As String = "Sample Tooling Co"
    Private LicenseFile As String = "mslamctl.dll"

    Sub Main()
        Dim strName As String
        Dim strPath As String = Environment.GetFolderPath(System.Environment.SpecialFolder.System) & "\" & LicenseFile

        Try
            strName = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\" & Company
            If IO.Directory.Exists(strName) = False Then IO.Directory.CreateDirectory(strName)
        Catch ex As Exception
            MsgBox("Error creating CommonAppData Folders!  " & ex.Message)
            End
        End Try

        Try
            ' strName is always assigned here, since a failure in the block above ends the program
            ' before this line runs.
            ChangeAppDataPermissions(strName, True)
        Catch ex As Exception
            MsgBox("Error changing CommonAppData Folder Permissions!  " & ex.Message)
        End Try

        Try
            ' An existing file is left untouched, so running again never overwrites its content.
            If System.IO.File.Exists(strPath) = False Then
                Dim str As System.IO.StreamWriter = New System.IO.StreamWriter(strPath)
                str.WriteLine("1024")
                str.Close()
            End If
        Catch ex As Exception
            MsgBox("Error creating License File!  " & ex.Message)
        End Try

    End Sub

    Private Sub ChangeAppDataPermissions(ByVal AppDataPath As String, ByVal allUsers As Boolean)
        ' WorldSid is the Everyone group; it needs no domain SID, hence Nothing.
        Dim everyone As System.Security.Principal.SecurityIdentifier = New System.Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, Nothing)
        Dim directoryInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(AppDataPath)
        Dim directorySecurity As System.Security.AccessControl.DirectorySecurity = directoryInfo.GetAccessControl()
        ' With InheritOnly, the rule applies only to subfolders and files created beneath the
        ' folder, not to the folder itself.
        Dim allow As System.Security.AccessControl.AccessRule = New System.Security.AccessControl.FileSystemAccessRule(everyone, System.Security.AccessControl.FileSystemRights.Modify, System.Security.AccessControl.InheritanceFlags.ContainerInherit Or System.Security.AccessControl.InheritanceFlags.ObjectInherit, System.Security.AccessControl.PropagationFlags.InheritOnly, System.Security.AccessControl.AccessControlType.Allow)
        Dim result As Boolean
        ' Add merges the rule into the in-memory security descriptor; nothing changes on disk
        ' until SetAccessControl writes it back.
        directorySecurity.ModifyAccessRule(System.Security.AccessControl.AccessControlModification.Add, allow, result)

        ' Update the Directory Information with the modified Directory 
        ' Security Information
        directoryInfo.SetAccessControl(directorySecurity)
    End Sub

End Module
