' Wraps a clsLogWriter so that code in this library logs through one shared instance, with the
' calling method's file, class, method and line appended. Logging has no effect until setLogWriter
' stores a writer, and every write method returns without output while the stored writer is
' Nothing. The caller's location is found by stepping a fixed number of frames up the stack. That
' ties getCallerMethodInfo to being called directly from the write methods.
Option Strict On
Option Explicit On 
Option Infer Off

Imports common

'***************************************************************************************************
'***************************************************************************************************
'*
'* com-ServiceCls.clsComServiceLogWriter
'*
''' <summary>
''' Adds the caller's location to debug, information and warning messages. Exceptions are passed on
''' without it.
''' </summary>
Public Class clsComServiceLogWriter

    ' シングルトン
    Private Shared _singleton As clsComServiceLogWriter = New clsComServiceLogWriter()
    Private logWriter As clsLogWriter = Nothing

    Public Sub New()
    End Sub


    '**************************************************************
    '
    ' シングルトン
    '
    '**************************************************************
    ''' <summary>
    ''' シングルトン
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function getInstance() As clsComServiceLogWriter
        Return _singleton
    End Function


    '**************************************************************
    '
    ' logWriter
    '
    '**************************************************************
    ''' <summary>
    ''' logWriter
    ''' </summary>
    ''' <param name="logWriter"></param>
    Public Sub setLogWriter(ByRef logWriter As clsLogWriter)
        ' Passing Nothing makes every write method return early again.
        Me.logWriter = logWriter
    End Sub

    '**************************************************************
    '
    ' デバッグ
    '
    '**************************************************************
    ''' <summary>
    ''' デバッグログ出力
    ''' </summary>
    ''' <param name="msg">メッセージ内容</param>
    Public Sub writeDebug(msg As String)

        ' Messages sent before setLogWriter are dropped, not held back for later.
        If logWriter Is Nothing Then
            Exit Sub
        End If

        logWriter.writeDebug(msg & getCallerMethodInfo())

    End Sub

    '**************************************************************
    '
    ' 情報
    '
    '**************************************************************
    ''' <summary>
    ''' インフォメーションログ出力
    ''' </summary>
    ''' <param name="msg">メッセージ内容</param>
    Public Sub writeInfomation(msg As String)

        If logWriter Is Nothing Then
            Exit Sub
        End If

        logWriter.writeInfomation(msg & getCallerMethodInfo())

    End Sub


    '**************************************************************
    '
    ' Warning
    '
    '**************************************************************
    ''' <summary>
    ''' ワーニングログ出力
    ''' </summary>
    ''' <param name="msg">メッセージ内容</param>
    Public Sub writeWarning(msg As String)

        If logWriter Is Nothing Then
            Exit Sub
        End If

        logWriter.writeWarning(msg & getCallerMethodInfo())

    End Sub

    '**************************************************************
    '
    ' Error
    '
    '**************************************************************
    ''' <summary>
    ''' エラーログ出力
    ''' </summary>
    ''' <param name="ex">例外</param>
    Public Sub writeError(ex As Exception)

        If logWriter Is Nothing Then
            Exit Sub
        End If

        logWriter.writeError(ex)

    End Sub

    '**************************************************************
    '
    ' 発生元のメソッドの情報を取得します。
    '
    '**************************************************************
    ''' <summary>
    ''' 発生元のメソッド情報を取得します(ログ出力用)
    ''' </summary>
    ''' <returns>[ファイルパス:クラス名.メソッド名:行ナンバ]</returns>
    Private Function getCallerMethodInfo() As String

        ' True requests file and line data; without debug symbols the file name is Nothing and the
        ' line is 0, giving output such as [:Class.Method:Ln0].
        Dim st As New System.Diagnostics.StackTrace(True)
        ' Frame 0 is this function and frame 1 is the write method that called it, so frame 2 is
        ' the code that called that write method. Calling this from elsewhere, or adding a wrapper
        ' layer, reports the wrong method.
        Dim className As String = st.GetFrame(2).GetMethod().ReflectedType.Name
        Dim methodName As String = st.GetFrame(2).GetMethod().Name
        Dim filename As String = st.GetFrame(2).GetFileName()
        Dim lineno As Integer = st.GetFrame(2).GetFileLineNumber()
        Dim result As String = String.Format("[{0}:{1}.{2}:Ln{3}]", filename, className, methodName, lineno)
        Return result

    End Function

End Class
