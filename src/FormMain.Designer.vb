Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PanelHeader As System.Windows.Forms.Panel
    Friend WithEvents PanelHeader2 As System.Windows.Forms.Panel
    Friend WithEvents PanelBtn1 As System.Windows.Forms.Panel
    Friend WithEvents LblBtn1 As System.Windows.Forms.Label
    Friend WithEvents PanelBtn5 As System.Windows.Forms.Panel
    Friend WithEvents LblBtn5 As System.Windows.Forms.Label
    Friend WithEvents Panelbtn4 As System.Windows.Forms.Panel
    Friend WithEvents LblBtn4 As System.Windows.Forms.Label
    Friend WithEvents PanelBtn3 As System.Windows.Forms.Panel
    Friend WithEvents LbLBtn3 As System.Windows.Forms.Label
    Friend WithEvents PanelBtn2 As System.Windows.Forms.Panel
    Friend WithEvents LblBtn2 As System.Windows.Forms.Label
    Friend WithEvents PanelBtn7 As System.Windows.Forms.Panel
    Friend WithEvents LblBtn7 As System.Windows.Forms.Label
    Friend WithEvents PanelBtn6 As System.Windows.Forms.Panel
    Friend WithEvents LbLBtn6 As System.Windows.Forms.Label
    Friend WithEvents PanelLeft As System.Windows.Forms.Panel
    Friend WithEvents PanelLeftContentDevices As System.Windows.Forms.Panel
    Friend WithEvents lblVersion As ToolStripStatusLabel
    Friend WithEvents Timer1 As Timer
    Friend WithEvents lblTime As Label
    Friend WithEvents lblDate As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblLogo As ToolStripStatusLabel
    Friend WithEvents lblDateSearch As Label
    Friend WithEvents dtpFrom As DateTimePicker
    Friend WithEvents dtpTo As DateTimePicker
    Friend WithEvents tbReference As TextBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents btnSearch As Button
    Friend WithEvents PanelLeftContentReports As Panel
    Friend WithEvents lblReferenceSearch As Label
    Friend WithEvents PanelHeaderMenu As Panel
    Friend WithEvents PanelHeaderMenu1 As Panel
    Friend WithEvents PanelHeaderMenu6 As Panel
    Friend WithEvents lblMenu6 As Label
    Friend WithEvents PanelHeaderMenu5 As Panel
    Friend WithEvents lblMenu5 As Label
    Friend WithEvents PanelHeaderMenu4 As Panel
    Friend WithEvents lblMenu4 As Label
    Friend WithEvents PanelHeaderMenu3 As Panel
    Friend WithEvents lblMenu3 As Label
    Friend WithEvents PanelHeaderMenu2 As Panel
    Friend WithEvents lblMenu2 As Label
    Friend WithEvents lblMenu1 As Label
    Friend WithEvents PanelLeftContent As Panel
    Friend WithEvents btnPrint As Button
    Friend WithEvents lblFSTime As Label
End Class

Partial Class FormMain

    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf FormMain_Load
        AddHandler Me.Shown, AddressOf FormMain_Shown
        AddHandler Me.Resize, AddressOf FormMain_Resize
        AddHandler Me.ResizeBegin, AddressOf FormMain_ResizeBegin
        AddHandler Me.ResizeEnd, AddressOf FormMain_ResizeEnd
        AddHandler Me.SizeChanged, AddressOf FormMain_SizeChanged
        AddHandler Me.FormClosing, AddressOf FormMain_FormClosing
        AddHandler Me.Paint, AddressOf FormMain_Paint
    End Sub

    Private Function NewPanel(parent As Control, dock As DockStyle, size As Integer) As Panel
        Dim p As New Panel With {.Dock = dock, .Width = size, .Height = size}
        parent.Controls.Add(p)
        p.BringToFront()
        Return p
    End Function

    Private Function NewLabel(name As String, parent As Control, dock As DockStyle, text As String, font As Font) As Label
        Dim l As New Label With {.Name = name, .Dock = dock, .Text = text, .Font = font, .TextAlign = ContentAlignment.MiddleCenter, .ForeColor = Color.White}
        parent.Controls.Add(l)
        Return l
    End Function

    Private Function NewButton(parent As Control, text As String, top As Integer) As Button
        Dim b As New Button With {.Text = text, .Left = 10, .Top = top, .Width = 250, .Height = 30, .Font = myColor.Font10}
        myColor.ButtonFlat(b)
        parent.Controls.Add(b)
        Return b
    End Function

    Private Function NewCheckBox(parent As Control, text As String, top As Integer) As CheckBox
        Dim c As New CheckBox With {.Text = text, .Left = 10, .Top = top, .Width = 250, .Height = 28, .Appearance = Appearance.Button, .AutoCheck = False, .Font = myColor.Font10, .TextAlign = ContentAlignment.MiddleCenter}
        myColor.CheckboxFlat(c)
        parent.Controls.Add(c)
        Return c
    End Function

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.SuspendLayout()
        Me.Text = My.Resources.mainTitle
        Me.Name = "FormMain"
        Me.BackColor = myColor.MainBackColor
        Me.ClientSize = New Size(1280, 800)
        Me.MinimumSize = New Size(1024, 700)
        Me.IsMdiContainer = True
        For Each c As Control In Me.Controls
            If TypeOf c Is MdiClient Then mdiClientControl = DirectCast(c, MdiClient)
        Next
        mdiClientControl.BackColor = myColor.MainBackColor

        Me.ToolTip1 = New ToolTip(Me.components)
        Me.Timer1 = New Timer(Me.components) With {.Interval = 1000}
        Me.tmrAnimate = New Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()

        ' Status bar
        Me.StatusStrip1 = New StatusStrip()
        Me.ToolStripStatusLabel1 = New ToolStripStatusLabel() With {.Spring = True, .TextAlign = ContentAlignment.MiddleLeft}
        Me.ToolStripProgressBar1 = New ToolStripProgressBar() With {.Visible = False}
        Me.lblVersion = New ToolStripStatusLabel(Application.ProductVersion)
        Me.lblLogo = New ToolStripStatusLabel(My.Resources.AppTitle)
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1, Me.lblVersion, Me.lblLogo})
        Me.Controls.Add(Me.StatusStrip1)

        ' Left panel: device labels, search, toolbox, settings period, languages
        Me.PanelLeft = NewPanel(Me, DockStyle.Left, 270)
        Me.PanelLeft.BackColor = myColor.PanelBackColor
        Me.PanelLeftContent = NewPanel(Me.PanelLeft, DockStyle.Fill, 0)
        Me.PanelLeftContent.AutoScroll = True
        Me.PanelLeftContentEnd = NewPanel(Me.PanelLeft, DockStyle.Bottom, 10)
        Me.PanelLeftContentLanguage = NewPanel(Me.PanelLeft, DockStyle.Bottom, 45)
        Me.btnLangEn = NewButton(Me.PanelLeftContentLanguage, "EN", 8)
        Me.btnLangDe = NewButton(Me.PanelLeftContentLanguage, "DE", 8)
        Me.btnLangFr = NewButton(Me.PanelLeftContentLanguage, "FR", 8)
        Me.btnLangEn.Width = 80 : Me.btnLangDe.Width = 80 : Me.btnLangFr.Width = 80
        Me.btnLangDe.Left = 95 : Me.btnLangFr.Left = 180

        Me.PanelLeftContentDevices = NewPanel(Me.PanelLeftContent, DockStyle.Top, 10)

        Me.PanelLeftContentReports = NewPanel(Me.PanelLeftContent, DockStyle.Top, 330)
        Me.lblDateSearch = NewLabel("lblDateSearch", Me.PanelLeftContentReports, DockStyle.None, My.Resources.AnalysisPeriod, myColor.Font10)
        Me.lblDateSearch.SetBounds(10, 5, 250, 22)
        Me.dtpFrom = New DateTimePicker() With {.Left = 10, .Top = 30, .Width = 250, .Format = DateTimePickerFormat.Short}
        Me.dtpTo = New DateTimePicker() With {.Left = 10, .Top = 60, .Width = 250, .Format = DateTimePickerFormat.Short}
        Me.lblReferenceSearch = NewLabel("lblReferenceSearch", Me.PanelLeftContentReports, DockStyle.None, My.Resources.SearchReport, myColor.Font10)
        Me.lblReferenceSearch.SetBounds(10, 92, 250, 22)
        Me.tbReference = New TextBox() With {.Left = 10, .Top = 117, .Width = 250, .Font = myColor.Font10}
        Me.tbReference2 = New TextBox() With {.Left = 10, .Top = 147, .Width = 250, .Font = myColor.Font10}
        Me.tbCodeValue = New TextBox() With {.Left = 10, .Top = 177, .Width = 250, .Font = myColor.Font10}
        Me.PictureBox2 = New PictureBox() With {.Visible = False}
        Me.PanelLeftContentReports.Controls.AddRange(New Control() {Me.dtpFrom, Me.dtpTo, Me.tbReference, Me.tbReference2, Me.tbCodeValue, Me.PictureBox2})
        Me.btnSearch = NewButton(Me.PanelLeftContentReports, My.Resources.SearchReport, 212)
        Me.btnPrint = NewButton(Me.PanelLeftContentReports, My.Resources.Print, 250)
        Me.btnExport = NewButton(Me.PanelLeftContentReports, My.Resources.AnalysisExport, 288)
        Me.btnPrint.Enabled = False
        Me.btnExport.Enabled = False

        Me.PanelLeftContentInfo = NewPanel(Me.PanelLeftContent, DockStyle.Top, 140)
        Me.lblSettingsDate = NewLabel("lblSettingsDate", Me.PanelLeftContentInfo, DockStyle.None, My.Resources.AnalysisPeriod, myColor.Font10)
        Me.lblSettingsDate.SetBounds(10, 5, 250, 22)
        Me.dtpSettingsFrom = New DateTimePicker() With {.Left = 10, .Top = 30, .Width = 250, .Format = DateTimePickerFormat.Short}
        Me.dtpSettingsTo = New DateTimePicker() With {.Left = 10, .Top = 60, .Width = 250, .Format = DateTimePickerFormat.Short}
        Me.PanelLeftContentInfo.Controls.AddRange(New Control() {Me.dtpSettingsFrom, Me.dtpSettingsTo})
        Me.btnSettingsAct = NewButton(Me.PanelLeftContentInfo, My.Resources.Open, 95)

        Me.PanelLeftContentToolBox = NewPanel(Me.PanelLeftContent, DockStyle.Top, 420)
        Me.cbCodebreite = NewCheckBox(Me.PanelLeftContentToolBox, My.Resources.Codebreite, 10)
        Me.cbITF = NewCheckBox(Me.PanelLeftContentToolBox, "ITF", 40)
        Me.cbEAN13 = NewCheckBox(Me.PanelLeftContentToolBox, "EAN 13", 70)
        Me.cbCode39 = NewCheckBox(Me.PanelLeftContentToolBox, "Code 39", 100)
        Me.cbCode128 = NewCheckBox(Me.PanelLeftContentToolBox, "Code 128", 130)
        Me.cbGS1 = NewCheckBox(Me.PanelLeftContentToolBox, "GS1", 170)
        Me.cbProduct = NewCheckBox(Me.PanelLeftContentToolBox, My.Resources.Product, 200)
        Me.cbGS1.Tag = ToolBoxView.GS1
        Me.cbProduct.Tag = ToolBoxView.Product
        Me.cbCodebreite.Tag = ToolBoxView.CodeWidth
        Me.PictureBox3 = New PictureBox() With {.Visible = False}
        Me.PanelLeftContentToolBox.Controls.Add(Me.PictureBox3)

        ' Header: logo, caption and clock
        Me.PanelHeader2 = NewPanel(Me, DockStyle.Top, 40)
        Me.PanelHeader2.BackColor = myColor.LabelBackColor
        Me.PanelHeader = NewPanel(Me, DockStyle.Top, 70)
        Me.PanelHeader.BackColor = myColor.Header1BackColor
        Me.PanelHeaderLeft = NewPanel(Me.PanelHeader, DockStyle.Left, 270)
        Me.PanelHeaderRight = NewPanel(Me.PanelHeader, DockStyle.Right, 300)
        Me.PanelHeaderCenter = NewPanel(Me.PanelHeader, DockStyle.Fill, 0)
        Me.lblAppLogo = NewLabel("lblAppLogo", Me.PanelHeaderLeft, DockStyle.Fill, "", myColor.Font12Bold)
        Me.lblAppLogo.Image = AppLogo
        Me.lblFormCaption = NewLabel("lblFormCaption", Me.PanelHeaderCenter, DockStyle.Fill, "", New Font(myColor.Fontname, 20, FontStyle.Bold))
        Me.lblDemo = NewLabel("lblDemo", Me.PanelHeaderCenter, DockStyle.Right, My.Resources.DemoText, myColor.Font12Bold)
        Me.lblDemo.Width = 200
        Me.lblDemo.ForeColor = myColor.db_pink
        Me.lblDemo.Visible = False
        Me.PictureBox1 = New PictureBox() With {.Dock = DockStyle.Left, .Width = 70, .SizeMode = PictureBoxSizeMode.Zoom, .Image = My.Resources.dashboard_white}
        Me.PanelHeaderCenter.Controls.Add(Me.PictureBox1)
        Me.lblFSDate = NewLabel("lblFSDate", Me.PanelHeaderCenter, DockStyle.Left, "", New Font(myColor.Fontname, 20, FontStyle.Bold))
        Me.lblFSDate.Width = 250
        Me.lblFSTime = NewLabel("lblFSTime", Me.PanelHeaderCenter, DockStyle.Right, "", New Font(myColor.Fontname, 28, FontStyle.Bold))
        Me.lblFSTime.Width = 200
        Me.lblFSDate.Visible = False
        Me.lblFSTime.Visible = False
        Me.lblTime = NewLabel("lblTime", Me.PanelHeaderRight, DockStyle.Top, "", myColor.Font12Bold)
        Me.lblDate = NewLabel("lblDate", Me.PanelHeaderRight, DockStyle.Top, "", myColor.Font10)
        Me.lblUser = NewLabel("lblUser", Me.PanelHeaderRight, DockStyle.Top, "", myColor.Font10)
        Me.lblTopRight = NewLabel("lblTopRight", Me.PanelHeaderRight, DockStyle.Top, "", myColor.Font8)
        Me.lblTime.Height = 26 : Me.lblDate.Height = 20 : Me.lblUser.Height = 20 : Me.lblTopRight.Height = 4
        Me.lblTopRight.SendToBack() : Me.lblUser.SendToBack() : Me.lblDate.SendToBack() : Me.lblTime.SendToBack()

        ' Header buttons of the views and the six menu labels of the current view
        Dim captions As String() = {"", My.Resources.CaptionChart, My.Resources.CaptionReport, My.Resources.CaptionAnalysis, My.Resources.CaptionDevices,
                                    My.Resources.CaptionLogout, My.Resources.CaptionSettings, My.Resources.CaptionToolbox, My.Resources.CaptionReference}
        Dim names As String() = {"lblBtn0", "LblBtn1", "LblBtn2", "LbLBtn3", "LblBtn4", "LblBtn5", "LbLBtn6", "LblBtn7", "LblBtn8"}
        Dim btnpanels(8) As Panel, btnlabels(8) As Label
        For i As Integer = 0 To 8
            btnpanels(i) = NewPanel(Me.PanelHeader2, DockStyle.Left, If(i = 0, 10, 100))
            btnlabels(i) = NewLabel(names(i), btnpanels(i), DockStyle.Fill, captions(i), myColor.Font10)
            btnlabels(i).Cursor = Cursors.Hand
        Next
        Me.PanelBtn0 = btnpanels(0) : Me.PanelBtn1 = btnpanels(1) : Me.PanelBtn2 = btnpanels(2) : Me.PanelBtn3 = btnpanels(3) : Me.Panelbtn4 = btnpanels(4)
        Me.PanelBtn5 = btnpanels(5) : Me.PanelBtn6 = btnpanels(6) : Me.PanelBtn7 = btnpanels(7) : Me.PanelBtn8 = btnpanels(8)
        Me.lblBtn0 = btnlabels(0) : Me.LblBtn1 = btnlabels(1) : Me.LblBtn2 = btnlabels(2) : Me.LbLBtn3 = btnlabels(3) : Me.LblBtn4 = btnlabels(4)
        Me.LblBtn5 = btnlabels(5) : Me.LbLBtn6 = btnlabels(6) : Me.LblBtn7 = btnlabels(7) : Me.LblBtn8 = btnlabels(8)

        Me.PanelHeaderMenu = NewPanel(Me.PanelHeader2, DockStyle.Right, 6 * 60)
        Dim menupanels(6) As Panel, menulabels(6) As Label
        For i As Integer = 1 To 6
            menupanels(i) = NewPanel(Me.PanelHeaderMenu, DockStyle.Left, 60)
            menulabels(i) = NewLabel("lblMenu" & i.ToString, menupanels(i), DockStyle.Fill, "", myColor.Font8)
            menulabels(i).Cursor = Cursors.Hand
            menulabels(i).ImageAlign = ContentAlignment.TopCenter
            menulabels(i).TextAlign = ContentAlignment.BottomCenter
            menulabels(i).Visible = False
        Next
        Me.PanelHeaderMenu1 = menupanels(1) : Me.PanelHeaderMenu2 = menupanels(2) : Me.PanelHeaderMenu3 = menupanels(3)
        Me.PanelHeaderMenu4 = menupanels(4) : Me.PanelHeaderMenu5 = menupanels(5) : Me.PanelHeaderMenu6 = menupanels(6)
        Me.lblMenu1 = menulabels(1) : Me.lblMenu2 = menulabels(2) : Me.lblMenu3 = menulabels(3)
        Me.lblMenu4 = menulabels(4) : Me.lblMenu5 = menulabels(5) : Me.lblMenu6 = menulabels(6)

        Me.btnFullscreen = New Button() With {.Text = "X", .Width = 40, .Height = 40, .Visible = False, .Anchor = AnchorStyles.Top Or AnchorStyles.Right}
        myColor.ButtonFlat(Me.btnFullscreen)
        Me.PanelHeaderRight.Controls.Add(Me.btnFullscreen)
        Me.btnFullscreen.BringToFront()

        Me.PanelLeftContent.BringToFront()
        Me.StatusStrip1.BringToFront() : Me.PanelHeader.BringToFront() : Me.PanelHeader2.BringToFront()
        Me.PanelLeft.BringToFront() : mdiClientControl.BringToFront()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
