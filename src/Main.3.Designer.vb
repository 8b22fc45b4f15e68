Partial Class Main
    Inherits System.Windows.Forms.Form

    Friend WithEvents ReiheDEL As Button
    Friend WithEvents ReiheUP As Button
    Friend WithEvents ReiheDWN As Button
    Friend WithEvents WbCaReihe As ListBox
    Friend WithEvents Label14 As Label
    Friend WithEvents StatusText As Label
    Friend WithEvents StatTxtTimer As Timer
    Friend WithEvents WbCmSammlungCT As ContextMenuStrip
    Friend WithEvents ZurReiheHinzufügenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MehrInfosZurWebcamAnzeigenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LiveAnsichtToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WbCmReiheZufall As CheckBox
    Friend WithEvents UpdateLnk As LinkLabel
    Friend WithEvents Pinger As System.ComponentModel.BackgroundWorker
    Friend WithEvents PingerTimer As Timer
    Friend WithEvents ServerAVcheck As CheckBox
    Friend WithEvents SeriesExportBtn As Button
    Friend WithEvents SeriesImportBtn As Button
    Friend WithEvents FileOpenDialog As OpenFileDialog
    Friend WithEvents WbcmDetailsBtn As Button
    Friend WithEvents WbcmSamSearch As Button
    Friend WithEvents WbcmSamDetailsBtn As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents TxtBetrCode As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents TxtDwlFolder As TextBox
    Friend WithEvents BtnDwlFolder As Button
    Friend WithEvents FolderBrowserDwl As FolderBrowserDialog
    Friend WithEvents WbCmProb As LinkLabel
    Friend WithEvents ContextTaskIcon As ContextMenuStrip
    Friend WithEvents OeffnenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NaechsteWebcamToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnShortCut As Button
    Friend WithEvents chkErrThreshold As CheckBox
    Friend WithEvents ttErrThreshold As ToolTip
    Friend WithEvents ttErrThresholdCount As ToolTip
    Friend WithEvents btnUninstall As Button
End Class
