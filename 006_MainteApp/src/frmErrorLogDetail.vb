''' <summary>
''' Shows one error log entry: setParameter stores a timestamp and message, and the Load handler
''' copies them into the title bar and text box, so setParameter must be called before the form is
''' shown.
''' </summary>
Public Class frmErrorLogDetail

    ' ProcessDB : Variable declaration
    Private strDatetime As String = ""
    ''' <summary>
    ''' Both fields start empty, so a form shown without setParameter opens with a blank title and
    ''' message.
    ''' </summary>
    Private errorMessage As String = ""

    ' ProcessDB : Constructor
    Public Sub New()
        InitializeComponent()

        ' Language Setting
        Me.lblErrorMessage.Text = My.Resources.ERRORLOG_LBL_DETAIL_ERROR_MESSAGE
    End Sub

    ' ProcessDB : Set Parametter.
    Public Sub setParameter(ByVal strDatetime As String, _
                            ByVal errorMessage As String)
        Me.strDatetime = strDatetime
        Me.errorMessage = errorMessage
    End Sub

    ' ProcessDB :  Form load.
    Private Sub frmErrorLogDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = strDatetime
        Me.txtErrorMessage.Text = errorMessage
    End Sub
End Class
