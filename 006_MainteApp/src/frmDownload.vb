Imports System
Imports System.ComponentModel
Imports System.Net
Imports System.IO

Imports common

''' <summary>
''' Form that downloads one file with WebClient into a folder and reports the outcome through
''' DialogResult. The outcome is OK on success, Cancel on a user cancel, and Abort on a timeout or
''' error. A one-shot timer cancels the transfer after 6 minutes, and any result other than OK
''' deletes the whole download folder.
''' </summary>
Public Class frmDownload
    'MainteAppダウンロード処理を行う画面

    'ダウンロードクライアント
    Private downloadClient As WebClient = Nothing

    '設定操作ヘルパー
    Protected settingInfoAccessHelper As clsSettingInfoAccessHelper = New clsSettingInfoAccessHelper
    'Remote Service 処理実行
    Protected remoteServiceHelper As New clsRemoteServiceHelper

    'ダウンロードファイル一時格納先
    Private downloadDir As String = ""
    'ダウンロードファイルパス
    Private downloadFilePath As String = ""
    'ダウンロードファイル格納先
    Private downloadUrl As String = ""

    'ダウンロードするMainteAppファイルの総サイズ
    Private Const DOWNLOAD_TOTAL_SIZE As Integer = 13

    'キャンセルボタンによるキャンセルフラグ
    Private isTimeout As Boolean = False

    '6分(ダウンロードタイムアウト時間)
    Private Const DOWNLOAD_TIMEOUT As Integer = 6 * 60 * 1000

    ''' <summary>
    ''' The url argument is a suffix that DownloadMainteApp appends to the configured baseUrl. The
    ''' configured version string must have at least 4 characters, because Substring(0, 4) throws
    ''' otherwise.
    ''' </summary>
    Public Sub New(ByVal dir As String, ByVal file As String, ByVal [url] As String)
        InitializeComponent()

        'ラベル更新
        lblDownload.Text = My.Resources.MAINTEAPP_DOWNLOAD_FRM_LABEL
        ' The format receives the total first and the received size second, and it starts at 0
        ' before any progress event.
        lblDownloadStatus.Text = String.Format(My.Resources.MAINTEAPP_DOWNLOAD_STATUS_LABEL, DOWNLOAD_TOTAL_SIZE, 0)
        btnCancel.Text = My.Resources.MAINTEAPP_DOWNLOAD_BTN_CANCEL

        'ボタン支配
        btnCancel.Enabled = False

        'ProgressBarを初期化
        ProgressBar1.Value = 0

        ' The Cancel button and progress bar stay disabled until DownloadMainteApp has built the
        ' client and is about to start.
        ProgressBar1.Enabled = False
        ProgressBar1.Style = ProgressBarStyle.Marquee

        Timer1.Enabled = False

        '6分
        Timer1.Interval = DOWNLOAD_TIMEOUT

        downloadDir = dir
        downloadUrl = [url]
        downloadFilePath = Path.Combine(downloadDir, file)

        'センタリング
        CenterToScreen()

        '起動時にフォームのタイトルにバージョンを表示する
        Me.Text = My.Resources.COMMON_FRM_TITLE_MAITEAPP & _
            settingInfoAccessHelper.getFixedMainteAppInfo.version.Substring(0, 4)
    End Sub

    ''' <summary>
    ''' フォームロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' An old file at the target path is removed first so that it cannot be mistaken for a
            ' finished download.
            If File.Exists(downloadFilePath) Then
                File.Delete(downloadFilePath)
            End If

            If Not Directory.Exists(downloadDir) Then
                modUtil.makeDir(downloadDir)
            End If

            ' ダウンロード
            DownloadMainteApp(downloadFilePath, downloadUrl)

        Catch ex As Exception
            ' A failure before the download starts is logged and shown, and the form closes
            ' without the completion handler running.
            pbLogWriter.writeError(ex)
            '共通例外メッセージ出力
            modUtil.showErrMsgbox(My.Resources.COMMON_MSG_ERR_INIT, _
                                    My.Resources.COMMON_MSG_ERR_CAPTION, ex, "")
            ' クローズ処理
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        '自動処理
        If downloadClient IsNot Nothing Then
            ' DLをキャンセル
            downloadClient.CancelAsync()
        End If

    End Sub

    ''' <summary>
    ''' タイマーイベント ※ダウンロードタイムアウト時の動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Stopping first keeps the timeout to a single tick. isTimeout is set before CancelAsync
        ' so that the completion handler can tell a timeout from a user cancel.
        Timer1.Stop()

        If downloadClient IsNot Nothing Then
            'タイムアウト
            isTimeout = True
            downloadClient.CancelAsync()

        End If

    End Sub


    ''' <summary>
    ''' ダウンロードディレクトリ、ファイル削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DownloadFileDelete()

        Try

            ' The whole directory is deleted, not only the file, and errors are swallowed so the
            ' cleanup cannot fail the close.
            If Directory.Exists(downloadDir) Then
                Directory.Delete(downloadDir, True)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' ファイルダウンロード中イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub downloadClient_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        Try
            ' This converts bytes to MiB rounded by CInt. For example, 5,767,168 bytes is 5.5 MiB
            ' and shows as 6.
            Dim downSize As Integer = CInt(e.BytesReceived / 1024 / 1024)
            lblDownloadStatus.Text = String.Format(My.Resources.MAINTEAPP_DOWNLOAD_STATUS_LABEL, DOWNLOAD_TOTAL_SIZE, downSize)
        Catch ex As Exception
            'エラーは無視
            pbLogWriter.writeError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ファイルダウンロード完了
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub downloadClient_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs)
        ' Cancellation is checked before Error, so a timeout or user cancel is never reported as a
        ' network error.
        Try

            If e.Cancelled Then

                If (isTimeout = True) Then
                    'タイムアウト設定の場合
                    pbLogWriter.writeInfomation("timeout")

                    Dim errmsg As String = My.Resources.MAINTEAPP_DOWNLOAD_MSG_ERR_1 & vbNewLine & vbNewLine &
                            My.Resources.MAINTEAPP_DOWNLOAD_MSG_ERR_3

                    'メインテｴﾗｰ表示
                    modUtil.showErrMsgbox(errmsg,
                                     My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errmsg), "")
                    '終了
                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort

                Else
                    'キャンセルの場合
                    pbLogWriter.writeInfomation("cancel")
                    Dim errmsg As String = My.Resources.MAINTEAPP_DOWNLOAD_MSG_ERR_2 & vbNewLine & vbNewLine &
                            My.Resources.MAINTEAPP_DOWNLOAD_MSG_ERR_4
                    modUtil.showErrMsgbox(errmsg, My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errmsg), "")
                    '終了
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                End If


            ElseIf e.Error IsNot Nothing Then
                pbLogWriter.writeInfomation(e.Error.Message)

                Dim errmsg As String = My.Resources.MAINTEAPP_DOWNLOAD_MSG_ERR_1 & vbNewLine & vbNewLine & _
                        My.Resources.MAINTEAPP_DOWNLOAD_MSG_ERR_3

                'メインテｴﾗｰ表示
                modUtil.showErrMsgbox(errmsg,
                                 My.Resources.COMMON_MSG_ERR_CAPTION, New clsMainteAppException(errmsg), "")
                '終了
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Else
                ' OK ボタンをクリックされたとしてフォームを閉じる
                Me.DialogResult = System.Windows.Forms.DialogResult.OK

            End If

        Finally
            ' The client is disposed and cleared on every outcome, so a later Cancel click or
            ' timer tick finds Nothing and does nothing.
            If downloadClient IsNot Nothing Then
                downloadClient.Dispose()
                downloadClient = Nothing
            End If

            ' Anything other than OK, including Cancel and Abort, deletes the download folder.
            If (Not Me.DialogResult = System.Windows.Forms.DialogResult.OK) Then
                'エラーの場合ダウンロードしたディレクトリを削除
                DownloadFileDelete()
            End If

            ' フォームを閉じる
            Me.Close()
        End Try


    End Sub

    ''' <summary>
    ''' MainteAppダウンロード処理
    ''' </summary>
    ''' <param name="downloadFile">ダウンロードファイルパス</param>
    ''' <param name="downloadUrl">ダウンロード先Url</param>
    ''' <remarks></remarks>
    Private Sub DownloadMainteApp(ByVal downloadFile As String, ByVal [downloadUrl] As String)

        ' The base URL and suffix are concatenated with no separator added, so one of them must
        ' supply the slash.
        Dim uri As Uri = New Uri(settingInfoAccessHelper.getFixedMainteAppInfo.baseUrl & [downloadUrl])
        pbLogWriter.writeDebug("downloadUrl=" & [downloadUrl])

        downloadClient = New WebClient()

        AddHandler downloadClient.DownloadProgressChanged, AddressOf Me.downloadClient_DownloadProgressChanged

        AddHandler downloadClient.DownloadFileCompleted, AddressOf Me.downloadClient_DownloadFileCompleted

        ' A proxy is used only when it is enabled and its URI is non-blank. Credentials are
        ' attached only when the proxy id is non-blank.
        If settingInfoAccessHelper.getProxyInfo.proxyEnabled = True AndAlso Trim(settingInfoAccessHelper.getProxyInfo.proxyUri) <> "" Then
            'プロキシ設定かつ接続先文字列が空でなければプロキシ設定を作成する
            Dim proxy As New WebProxy(settingInfoAccessHelper.getProxyInfo.proxyUri)
            downloadClient.Proxy = proxy

            If Trim(settingInfoAccessHelper.getProxyInfo.proxyId) <> "" Then
                downloadClient.Proxy.Credentials = New System.Net.NetworkCredential(settingInfoAccessHelper.getProxyInfo.proxyId, settingInfoAccessHelper.getProxyInfo.proxyPassword)
            End If
        End If

        btnCancel.Enabled = True
        ProgressBar1.Enabled = True

        ' タイマー開始
        Timer1.Start()

        ' 非同期で開始
        downloadClient.DownloadFileAsync(uri, downloadFile)
    End Sub

End Class
