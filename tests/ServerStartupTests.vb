Imports System.IO
Imports System.Xml
Imports MainteApp
Imports Xunit

''' <summary>
''' The server calls of the online start-up (startupAuth's serial login and application-update check)
''' through clsRemoteServiceHelper, with BASE_URI in app_setting.conf naming a local peer
''' (RemoteServiceTests.LocalPeer) and the connected splicer's identity set as startupAuth sets it.
''' In the stand-in splicer's collection: the settings are the program's one shared object.
''' </summary>
<Collection("stand-in splicer")>
Public Class ServerStartupTests

    Private Shared ReadOnly resources As New Resources.ResourceManager("MainteApp.Resources", GetType(frmMainteApp).Assembly)

    ''' <summary>Runs the call on a new main form with BASE_URI = the peer, then puts BASE_URI back.</summary>
    Private Shared Sub withPeer(ByVal peer As RemoteServiceTests.LocalPeer, ByVal run As Action(Of frmMainteApp))
        Dim helper As New clsSettingInfoAccessHelper()
        Dim oldBaseUrl As String = helper.getFixedMainteAppInfo().baseUrl
        Dim appData As String = Path.Combine(Path.GetTempPath(), "server_startup_" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(Path.Combine(appData, "Fusion Splicer Maintenance Tool"))
        File.WriteAllText(Path.Combine(appData, "Fusion Splicer Maintenance Tool", "app_setting.conf"),
                          "[APP_SETTING]" & vbCrLf & "BASE_URI=" & peer.BaseUrl & vbCrLf)
        Dim configHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", appData)
        Try
            helper.loadIniFile()
            helper.setIdentificationData("39", "39X000000001", "B1", "")
            helper.setFirmwareVersion("1.30")
            run(New frmMainteApp())
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", configHome)
            helper.setBaseUrl_ex(oldBaseUrl)
        End Try
    End Sub

    Private Shared Function indicator(ByVal frm As frmMainteApp) As ToolStripItem
        Return CType(frm.Controls.Find("stsMain", True)(0), StatusStrip).Items("tslSerialLoginIndicator")
    End Function

    Private Shared Function request(ByVal peer As RemoteServiceTests.LocalPeer, ByVal xpath As String) As String
        Dim xml As New XmlDocument
        xml.LoadXml(Text.Encoding.UTF8.GetString(peer.Bodies(0)))
        Return xml.SelectSingleNode("/billion/request/" & xpath).InnerText
    End Function

    <Fact>
    Public Sub SerialLoginAcceptedTurnsTheConnectedIndicatorOn()
        Using peer As New RemoteServiceTests.LocalPeer(RemoteServiceTests.Reply("SerialLogin", "0000", ""))
            withPeer(peer, Sub(frm)
                               Assert.Equal("0000", New clsRemoteServiceHelper().serialLogin(frm).resStatus)
                               Assert.Equal("/coop/SerialLogin", peer.Paths(0))
                               Assert.Equal("39X000000001", request(peer, "serialno"))
                               Assert.Equal(resources.GetString("COMMON_TSL_MSG_INFO_SERIAL_LOGIN_INDICATOR_ON"), indicator(frm).Text)
                           End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SerialLoginRefusedThrowsItsMessageAndLeavesTheIndicatorOff()
        Using peer As New RemoteServiceTests.LocalPeer(RemoteServiceTests.Reply("SerialLogin", "0401", ""),
                                                       RemoteServiceTests.Reply("SerialLogin", "0451", ""))
            withPeer(peer, Sub(frm)
                               Dim unknown = Assert.Throws(Of clsMainteAppException)(Sub() Call New clsRemoteServiceHelper().serialLogin(frm))
                               Assert.Equal(resources.GetString("COMMON_MSG_ERR_SERIAL_LOGIN"), unknown.Message)
                               Dim address = Assert.Throws(Of clsMainteAppException)(Sub() Call New clsRemoteServiceHelper().serialLogin(frm))
                               Assert.Equal(resources.GetString("COMMON_MSG_ERR_SERIAL_LOGIN_PERMIT_IPADDRESS"), address.Message)
                               Assert.NotEqual(resources.GetString("COMMON_TSL_MSG_INFO_SERIAL_LOGIN_INDICATOR_ON"), indicator(frm).Text)
                           End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub GetMaintenanceApplicationOffersTheNewerInstaller()
        Using peer As New RemoteServiceTests.LocalPeer(RemoteServiceTests.Reply("GetMaintenanceApplication", "0000",
                "<islatestmainteapl>0</islatestmainteapl><latestmainteaplversion>1.001</latestmainteaplversion>" &
                "<url>download/mainteapl/installer.exe</url>"))
            withPeer(peer, Sub(frm)
                               Dim model = New clsRemoteServiceHelper().getMaintenanceApplication(frm, "1.000", "en")
                               Assert.Equal("1.000", request(peer, "getmaintenanceapplication/mainteaplversion"))
                               Assert.Equal("en", request(peer, "getmaintenanceapplication/languagecode"))
                               Assert.False(model.isLatestMaintenanceApplication)
                               Assert.Equal("1.001", model.latestMaintenanceApplicationVersion)
                               Assert.Equal("download/mainteapl/installer.exe", model.downloadUrl)
                           End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub GetMaintenanceApplicationLatestNeedsNoUpdateAndAnUnknownAnswerIsAnError()
        Using peer As New RemoteServiceTests.LocalPeer(
                RemoteServiceTests.Reply("GetMaintenanceApplication", "0000", "<islatestmainteapl>1</islatestmainteapl>"),
                RemoteServiceTests.Reply("GetMaintenanceApplication", "0000", ""))
            withPeer(peer, Sub(frm)
                               Assert.True(New clsRemoteServiceHelper().getMaintenanceApplication(frm, "1.000", "en").isLatestMaintenanceApplication)
                               Dim ex = Assert.Throws(Of clsMainteAppException)(Sub() Call New clsRemoteServiceHelper().getMaintenanceApplication(frm, "1.000", "en"))
                               Assert.Equal(resources.GetString("COMMON_MSG_ERR_MAITEAPP_UPDATE"), ex.Message)
                           End Sub)
        End Using
    End Sub

End Class
