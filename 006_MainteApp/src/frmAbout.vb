''' <summary>
''' バージョン情報画面
''' </summary>
Public Class frmAbout

    Protected settingInfoAccessHelper As New clsSettingInfoAccessHelper

    Public Sub New()
        InitializeComponent()

        Me.Text = My.Resources.ABOUT_FRM_TITLE
        lblName.Text = FUSION_SPLICER_MAINTENANCE_TOOL
        lblVersion.Text = "Version " & settingInfoAccessHelper.getFixedMainteAppInfo().version
        lblLibrary.Text = My.Resources.ABOUT_FRM_INFO_LIBRARY
    End Sub

End Class
