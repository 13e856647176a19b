Imports Xunit
Imports UsbInfoLib

' The native layer's stand-in (stubs/UsbInfo) reports the splicer's USB device at the speed named
' by USBINFO_STUB_SPEED, read when a UsbInfo is made and on each rescan.
Public Class UsbInfoTests

    Private Const SPEED_VARIABLE As String = "USBINFO_STUB_SPEED"

    <Fact>
    Public Sub CheckUsbVer11DeviceTellsUsb11FromUsb20()
        Try
            Environment.SetEnvironmentVariable(SPEED_VARIABLE, "1.1")
            Using info As New UsbInfo()
                Assert.True(info.CheckUsbVer11Device("USB Composite Device", 7000UI, 272UI))
            End Using
            Environment.SetEnvironmentVariable(SPEED_VARIABLE, "2.0")
            Using info As New UsbInfo()
                Assert.False(info.CheckUsbVer11Device("USB Composite Device", 7000UI, 272UI))
            End Using
        Finally
            Environment.SetEnvironmentVariable(SPEED_VARIABLE, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub ScanForHardwareChangesSeesTheDeviceAgain()
        Try
            Environment.SetEnvironmentVariable(SPEED_VARIABLE, "2.0")
            Using info As New UsbInfo()
                Environment.SetEnvironmentVariable(SPEED_VARIABLE, "1.1")
                Assert.False(info.CheckUsbVer11Device("USB Composite Device", 7000UI, 272UI))
                Assert.True(info.ScanForHardwareChanges())
                Assert.True(info.CheckUsbVer11Device("USB Composite Device", 7000UI, 272UI))
            End Using
        Finally
            Environment.SetEnvironmentVariable(SPEED_VARIABLE, Nothing)
        End Try
    End Sub

End Class
