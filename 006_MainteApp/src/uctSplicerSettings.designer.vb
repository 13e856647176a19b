Partial Class uctSplicerSettings
    Inherits uctBase

    Friend WithEvents bgwUpdateData As System.ComponentModel.BackgroundWorker
    Friend WithEvents cmsSplicerSettings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmiOutputCsv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmiCopy As System.Windows.Forms.ToolStripMenuItem
End Class
