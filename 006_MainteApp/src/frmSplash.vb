Imports System.Threading

Public Class frmSplash

    ' このフォームの唯一のインスタンス
    Private Shared _form As frmSplash = Nothing

    ' このフォームを所有する MainForm の参照
    Private Shared _mainForm As Form = Nothing

    ' このフォームが動作しているスレッド
    Private Shared _thread As Thread = Nothing

    ' 排他制御に使用するオブジェクト
    Private Shared ReadOnly syncObject As New Object

    ' SplashForm にメッセージを渡すためのデリゲート
    Private Delegate Sub setNowProgress_Delegate(ByVal msg As String)

    ' 唯一のインスタンスを取得する（極力使用しないこと）
    Public Shared ReadOnly Property Form() As frmSplash
        Get
            Return _form
        End Get
    End Property

    ' SplashForm を表示する
    Public Shared Sub ShowSplash(ByVal mainForm As Form)
        ' 既に動作している場合は、何もしない
        If _form IsNot Nothing Or _thread IsNot Nothing Then
            ' Repeated calls leave the running splash as it is, keeping a single instance.
            Return
        End If

        ' MainForm．Activated をサインアップする
        _mainForm = mainForm
        If _mainForm IsNot Nothing Then
            ' The splash closes once the main window becomes active.
            AddHandler _mainForm.Activated, AddressOf _mainForm_Activated
        End If

        ' SplashForm はイベントを処理するので、別スレッドで動作させる
        _thread = New Thread(New ThreadStart(AddressOf StartThread))
        _thread.Name = "SplashForm"
        ' A background thread does not keep the process alive, so ending the application also ends
        ' the splash loop.
        _thread.IsBackground = True
        ' Windows Forms controls and Application.Run need a single-threaded apartment, so this
        ' thread must be STA before it starts.
        _thread.SetApartmentState(ApartmentState.STA)
        _thread.Start()
        ' The form is created on its own thread (Mono starts its progress bar's marquee timer on the
        ' creating thread, whose message loop would then paint the splash from the wrong thread)
        SpinWait.SpinUntil(Function() _form IsNot Nothing)
    End Sub

    ' SplashForm を表示する
    Public Shared Sub ShowSplash()
        ' With no main form, only a click on the splash closes it.
        ShowSplash(Nothing)
    End Sub

    ' スレッドの処理
    Private Shared Sub StartThread()
        ' SplashForm の実体を作成する
        _form = New frmSplash

        ' Click をサインアップする
        AddHandler _form.Click, AddressOf _form_Click

        ' SplashForm を表示する
        Application.Run(_form)
    End Sub

    ' SplashForm をクリックしたらフォームを閉じる
    Private Shared Sub _form_Click(ByVal sender As Object, ByVal e As EventArgs)
        closeSplash()
    End Sub

    ' MainForm．Activated になったらフォームを閉じる
    Private Shared Sub _mainForm_Activated(ByVal sender As Object, ByVal e As EventArgs)
        closeSplash()
    End Sub

    ' SplashForm を閉じる
    Public Shared Sub closeSplash()
        SyncLock syncObject
            If _form Is Nothing Then
                Return
            End If

            If _mainForm IsNot Nothing Then
                RemoveHandler _mainForm.Activated, AddressOf _mainForm_Activated
                _mainForm = Nothing
            End If

            ' SplashForm のスレッドで閉じる(Application.Run が終わりスレッドも終了する)
            Dim frm As frmSplash = _form
            If frm.InvokeRequired Then
                frm.Invoke(New MethodInvoker(AddressOf frm.Close))
            Else
                frm.Close()
            End If
            _form = Nothing
            _thread = Nothing
        End SyncLock
    End Sub

    ' SplashForm を隠す(閉じるのは closeSplash)
    Public Shared Sub hideSplash()
        SyncLock syncObject
            If _form Is Nothing Then
                Return
            End If

            Dim frm As frmSplash = _form
            If frm.InvokeRequired Then
                frm.Invoke(New MethodInvoker(AddressOf frm.Hide))
            Else
                frm.Hide()
            End If
        End SyncLock
    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pbrMove.Minimum = 0
        pbrMove.Maximum = 100
        pbrMove.Value = 0

    End Sub

    Public Shared Sub setNowProgress(ByVal msg As String)

    End Sub


End Class
