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
        ' 使用しているライブラリ(フレームワーク以外の参照アセンブリ)とそのバージョン
        Dim libraries = From asm In Reflection.Assembly.GetExecutingAssembly().GetReferencedAssemblies()
                        Where Not (asm.Name = "mscorlib" OrElse asm.Name.StartsWith("System") OrElse asm.Name.StartsWith("Microsoft"))
                        Select asm.Name & " " & asm.Version.ToString()
        lblLibrary.Text = My.Resources.ABOUT_FRM_INFO_LIBRARY & vbNewLine & String.Join(vbNewLine, libraries)
    End Sub

End Class
