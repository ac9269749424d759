Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblFSDate As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents lblUser As Label
    Friend WithEvents tbCodeValue As TextBox
    Friend WithEvents tbReference2 As TextBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents PanelHeaderRight As Panel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents PanelLeftContentInfo As Panel
    Friend WithEvents PanelLeftContentToolBox As Panel
    Friend WithEvents cbCodebreite As CheckBox
    Friend WithEvents cbGS1 As CheckBox
    Friend WithEvents cbCode128 As CheckBox
    Friend WithEvents cbCode39 As CheckBox
    Friend WithEvents cbEAN13 As CheckBox
    Friend WithEvents cbITF As CheckBox
    Friend WithEvents tmrAnimate As Timer
    Friend WithEvents PanelLeftContentLanguage As Panel
    Friend WithEvents btnLangEn As Button
    Friend WithEvents btnLangDe As Button
    Friend WithEvents lblAppLogo As Label
    Friend WithEvents lblDemo As Label
    Friend WithEvents btnFullscreen As Button
    Friend WithEvents PanelLeftContentEnd As Panel
    Friend WithEvents PanelBtn8 As Panel
    Friend WithEvents LblBtn8 As Label
    Friend WithEvents PanelHeaderCenter As Panel
    Friend WithEvents lblFormCaption As Label
    Friend WithEvents PanelHeaderLeft As Panel
    Friend WithEvents lblTopRight As Label
    Friend WithEvents PanelBtn0 As Panel
    Friend WithEvents lblBtn0 As Label
    Friend WithEvents btnExport As Button
    Friend WithEvents btnLangFr As Button
    Friend WithEvents cbProduct As CheckBox
    Friend WithEvents lblSettingsDate As Label
    Friend WithEvents dtpSettingsTo As DateTimePicker
    Friend WithEvents dtpSettingsFrom As DateTimePicker
    Friend WithEvents btnSettingsAct As Button
End Class
