' Shared utilities for the surrounding Windows Forms program, grouped in one module: native Win32
' and GDI declarations for window lookup, device notification and screen capture; message-box
' helpers; file and folder helpers; registry and WMI probes for installed drivers, runtimes and
' the OS version; temperature conversion; and a table-driven CRC. The Form-taking dialog overloads
' all go through the private showMsgBox. When called from a worker thread they marshal onto the
' form's UI thread with Invoke. State is shared across every caller. The pbLogWriter instance
' receives log lines from the dialogs, driver checks and OS lookup. The CRC table is filled once,
' on the first update_crc call, and reused after that.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.Net.Security

''' <summary>
''' Module members are single process-wide instances, so pbLogWriter, initFusionSplicerType and the
''' CRC table fields are seen and changed by every form and thread that uses this module.
''' </summary>
Public Module modUtil
    ' for デバイス監視
    <DllImport("user32.dll", EntryPoint:="RegisterDeviceNotification", SetLastError:=True)>
    Public Function RegisterDeviceNotification(ByVal IntPtr As IntPtr, ByVal NotificationFilter As IntPtr, ByVal Flags As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' Pairs with RegisterDeviceNotification above: the handle returned there is the one to pass
    ''' here to stop device notifications.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="UnregisterDeviceNotification", CharSet:=CharSet.Auto)>
    Public Function UnregisterDeviceNotification(ByVal hHandle As IntPtr) As UInteger
    End Function

    ''' <summary>
    ''' activateWindow passes Nothing for the class name, so a window of any class matches and only
    ''' the title is compared.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindow", CharSet:=CharSet.Auto)>
    Private Function FindWindow(ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="SetForegroundWindow")>
    Private Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean
    End Function

    ' for WindowsShotCut
    <DllImport("user32.dll", EntryPoint:="GetDC")>
    Private Function GetDC(ByVal hwnd As IntPtr) As IntPtr
    End Function
    ''' <summary>
    ''' CaptureActiveWindow uses this with SRCCOPY to copy pixels from the foreground window's DC
    ''' into the DC of a managed bitmap.
    ''' </summary>
    <DllImport("gdi32.dll", EntryPoint:="BitBlt")>
    Private Function BitBlt(ByVal hDestDC As IntPtr, ByVal x As Integer, ByVal y As Integer, _
       ByVal nWidth As Integer, ByVal nHeight As Integer, _
       ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, _
       ByVal dwRop As Integer) As Integer
    End Function
    <DllImport("user32.dll", EntryPoint:="ReleaseDC")>
    Private Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As IntPtr
    End Function
    <DllImport("user32.dll", EntryPoint:="GetWindowDC")>
    Private Function GetWindowDC(ByVal hwnd As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="GetForegroundWindow")>
    Private Function GetForegroundWindow() As IntPtr
    End Function

    ''' <summary>
    ''' RECT is passed ByRef so the native call writes the window's outer bounds, in screen
    ''' coordinates, straight into the caller's structure.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowRect")>
    Private Function GetWindowRect(ByVal hwnd As IntPtr, _
                             ByRef lpRect As RECT) As Int32
    End Function

    ''' <summary>
    ''' Field order must stay left, top, right, bottom to match the native rectangle that
    ''' GetWindowRect fills. Width and height are derived as right minus left and bottom minus top.
    ''' </summary>
    Private Structure RECT
        Public left As Int32
        Public top As Int32
        Public right As Int32
        Public bottom As Int32
    End Structure

    ''' <summary>
    ''' Sequential layout with the Unicode charset mirrors the native device-interface broadcast
    ''' header. The ByValArray attributes fix the marshalled sizes at 16 bytes for the class GUID
    ''' and 128 characters for the name, so field order and these sizes must not change.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Class DEV_BROADCAST_DEVICEINTERFACE
        Public dbcc_size As Integer
        Public dbcc_devicetype As Integer
        Public dbcc_reserved As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=16, ArraySubType:=UnmanagedType.U1)>
        Public dbcc_classguid() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)>
        Public dbcc_name() As Char
    End Class

    ''' <summary>
    ''' Raster-operation code for a plain source copy, passed to BitBlt in CaptureActiveWindow.
    ''' </summary>
    Private Const SRCCOPY = &HCC0020
    Private Const CAPTUREBLT = &H40000000
    ''' <summary>
    ''' One log writer is created with an empty argument and shared by every method here. The dialog
    ''' helpers, the driver and registry checks, and GetOSVersion all write through it.
    ''' </summary>
    Public pbLogWriter As New clsLogWriter("")
    ''' <summary>
    ''' Starts as FSType.OTHER. Nothing in this module assigns it, so its current value depends
    ''' entirely on other callers.
    ''' </summary>
    Public initFusionSplicerType As FSType = FSType.OTHER

    ''' <summary>
    ''' Members after OTHER = 0 number upward in declaration order. Inserting or reordering a member
    ''' therefore changes the integer value of every member after it, which matters wherever these
    ''' values are stored or compared as numbers.
    ''' </summary>
    Public Enum FSType
        OTHER = 0
        T400S
        T72C
        TYPE_S4C
        TYPE_S4CT72C
        S4CT72C_MODE2
        S4CT73_MODE2
        FT_S4CT72C
        FT_eheater
        MR_CLAD
        MR_PROTECTED
        ST_U7C
        ST_T72C
    End Enum

    ' LogWriterでシリアルログを採取するために、ファイル選択ダイアログの定義をmodUtilに移動
    Public Function openCommonFileDialog(ByVal strFileName As String, ByVal strFilter As String) As String

        ' Returns "" both when the user cancels and when the chosen path does not exist, so
        ' callers test for an empty string rather than Nothing.
        Dim sRtnFileName As String = ""
        Dim oFileDialog As New OpenFileDialog
        ' The dialog opens in the executable's folder. RestoreDirectory puts the process's current
        ' directory back when the dialog closes, so relative paths used elsewhere keep working.
        oFileDialog.InitialDirectory = Application.StartupPath
        oFileDialog.FileName = strFileName
        oFileDialog.RestoreDirectory = True
        oFileDialog.Filter = strFilter

        If oFileDialog.ShowDialog() = DialogResult.OK Then
            If System.IO.File.Exists(oFileDialog.FileName) = True Then
                sRtnFileName = oFileDialog.FileName
            End If
        End If
        Return sRtnFileName
    End Function

    Public Sub makeDir(ByVal dirPath As String)

        ' CreateDirectory also creates any missing parent folders. Calling this on a folder that
        ' already exists does nothing.
        If Not Directory.Exists(dirPath) Then
            Directory.CreateDirectory(dirPath)
        End If

    End Sub

    ''' <summary>
    ''' ファイルの移動処理
    ''' </summary>
    Public Sub cpMoveFile(ByVal srcPath As String, ByVal dstPath As String)

        ' Fails early with a message that includes the missing source path, instead of letting
        ' File.Copy raise its own exception.
        If Not File.Exists(srcPath) Then
            Throw New ApplicationException("移動元ファイルが存在しません。" & srcPath)
        End If

        ' The destination's parent folder is created first because File.Copy does not create
        ' directories.
        makeDir(Directory.GetParent(dstPath).FullName)

        ' Overwrite is False, so an existing destination file makes the copy throw, and the source
        ' is then left untouched.
        File.Copy(srcPath, dstPath, False)

        ' The source is deleted only after the copy succeeded; a failure between the two steps
        ' leaves both files in place rather than neither.
        File.Delete(srcPath)

    End Sub

    ''' <summary>
    ''' Maps DBNull and Nothing to "" so database values can be concatenated or compared without
    ''' null checks. Any other value goes through CType to String, which throws for objects that
    ''' have no string conversion.
    ''' </summary>
    Public Function dbCStr(ByVal val As Object) As String

        Dim str As String = ""
        If TypeOf (val) Is System.DBNull Then
            str = ""
        ElseIf val Is Nothing Then
            str = ""
        Else
            str = CType(val, String)
        End If

        Return str

    End Function


    ''' <summary>
    ''' フォルダ内クリア
    ''' </summary>
    Public Sub clearFolder(ByVal path As String, Optional ByVal fileName As String = "*")

        ' fileName is a search pattern, so the default "*" deletes every file directly inside
        ' path. The next loop then removes every subfolder recursively with all its contents,
        ' whatever the pattern was.
        For Each f As String In Directory.GetFiles(path, fileName)
            File.Delete(f)
        Next

        For Each d As String In Directory.GetDirectories(path)
            Directory.Delete(d, True)
        Next
    End Sub


    ' Formatter.Utilクラスにある機能をincludeした。
    Public Function ToHalfAdjust(ByVal dValue As Double, ByVal iDigits As Integer) As Double
        ' 0.5の時は切り上げる（ToHalfAdjust(0.005,2)＝0.01）仕様のため、独自にRound関数を実装
        Dim dCoef As Double = System.Math.Pow(10, iDigits)
        ' Positive values are shifted up by 0.5 and floored; zero and negative values are shifted
        ' down by 0.5 and ceilinged, so halves move away from zero. With iDigits 0, 2.5 gives 3,
        ' -2.5 gives -3 and 0 gives 0. With iDigits -1 the coefficient is 0.1, so 25 becomes
        ' floor(2.5 + 0.5) / 0.1 = 30.
        If dValue > 0 Then
            Return System.Math.Floor((dValue * dCoef) + 0.5) / dCoef
        Else
            Return System.Math.Ceiling((dValue * dCoef) - 0.5) / dCoef
        End If
    End Function

    ''' <summary>
    ''' Concatenates add onto org, then resizes the result to org.Length plus size. A size below
    ''' add.Length cuts off the tail of add, and a size above it pads with zero bytes. Example: org
    ''' of 3 bytes, add of 5 bytes and size 2 gives 5 bytes, the 3 original bytes plus the first 2
    ''' of add. The default -1 keeps all of add.
    ''' </summary>
    Public Function concatByteArray(ByVal org As Byte(), ByVal add As Byte(), Optional ByVal size As Integer = -1) As Byte()

        Dim orgLen As Integer = org.Length
        Dim addLen As Integer = If(size <= -1, add.Length, size)

        Dim ret As Byte() = org.Concat(add).ToArray()
        Array.Resize(ret, orgLen + addLen)
        Return ret

    End Function

    ''' <summary>
    ''' メッセージボックス表示
    '''	成功したことのお知らせのメッセージとOKボタンを表示する
    ''' </summary>    
    Public Sub showInfoMsgbox(ByVal message As String, _
                                    ByVal caption As String)

        ' メッセージボックス表示
        MessageBox.Show(message, caption, _
                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

    End Sub
    ''' <summary>
    ''' The Form overloads show the box owned by frm. From a worker thread, Invoke blocks until the
    ''' user closes the box, so the caller still sees a synchronous call. From the UI thread,
    ''' showMsgBox is called directly.
    ''' </summary>
    Public Sub showInfoMsgbox(ByVal frm As Form, ByVal message As String, _
                                    ByVal caption As String)

        If frm.InvokeRequired Then
            Dim d As New showMsgBox_Delegate(AddressOf showMsgBox)

            ' Invoke passes these values to showMsgBox by position, so the array order must match
            ' the parameter list of showMsgBox_Delegate.
            frm.Invoke(d, New Object() {frm, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk})
        Else
            showMsgBox(frm, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

    End Sub

    ''' <summary>
    ''' メッセージボックス表示
    '''	警告のクリティカルなメッセージとOKボタンを表示する場合に
    ''' </summary>    
    Public Sub showErrMsgbox(ByVal message As String, _
                                    ByVal caption As String, ByVal ex As Exception, Optional ByVal log_add As String = "")
        ' メッセージボックス表示
        MessageBox.Show(message, caption, _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        ' The log line joins the caption, the message with its CR-LF pairs removed, and the frame
        ' text built by getErrorStackFrame from ex.
        pbLogWriter.writeInfomation("showErrMsgbox [" & caption & "]" & message.Replace(vbCrLf, "") & getErrorStackFrame(ex) & ":" & log_add)

    End Sub
    Public Sub showErrMsgbox(ByVal frm As Form, ByVal message As String, _
                                    ByVal caption As String, ByVal ex As Exception, Optional ByVal log_add As String = "")

        ' On the Invoke path only showMsgBox's debug entry is written. The information entry with
        ' stack-frame text and the form name is written only on the UI-thread path below.
        If frm.InvokeRequired Then
            Dim d As New showMsgBox_Delegate(AddressOf showMsgBox)
            frm.Invoke(d, New Object() {frm, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation})
        Else
            showMsgBox(frm, message, caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' メッセージボックス表示
            pbLogWriter.writeInfomation("showErrMsgbox [" & caption & "]" & message.Replace(vbCrLf, "") & getErrorStackFrame(ex) & ":" & frm.Name & ":" & log_add)
        End If

    End Sub
    ''' <summary>
    ''' ログにエラー発生元クラス、メソッド名称を記録する
    ''' </summary>
    Private Function getErrorStackFrame(ByVal ex As Exception) As String

        Dim strMsg As String = ""
        ' Passing True asks for file and line details where debug symbols are available. An
        ' exception that was never thrown has no frames, which yields an empty string.
        Dim st As New StackTrace(ex, True)
        If st.FrameCount > 0 Then
            ' strMsg is replaced on every pass, not appended to, so only one frame's text
            ' survives. Frames run from the throw site outward, and the loop stops at the first
            ' frame whose declaring type the helper accepts. If no frame matches, the outermost
            ' frame's text is what remains. Each text holds the declaring type name, the exception
            ' type name and the method name, each passed through the helper with the assembly
            ' name.
            For Each sf As StackFrame In st.GetFrames
                strMsg = vbCrLf & "[" & modObfuscationUtil.obfuscationClassName(sf.GetMethod.DeclaringType.Name, sf.GetMethod.DeclaringType.Assembly.GetName.Name) & "-" & modObfuscationUtil.obfuscationClassName(ex.GetType.Name, sf.GetMethod.DeclaringType.Assembly.GetName.Name) & "-" & modObfuscationUtil.obfuscationClassName(sf.GetMethod.Name, sf.GetMethod.DeclaringType.Assembly.GetName.Name) & "]"
                If modObfuscationUtil.isMainteAppClassName(sf.GetMethod.DeclaringType.Name, sf.GetMethod.DeclaringType.Assembly.GetName.Name) Then
                    Exit For
                End If
            Next
        End If
        Return strMsg

    End Function
    Public Function showYesNoDialog(ByVal message As String, ByVal caption As String) As DialogResult

        ' ダイアログ表示
        showYesNoDialog = MessageBox.Show(message, caption, _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)

    End Function
    ''' <summary>
    ''' Invoke returns the delegate's result boxed as Object; DirectCast unboxes it back to the Yes
    ''' or No that the user chose.
    ''' </summary>
    Public Function showYesNoDialog(ByVal frm As Form, ByVal message As String, ByVal caption As String) As DialogResult

        Dim ret As DialogResult = DialogResult.None
        If frm.InvokeRequired Then
            Dim d As New showMsgBox_Delegate(AddressOf showMsgBox)
            ret = DirectCast(frm.Invoke(d, New Object() {frm, message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk}), DialogResult)
        Else
            ret = showMsgBox(frm, message, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk)
        End If

        Return ret

    End Function

    Public Function showYesNoCancelDialog(ByVal message As String, ByVal caption As String) As DialogResult

        ' ダイアログ表示
        showYesNoCancelDialog = MessageBox.Show(message, caption, _
                                    MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

    End Function
    ''' <summary>
    ''' Because the button set includes Cancel, closing the box with its title-bar button or Esc
    ''' returns Cancel.
    ''' </summary>
    Public Function showYesNoCancelDialog(ByVal frm As Form, ByVal message As String, ByVal caption As String) As DialogResult

        Dim ret As DialogResult = DialogResult.None
        If frm.InvokeRequired Then
            Dim d As New showMsgBox_Delegate(AddressOf showMsgBox)
            ret = DirectCast(frm.Invoke(d, New Object() {frm, message, caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question}), DialogResult)
        Else
            ret = showMsgBox(frm, message, caption, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
        End If

        Return ret

    End Function
    Public Function showOkCancelMsgbox(ByVal frm As Form, ByVal message As String, ByVal caption As String) As DialogResult

        Dim ret As DialogResult = DialogResult.None
        If frm.InvokeRequired Then
            Dim d As New showMsgBox_Delegate(AddressOf showMsgBox)
            ret = DirectCast(frm.Invoke(d, New Object() {frm, message, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk}), DialogResult)
        Else
            ret = showMsgBox(frm, message, caption, MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk)
        End If

        Return ret

    End Function
    ''' <summary>
    ''' This owner-less overload has no parent form and no thread marshalling, so it must be called
    ''' from a thread that can show UI.
    ''' </summary>
    Public Function showOkCancelMsgbox(ByVal message As String, _
                                   ByVal caption As String) As DialogResult

        Dim ret As DialogResult

        ret = MessageBox.Show(message, caption, _
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Asterisk)

        Return ret

    End Function

    ''' <summary>
    ''' フォームの画面を画像ファイルに保存し、バイト配列にする
    ''' </summary>
    Public Function getFormScreen(ByVal frm As Form, ByVal imgFilePath As String, ByVal quality As Integer) As Byte()
        Dim data As Byte() = Nothing
        ' For a top-level form, Bounds are screen coordinates, which gives the size of the
        ' captured area.
        Dim rect As Rectangle = frm.Bounds

        Using bmp As New Bitmap(rect.Width, rect.Height, PixelFormat.Format32bppArgb)
            Dim img As Image = Nothing

            Using g As Graphics = Graphics.FromImage(bmp)
                ' CopyFromScreen reads whatever is on screen at the form's location, so any window
                ' overlapping the form appears in the image too.
                g.CopyFromScreen(frm.Location, New Point(0, 0), bmp.Size)
            End Using

            ' A quality from 0 to 100 selects JPEG at that quality; any other value, such as -1 or
            ' 101, selects PNG. The extension is appended to imgFilePath, so callers pass the path
            ' without one.
            If quality >= 0 And quality <= 100 Then
                ' JPEG形式で品質を指定して保存
                Dim eps As New EncoderParameters(1)
                Dim ep As New EncoderParameter(Encoder.Quality, CLng(quality))
                eps.Param(0) = ep
                ' GetEncoderInfo returns Nothing when no installed encoder has this MIME type.
                Dim jpgEncoder As ImageCodecInfo = GetEncoderInfo("image/jpeg")
                bmp.Save(imgFilePath & ".jpg", jpgEncoder, eps)
                ' The image is reloaded from the saved file, so the returned bytes hold the
                ' encoded JPEG or PNG rather than the raw bitmap. Image.FromFile keeps the file
                ' open until img.Dispose below.
                img = Image.FromFile(imgFilePath & ".jpg")
            Else
                ' PNG形式で保存
                bmp.Save(imgFilePath & ".png", ImageFormat.Png)
                img = Image.FromFile(imgFilePath & ".png")
            End If

            ' 画像をバイト配列に
            Dim bconv As New ImageConverter()
            data = CType(bconv.ConvertTo(img, GetType(Byte())), Byte())
            img.Dispose()
        End Using

        Return data

    End Function

    ''' <summary>
    ''' Linear search through the installed GDI+ encoders for an exact MIME-type string.
    ''' </summary>
    Private Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim encoders As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()
        For Each enc As ImageCodecInfo In encoders
            If enc.MimeType = mimeType Then
                Return enc
            End If
        Next
        Return Nothing
    End Function

    Private Delegate Function showMsgBox_Delegate(ByVal frm As Form, ByVal message As String, ByVal caption As String, ByVal msgBoxBtn As MessageBoxButtons, ByVal msgBoxIcon As MessageBoxIcon) As DialogResult
    ''' <summary>
    ''' Common target of every Form overload above. It logs the message at debug level, then shows
    ''' the box with frm as owner so the box stays above that form. It must run on frm's UI thread;
    ''' callers arrange that with InvokeRequired and Invoke.
    ''' </summary>
    Private Function showMsgBox(ByVal frm As Form, ByVal message As String, ByVal caption As String, ByVal msgBoxBtn As MessageBoxButtons, ByVal msgBoxIcon As MessageBoxIcon) As DialogResult
        pbLogWriter.writeDebug(message)

        Return MessageBox.Show(frm, message, caption, msgBoxBtn, msgBoxIcon)
    End Function

    ''' <summary>
    ''' 過去使っていたレジストリ上の情報から、ドライバインストールを確認する
    ''' </summary>    
    Public Function ChkDriverSetupedFromReg_old() As Integer
        ' Result codes: 0 when none of the listed USB keys exists; 1 when a key exists but no
        ' usbser service was found under it; 2 when a subkey's Service value contains usbser.
        Dim ret As Integer = 0
        Dim reg As Microsoft.Win32.RegistryKey = Nothing
        Dim regName As Microsoft.Win32.RegistryKey = Nothing
        Try
            Dim baseKey() As String = {"SYSTEM\CurrentControlSet\Enum\USB\VID_1B58&PID_0002",
                                    "SYSTEM\CurrentControlSet\Enum\USB\VID_1B58&PID_0001",
                                    "SYSTEM\CurrentControlSet\Enum\USB\VID_0525&PID_A4A7",
                                    "SYSTEM\CurrentControlSet\Enum\USB\VID_1B58&PID_0110&MI_02"}
            Dim key As String = ""
            ret = 0
            ' Keys are tried in array order. The key opened on the previous pass is closed before
            ' reg is reused, so only one is open at a time.
            For Each key In baseKey
                If Not reg Is Nothing Then
                    reg.Close()
                End If
                reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key)
                If Not reg Is Nothing Then
                    Dim tmp() As String = reg.GetSubKeyNames()
                    Dim mycomp = System.StringComparer.OrdinalIgnoreCase
                    ' An ordinal case-insensitive sort followed by a reverse puts the greatest
                    ' name first. For example, {"5&1", "6&2", "5&3"} sorts to 5&1, 5&3, 6&2 and
                    ' reverses to 6&2 first, so tmp(0) is 6&2.
                    Array.Sort(tmp, mycomp)
                    Array.Reverse(tmp)

                    ' keyが存在しない = そもそもusbが接続されていない
                    ret = 1

                    ' SubKeyInstalledName（配列の最大値）を取得（レジストリは降順に追加されるため、末尾に最新が来る）
                    Dim subKeyName As String = tmp(0)

                    Try
                        regName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key & "\" & subKeyName)

                        ' A Service value that is absent leaves serviceName as Nothing, and a
                        ' numeric one makes DirectCast throw. Either way the inner Catch logs the
                        ' entry, ret stays 1, and the loop moves on to the next key.
                        Try
                            ' ドライバ未インストールの場合、ServiceがvaluetypeDWORD0x00000004(4)のため、失敗する
                            Dim serviceName As String = DirectCast(regName.GetValue("Service"), String)
                            If serviceName.Contains("usbser") Then
                                ret = 2
                                ' Exit For skips the remaining keys, while the Finally blocks
                                ' still close regName and reg.
                                Exit For
                            Else
                                pbLogWriter.writeInfomation("Driver is not installed. 'Usb Service' not found.")
                            End If
                        Catch ex As Exception
                            pbLogWriter.writeInfomation("Driver is not installed. 'Usb Service' not found.")
                        End Try
                    Catch ex As Exception
                        pbLogWriter.writeInfomation("Driver is not installed. !An unexpected error has occurred!")
                    Finally
                        If Not regName Is Nothing Then
                            regName.Close()
                        End If
                    End Try

                End If
            Next

            ' reg holds whichever key was opened last. This branch only adds a log line; it
            ' returns the same ret as the Return after the Try.
            If reg Is Nothing Then
                pbLogWriter.writeInfomation("There is no evidence of a connection.")
                Return ret
            End If
        Finally
            If Not reg Is Nothing Then
                reg.Close()
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' レジストリ上の情報から、ドライバインストールを確認する
    ''' </summary>    
    Public Function ChkDriverSetupedFromReg() As Integer
        ' Result codes: -1 on any exception, for example when the Uninstall key cannot be opened
        ' and reg is Nothing; 0 when no entry has the matching DisplayName; 1 when it matches but
        ' its Version is absent, non-numeric or below the threshold; 2 when Version is numeric and
        ' at or above it.
        Dim reg As Microsoft.Win32.RegistryKey = Nothing
        Dim targetKey As String = ""
        Dim regName As Microsoft.Win32.RegistryKey = Nothing
        Dim DisplayName As String = ""
        Dim subKeyNames As String()
        Dim Version As Object = Nothing
        Dim VersionDec As Integer = -1
        Dim ret As Integer = 0
        Try
            targetKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
            reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(targetKey, False)

            subKeyNames = reg.GetSubKeyNames()
            For Each subKeyName As String In subKeyNames
                ' The previous subkey is closed before the next one is opened; the last one is
                ' closed in Finally.
                If Not regName Is Nothing Then
                    regName.Close()
                End If
                regName = reg.OpenSubKey(subKeyName)
                ' Version first holds the DisplayName value and is later reused for the Version
                ' value. Only the first subkey whose DisplayName matches exactly is examined,
                ' because of the Exit For below.
                Version = regName.GetValue("DisplayName")

                If Not Version Is Nothing Then

                    DisplayName = Version.ToString()

                    If DisplayName = "Fusion Splicer Driver Setup" Then
                        ret = 1
                        Version = regName.GetValue("Version")
                        If Not Version Is Nothing Then
                            If IsNumeric(Version.ToString()) Then
                                ' IsNumeric guards this conversion, but a numeric string outside
                                ' the Integer range still makes CInt throw, and the Catch returns
                                ' -1. A stored 16842751 gives 1; 16842752 or more gives 2.
                                VersionDec = CInt(Version.ToString())

                                ' Fusion Splicer Driver Setup 1.0.2 が 16842752
                                If VersionDec >= 16842752 Then
                                    ret = 2
                                End If
                            End If
                        End If
                        pbLogWriter.writeDebug("ChkDriverSetupedFromReg() keyName:" & subKeyName & " displayName:" & DisplayName & " ver:" & VersionDec & "<>" & 16842752)
                        Exit For
                    End If
                End If
            Next

            pbLogWriter.writeDebug("ChkDriverSetupedFromReg() ret:" & ret)

            Return ret
        Catch ex As Exception
            pbLogWriter.writeError(ex)
            Return -1
        Finally
            If Not regName Is Nothing Then
                regName.Close()
            End If
            If Not reg Is Nothing Then
                reg.Close()
            End If
        End Try
    End Function
    '<summary>
    '    ドライバインストールの判定(WMIから機器ドライバの存在チェック) 
    '</summary>
    '<param name="ep">フュージョンスプライサが外部参照輝度調整機能付き（＝LEDあり）であれば True、それ以外は False</param>
    '<returns>True（ドライバOK）False（ドライバ未インストール）</returns>
    Public Function ChkDriverSetuped(ByVal ep As Boolean, Optional ByVal manChk As Boolean = False) As Boolean
        Dim ret As Boolean = False
        ' The expected code is compared as a string: "0" normally and "28" when ep is True. With
        ' ep set, a device reporting code 0 therefore counts as not installed.
        Dim ConfigManagerErrorCodeOK = "0"

        If ep Then
            ConfigManagerErrorCodeOK = "28"
        End If

        ' The WMI query keeps only PnP entities whose DeviceId contains either VID_ string; the
        ' loop below then requires one of the exact ID fragments in findDeviceId.
        Dim moc As New ManagementObjectSearcher _
            ("root\CIMV2", "SELECT * FROM Win32_PnPEntity Where (DeviceId like '%VID_1B58%')or (DeviceId like '%VID_0525%')")

        Dim findDeviceId() As String = {"VID_1B58&PID_0001", "VID_0525&PID_A4A7", "VID_1B58&PID_0110&MI_02", "VID_1B58&PID_0002"}
        Dim DeviceId As String, ConfigManagerErrorCode As String
        Dim Manufacturer As String
        ' The first device that matches any listed ID decides the result and returns at once.
        ' Devices are visited in the order WMI returns them, and for each device the IDs are tried
        ' in array order.
        For Each mo As ManagementObject In moc.Get()
            ' For a device, a missing DeviceId or ConfigManagerErrorCode value throws on ToString.
            ' The empty Catch swallows this, and the next device is tried.
            Try
                For Each findId As String In findDeviceId
                    'DeviceIDに、"VID_1B58&PID_0001"という文字列があるか調べる
                    If mo("DeviceId").ToString().Contains(findId) Then

                        ' With manChk set, a present Manufacturer that lacks the expected text
                        ' returns False immediately. A missing Manufacturer skips this check.
                        If manChk Then
                            If Not mo("Manufacturer") Is Nothing Then
                                Manufacturer = mo("Manufacturer").ToString()
                                'Windows10は製造元が不一致とみなす(win10)
                                If Not Manufacturer.Contains("SOLTEZO ELECTRIC IND.LTD.") Then
                                    pbLogWriter.writeDebug("ChkDriverSetuped() win10 devId:" & findId & "ep:" & ep & " Manufacturer:" & Manufacturer & " ret:False")
                                    Return False
                                End If
                            End If
                        End If
                        ' DeviceErrorよりConfigmanagerErrorCodeの値を取得
                        ConfigManagerErrorCode = mo("ConfigManagerErrorCode").ToString()
                        ' ConfigmanagerErrorCodeが28の場合は、エラーであるが、
                        ' 本アプリにおいてはドライバはインストールされているという扱いとする。
                        If ConfigManagerErrorCode = ConfigManagerErrorCodeOK Then
                            ret = True
                        End If
                        pbLogWriter.writeDebug("ChkDriverSetuped() devId:" & findId & "ep:" & ep & " ConfigManagerErrorCode:" & ConfigManagerErrorCode & " ret:" & ret)
                        Return ret
                    End If

                Next
            Catch
                'nop
            End Try
        Next

        ' Reached only when no device matched any ID, so ret is still False here.
        pbLogWriter.writeDebug("ChkDriverSetuped() ep:" & ep & " ret:" & ret)
        Return ret
    End Function 'ChkDriverSetuped
    Public Function KillFoundNewHardwareWizard() As Integer
        Dim ret As Integer = 0
        ' LIKE without wildcards acts as an exact name match, so only processes named rundll32.exe
        ' are returned.
        Dim moc As New ManagementObjectSearcher _
            ("root\CIMV2", "SELECT * FROM Win32_Process WHERE Name LIKE 'rundll32.exe' ")

        For Each mo As ManagementObject In moc.Get()
            Try
                ' A process whose CommandLine cannot be read gives Nothing, which throws on
                ' ToString and is skipped by the empty Catch.
                Dim CommandLine As String = mo("CommandLine").ToString()

                If CommandLine.Contains("newdev.dll") And _
                   CommandLine.Contains("ClientSideInstall") Then
                    '"新しいハードウェアが検出されました"ウインドウのプロセスID取得
                    Dim processID As String = mo("ProcessId").ToString()
                    ' The returned count includes only the processes whose Kill call succeeded.
                    If KillProcess(Convert.ToInt32(processID)) Then
                        ret = ret + 1
                    End If
                End If
            Catch
                'nop
            End Try
        Next

        Return ret
    End Function 'KillFoundNewHardwareWizard

    '<summary>
    '	プロセスID指定てのプロセスを終了させる
    '</summary>
    '<param name="ProcessId">プロセスID</param>
    '<returns>True(成功)/False(失敗)</returns>
    Private Function KillProcess(ByVal ProcessId As Integer) As Boolean
        ' Returns False when the process no longer exists or cannot be opened or killed. Kill only
        ' requests termination, so True does not mean the process has already exited.
        Dim ret As Boolean = False

        Try
            Dim proc As Process = Process.GetProcessById(ProcessId)

            proc.Kill()
        Catch ex As Exception
            Return ret
        End Try

        ret = True
        Return ret
    End Function 'KillProcess

    '<summary>
    '    言語切替 
    '<param name="language">変更する言語設定 "ja"</param>
    '</summary>
    Public Sub setCurrentCulture(ByVal language As String)
        Dim ci As System.Globalization.CultureInfo = Nothing

        ' Only the exact lowercase strings "zh" and "ja" are honoured; anything else, such as "JA"
        ' or "", falls back to "en".
        Dim culture As String = "en"
        If "zh" = language Then
            culture = language
        ElseIf "ja" = language Then
            culture = language
        End If

        ' CreateSpecificCulture turns the neutral name into a specific culture. Only the calling
        ' thread's culture and UI culture change; other threads keep their own.
        ci = System.Globalization.CultureInfo.CreateSpecificCulture(culture)
        System.Threading.Thread.CurrentThread.CurrentCulture = ci
        System.Threading.Thread.CurrentThread.CurrentUICulture = Threading.Thread.CurrentThread.CurrentCulture

    End Sub

    Private Delegate Sub changeControlEnabled_Delegate(ctrl As Control, enabled As Boolean)
    Public Sub changeControlEnabled(ByVal ctrl As Control, ByVal enabled As Boolean)

        ' From a worker thread the change is queued with BeginInvoke, and this returns before
        ' Enabled has actually changed. The queued call re-enters this method on the UI thread and
        ' takes the Else branch.
        If ctrl.InvokeRequired Then
            Dim d As New changeControlEnabled_Delegate(AddressOf changeControlEnabled)

            ctrl.BeginInvoke(d, New Object() {ctrl, enabled})
        Else
            ctrl.Enabled = enabled
        End If

    End Sub


    Public Function changeAeroPreviewOnOff(ByVal onOff As Boolean) As Boolean
        Dim ret As Boolean = False

        ' CreateSubKey opens the DWM key writable and creates it if absent. False is returned when
        ' the key cannot be opened or when EnableAeroPeek is not already present, since the value
        ' is only ever overwritten, never added.
        Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\DWM")
        If reg Is Nothing Then
            Return ret
        End If

        Dim tmp = reg.GetValue("EnableAeroPeek")
        If tmp Is Nothing Then
            reg.Close()
            Return ret
        End If
        ' ONの時：1
        If onOff Then
            ' The Integer argument makes SetValue store a DWORD value.
            reg.SetValue("EnableAeroPeek", 1)
            ret = True
            ' OFFの時：0
        Else
            reg.SetValue("EnableAeroPeek", 0)
            ret = True
        End If

        reg.Close()

        Return ret
    End Function

    ''' <summary>
    ''' Windows7でAeroプレビュー機能の使用可否状態を取得する
    ''' </summary>
    Public Function getAeroPreviewStatus() As Boolean
        Dim ret As Boolean = False

        ' Uses the same key lookup as changeAeroPreviewOnOff, including creating the key when
        ' missing. Only a value of exactly 1 counts as enabled. Convert.ToInt32 throws if the
        ' stored value is not numeric.
        Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\DWM")
        If reg Is Nothing Then
            Return ret
        End If

        Dim tmp = reg.GetValue("EnableAeroPeek")
        If tmp Is Nothing Then
            reg.Close()
            Return ret
        End If
        ' 1：有効
        If Convert.ToInt32(tmp) = 1 Then
            ret = True
        End If

        reg.Close()
        Return ret
    End Function

    ''' <summary>
    ''' ファイルの使用チェック(VB6ライブラリ「modFTL.bas>clsfile.chkfileexists」を移植)
    ''' </summary>
    ''' <param name="vstrFilePath">ファイルパス情報</param>
    ''' <returns>True(使用中)/ False(未使用)</returns>
    Public Function CheckFileUsing(ByVal vstrFilePath As String) As Boolean
        Dim exfinfo As FileInfo = New FileInfo(vstrFilePath)
        ' FileInfo.MoveTo updates exfinfo to its new path. That is why the original name is saved
        ' here before the first move: after it, exfinfo.Name would be the name with .BK.
        Dim exfname = exfinfo.Name
        If exfinfo.Exists = False Then
            Return False
        End If
        Try
            ' Use is detected by renaming the file to name.BK and back; if another process holds
            ' it open in a way that blocks the rename, MoveTo throws.
            exfinfo.MoveTo(Path.Combine(exfinfo.DirectoryName, exfinfo.Name + ".BK"))
            exfinfo.MoveTo(Path.Combine(exfinfo.DirectoryName, exfname))
            Return False
        Catch ex As Exception
            ' Any failure of either move counts as in use. If only the second move fails, the file
            ' remains under its .BK name.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' 排他ファイルオープンによるファイルの使用チェック
    ''' 排他ファイルオープンを行い、成否の結果を返す
    ''' </summary>
    ''' <param name="filePath">ファイルパス情報</param>
    ''' <returns>True(使用中)/ False(未使用)</returns>
    Public Function checkFileUsingByExclutionFileOpen(ByVal filePath As String) As Boolean
        Dim isUse As Boolean = False

        Try
            Dim fs As FileStream = _
            File.Open(filePath, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.None)
            fs.Close()
            isUse = False
        Catch ex As Exception
            '既に排他オープンしている
            isUse = True
        End Try

        Return isUse
    End Function

    ''' <summary>
    ''' サーバー証明書の検証処理を実装しているコールバックメソッド
    ''' </summary>
    Public Function OnRemoteCertificateValidationCallback(sender As Object, certificate As System.Security.Cryptography.X509Certificates.X509Certificate, chain As System.Security.Cryptography.X509Certificates.X509Chain, sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' The certificate is accepted exactly when the framework reported no policy errors. Any
        ' name mismatch, missing certificate or chain error rejects the connection.
        Dim isOk As Boolean = (sslPolicyErrors = System.Net.Security.SslPolicyErrors.None)
        Return isOk
    End Function

    ''' <summary>
    ''' 64bit/32bit OS共通でVisual C++ 2010 Runtimeがインストールされているか確認する
    ''' </summary>
    Public Function checkVisualCppRuntimeLibraryFromReg() As Boolean
        Dim isExistsVisualCpp2010 As Boolean = False

        ' Returns False when the Installer Products key cannot be opened. Otherwise each product
        ' subkey is scanned until one's ProductName matches the pattern below.
        Using regInstallerProducts As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\Installer\Products", False)
            If regInstallerProducts Is Nothing Then
                Return isExistsVisualCpp2010
            End If

            ' Installerの登録キーの配下を探索し、Visual C++ 2010がインストールされているか確認する
            For Each strSubKeyInstallerProducts As String In regInstallerProducts.GetSubKeyNames()
                ' Using closes each subkey even when Continue For or Exit For leaves the block.
                Using regInstallerSubKey As Microsoft.Win32.RegistryKey = regInstallerProducts.OpenSubKey(strSubKeyInstallerProducts)
                    If regInstallerSubKey Is Nothing Then
                        Continue For
                    End If

                    ' キーにProductNameが登録されているか確認する
                    Dim objValue As Object = regInstallerSubKey.GetValue("ProductName")
                    If objValue Is Nothing Then
                        Continue For
                    End If

                    ' 登録されていたProductNameがMicrosoft Visual C++ 2010 x86の場合にインストール済みと判断する
                    Dim strPattern As String = "^Microsoft\s+Visual\s+C\+\+\s+2010\s+x86\s+(Redistributable|Runtime).*$"
                    If (Regex.IsMatch(objValue.ToString(), strPattern) = True) Then
                        isExistsVisualCpp2010 = True
                        Exit For
                    End If
                End Using
            Next
        End Using

        Return isExistsVisualCpp2010
    End Function

    ''' <summary>
    ''' 64bit/32bit OS共通でWindows Media Videoがインストールされているか確認する
    ''' </summary>
    Public Function checkWindowsMediaVideo9FromReg() As Boolean
        Dim isExistsVideo9 As Boolean = False
        Dim strTargetKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"

        ' 64bit OSの場合、Wow6432Node配下のKeyの値を参照する
        If (Environment.Is64BitOperatingSystem = True) Then
            ' On a 64-bit OS the 32-bit registry view under Wow6432Node is read, so the check
            ' reflects the codec registered for 32-bit processes.
            strTargetKey = "SOFTWARE\Wow6432Node\Microsoft\Windows NT\CurrentVersion"
        End If

        Using regCurrentVersion As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(strTargetKey, False)
            If regCurrentVersion Is Nothing Then
                Return isExistsVideo9
            End If

            ' 探索対象のKey「Drivers32」が存在するか確認する
            For Each strSubKey As String In regCurrentVersion.GetSubKeyNames()
                ' The loop looks for an exact, case-sensitive "Drivers32" among the subkey names;
                ' OpenSubKey by name would ignore case.
                If (strSubKey <> "Drivers32") Then
                    Continue For
                End If

                ' Key「Drivers32」から「VIDC.WMV3」キーの値を取得し「wmv9vcm.dll」という値なら Windows Media Video 9がインストールされていると判断する
                Using regDriver32 As Microsoft.Win32.RegistryKey = regCurrentVersion.OpenSubKey(strSubKey)
                    If regDriver32 Is Nothing Then
                        Continue For
                    End If

                    Dim objValue As Object = regDriver32.GetValue("VIDC.WMV3")
                    If objValue Is Nothing Then
                        Continue For
                    End If

                    ' 設定されている値が wmv9vcm.dll なら Windows Media Video 9がインストールされていると判断する
                    If (objValue.ToString() = "wmv9vcm.dll") Then
                        isExistsVideo9 = True
                        Exit For
                    End If
                End Using
            Next
        End Using

        Return isExistsVideo9
    End Function

    ''' <summary>
    ''' アクティベーションされているウィンドウは特定のタイトル名から
    ''' </summary>
    Public Sub activateWindow(ByVal winTitle As String)
        ' Matches the exact window title. If no window has it, nothing happens. The result of
        ' SetForegroundWindow is ignored, so a refused activation goes unnoticed.
        Dim processHandle As IntPtr = FindWindow(Nothing, winTitle)

        If Not processHandle.Equals(IntPtr.Zero) Then
            SetForegroundWindow(processHandle)
        End If
    End Sub

    ''' <summary>
    ''' 華氏を摂氏に変換（外部参照式温度センサ用）
    ''' </summary>
    Public Function ConvertCelsius(ByVal dFahrenheit As Double) As Integer

        ' 100 F gives 5/9 * 68 = 37.78, which ToHalfAdjust rounds to 38; -40 F gives -40. Because
        ' rounding happens before Convert.ToInt32, that conversion never sees a fraction.
        Return Convert.ToInt32(ToHalfAdjust(5.0 / 9.0 * (dFahrenheit - 32), 0))

    End Function

    ''' <summary>
    ''' 摂氏を華氏に変換（外部参照式温度センサ用）
    ''' </summary>
    Public Function ConvertFahrenheit(ByVal dCelsius As Double) As Integer

        ' Only the product 1.8 * C is rounded before 32 is added. 37 C gives 66.6, rounded to 67,
        ' plus 32 = 99. 36.5 C gives 65.7, rounded to 66, plus 32 = 98.
        Return Convert.ToInt32(ToHalfAdjust(1.8 * dCelsius, 0) + 32)

    End Function

    Public Function GetOSVersion_old() As String

        'OSの種類を求める
        GetOSVersion_old = "Unknown"
        ' Environment.OSVersion can report a lower version than the real one when the application
        ' manifest does not declare support for newer Windows releases, so a newer system may fall
        ' into an older case here.
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32S
                GetOSVersion_old = "Windows 3.1"
            Case PlatformID.Win32Windows
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        GetOSVersion_old = "Windows 95"
                    Case 10
                        If Environment.OSVersion.Version.Revision.ToString = "2222A" Then
                            GetOSVersion_old = "Windows 98 Second Edition"
                        Else
                            GetOSVersion_old = "Windows 98"
                        End If
                    Case 90
                        GetOSVersion_old = "Windows ME"
                End Select
            Case PlatformID.Win32NT
                Select Case Environment.OSVersion.Version.Major
                    Case 3
                        GetOSVersion_old = "Windows NT 3.51"
                    Case 4
                        GetOSVersion_old = "Windows NT 4.0"
                    Case 5
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                GetOSVersion_old = "Windows 2000"
                            Case 1
                                GetOSVersion_old = "Windows XP"
                            Case 2
                                GetOSVersion_old = "Windows 2003"
                        End Select
                    Case 6
                        Select Case Environment.OSVersion.Version.Minor
                            Case 0
                                ' Windows Vista または Windows Server 2008
                                GetOSVersion_old = "Windows Vista"

                            Case 1
                                GetOSVersion_old = "Windows 7"
                            Case 2
                                GetOSVersion_old = "Windows 8"
                            Case 3
                                GetOSVersion_old = "Windows 8.1"
                        End Select
                    Case 10
                        ' Windows 10 または Windows Server 2016 Technical Preview
                        GetOSVersion_old = "Windows 10"

                End Select
            Case PlatformID.WinCE
                GetOSVersion_old = "Windows CE"
            Case PlatformID.Unix
                GetOSVersion_old = "Unix"
        End Select

    End Function

    '<summary>
    '    OSのバージョン取得 
    '</summary>
    '<returns>OS名称</returns>
    Public Function GetOSVersion() As String
        ' Reads the Version string of Win32_OperatingSystem from WMI, so the result does not
        ' depend on manifest compatibility settings. Only the first instance is used. Major 6 with
        ' minor 0 to 4, or major 10, map to names; anything else, or a WMI failure, leaves
        ' "Unknown".
        Dim isServers = 0
        Dim osVerMajor As Integer = -1
        Dim osVerMinor As Integer = -1
        Dim ret As String = "Unknown"

        Try

            Dim objMC As New ManagementClass("Win32_OperatingSystem")
            Dim objMOC As ManagementObjectCollection = objMC.GetInstances
            For Each OS As ManagementObject In objMOC
                If Not OS("Version") Is Nothing Then
                    ' 例） 6.1.7601
                    Dim strVersion() As String = Split(OS("Version").ToString(), ".")
                    If 2 <= strVersion.Length Then
                        osVerMajor = CInt(strVersion(0))
                        osVerMinor = CInt(strVersion(1))
                    End If
                End If

                Select Case osVerMajor
                    Case 6
                        Select Case osVerMinor
                            Case 0
                                ' Windows Vista または Windows Server 2008
                                ret = "Windows Vista"
                            Case 1

                                ret = "Windows 7"
                            Case 2
                                ret = "Windows 8"
                            Case 3
                                ret = "Windows 8.1"
                            Case 4
                                ' Windows 10 または Windows Server 2016 Technical Preview
                                ret = "Windows 10"
                        End Select
                    Case 10
                        ret = "Windows 10"
                End Select

                ' The debug line is wrapped on its own, so a missing Caption or OSType only skips
                ' the log entry and leaves ret unchanged.
                Try
                    pbLogWriter.writeDebug("[GetOSVersion]" & ret & " Caption:" & OS("Caption").ToString() & " Version:" & OS("Version").ToString() & " OSType:" & OS("OSType").ToString())

                Catch
                End Try

                Exit For
            Next
            objMOC.Dispose()
            objMC.Dispose()

        Catch ex As Exception
            pbLogWriter.writeError(ex)
        End Try

        Return ret

    End Function
    ''' <summary>
    ''' アクティブウィンドウ取得
    ''' </summary>
    Public Function CaptureActiveWindow() As Bitmap
        ' Captures whichever window is in the foreground at call time, including its frame,
        ' because the DC comes from GetWindowDC and the size from GetWindowRect. The caller owns
        ' the returned bitmap and must dispose it.
        Dim hw As IntPtr = GetForegroundWindow()
        Dim stdhDC As IntPtr = GetWindowDC(hw)
        Dim myRect As New RECT()
        GetWindowRect(hw, myRect)

        'CaptureWindowのメモリ内容を格納するBitmapを初期化
        Dim bmp2 As New Bitmap(myRect.right - myRect.left, myRect.bottom - myRect.top)

        'CaptureWindowをbmp2に描画
        Dim myGraphics As Graphics = Graphics.FromImage(bmp2)
        ' GetHdc locks the Graphics object for GDI use. ReleaseHdc has to come before Dispose, and
        ' ReleaseDC afterwards returns the window DC taken above.
        Dim bmpDC As IntPtr = myGraphics.GetHdc()
        BitBlt(bmpDC, 0, 0, bmp2.Width, bmp2.Height, stdhDC, 0, 0, SRCCOPY)
        myGraphics.ReleaseHdc(bmpDC)
        myGraphics.Dispose()

        ReleaseDC(hw, stdhDC)

        Return bmp2

    End Function
    ''' <summary>
    ''' 画面のスクリーンショットを取得しバイト配列にする
    ''' </summary>
    Public Function printScreen() As Byte()
        ' Sends Ctrl+PrintScreen and waits for it to be processed, then reads a bitmap back from
        ' the clipboard. The Clipboard calls need an STA thread. Returns Nothing when the
        ' clipboard is empty or holds no bitmap.
        Dim data As Byte() = Nothing

        ' プリントスクリーン
        SendKeys.SendWait("^{PRTSC}")

        ' スクリーンの内容をクリップボードから取得
        Dim iData As IDataObject = Clipboard.GetDataObject()

        If Not iData Is Nothing Then
            ' データがビットマップ形式かどうか調べる
            Dim img As System.Drawing.Image = CType(iData.GetData(DataFormats.Bitmap), System.Drawing.Image)

            If Not img Is Nothing Then
                ' 画像をバイト配列に
                Dim bconv As New ImageConverter()
                data = CType(bconv.ConvertTo(img, GetType(Byte())), Byte())
                img.Dispose()

                ' After a successful read, the clipboard is replaced with an empty data object so
                ' the screenshot does not stay on the user's clipboard.
                Clipboard.SetDataObject(New DataObject())

            End If
        End If

        Return data

    End Function

    ''' <summary>
    ''' ファイルの存在チェック
    ''' </summary>
    Public Function checkFileExists(ByVal fileName As String, ByVal dirPath As String) As String

        Dim ret As String = ""
        Dim fi As FileInfo
        ' Searches dirPath and every subfolder. Returns the full path of the first file whose name
        ' equals fileName and whose length is above zero; zero-byte matches are skipped, and ""
        ' means none was found.
        For Each f As String In Directory.GetFiles(dirPath, "*", System.IO.SearchOption.AllDirectories)
            ' Not with <> is an equality test, applied to the file-name part only, not the folder.
            If Not Path.GetFileName(f) <> fileName Then
                fi = New FileInfo(f)
                If (fi.Length > 0) Then
                    ret = f
                    Exit For
                End If
            End If
        Next

        Return ret

    End Function

#Region "CRC"
    ''' <summary>
    ''' A 256-entry lookup table filled once by make_crc_table. crc_table_computed switches from 0
    ''' to 1 after the fill, so later update_crc calls reuse the table.
    ''' </summary>
    Private crc_table(0 To 255) As Integer
    Private crc_table_computed As Integer = 0
    Private Sub make_crc_table()
        Dim c As Integer = 0
        Dim k As Integer
        Dim n As Integer = 0

        ' This constant is XORed in whenever the bit shifted out is 1. It is written as a negative
        ' Integer because its top bit is set.
        Dim p As Integer = -306674912

        ' For each byte value n from 0 to 255, eight rounds shift c right one bit and XOR the
        ' constant when the low bit was 1; the final c becomes entry n. For n = 0 the value stays
        ' 0 through every round.
        Do
            c = n
            k = 8
            Do
                If (c And 1) <> 0 Then
                    'ビットシフトでなぜか正の値に補正される場合があるので
                    'ビットシフトによる除算で逐一補正を行う
                    'Long型に変換してからキャストしてます
                    c = CInt((c And (Not 1)) \ 2L And &H7FFFFFFFL)
                    c = c Xor p
                    'ビットシフトで正の値になるのは符号ビットのため単純なビットマスクで取り除く
                Else
                    c = CInt((c And (Not 1)) \ 2L And &H7FFFFFFFL)
                End If

                k -= 1
            Loop While k >= 1
            crc_table(n) = c
            n = n + 1

        Loop While n <= 255

        crc_table_computed = 1

    End Sub

    ''' <summary>
    ''' Processes the first len bytes of buf; a len above buf.Length throws. The register starts at
    ''' -1 (all bits set). For each byte, the low 8 bits XOR the byte to select a table entry, the
    ''' register shifts right 8 bits unsigned, and the entry is XORed in.
    ''' </summary>
    Public Function update_crc(ByVal buf() As Byte, ByVal len As Integer) As String
        Try
            Dim lCRC As Integer = -1
            Dim c As Integer = 0
            Dim s As String = ""

            ' The table is built on the first call only; after that the flag is 1 and the stored
            ' table is reused.
            If crc_table_computed = 0 Then
                make_crc_table()
            End If

            For n As Integer = 0 To len - 1
                c = (lCRC And &HFF) Xor buf(n)
                ' Clearing the low byte makes the division by 256 exact, and the &HFFFFFF mask
                ' drops the sign-extended bits, so this is an unsigned 8-bit right shift. For
                ' example, -1 becomes &HFFFFFF.
                lCRC = ((lCRC And (Not 255)) \ 256) And (&HFFFFFF)  'Shift r By 8 Bit

                lCRC = lCRC Xor crc_table(c)
            Next

            ' The final bitwise Not is returned as uppercase hex without leading zeros, so results
            ' can be shorter than eight characters. With len 0 the register stays -1 and the
            ' result is "0".
            s = Hex(Not lCRC)

            Return s
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region
End Module
