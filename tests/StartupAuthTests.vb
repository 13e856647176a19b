Imports System.IO
Imports MainteApp
Imports Xunit

''' <summary>
''' startupAuth against the stand-in splicer (a T-72C, type 73) on a pty, with the settings the
''' program reads at start-up: app_setting.conf in %APPDATA% (XDG_CONFIG_HOME under Mono), read by
''' loadIniFile through the kernel32 stand-in (stubs/win32, in LD_PRELOAD).
''' </summary>
<Collection("stand-in splicer")>
Public Class StartupAuthTests
    Implements IClassFixture(Of SplicerOnPty)

    Private ReadOnly splicer As SplicerOnPty

    Public Sub New(ByVal splicer As SplicerOnPty)
        Me.splicer = splicer
    End Sub

    Private Function startupAuth(ByVal fsVariant As String, ByRef frm As frmMainteApp) As Boolean
        Dim appData As String = Path.Combine(splicer.folder, "appdata")
        Directory.CreateDirectory(Path.Combine(appData, "Fusion Splicer Maintenance Tool"))
        File.WriteAllText(Path.Combine(appData, "Fusion Splicer Maintenance Tool", "app_setting.conf"),
                          "[APP_SETTING]" & vbCrLf & "CENTER_SERVICE_PERMISSION=False" & vbCrLf & "FUSION_SPLICER_VARIANT=" & fsVariant & vbCrLf &
                          "[SERIAL_COM]" & vbCrLf & "PORT_NAME=" & splicer.setting.portName & vbCrLf)
        Dim configHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", appData)
        Try
            Call New clsSettingInfoAccessHelper().loadIniFile()
            frm = New frmMainteApp()
            Return New clsStartupAuthLogic().startupAuth(frm)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", configHome)
            common.modUtil.initFusionSplicerType = common.modUtil.FSType.OTHER
            Call New com_service.clsComFusionSplicer().close()
        End Try
    End Function

    <Fact>
    Public Sub T72CUnderItsVariantIsIdentifiedAndGivesItsFirmware()
        Dim frm As frmMainteApp = Nothing
        Assert.True(startupAuth("ST_T72C", frm))
        Dim info = New clsSettingInfoAccessHelper().getConnectedFusionSplicerInfo()
        Assert.Equal("73X000000123", info.serialNo)
        Assert.Equal("73", info.fusionSplicerType)
        Assert.Equal("1.30", info.firmwareVersion)
        Assert.True(frm.is72C)
    End Sub

    <Fact>
    Public Sub T72CIsRefusedWhenTheVariantIsOther()
        Dim frm As frmMainteApp = Nothing
        Assert.False(startupAuth("OTHER", frm))
        Assert.Equal("73X000000123", New clsSettingInfoAccessHelper().getConnectedFusionSplicerInfo().serialNo)
    End Sub

End Class
