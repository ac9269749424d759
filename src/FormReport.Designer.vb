<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ListViewReport = New dashboard.ListViewH()
        Me.PanelGrades = New System.Windows.Forms.Panel()
        Me.GradePanelA = New dashboard.GradePanel()
        Me.GradePanelB = New dashboard.GradePanel()
        Me.GradePanelC = New dashboard.GradePanel()
        Me.GradePanelD = New dashboard.GradePanel()
        Me.GradePanelF = New dashboard.GradePanel()
        Me.GradePanelNR = New dashboard.GradePanel()
        Me.PanelDetail = New System.Windows.Forms.Panel()
        Me.lblReportTitle = New System.Windows.Forms.Label()
        Me.PanelDetailTop = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblGrade = New System.Windows.Forms.Label()
        Me.cbMeasureError = New System.Windows.Forms.CheckBox()
        Me.rtbProduct = New System.Windows.Forms.RichTextBox()
        Me.ListViewParams = New System.Windows.Forms.ListView()
        Me.lblHints = New System.Windows.Forms.Label()
        Me.rtbHints = New System.Windows.Forms.RichTextBox()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.PanelGrades.SuspendLayout()
        Me.PanelDetail.SuspendLayout()
        Me.PanelDetailTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListViewReport
        '
        Me.ListViewReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewReport.FullRowSelect = True
        Me.ListViewReport.HideSelection = False
        Me.ListViewReport.MultiSelect = False
        Me.ListViewReport.Name = "ListViewReport"
        Me.ListViewReport.View = System.Windows.Forms.View.Details
        '
        'PanelGrades
        '
        Me.PanelGrades.Controls.Add(Me.GradePanelA)
        Me.PanelGrades.Controls.Add(Me.GradePanelB)
        Me.PanelGrades.Controls.Add(Me.GradePanelC)
        Me.PanelGrades.Controls.Add(Me.GradePanelD)
        Me.PanelGrades.Controls.Add(Me.GradePanelF)
        Me.PanelGrades.Controls.Add(Me.GradePanelNR)
        Me.PanelGrades.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelGrades.Name = "PanelGrades"
        Me.PanelGrades.Size = New System.Drawing.Size(1000, 90)
        '
        'GradePanelA .. GradePanelNR
        '
        Me.GradePanelA.Location = New System.Drawing.Point(5, 5)
        Me.GradePanelA.Name = "GradePanelA"
        Me.GradePanelB.Location = New System.Drawing.Point(90, 5)
        Me.GradePanelB.Name = "GradePanelB"
        Me.GradePanelC.Location = New System.Drawing.Point(175, 5)
        Me.GradePanelC.Name = "GradePanelC"
        Me.GradePanelD.Location = New System.Drawing.Point(260, 5)
        Me.GradePanelD.Name = "GradePanelD"
        Me.GradePanelF.Location = New System.Drawing.Point(345, 5)
        Me.GradePanelF.Name = "GradePanelF"
        Me.GradePanelNR.Location = New System.Drawing.Point(430, 5)
        Me.GradePanelNR.Name = "GradePanelNR"
        '
        'PanelDetail
        '
        Me.PanelDetail.Controls.Add(Me.ListViewParams)
        Me.PanelDetail.Controls.Add(Me.PanelDetailTop)
        Me.PanelDetail.Controls.Add(Me.lblReportTitle)
        Me.PanelDetail.Controls.Add(Me.lblHints)
        Me.PanelDetail.Controls.Add(Me.rtbHints)
        Me.PanelDetail.Controls.Add(Me.lblComment)
        Me.PanelDetail.Controls.Add(Me.RichTextBox1)
        Me.PanelDetail.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelDetail.Name = "PanelDetail"
        Me.PanelDetail.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.PanelDetail.Size = New System.Drawing.Size(480, 600)
        '
        'lblReportTitle
        '
        Me.lblReportTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblReportTitle.Font = myColor.Font12Bold
        Me.lblReportTitle.Name = "lblReportTitle"
        Me.lblReportTitle.Size = New System.Drawing.Size(555, 28)
        Me.lblReportTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelDetailTop
        '
        Me.PanelDetailTop.Controls.Add(Me.rtbProduct)
        Me.PanelDetailTop.Controls.Add(Me.cbMeasureError)
        Me.PanelDetailTop.Controls.Add(Me.lblGrade)
        Me.PanelDetailTop.Controls.Add(Me.PictureBox1)
        Me.PanelDetailTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDetailTop.Name = "PanelDetailTop"
        Me.PanelDetailTop.Size = New System.Drawing.Size(555, 200)
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(220, 200)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        '
        'lblGrade
        '
        Me.lblGrade.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblGrade.Font = myColor.Font12Bold
        Me.lblGrade.ForeColor = System.Drawing.Color.White
        Me.lblGrade.Name = "lblGrade"
        Me.lblGrade.Size = New System.Drawing.Size(295, 50)
        Me.lblGrade.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbMeasureError
        '
        Me.cbMeasureError.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbMeasureError.Font = myColor.Font10
        Me.cbMeasureError.Name = "cbMeasureError"
        Me.cbMeasureError.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cbMeasureError.Size = New System.Drawing.Size(295, 30)
        '
        'rtbProduct
        '
        Me.rtbProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbProduct.Name = "rtbProduct"
        Me.rtbProduct.ReadOnly = True
        '
        'ListViewParams
        '
        Me.ListViewParams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewParams.FullRowSelect = True
        Me.ListViewParams.Name = "ListViewParams"
        Me.ListViewParams.View = System.Windows.Forms.View.Details
        '
        'lblHints
        '
        Me.lblHints.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblHints.Font = myColor.Font10Bold
        Me.lblHints.Name = "lblHints"
        Me.lblHints.Size = New System.Drawing.Size(555, 22)
        Me.lblHints.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rtbHints
        '
        Me.rtbHints.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtbHints.Name = "rtbHints"
        Me.rtbHints.ReadOnly = True
        Me.rtbHints.Size = New System.Drawing.Size(555, 90)
        '
        'lblComment
        '
        Me.lblComment.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblComment.Font = myColor.Font10Bold
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(555, 22)
        Me.lblComment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(555, 90)
        '
        'FormReport
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1100, 700)
        Me.Controls.Add(Me.ListViewReport)
        Me.Controls.Add(Me.PanelDetail)
        Me.Controls.Add(Me.PanelGrades)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormReport"
        Me.PanelGrades.ResumeLayout(False)
        Me.PanelDetail.ResumeLayout(False)
        Me.PanelDetailTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ListViewReport As dashboard.ListViewH
    Friend WithEvents PanelGrades As System.Windows.Forms.Panel
    Friend WithEvents GradePanelA As dashboard.GradePanel
    Friend WithEvents GradePanelB As dashboard.GradePanel
    Friend WithEvents GradePanelC As dashboard.GradePanel
    Friend WithEvents GradePanelD As dashboard.GradePanel
    Friend WithEvents GradePanelF As dashboard.GradePanel
    Friend WithEvents GradePanelNR As dashboard.GradePanel
    Friend WithEvents PanelDetail As System.Windows.Forms.Panel
    Friend WithEvents lblReportTitle As System.Windows.Forms.Label
    Friend WithEvents PanelDetailTop As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblGrade As System.Windows.Forms.Label
    Friend WithEvents cbMeasureError As System.Windows.Forms.CheckBox
    Friend WithEvents rtbProduct As System.Windows.Forms.RichTextBox
    Friend WithEvents ListViewParams As System.Windows.Forms.ListView
    Friend WithEvents lblHints As System.Windows.Forms.Label
    Friend WithEvents rtbHints As System.Windows.Forms.RichTextBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
End Class
