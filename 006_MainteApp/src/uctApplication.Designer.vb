<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uctApplication
    Inherits MainteApp.uctBase

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uctApplication))
        Me.gpbUpload = New System.Windows.Forms.GroupBox()
        Me.lblUploadDetail = New System.Windows.Forms.Label()
        Me.lblUpload = New System.Windows.Forms.Label()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.gpbImportant = New System.Windows.Forms.GroupBox()
        Me.radPermit = New System.Windows.Forms.RadioButton()
        Me.radDeny = New System.Windows.Forms.RadioButton()
        Me.lblImportant = New System.Windows.Forms.Label()
        Me.bgwUpload = New System.ComponentModel.BackgroundWorker()
        Me.gpbSyncServer = New System.Windows.Forms.GroupBox()
        Me.chkAutoMode = New System.Windows.Forms.CheckBox()
        Me.lblServerDateTime = New System.Windows.Forms.Label()
        Me.btnTimeSync = New System.Windows.Forms.Button()
        Me.lblSynchronized = New System.Windows.Forms.Label()
        Me.gpbUpload_T72_Z2C = New System.Windows.Forms.GroupBox()
        Me.lblUploadDetailProgressImg = New System.Windows.Forms.Label()
        Me.lblUploadDetailProgressErLg = New System.Windows.Forms.Label()
        Me.lblUploadDetailProgressSpDt = New System.Windows.Forms.Label()
        Me.lblUploadDetailProgressImg_sub = New System.Windows.Forms.Label()
        Me.lblUploadDetailProgressSpSetting = New System.Windows.Forms.Label()
        Me.lblUploadDetail_T72_Z2C = New System.Windows.Forms.Label()
        Me.lblUpload_T72_Z2C = New System.Windows.Forms.Label()
        Me.btnUpload_T72_Z2C = New System.Windows.Forms.Button()
        Me.bgwUpload_T72C_Z2C = New System.ComponentModel.BackgroundWorker()
        Me.timerFileCmd = New System.Windows.Forms.Timer(Me.components)
        Me.lblUploadDetailProgressLog = New System.Windows.Forms.Label()
        Me.gpbUpload.SuspendLayout()
        Me.gpbImportant.SuspendLayout()
        Me.gpbSyncServer.SuspendLayout()
        Me.gpbUpload_T72_Z2C.SuspendLayout()
        Me.SuspendLayout()
        '
        'gpbUpload
        '
        Me.gpbUpload.Controls.Add(Me.lblUploadDetail)
        Me.gpbUpload.Controls.Add(Me.lblUpload)
        Me.gpbUpload.Controls.Add(Me.btnUpload)
        resources.ApplyResources(Me.gpbUpload, "gpbUpload")
        Me.gpbUpload.Name = "gpbUpload"
        Me.gpbUpload.TabStop = False
        '
        'lblUploadDetail
        '
        resources.ApplyResources(Me.lblUploadDetail, "lblUploadDetail")
        Me.lblUploadDetail.Name = "lblUploadDetail"
        '
        'lblUpload
        '
        resources.ApplyResources(Me.lblUpload, "lblUpload")
        Me.lblUpload.Name = "lblUpload"
        '
        'btnUpload
        '
        resources.ApplyResources(Me.btnUpload, "btnUpload")
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.UseVisualStyleBackColor = True
        '
        'gpbImportant
        '
        Me.gpbImportant.Controls.Add(Me.radPermit)
        Me.gpbImportant.Controls.Add(Me.radDeny)
        Me.gpbImportant.Controls.Add(Me.lblImportant)
        resources.ApplyResources(Me.gpbImportant, "gpbImportant")
        Me.gpbImportant.Name = "gpbImportant"
        Me.gpbImportant.TabStop = False
        '
        'radPermit
        '
        resources.ApplyResources(Me.radPermit, "radPermit")
        Me.radPermit.Checked = True
        Me.radPermit.Name = "radPermit"
        Me.radPermit.TabStop = True
        Me.radPermit.UseVisualStyleBackColor = True
        '
        'radDeny
        '
        resources.ApplyResources(Me.radDeny, "radDeny")
        Me.radDeny.Name = "radDeny"
        Me.radDeny.UseVisualStyleBackColor = True
        '
        'lblImportant
        '
        resources.ApplyResources(Me.lblImportant, "lblImportant")
        Me.lblImportant.Name = "lblImportant"
        '
        'bgwUpload
        '
        Me.bgwUpload.WorkerSupportsCancellation = True
        '
        'gpbSyncServer
        '
        Me.gpbSyncServer.Controls.Add(Me.chkAutoMode)
        Me.gpbSyncServer.Controls.Add(Me.lblServerDateTime)
        Me.gpbSyncServer.Controls.Add(Me.btnTimeSync)
        Me.gpbSyncServer.Controls.Add(Me.lblSynchronized)
        resources.ApplyResources(Me.gpbSyncServer, "gpbSyncServer")
        Me.gpbSyncServer.Name = "gpbSyncServer"
        Me.gpbSyncServer.TabStop = False
        '
        'chkAutoMode
        '
        resources.ApplyResources(Me.chkAutoMode, "chkAutoMode")
        Me.chkAutoMode.Checked = True
        Me.chkAutoMode.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoMode.Name = "chkAutoMode"
        Me.chkAutoMode.UseVisualStyleBackColor = True
        '
        'lblServerDateTime
        '
        resources.ApplyResources(Me.lblServerDateTime, "lblServerDateTime")
        Me.lblServerDateTime.Name = "lblServerDateTime"
        '
        'btnTimeSync
        '
        resources.ApplyResources(Me.btnTimeSync, "btnTimeSync")
        Me.btnTimeSync.Name = "btnTimeSync"
        Me.btnTimeSync.UseVisualStyleBackColor = True
        '
        'lblSynchronized
        '
        resources.ApplyResources(Me.lblSynchronized, "lblSynchronized")
        Me.lblSynchronized.Name = "lblSynchronized"
        '
        'gpbUpload_T72_Z2C
        '
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.lblUploadDetailProgressLog)
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.lblUploadDetailProgressImg)
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.lblUploadDetailProgressErLg)
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.lblUploadDetailProgressSpDt)
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.lblUploadDetailProgressImg_sub)
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.lblUploadDetailProgressSpSetting)
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.lblUploadDetail_T72_Z2C)
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.lblUpload_T72_Z2C)
        Me.gpbUpload_T72_Z2C.Controls.Add(Me.btnUpload_T72_Z2C)
        resources.ApplyResources(Me.gpbUpload_T72_Z2C, "gpbUpload_T72_Z2C")
        Me.gpbUpload_T72_Z2C.Name = "gpbUpload_T72_Z2C"
        Me.gpbUpload_T72_Z2C.TabStop = False
        '
        'lblUploadDetailProgressImg
        '
        resources.ApplyResources(Me.lblUploadDetailProgressImg, "lblUploadDetailProgressImg")
        Me.lblUploadDetailProgressImg.Name = "lblUploadDetailProgressImg"
        '
        'lblUploadDetailProgressErLg
        '
        resources.ApplyResources(Me.lblUploadDetailProgressErLg, "lblUploadDetailProgressErLg")
        Me.lblUploadDetailProgressErLg.Name = "lblUploadDetailProgressErLg"
        '
        'lblUploadDetailProgressSpDt
        '
        resources.ApplyResources(Me.lblUploadDetailProgressSpDt, "lblUploadDetailProgressSpDt")
        Me.lblUploadDetailProgressSpDt.Name = "lblUploadDetailProgressSpDt"
        '
        'lblUploadDetailProgressImg_sub
        '
        resources.ApplyResources(Me.lblUploadDetailProgressImg_sub, "lblUploadDetailProgressImg_sub")
        Me.lblUploadDetailProgressImg_sub.Name = "lblUploadDetailProgressImg_sub"
        '
        'lblUploadDetailProgressSpSetting
        '
        resources.ApplyResources(Me.lblUploadDetailProgressSpSetting, "lblUploadDetailProgressSpSetting")
        Me.lblUploadDetailProgressSpSetting.Name = "lblUploadDetailProgressSpSetting"
        '
        'lblUploadDetail_T72_Z2C
        '
        resources.ApplyResources(Me.lblUploadDetail_T72_Z2C, "lblUploadDetail_T72_Z2C")
        Me.lblUploadDetail_T72_Z2C.Name = "lblUploadDetail_T72_Z2C"
        '
        'lblUpload_T72_Z2C
        '
        resources.ApplyResources(Me.lblUpload_T72_Z2C, "lblUpload_T72_Z2C")
        Me.lblUpload_T72_Z2C.Name = "lblUpload_T72_Z2C"
        '
        'btnUpload_T72_Z2C
        '
        resources.ApplyResources(Me.btnUpload_T72_Z2C, "btnUpload_T72_Z2C")
        Me.btnUpload_T72_Z2C.Name = "btnUpload_T72_Z2C"
        Me.btnUpload_T72_Z2C.UseVisualStyleBackColor = True
        '
        'bgwUpload_T72C_Z2C
        '
        Me.bgwUpload_T72C_Z2C.WorkerSupportsCancellation = True
        '
        'timerFileCmd
        '
        '
        'lblUploadDetailProgressLog
        '
        resources.ApplyResources(Me.lblUploadDetailProgressLog, "lblUploadDetailProgressLog")
        Me.lblUploadDetailProgressLog.Name = "lblUploadDetailProgressLog"
        '
        'uctApplication
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gpbUpload_T72_Z2C)
        Me.Controls.Add(Me.gpbSyncServer)
        Me.Controls.Add(Me.gpbUpload)
        Me.Controls.Add(Me.gpbImportant)
        Me.Name = "uctApplication"
        Me.gpbUpload.ResumeLayout(False)
        Me.gpbUpload.PerformLayout()
        Me.gpbImportant.ResumeLayout(False)
        Me.gpbImportant.PerformLayout()
        Me.gpbSyncServer.ResumeLayout(False)
        Me.gpbSyncServer.PerformLayout()
        Me.gpbUpload_T72_Z2C.ResumeLayout(False)
        Me.gpbUpload_T72_Z2C.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gpbUpload As System.Windows.Forms.GroupBox
    Friend WithEvents lblUpload As System.Windows.Forms.Label
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents gpbImportant As System.Windows.Forms.GroupBox
    Friend WithEvents radPermit As System.Windows.Forms.RadioButton
    Friend WithEvents radDeny As System.Windows.Forms.RadioButton
    Friend WithEvents lblImportant As System.Windows.Forms.Label
    Friend WithEvents bgwUpload As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblUploadDetail As System.Windows.Forms.Label
    Friend WithEvents gpbSyncServer As System.Windows.Forms.GroupBox
    Friend WithEvents chkAutoMode As System.Windows.Forms.CheckBox
    Friend WithEvents lblServerDateTime As System.Windows.Forms.Label
    Friend WithEvents lblSynchronized As System.Windows.Forms.Label
    Friend WithEvents btnTimeSync As System.Windows.Forms.Button
    Friend WithEvents gpbUpload_T72_Z2C As System.Windows.Forms.GroupBox
    Friend WithEvents lblUploadDetail_T72_Z2C As System.Windows.Forms.Label
    Friend WithEvents lblUpload_T72_Z2C As System.Windows.Forms.Label
    Friend WithEvents btnUpload_T72_Z2C As System.Windows.Forms.Button
    Friend WithEvents lblUploadDetailProgressSpSetting As System.Windows.Forms.Label
    Friend WithEvents bgwUpload_T72C_Z2C As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblUploadDetailProgressImg_sub As System.Windows.Forms.Label
    Friend WithEvents lblUploadDetailProgressImg As System.Windows.Forms.Label
    Friend WithEvents lblUploadDetailProgressErLg As System.Windows.Forms.Label
    Friend WithEvents lblUploadDetailProgressSpDt As System.Windows.Forms.Label
    Friend WithEvents timerFileCmd As System.Windows.Forms.Timer
    Friend WithEvents lblUploadDetailProgressLog As System.Windows.Forms.Label

End Class
