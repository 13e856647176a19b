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
        Try
            Return ProgramStart.StartupAuth(splicer, fsVariant, frm)
        Finally
            EndProgram(Nothing)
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
