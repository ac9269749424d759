<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProcess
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProcess))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Me.PanelGrades = New System.Windows.Forms.Panel()
        Me.GradePanelNR = New dashboard.GradePanel()
        Me.GradePanelF = New dashboard.GradePanel()
        Me.GradePanelD = New dashboard.GradePanel()
        Me.GradePanelC = New dashboard.GradePanel()
        Me.GradePanelB = New dashboard.GradePanel()
        Me.GradePanelA = New dashboard.GradePanel()
        Me.GradePanelMF = New dashboard.GradePanel()
        Me.lblGradesTitle = New System.Windows.Forms.Label()
        Me.PanelErrors = New System.Windows.Forms.Panel()
        Me.lblErrorsTitle = New System.Windows.Forms.Label()
        Me.PanelChart = New System.Windows.Forms.Panel()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TimerValidate = New System.Windows.Forms.Timer(Me.components)
        Me.PanelVerify = New System.Windows.Forms.Panel()
        Me.lblVerify = New System.Windows.Forms.Label()
        Me.cbDevVerify = New dashboard.ColoredCombo()
        Me.lblVerifyMeasure1Val = New System.Windows.Forms.Label()
        Me.lblVerifyMeasure1 = New System.Windows.Forms.Label()
        Me.lblVerifyMeasure2Val = New System.Windows.Forms.Label()
        Me.lblVerifyMeasure2 = New System.Windows.Forms.Label()
        Me.lblVerifyTitle = New System.Windows.Forms.Label()
        Me.lblHeaderRefVal = New System.Windows.Forms.Label()
        Me.lblHeaderRef = New System.Windows.Forms.Label()
        Me.lblVerifyQuality = New System.Windows.Forms.Label()
        Me.lblVerifyCount = New System.Windows.Forms.Label()
        Me.PanelCount = New System.Windows.Forms.Panel()
        Me.lblCountTitle = New System.Windows.Forms.Label()
        Me.PanelQuality = New System.Windows.Forms.Panel()
        Me.lblQualityTitle = New System.Windows.Forms.Label()
        Me.PanelReference = New System.Windows.Forms.Panel()
        Me.lblReferenceTitle = New System.Windows.Forms.Label()
        Me.PanelValidate = New System.Windows.Forms.Panel()
        Me.lblValidateTitle = New System.Windows.Forms.Label()
        Me.lblValidate = New System.Windows.Forms.Label()
        Me.cbDevValidate = New dashboard.ColoredCombo()
        Me.lblValidateMeasure1Val = New System.Windows.Forms.Label()
        Me.lblValidateMeasure1 = New System.Windows.Forms.Label()
        Me.lblValidateMeasure2Val = New System.Windows.Forms.Label()
        Me.lblValidateMeasure2 = New System.Windows.Forms.Label()
        Me.PanelCountValidate = New System.Windows.Forms.Panel()
        Me.lblCountValidateTitle = New System.Windows.Forms.Label()
        Me.lblValidateCount = New System.Windows.Forms.Label()
        Me.PanelQualityValidate = New System.Windows.Forms.Panel()
        Me.lblQualityValidateTitle = New System.Windows.Forms.Label()
        Me.lblValidateQuality = New System.Windows.Forms.Label()
        Me.PanelChartValidate = New System.Windows.Forms.Panel()
        Me.Chart2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.BgwValidate = New System.ComponentModel.BackgroundWorker()
        Me.PanelGrades.SuspendLayout()
        Me.PanelChart.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelVerify.SuspendLayout()
        Me.PanelCount.SuspendLayout()
        Me.PanelQuality.SuspendLayout()
        Me.PanelReference.SuspendLayout()
        Me.PanelValidate.SuspendLayout()
        Me.PanelCountValidate.SuspendLayout()
        Me.PanelQualityValidate.SuspendLayout()
        Me.PanelChartValidate.SuspendLayout()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelGrades
        '
        Me.PanelGrades.Controls.Add(Me.GradePanelNR)
        Me.PanelGrades.Controls.Add(Me.GradePanelF)
        Me.PanelGrades.Controls.Add(Me.GradePanelD)
        Me.PanelGrades.Controls.Add(Me.GradePanelC)
        Me.PanelGrades.Controls.Add(Me.GradePanelB)
        Me.PanelGrades.Controls.Add(Me.GradePanelA)
        Me.PanelGrades.Controls.Add(Me.GradePanelMF)
        Me.PanelGrades.Controls.Add(Me.lblGradesTitle)
        resources.ApplyResources(Me.PanelGrades, "PanelGrades")
        Me.PanelGrades.ForeColor = System.Drawing.Color.Black
        Me.PanelGrades.Name = "PanelGrades"
        '
        'GradePanelNR
        '
        Me.GradePanelNR.BorderColor = System.Drawing.Color.Gold
        Me.GradePanelNR.BorderThickness = 5
        resources.ApplyResources(Me.GradePanelNR, "GradePanelNR")
        Me.GradePanelNR.Grading = False
        Me.GradePanelNR.Name = "GradePanelNR"
        Me.GradePanelNR.Selected = False
        '
        'GradePanelF
        '
        Me.GradePanelF.BorderColor = System.Drawing.Color.Gold
        Me.GradePanelF.BorderThickness = 5
        resources.ApplyResources(Me.GradePanelF, "GradePanelF")
        Me.GradePanelF.Grading = True
        Me.GradePanelF.Name = "GradePanelF"
        Me.GradePanelF.Selected = False
        '
        'GradePanelD
        '
        Me.GradePanelD.BorderColor = System.Drawing.Color.Gold
        Me.GradePanelD.BorderThickness = 5
        resources.ApplyResources(Me.GradePanelD, "GradePanelD")
        Me.GradePanelD.Grading = True
        Me.GradePanelD.Name = "GradePanelD"
        Me.GradePanelD.Selected = False
        '
        'GradePanelC
        '
        Me.GradePanelC.BorderColor = System.Drawing.Color.Gold
        Me.GradePanelC.BorderThickness = 5
        resources.ApplyResources(Me.GradePanelC, "GradePanelC")
        Me.GradePanelC.Grading = True
        Me.GradePanelC.Name = "GradePanelC"
        Me.GradePanelC.Selected = False
        '
        'GradePanelB
        '
        Me.GradePanelB.BorderColor = System.Drawing.Color.Gold
        Me.GradePanelB.BorderThickness = 5
        resources.ApplyResources(Me.GradePanelB, "GradePanelB")
        Me.GradePanelB.Grading = True
        Me.GradePanelB.Name = "GradePanelB"
        Me.GradePanelB.Selected = False
        '
        'GradePanelA
        '
        Me.GradePanelA.BackColor = System.Drawing.SystemColors.Control
        Me.GradePanelA.BorderColor = System.Drawing.Color.Gold
        Me.GradePanelA.BorderThickness = 5
        resources.ApplyResources(Me.GradePanelA, "GradePanelA")
        Me.GradePanelA.Grading = True
        Me.GradePanelA.Name = "GradePanelA"
        Me.GradePanelA.Selected = True
        '
        'GradePanelMF
        '
        Me.GradePanelMF.BorderColor = System.Drawing.Color.Gold
        Me.GradePanelMF.BorderThickness = 5
        resources.ApplyResources(Me.GradePanelMF, "GradePanelMF")
        Me.GradePanelMF.Grading = False
        Me.GradePanelMF.Name = "GradePanelMF"
        Me.GradePanelMF.Selected = False
        '
        'lblGradesTitle
        '
        Me.lblGradesTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblGradesTitle, "lblGradesTitle")
        Me.lblGradesTitle.ForeColor = System.Drawing.Color.White
        Me.lblGradesTitle.Name = "lblGradesTitle"
        '
        'PanelErrors
        '
        resources.ApplyResources(Me.PanelErrors, "PanelErrors")
        Me.PanelErrors.ForeColor = System.Drawing.Color.Black
        Me.PanelErrors.Name = "PanelErrors"
        '
        'lblErrorsTitle
        '
        Me.lblErrorsTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblErrorsTitle, "lblErrorsTitle")
        Me.lblErrorsTitle.ForeColor = System.Drawing.Color.White
        Me.lblErrorsTitle.Name = "lblErrorsTitle"
        '
        'PanelChart
        '
        Me.PanelChart.Controls.Add(Me.Chart1)
        resources.ApplyResources(Me.PanelChart, "PanelChart")
        Me.PanelChart.ForeColor = System.Drawing.Color.Black
        Me.PanelChart.Name = "PanelChart"
        '
        'Chart1
        '
        Me.Chart1.BackColor = System.Drawing.Color.DarkGray
        Me.Chart1.BackSecondaryColor = System.Drawing.Color.White
        ChartArea1.AxisX.MajorGrid.Enabled = False
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX.MajorTickMark.Enabled = False
        ChartArea1.AxisY.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.MajorTickMark.Enabled = False
        ChartArea1.BackColor = System.Drawing.Color.DarkGray
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        resources.ApplyResources(Me.Chart1, "Chart1")
        Me.Chart1.Name = "Chart1"
        '
        'TimerValidate
        '
        Me.TimerValidate.Interval = 5000
        '
        'PanelVerify
        '
        Me.PanelVerify.Controls.Add(Me.lblVerify)
        Me.PanelVerify.Controls.Add(Me.cbDevVerify)
        Me.PanelVerify.Controls.Add(Me.lblVerifyMeasure1Val)
        Me.PanelVerify.Controls.Add(Me.lblVerifyMeasure1)
        Me.PanelVerify.Controls.Add(Me.lblVerifyMeasure2Val)
        Me.PanelVerify.Controls.Add(Me.lblVerifyMeasure2)
        Me.PanelVerify.Controls.Add(Me.lblVerifyTitle)
        resources.ApplyResources(Me.PanelVerify, "PanelVerify")
        Me.PanelVerify.ForeColor = System.Drawing.Color.Black
        Me.PanelVerify.Name = "PanelVerify"
        '
        'lblVerify
        '
        Me.lblVerify.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblVerify, "lblVerify")
        Me.lblVerify.ForeColor = System.Drawing.Color.Red
        Me.lblVerify.Name = "lblVerify"
        '
        'cbDevVerify
        '
        Me.cbDevVerify.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbDevVerify, "cbDevVerify")
        Me.cbDevVerify.FormattingEnabled = True
        Me.cbDevVerify.Name = "cbDevVerify"
        '
        'lblVerifyMeasure1Val
        '
        Me.lblVerifyMeasure1Val.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblVerifyMeasure1Val, "lblVerifyMeasure1Val")
        Me.lblVerifyMeasure1Val.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVerifyMeasure1Val.Name = "lblVerifyMeasure1Val"
        '
        'lblVerifyMeasure1
        '
        Me.lblVerifyMeasure1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblVerifyMeasure1, "lblVerifyMeasure1")
        Me.lblVerifyMeasure1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVerifyMeasure1.Name = "lblVerifyMeasure1"
        '
        'lblVerifyMeasure2Val
        '
        Me.lblVerifyMeasure2Val.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblVerifyMeasure2Val, "lblVerifyMeasure2Val")
        Me.lblVerifyMeasure2Val.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVerifyMeasure2Val.Name = "lblVerifyMeasure2Val"
        '
        'lblVerifyMeasure2
        '
        Me.lblVerifyMeasure2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblVerifyMeasure2, "lblVerifyMeasure2")
        Me.lblVerifyMeasure2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVerifyMeasure2.Name = "lblVerifyMeasure2"
        '
        'lblVerifyTitle
        '
        Me.lblVerifyTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblVerifyTitle, "lblVerifyTitle")
        Me.lblVerifyTitle.ForeColor = System.Drawing.Color.White
        Me.lblVerifyTitle.Name = "lblVerifyTitle"
        '
        'lblHeaderRefVal
        '
        Me.lblHeaderRefVal.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHeaderRefVal, "lblHeaderRefVal")
        Me.lblHeaderRefVal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderRefVal.Name = "lblHeaderRefVal"
        '
        'lblHeaderRef
        '
        Me.lblHeaderRef.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblHeaderRef, "lblHeaderRef")
        Me.lblHeaderRef.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderRef.Name = "lblHeaderRef"
        '
        'lblVerifyQuality
        '
        Me.lblVerifyQuality.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblVerifyQuality, "lblVerifyQuality")
        Me.lblVerifyQuality.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVerifyQuality.Name = "lblVerifyQuality"
        '
        'lblVerifyCount
        '
        Me.lblVerifyCount.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblVerifyCount, "lblVerifyCount")
        Me.lblVerifyCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVerifyCount.Name = "lblVerifyCount"
        '
        'PanelCount
        '
        Me.PanelCount.BackColor = System.Drawing.SystemColors.Control
        Me.PanelCount.Controls.Add(Me.lblCountTitle)
        Me.PanelCount.Controls.Add(Me.lblVerifyCount)
        resources.ApplyResources(Me.PanelCount, "PanelCount")
        Me.PanelCount.ForeColor = System.Drawing.Color.Black
        Me.PanelCount.Name = "PanelCount"
        '
        'lblCountTitle
        '
        Me.lblCountTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblCountTitle, "lblCountTitle")
        Me.lblCountTitle.ForeColor = System.Drawing.Color.White
        Me.lblCountTitle.Name = "lblCountTitle"
        '
        'PanelQuality
        '
        Me.PanelQuality.Controls.Add(Me.lblQualityTitle)
        Me.PanelQuality.Controls.Add(Me.lblVerifyQuality)
        resources.ApplyResources(Me.PanelQuality, "PanelQuality")
        Me.PanelQuality.ForeColor = System.Drawing.Color.Black
        Me.PanelQuality.Name = "PanelQuality"
        '
        'lblQualityTitle
        '
        Me.lblQualityTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblQualityTitle, "lblQualityTitle")
        Me.lblQualityTitle.ForeColor = System.Drawing.Color.White
        Me.lblQualityTitle.Name = "lblQualityTitle"
        '
        'PanelReference
        '
        Me.PanelReference.Controls.Add(Me.lblReferenceTitle)
        Me.PanelReference.Controls.Add(Me.lblHeaderRefVal)
        Me.PanelReference.Controls.Add(Me.lblHeaderRef)
        resources.ApplyResources(Me.PanelReference, "PanelReference")
        Me.PanelReference.ForeColor = System.Drawing.Color.Black
        Me.PanelReference.Name = "PanelReference"
        '
        'lblReferenceTitle
        '
        Me.lblReferenceTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblReferenceTitle, "lblReferenceTitle")
        Me.lblReferenceTitle.ForeColor = System.Drawing.Color.White
        Me.lblReferenceTitle.Name = "lblReferenceTitle"
        '
        'PanelValidate
        '
        Me.PanelValidate.Controls.Add(Me.lblValidateTitle)
        Me.PanelValidate.Controls.Add(Me.lblValidate)
        Me.PanelValidate.Controls.Add(Me.cbDevValidate)
        Me.PanelValidate.Controls.Add(Me.lblValidateMeasure1Val)
        Me.PanelValidate.Controls.Add(Me.lblValidateMeasure1)
        Me.PanelValidate.Controls.Add(Me.lblValidateMeasure2Val)
        Me.PanelValidate.Controls.Add(Me.lblValidateMeasure2)
        resources.ApplyResources(Me.PanelValidate, "PanelValidate")
        Me.PanelValidate.ForeColor = System.Drawing.Color.Black
        Me.PanelValidate.Name = "PanelValidate"
        '
        'lblValidateTitle
        '
        Me.lblValidateTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblValidateTitle, "lblValidateTitle")
        Me.lblValidateTitle.ForeColor = System.Drawing.Color.White
        Me.lblValidateTitle.Name = "lblValidateTitle"
        '
        'lblValidate
        '
        Me.lblValidate.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValidate, "lblValidate")
        Me.lblValidate.ForeColor = System.Drawing.Color.Blue
        Me.lblValidate.Name = "lblValidate"
        '
        'cbDevValidate
        '
        Me.cbDevValidate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbDevValidate, "cbDevValidate")
        Me.cbDevValidate.FormattingEnabled = True
        Me.cbDevValidate.Name = "cbDevValidate"
        '
        'lblValidateMeasure1Val
        '
        Me.lblValidateMeasure1Val.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValidateMeasure1Val, "lblValidateMeasure1Val")
        Me.lblValidateMeasure1Val.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValidateMeasure1Val.Name = "lblValidateMeasure1Val"
        '
        'lblValidateMeasure1
        '
        Me.lblValidateMeasure1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValidateMeasure1, "lblValidateMeasure1")
        Me.lblValidateMeasure1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValidateMeasure1.Name = "lblValidateMeasure1"
        '
        'lblValidateMeasure2Val
        '
        Me.lblValidateMeasure2Val.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValidateMeasure2Val, "lblValidateMeasure2Val")
        Me.lblValidateMeasure2Val.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValidateMeasure2Val.Name = "lblValidateMeasure2Val"
        '
        'lblValidateMeasure2
        '
        Me.lblValidateMeasure2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValidateMeasure2, "lblValidateMeasure2")
        Me.lblValidateMeasure2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValidateMeasure2.Name = "lblValidateMeasure2"
        '
        'PanelCountValidate
        '
        Me.PanelCountValidate.Controls.Add(Me.lblCountValidateTitle)
        Me.PanelCountValidate.Controls.Add(Me.lblValidateCount)
        resources.ApplyResources(Me.PanelCountValidate, "PanelCountValidate")
        Me.PanelCountValidate.ForeColor = System.Drawing.Color.Black
        Me.PanelCountValidate.Name = "PanelCountValidate"
        '
        'lblCountValidateTitle
        '
        Me.lblCountValidateTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblCountValidateTitle, "lblCountValidateTitle")
        Me.lblCountValidateTitle.ForeColor = System.Drawing.Color.White
        Me.lblCountValidateTitle.Name = "lblCountValidateTitle"
        '
        'lblValidateCount
        '
        Me.lblValidateCount.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValidateCount, "lblValidateCount")
        Me.lblValidateCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValidateCount.Name = "lblValidateCount"
        '
        'PanelQualityValidate
        '
        Me.PanelQualityValidate.Controls.Add(Me.lblQualityValidateTitle)
        Me.PanelQualityValidate.Controls.Add(Me.lblValidateQuality)
        resources.ApplyResources(Me.PanelQualityValidate, "PanelQualityValidate")
        Me.PanelQualityValidate.ForeColor = System.Drawing.Color.Black
        Me.PanelQualityValidate.Name = "PanelQualityValidate"
        '
        'lblQualityValidateTitle
        '
        Me.lblQualityValidateTitle.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblQualityValidateTitle, "lblQualityValidateTitle")
        Me.lblQualityValidateTitle.ForeColor = System.Drawing.Color.White
        Me.lblQualityValidateTitle.Name = "lblQualityValidateTitle"
        '
        'lblValidateQuality
        '
        Me.lblValidateQuality.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblValidateQuality, "lblValidateQuality")
        Me.lblValidateQuality.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblValidateQuality.Name = "lblValidateQuality"
        '
        'PanelChartValidate
        '
        Me.PanelChartValidate.Controls.Add(Me.Chart2)
        resources.ApplyResources(Me.PanelChartValidate, "PanelChartValidate")
        Me.PanelChartValidate.ForeColor = System.Drawing.Color.Black
        Me.PanelChartValidate.Name = "PanelChartValidate"
        '
        'Chart2
        '
        Me.Chart2.BackColor = System.Drawing.Color.DarkGray
        Me.Chart2.BackSecondaryColor = System.Drawing.Color.White
        ChartArea2.AxisX.MajorGrid.Enabled = False
        ChartArea2.AxisX.MajorGrid.LineColor = System.Drawing.Color.White
        ChartArea2.AxisX.MajorTickMark.Enabled = False
        ChartArea2.AxisY.LineColor = System.Drawing.Color.White
        ChartArea2.AxisY.MajorGrid.LineColor = System.Drawing.Color.White
        ChartArea2.AxisY.MajorTickMark.Enabled = False
        ChartArea2.BackColor = System.Drawing.Color.DarkGray
        ChartArea2.Name = "ChartArea1"
        Me.Chart2.ChartAreas.Add(ChartArea2)
        resources.ApplyResources(Me.Chart2, "Chart2")
        Me.Chart2.Name = "Chart2"
        '
        'BgwValidate
        '
        '
        'FormProcess
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblErrorsTitle)
        Me.Controls.Add(Me.PanelChartValidate)
        Me.Controls.Add(Me.PanelQualityValidate)
        Me.Controls.Add(Me.PanelCountValidate)
        Me.Controls.Add(Me.PanelValidate)
        Me.Controls.Add(Me.PanelReference)
        Me.Controls.Add(Me.PanelQuality)
        Me.Controls.Add(Me.PanelCount)
        Me.Controls.Add(Me.PanelVerify)
        Me.Controls.Add(Me.PanelChart)
        Me.Controls.Add(Me.PanelErrors)
        Me.Controls.Add(Me.PanelGrades)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormProcess"
        Me.PanelGrades.ResumeLayout(False)
        Me.PanelChart.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelVerify.ResumeLayout(False)
        Me.PanelCount.ResumeLayout(False)
        Me.PanelQuality.ResumeLayout(False)
        Me.PanelReference.ResumeLayout(False)
        Me.PanelValidate.ResumeLayout(False)
        Me.PanelCountValidate.ResumeLayout(False)
        Me.PanelQualityValidate.ResumeLayout(False)
        Me.PanelChartValidate.ResumeLayout(False)
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelGrades As System.Windows.Forms.Panel
    Friend WithEvents lblGradesTitle As System.Windows.Forms.Label
    Friend WithEvents PanelErrors As System.Windows.Forms.Panel
    Friend WithEvents lblErrorsTitle As System.Windows.Forms.Label
    Friend WithEvents PanelChart As System.Windows.Forms.Panel
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TimerValidate As System.Windows.Forms.Timer
    Friend WithEvents GradePanelMF As dashboard.GradePanel
    Friend WithEvents GradePanelNR As dashboard.GradePanel
    Friend WithEvents GradePanelF As dashboard.GradePanel
    Friend WithEvents GradePanelD As dashboard.GradePanel
    Friend WithEvents GradePanelC As dashboard.GradePanel
    Friend WithEvents GradePanelB As dashboard.GradePanel
    Friend WithEvents GradePanelA As dashboard.GradePanel
    Friend WithEvents PanelVerify As System.Windows.Forms.Panel
    Friend WithEvents lblVerifyTitle As System.Windows.Forms.Label
    Friend WithEvents lblHeaderRef As System.Windows.Forms.Label
    Friend WithEvents lblHeaderRefVal As System.Windows.Forms.Label
    Friend WithEvents lblVerifyCount As System.Windows.Forms.Label
    Friend WithEvents lblVerifyMeasure2Val As System.Windows.Forms.Label
    Friend WithEvents lblVerifyMeasure2 As System.Windows.Forms.Label
    Friend WithEvents lblVerifyMeasure1Val As System.Windows.Forms.Label
    Friend WithEvents lblVerifyMeasure1 As System.Windows.Forms.Label
    Friend WithEvents lblVerifyQuality As System.Windows.Forms.Label
    Friend WithEvents cbDevVerify As dashboard.ColoredCombo
    Friend WithEvents PanelCount As System.Windows.Forms.Panel
    Friend WithEvents lblCountTitle As System.Windows.Forms.Label
    Friend WithEvents PanelQuality As System.Windows.Forms.Panel
    Friend WithEvents lblQualityTitle As System.Windows.Forms.Label
    Friend WithEvents lblVerify As System.Windows.Forms.Label
    Friend WithEvents PanelReference As System.Windows.Forms.Panel
    Friend WithEvents lblReferenceTitle As System.Windows.Forms.Label
    Friend WithEvents PanelValidate As System.Windows.Forms.Panel
    Friend WithEvents lblValidate As System.Windows.Forms.Label
    Friend WithEvents cbDevValidate As dashboard.ColoredCombo
    Friend WithEvents lblValidateMeasure1Val As System.Windows.Forms.Label
    Friend WithEvents lblValidateMeasure1 As System.Windows.Forms.Label
    Friend WithEvents lblValidateMeasure2Val As System.Windows.Forms.Label
    Friend WithEvents lblValidateMeasure2 As System.Windows.Forms.Label
    Friend WithEvents PanelCountValidate As System.Windows.Forms.Panel
    Friend WithEvents lblValidateCount As System.Windows.Forms.Label
    Friend WithEvents PanelQualityValidate As System.Windows.Forms.Panel
    Friend WithEvents lblValidateQuality As System.Windows.Forms.Label
    Friend WithEvents PanelChartValidate As System.Windows.Forms.Panel
    Friend WithEvents Chart2 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents lblValidateTitle As System.Windows.Forms.Label
    Friend WithEvents lblCountValidateTitle As System.Windows.Forms.Label
    Friend WithEvents lblQualityValidateTitle As System.Windows.Forms.Label
    Friend WithEvents BgwValidate As System.ComponentModel.BackgroundWorker
End Class
