' Keeps a per-splicer-type backup of firmware update files and restores them when their recorded
' version still matches. The constructor derives the backup root from the per-user application
' data folder and the splicer type, then checks the backed-up UpdateList.bin. That check loads
' five version strings into the uver array. copyBackupUpdateListBin and copyUpdateFile fill the
' backup from the upload path. checkBackupFile compares a requested version against uver and
' copies a valid backup back to the upload path. Any backup that fails these checks is deleted.
Imports Ionic.Zip
Imports common

''' <summary>
''' Class for BackupFirmFile
''' </summary>
Public Class clsBackupFirmFile
    Implements IDisposable

    ''' <summary>
    ''' Shared settings instance fetched at construction; none of the methods shown here read it.
    ''' </summary>
    Private settingInfo As clsSettingInfo = clsSettingInfo.getInstance()    'setting info

    ''' <summary>
    ''' splicerType
    ''' </summary>
    Private m_splycerType As String
    Public Property splycerType As String
        Get
            Return m_splycerType
        End Get
        Set(value As String)
            m_splycerType = value
        End Set
    End Property


    ''' <summary>
    ''' backupPath
    ''' </summary>
    Private m_backupPath As String
    Public Property backupPath As String
        Get
            Return m_backupPath
        End Get
        Set(value As String)
            m_backupPath = value
        End Set
    End Property


    ''' <summary>
    ''' uploadPath
    ''' </summary>
    Private m_uploadPath As String
    Public Property uploadPath As String
        Get
            Return m_uploadPath
        End Get
        Set(value As String)
            m_uploadPath = value
        End Set
    End Property

    ''' <summary>
    ''' Full path of the backed-up UpdateList.bin, set in the constructor from backupPath.
    ''' </summary>
    Private updatelistbin As String 'update list bin path

    Private Const SEC_VERSION As String = "VERSION"
    ''' <summary>
    ''' Keys read from the VERSION section; their order fixes which uver slot each version lands in.
    ''' </summary>
    Private keyTypeVer As String() = New String() {"kernel", "RFS", "APP", "FONT", "u-boot"}
    ''' <summary>
    ''' Same length as keyTypeVer. Entries stay unset until chkBackupUpdateListBin reads them, and
    ''' stay unset after the first invalid entry.
    ''' </summary>
    Private uver As String() = New String(keyTypeVer.Length - 1) {}


    ''' <summary>
    ''' Initialize Instance
    ''' </summary>
    ''' <param name="splicerType">splicerType</param>
    ''' <param name="softwareUpdateDirPath">uploadPath</param>
    Public Sub New(ByVal splicerType As String, ByVal softwareUpdateDirPath As String)
        m_splycerType = splicerType
        m_backupPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Fusion Splicer Maintenance Tool", "update", m_splycerType)
        m_uploadPath = softwareUpdateDirPath
        ' The list path is built from the backup root, so it must follow the backupPath
        ' assignment.
        updatelistbin = IO.Path.Combine(Me.backupPath, "UpdateList.bin")

        'Check Backup UpdateList.bin
        Try
            ' Validation errors are only logged, so construction still succeeds and uver may be
            ' partly filled.
            chkBackupUpdateListBin()
        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' Maps a file type code to its version slot, e.g. "04" gives uver(2), the APP version. Unknown
    ''' codes give an empty string, which will not match a normal version.
    ''' </summary>
    Private Function getuver(ByVal file_type As String) As String
        Select Case file_type
            Case "02"
                Return uver(0)
            Case "03"
                Return uver(1)
            Case "04"
                Return uver(2)
            Case "05"
                Return uver(3)
            Case "07"
                Return uver(4)
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' With no file_type, the whole backup root for this splicer type is removed recursively,
    ''' including UpdateList.bin. Otherwise only that type's subfolder is removed.
    ''' </summary>
    Private Sub deleteBackupFolder(Optional ByVal file_type As String = "")
        Dim delPath As String = ""

        Try
            If file_type.Length > 0 Then
                delPath = IO.Path.Combine(backupPath, file_type)
            Else
                delPath = backupPath
            End If
            If IO.Directory.Exists(delPath) Then
                IO.Directory.Delete(delPath, True)
                pbLogWriter.writeInfomation("[clsBackupFirmFile] : deleteBackupFolder(" & delPath & ")")
            Else
                pbLogWriter.writeDebug("[clsBackupFirmFile] : deleteBackupFolder(" & delPath & ") skip")
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub delBackupUpdateListBin()
        Try
            If IO.File.Exists(Me.updatelistbin) Then
                IO.File.Delete(Me.updatelistbin)
                pbLogWriter.writeDebug("delBackupUpdateListBin()　" & Me.updatelistbin)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' An empty result from checkFileExists is treated the same as a missing file. It only logs a
    ''' warning and leaves any older backup list in place.
    ''' </summary>
    Public Sub copyBackupUpdateListBin()
        Dim ListBin As String = Me.updatelistbin
        Dim sorceFile As String = modUtil.checkFileExists("UpdateList.bin", Me.uploadPath)

        Try
            If sorceFile.Length > 0 AndAlso IO.File.Exists(sorceFile) Then
                IO.File.Copy(sorceFile, ListBin, True)
                pbLogWriter.writeDebug("copyBackupUpdateListBin()　" & ListBin)
            Else
                pbLogWriter.writeWarning("[clsBackupFirmFile] : File does not exist." & sorceFile)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Copies &lt;uploadPath&gt;\&lt;file_type&gt;\billion into the matching backup subfolder.
    ''' </summary>
    Public Sub copyUpdateFile(ByVal file_type As String)
        Dim srcPath As String = IO.Path.Combine(Me.uploadPath, file_type, "billion")
        Dim destDir As String = IO.Path.Combine(Me.backupPath, file_type)
        Dim destPath As String = IO.Path.Combine(destDir, "billion")

        Try
            ' The old backup copy is deleted before the source is checked. If the source is
            ' missing, no stale file is left to be restored later.
            If IO.File.Exists(destPath) Then
                IO.File.Delete(destPath)
            End If
            If Not IO.File.Exists(srcPath) Then
                pbLogWriter.writeWarning("[clsBackupFirmFile] : File does not exist." & srcPath)
                Exit Sub
            End If
            makeDir(destDir)
            IO.File.Copy(srcPath, destPath, True)
            pbLogWriter.writeDebug("copyUpdateFile() " & destPath)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' restore UpdateFiles
    ''' </summary>
    ''' <param name="file_type"></param>
    ''' <remarks></remarks>
    Private Sub restoreUpdateFiles(ByVal file_type As String)
        ' Mirror of copyUpdateFile, copying from the backup back to the upload path.
        Dim destDir As String = IO.Path.Combine(uploadPath, file_type)
        Dim destPath As String = IO.Path.Combine(destDir, "billion")
        Dim srcPath As String = IO.Path.Combine(backupPath, file_type, "billion")

        Try
            ' The upload copy is removed before the backup is checked. When the backup is missing,
            ' the upload file is already gone by the time the exception is raised.
            If IO.File.Exists(destPath) Then
                IO.File.Delete(destPath)
            End If
            If Not IO.File.Exists(srcPath) Then
                Throw New Exception("[clsBackupFirmFile] : File does not exist." & srcPath)
            End If
            makeDir(destDir)
            IO.File.Copy(srcPath, destPath, True)
            pbLogWriter.writeDebug("restoreUpdateFiles()　" & destPath)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' check UpdateList.bin
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub chkBackupUpdateListBin()

        Try
            Dim chkBackupBin As Boolean = False

            ' backup file existence check
            If Not IO.File.Exists(Me.updatelistbin) Then
                pbLogWriter.writeWarning("[clsBackupFirmFile] : UpdateList.bin does not exist.(" & updatelistbin & ")")
                chkBackupBin = True
            Else
                For i As Integer = 0 To keyTypeVer.Length - 1
                    uver(i) = readIniFile(Me.updatelistbin, SEC_VERSION, keyTypeVer(i))
                    ' Each version must be exactly five characters and numeric, e.g. "01234". The
                    ' first failure stops reading, and the whole backup is dropped.
                    If uver(i).Length <> 5 OrElse Not IsNumeric(uver(i)) Then
                        pbLogWriter.writeWarning("[clsBackupFirmFile] : UpdateList.bin is invalid.(" & keyTypeVer(i) & "," & uver(i) & ")")
                        chkBackupBin = True
                        Exit For
                    End If
                Next
            End If
            ' Deletes the backup when the list is missing or invalid, so no file without a trusted
            ' version is ever restored.
            If chkBackupBin Then
                deleteBackupFolder()
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only if the version matches, the backed-up billion file exists and is a zip
    ''' archive, and the restore copy finishes. For example, file_type "03" with version "10203"
    ''' restores only when the RFS entry is "10203".
    ''' </summary>
    Public Function checkBackupFile(ByVal file_type As String, ByVal version As String) As Boolean
        Dim ret As Boolean = False
        ' Counts how far the checks got, so the error log shows which stage failed.
        Dim step_cnt As Integer = 0
        pbLogWriter.writeDebug("checkBackupFile() file_type=" & file_type & " version=" & version)

        Try
            If file_type = "" Then
                Return ret
            End If
            step_cnt += 1
            ' version check
            If getuver(file_type) <> version Then
                pbLogWriter.writeInfomation("[clsBackupFirmFile] : UpdateList.bin version mismatch.(file_type=" & file_type & " version=" & version &
                                            " backup version=" & getuver(file_type) & ")")
                ' A stale version is removed for this type only; other types keep their backups.
                deleteBackupFolder(file_type)
            Else
                step_cnt += 1
                'billion file check
                Dim backupFile As String = IO.Path.Combine(backupPath, file_type, "billion")
                If Not IO.File.Exists(backupFile) Then
                    pbLogWriter.writeDebug("Update File does not exist.(" & backupFile & ")")
                Else
                    step_cnt += 1
                    ' Ionic.Zip is used only to confirm the file is a readable zip archive before
                    ' it is copied back.
                    If (ZipFile.IsZipFile(backupFile)) Then
                        restoreUpdateFiles(file_type)
                        ' ret is set only after restoreUpdateFiles returns. If the restore throws,
                        ' the function still returns False.
                        ret = True
                    Else
                        step_cnt += 1
                        pbLogWriter.writeDebug("Update File does not exist.(" & backupFile & ")")
                        deleteBackupFolder(file_type)
                    End If
                End If
            End If
        Catch ex As Exception
            ' Exceptions are logged and swallowed, so callers just see False.
            pbLogWriter.writeError(ex)
            pbLogWriter.writeInfomation("[clsBackupFirmFile] : checkBackupFile error. step=" & step_cnt)
        End Try

        Return ret

    End Function

End Class
