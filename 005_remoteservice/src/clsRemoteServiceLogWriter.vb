Option Strict On
Option Explicit On
Option Infer Off

Imports common

''' <summary>
''' Debug log of the remote service library, with the caller's location added. Messages are
''' dropped until setLogWriter is called.
''' </summary>
Public Class clsRemoteServiceLogWriter

    ' シングルトン
    Private Shared _singleton As clsRemoteServiceLogWriter = New clsRemoteServiceLogWriter()
    Private logWriter As clsLogWriter = Nothing

    ''' <summary>
    ''' シングルトン
    ''' </summary>
    Public Shared Function getInstance() As clsRemoteServiceLogWriter
        Return _singleton
    End Function

    ''' <summary>
    ''' logWriter
    ''' </summary>
    Public Sub setLogWriter(ByRef logWriter As clsLogWriter)
        Me.logWriter = logWriter
    End Sub

    ''' <summary>
    ''' デバッグログ出力
    ''' </summary>
    Public Sub writeDebug(msg As String)
        If logWriter Is Nothing Then
            Exit Sub
        End If
        logWriter.writeDebug(msg & getCallerMethodInfo())
    End Sub

    ''' <summary>
    ''' 発生元のメソッド情報を取得します(ログ出力用) [ファイルパス:クラス名.メソッド名:行ナンバ]
    ''' </summary>
    Private Function getCallerMethodInfo() As String
        ' Frame 2 is the caller of writeDebug.
        Dim sf As StackFrame = New System.Diagnostics.StackTrace(True).GetFrame(2)
        Return String.Format("[{0}:{1}.{2}:Ln{3}]", sf.GetFileName(), sf.GetMethod().ReflectedType.Name,
                             sf.GetMethod().Name, sf.GetFileLineNumber())
    End Function

End Class
