Imports System.IO
Imports MainteApp
Imports Xunit

''' <summary>
''' The program started the way it starts, for the tests on the stand-in splicer: app_setting.conf in
''' %APPDATA% (XDG_CONFIG_HOME under Mono) with the given [APP_SETTING] lines and the splicer's port,
''' read by loadIniFile through the kernel32 stand-in, then the main form and startupAuth. One test
''' process starts the program many times, so each start begins as a new program: no splicer known.
''' </summary>
Friend Module ProgramStart

    ''' <summary>Loads the settings and runs start (if any) while %APPDATA% is the splicer's folder.</summary>
    Public Sub WithSettings(ByVal splicer As SplicerOnPty, ByVal start As Action, ByVal ParamArray appSettings As String())
        Dim appData As String = Path.Combine(splicer.folder, "appdata")
        Dim conf As String = Path.Combine(appData, "Fusion Splicer Maintenance Tool", "app_setting.conf")
        Directory.CreateDirectory(Path.GetDirectoryName(conf))
        File.WriteAllText(conf, "[APP_SETTING]" & vbCrLf & String.Concat(appSettings.Select(Function(s) s & vbCrLf)) &
                          "[SERIAL_COM]" & vbCrLf & "PORT_NAME=" & splicer.setting.portName & vbCrLf)
        Dim configHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", appData)
        Try
            Dim helper As New clsSettingInfoAccessHelper()
            ' A type or serial left by an earlier start would be kept over the detected one.
            helper.setIdentificationData("", "", "", "")
            helper.loadIniFile()
            Directory.CreateDirectory(helper.getFixedMainteAppInfo().tempFolderPath)
            start?.Invoke()
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", configHome)
        End Try
    End Sub

    ''' <summary>startupAuth on a new main form under the settings (CENTER_SERVICE_PERMISSION=False and the variant, then the lines given).</summary>
    Public Function StartupAuth(ByVal splicer As SplicerOnPty, ByVal fsVariant As String, ByRef frm As frmMainteApp, ByVal ParamArray appSettings As String()) As Boolean
        Dim started As frmMainteApp = Nothing, result As Boolean
        WithSettings(splicer, Sub()
                                  started = New frmMainteApp()
                                  result = New clsStartupAuthLogic().startupAuth(started)
                              End Sub, {"CENTER_SERVICE_PERMISSION=False", "FUSION_SPLICER_VARIANT=" & fsVariant}.Concat(appSettings).ToArray())
        frm = started
        Return result
    End Function

    ''' <summary>The main form after a startupAuth that must succeed.</summary>
    Public Function StartProgram(ByVal splicer As SplicerOnPty, ByVal fsVariant As String, ByVal ParamArray appSettings As String()) As frmMainteApp
        Dim frm As frmMainteApp = Nothing
        Assert.True(StartupAuth(splicer, fsVariant, frm, appSettings))
        Return frm
    End Function

    ''' <summary>Ends the program: the variant back to its default, the port closed, the form gone.</summary>
    Public Sub EndProgram(ByVal frm As Form)
        common.modUtil.initFusionSplicerType = common.modUtil.FSType.OTHER
        Call New com_service.clsComFusionSplicer().close()
        frm?.Dispose()
    End Sub

End Module
