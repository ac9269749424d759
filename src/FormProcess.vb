' Shows process quality for one reference in two sections, verification and validation, which
' redraw shows or hides and lays out from ViewVerify, ViewValidate and the parent window size. For
' verification, report rows held in dtVerify are turned into grade counts by GradeReports. Recalc
' then pushes those counts through the bar chart, the grade panels and ParamFailList, and
' PanelErrors_Paint draws the resulting failure list. For validation, TimerValidate calls
' ChartValidateUpdate, which starts BgwValidate only when the scan count has grown. The worker
' runs ChartValidateRead to build moving averages, and the completion handler plots them and fills
' the labels. Both sections share module-level state such as ProcessFilter, ProcessGrade,
' ProcessDevices, VerifyGrades and the Validate lists, and SaveReport turns the visible sections
' into a PDF.
Imports System.Data
Imports System.IO

Public Class FormProcess
    Inherits System.Windows.Forms.Form
    Public allow As Boolean = True
    ''' <summary>
    ''' Verifier device whose reports are shown; 0 is the "all devices" row that cbfill adds, and
    ''' ReportsSQL adds a device condition only when this is above 0.
    ''' </summary>
    Public DeviceVerify As Integer
    ''' <summary>
    ''' Validator device whose scans feed Chart2; TimerValidate only clears the chart while this is
    ''' not above 0.
    ''' </summary>
    Public DeviceValidate As Integer
    ''' <summary>
    ''' Together with ViewValidate, decides which section redraw shows, which grade set
    ''' PanelErrors_Paint and ChartGradePrint use, and what SaveReport generates.
    ''' </summary>
    Public ViewVerify As Boolean
    Public ViewValidate As Boolean
    Public Validator As Boolean
    Public Verifier As Boolean
    Public NewReference As Boolean = False
    ''' <summary>
    ''' When True, ReportsSQL matches the reference exactly instead of as a contained substring.
    ''' </summary>
    Public ExactReference As Boolean = False
    Public RefSelect As Boolean = False
    ''' <summary>
    ''' Sum of every grade bucket including NR plus measurement errors, set by GradeReports and
    ''' zeroed by ChartClear.
    ''' </summary>
    Public MeasureCount As Integer
    ''' <summary>
    ''' Report rows with the columns chosen in ReportsSQL; GradeReports, GetReportParamFails and
    ''' ChartGradePrint read it, and Recalc expects it to be loaded already.
    ''' </summary>
    Public dtVerify As New DataTable
    Public ValidateBitmap As Bitmap
    ''' <summary>
    ''' Parameters that failed the current target grade, sorted by ParamFailList from most to fewest
    ''' failures; PanelErrors_Paint draws one row per entry and redraw sizes the scroll area from
    ''' its count.
    ''' </summary>
    Public pflist As New List(Of paramidx)
    ''' <summary>
    ''' param is an index from 0 to 81 into ReportParams and ReportParamsFails; Count is that
    ''' parameter's failures summed over the grades below the target.
    ''' </summary>
    Public Structure paramidx
        Public param As Integer
        Public Count As Integer
    End Structure
    Private Sub FormProcess_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GradePanelA.Selected = False
        GradePanelB.Selected = False
        GradePanelC.Selected = False
        GradePanelD.Selected = False
        GradePanelF.Selected = False
        ' Marks the grade panels below the target grade, so a target of B selects C, D and F;
        ' panel A is never selected, which matches GradePanel_Click.
        Select Case ProcessGrade
            Case AnsiGrade.A
                GradePanelB.Selected = True
                GradePanelC.Selected = True
                GradePanelD.Selected = True
                GradePanelF.Selected = True
            Case AnsiGrade.B
                GradePanelC.Selected = True
                GradePanelD.Selected = True
                GradePanelF.Selected = True
            Case AnsiGrade.C
                GradePanelD.Selected = True
                GradePanelF.Selected = True
            Case AnsiGrade.D
                GradePanelF.Selected = True
        End Select
        ' Grades A to F are shown as class numbers 4 down to 0, the same labels ChartVerifyInit
        ' puts on the bars.
        GradePanelA.lblClass.Text = My.Resources.LangClass & " 4"
        GradePanelB.lblClass.Text = My.Resources.LangClass & " 3"
        GradePanelC.lblClass.Text = My.Resources.LangClass & " 2"
        GradePanelD.lblClass.Text = My.Resources.LangClass & " 1"
        GradePanelF.lblClass.Text = My.Resources.LangClass & " 0"
        GradePanelNR.lblClass.Text = My.Resources.NoReadShort
        GradePanelMF.lblClass.Text = My.Resources.MeasurementErrorShort

        GradePanelA.BackColor = myColor.PanelBackColor
        GradePanelB.BackColor = myColor.PanelBackColor
        GradePanelC.BackColor = myColor.PanelBackColor
        GradePanelD.BackColor = myColor.PanelBackColor
        GradePanelF.BackColor = myColor.PanelBackColor
        GradePanelNR.BackColor = myColor.PanelBackColor
        GradePanelMF.BackColor = myColor.PanelBackColor

        GradePanelA.ForeColor = Color.White
        GradePanelB.ForeColor = Color.White
        GradePanelC.ForeColor = Color.White
        GradePanelD.ForeColor = Color.White
        GradePanelF.ForeColor = Color.White

        lblReferenceTitle.BackColor = myColor.LabelBackColor
        lblReferenceTitle.ForeColor = myColor.LabelForeColor

        lblVerifyTitle.BackColor = myColor.LabelBackColor
        lblVerifyTitle.ForeColor = myColor.LabelForeColor

        lblCountTitle.BackColor = myColor.LabelBackColor
        lblCountTitle.ForeColor = myColor.LabelForeColor

        lblQualityTitle.BackColor = myColor.LabelBackColor
        lblQualityTitle.ForeColor = myColor.LabelForeColor

        lblValidateTitle.BackColor = myColor.LabelBackColor
        lblValidateTitle.ForeColor = myColor.LabelForeColor

        lblCountValidateTitle.BackColor = myColor.LabelBackColor
        lblCountValidateTitle.ForeColor = myColor.LabelForeColor

        lblQualityValidateTitle.BackColor = myColor.LabelBackColor
        lblQualityValidateTitle.ForeColor = myColor.LabelForeColor


        lblHeaderRefVal.Text = ""

        lblVerifyMeasure1Val.Text = ""
        lblVerifyMeasure2Val.Text = ""
        lblVerifyQuality.Text = ""
        lblVerifyCount.Text = ""

        lblValidateMeasure1Val.Text = ""
        lblValidateMeasure2Val.Text = ""
        lblValidateQuality.Text = ""
        lblValidateCount.Text = ""

        lblGradesTitle.BackColor = myColor.LabelBackColor
        lblGradesTitle.ForeColor = myColor.LabelForeColor

        lblErrorsTitle.BackColor = myColor.LabelBackColor
        lblErrorsTitle.ForeColor = myColor.LabelForeColor

        PanelReference.BackColor = myColor.PanelBackColor
        PanelReference.ForeColor = myColor.PanelForeColor
        PanelVerify.BackColor = myColor.PanelBackColor
        PanelVerify.ForeColor = myColor.PanelForeColor
        PanelCount.BackColor = myColor.PanelBackColor
        PanelCount.ForeColor = myColor.PanelForeColor
        PanelQuality.BackColor = myColor.PanelBackColor
        PanelQuality.ForeColor = myColor.PanelForeColor
        PanelValidate.BackColor = myColor.gray240
        PanelValidate.ForeColor = myColor.PanelForeColor
        PanelCountValidate.BackColor = myColor.gray240
        PanelCountValidate.ForeColor = myColor.PanelForeColor
        PanelQualityValidate.BackColor = myColor.gray240
        PanelQualityValidate.ForeColor = myColor.PanelForeColor
        PanelChart.BackColor = myColor.PanelBackColor
        PanelChart.ForeColor = myColor.PanelForeColor
        PanelGrades.BackColor = myColor.gray240
        PanelGrades.ForeColor = myColor.PanelForeColor
        PanelErrors.BackColor = myColor.PanelBackColor
        PanelErrors.ForeColor = myColor.PanelForeColor

        Chart1.BackColor = Color.White
        Chart1.ChartAreas("ChartArea1").BackColor = Color.White
        Chart1.ChartAreas("ChartArea1").AxisX.LineColor = Color.Black
        Chart1.ChartAreas("ChartArea1").AxisX.LabelStyle.ForeColor = Color.Black
        Chart1.ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
        Chart1.ChartAreas("ChartArea1").AxisX.Interval = 0
        Chart1.ChartAreas("ChartArea1").AxisY.LabelStyle.ForeColor = Color.Black
        Chart1.ChartAreas("ChartArea1").AxisY.MajorGrid.LineColor = Color.Black
        Chart1.ChartAreas("ChartArea1").AxisY.LineColor = myColor.db_darkgray
        ' ChartVerifyInit adds the six grade points that ChartBar later indexes, so it has to run
        ' before any Recalc.
        ChartVerifyInit()

        Chart2.BackColor = myColor.gray240
        Chart2.ChartAreas("ChartArea1").BackColor = myColor.gray240
        Chart2.ChartAreas("ChartArea1").AxisX.LineColor = Color.Black
        Chart2.ChartAreas("ChartArea1").AxisX.LabelStyle.ForeColor = Color.Black
        Chart2.ChartAreas("ChartArea1").AxisX.MajorGrid.Enabled = False
        Chart2.ChartAreas("ChartArea1").AxisX.MajorTickMark.Enabled = True
        Chart2.ChartAreas("ChartArea1").AxisX.MajorTickMark.LineColor = Color.Black
        Chart2.ChartAreas("ChartArea1").AxisX.Interval = 0
        Chart2.ChartAreas("ChartArea1").AxisY.LabelStyle.ForeColor = Color.Black
        Chart2.ChartAreas("ChartArea1").AxisY.MajorGrid.LineColor = Color.Black
        Chart2.ChartAreas("ChartArea1").AxisY.LineColor = myColor.db_darkgray
        ' ChartValidateInit clears and recreates the three named series that the validation code
        ' and the timer refer to by name.
        ChartValidateInit()
        ' Fills both device combos from the device lists as they stand when the form opens.
        cbfill()
    End Sub
    Public Sub redraw()
        ' GapCtrls is the spacing between panels and TitleHigh the row height used for the error
        ' scroll area. ValHigh is 18 when the verify section is shown, because the validate title
        ' labels are then hidden, so validate controls sit 18 higher and validate panels are 18
        ' shorter than their verify counterparts.
        Dim GapCtrls As Integer = 5
        Dim TitleHigh As Integer = 27
        Dim ValHigh As Integer
        ' The font variables keep their names but hold Font12 and Font10 in the large layout and
        ' Font10 and Font8 in the compact one.
        Dim font10 As Font = myColor.Font12
        Dim font10b As Font = myColor.Font12Bold
        Dim font8 As Font = myColor.Font10
        Dim font8b As Font = myColor.Font10Bold

        ' Visibility is set before measuring and is set again after painting is turned back on
        ' below.
        If ViewVerify Then
            PanelVerify.Visible = True
            PanelCount.Visible = True
            PanelQuality.Visible = True
            PanelChart.Visible = True
            lblErrorsTitle.Visible = True
            PanelErrors.Visible = True
            ValHigh = 18
            lblValidateTitle.Visible = False
            lblCountValidateTitle.Visible = False
            lblQualityValidateTitle.Visible = False
        Else
            PanelVerify.Visible = False
            PanelCount.Visible = False
            PanelQuality.Visible = False
            PanelChart.Visible = False
            lblErrorsTitle.Visible = False
            PanelErrors.Visible = False
            ValHigh = 0
            lblValidateTitle.Visible = True
            lblCountValidateTitle.Visible = True
            lblQualityValidateTitle.Visible = True
        End If
        If ViewValidate Then
            PanelValidate.Visible = True
            PanelCountValidate.Visible = True
            PanelQualityValidate.Visible = True
            PanelChartValidate.Visible = True
        Else
            PanelValidate.Visible = False
            PanelCountValidate.Visible = False
            PanelQualityValidate.Visible = False
            PanelChartValidate.Visible = False
        End If

        ' WM_SETREDRAW with 0 stops each panel from painting while its size and position change
        ' many times; each of these must be matched by the call with 1 further down, or the panel
        ' stays frozen.
        SendMessage(PanelReference.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelGrades.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelErrors.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelVerify.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelValidate.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelCount.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelQuality.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelCountValidate.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelQualityValidate.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelChart.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))
        SendMessage(PanelChartValidate.Handle, WM_SETREDRAW, CType(0, IntPtr), CType(0, IntPtr))

        ' Compact layout whenever the parent is at most 1600 wide or at most 900 high, so a wide
        ' but short window also gets the small fonts and panels.
        If (MdiParent.Width <= 1600) Or (MdiParent.Height <= 900) Then
            GapCtrls = 3
            TitleHigh = 20
            font10 = myColor.Font10
            font10b = myColor.Font10Bold
            font8 = myColor.Font8
            font8b = myColor.Font8Bold

            lblVerify.Font = font10
            cbDevVerify.Font = font10
            lblVerifyMeasure1.Font = font8
            lblVerifyMeasure1Val.Font = font8b
            lblVerifyMeasure2.Font = font8
            lblVerifyMeasure2Val.Font = font8b
            lblVerify.Top = 20
            cbDevVerify.Top = 45
            cbDevVerify.Width = 130
            lblVerifyMeasure1.Top = 30
            lblVerifyMeasure1Val.Top = 30
            lblVerifyMeasure2.Top = 50
            lblVerifyMeasure2Val.Top = 50
            PanelVerify.Height = 80

            lblVerifyCount.Font = New Font(myColor.Fontname, 12, FontStyle.Bold)
            lblVerifyCount.Top = 30
            lblVerifyCount.Width = 80
            PanelCount.Width = 80
            PanelCount.Height = 80

            lblVerifyQuality.Font = New Font(myColor.Fontname, 24, FontStyle.Bold)
            lblVerifyQuality.Top = 20
            lblVerifyQuality.Width = 80
            PanelQuality.Width = 80
            PanelQuality.Height = 80

            ' Compact grade panels are 60 wide on a 65 pitch, so MF starts at 390 and ends at 450,
            ' which is the strip width set below.
            GradePanelA.Width = 60
            GradePanelB.Width = 60
            GradePanelC.Width = 60
            GradePanelD.Width = 60
            GradePanelF.Width = 60
            GradePanelNR.Width = 60
            GradePanelMF.Width = 60

            GradePanelA.Height = 60
            GradePanelB.Height = 60
            GradePanelC.Height = 60
            GradePanelD.Height = 60
            GradePanelF.Height = 60
            GradePanelNR.Height = 60
            GradePanelMF.Height = 60

            GradePanelB.Left = 65
            GradePanelC.Left = 130
            GradePanelD.Left = 195
            GradePanelF.Left = 260
            GradePanelNR.Left = 325
            GradePanelMF.Left = 390
            PanelGrades.Width = 450
            PanelGrades.Height = 78

            lblHeaderRef.Font = myColor.Font10
            lblHeaderRef.Top = 35

            lblHeaderRefVal.Font = myColor.Font10Bold
            lblHeaderRefVal.Top = 35

        Else
            lblVerify.Font = font10
            cbDevVerify.Font = font10
            lblVerifyMeasure1.Font = font8
            lblVerifyMeasure1Val.Font = font8b
            lblVerifyMeasure2.Font = font8
            lblVerifyMeasure2Val.Font = font8b
            lblVerify.Top = 35
            cbDevVerify.Top = 65
            cbDevVerify.Width = 150
            lblVerifyMeasure1.Top = 45
            lblVerifyMeasure1Val.Top = 45
            lblVerifyMeasure2.Top = 70
            lblVerifyMeasure2Val.Top = 70
            PanelVerify.Height = 120

            lblVerifyCount.Font = New Font(myColor.Fontname, 18, FontStyle.Bold)
            lblVerifyCount.Top = 45
            lblVerifyCount.Width = 140
            PanelCount.Width = 140
            PanelCount.Height = 120

            lblVerifyQuality.Font = New Font(myColor.Fontname, 36, FontStyle.Bold)
            lblVerifyQuality.Top = 30
            lblVerifyQuality.Width = 140
            PanelQuality.Width = 140
            PanelQuality.Height = 120

            ' Large grade panels are 80 wide on an 85 pitch, so MF starts at 510 and ends at 590,
            ' which is the strip width and also the minimum enforced later.
            GradePanelA.Width = 80
            GradePanelB.Width = 80
            GradePanelC.Width = 80
            GradePanelD.Width = 80
            GradePanelF.Width = 80
            GradePanelNR.Width = 80
            GradePanelMF.Width = 80

            GradePanelA.Height = 80
            GradePanelB.Height = 80
            GradePanelC.Height = 80
            GradePanelD.Height = 80
            GradePanelF.Height = 80
            GradePanelNR.Height = 80
            GradePanelMF.Height = 80

            GradePanelB.Left = 85
            GradePanelC.Left = 170
            GradePanelD.Left = 255
            GradePanelF.Left = 340
            GradePanelNR.Left = 425
            GradePanelMF.Left = 510
            PanelGrades.Width = 590
            PanelGrades.Height = 98

            lblHeaderRef.Font = myColor.Font12
            lblHeaderRef.Top = 45

            lblHeaderRefVal.Font = myColor.Font12Bold
            lblHeaderRefVal.Top = 45

        End If
        ' The measurement captions sit right of the device combo, for example combo left 10, width
        ' 150 and gap 5 give 165. Both captions get the wider of the two measured texts plus 4
        ' pixels, so the two value labels line up in one column.
        lblVerifyMeasure1.Left = cbDevVerify.Left + cbDevVerify.Width + GapCtrls
        lblVerifyMeasure1.Width = Math.Max(TextRenderer.MeasureText(lblVerifyMeasure1.Text, lblVerifyMeasure1.Font).Width, TextRenderer.MeasureText(lblVerifyMeasure2.Text, lblVerifyMeasure2.Font).Width) + 4
        lblVerifyMeasure1Val.Left = lblVerifyMeasure1.Left + lblVerifyMeasure1.Width

        lblVerifyMeasure2.Left = lblVerifyMeasure1.Left
        lblVerifyMeasure2.Width = lblVerifyMeasure1.Width
        lblVerifyMeasure2Val.Left = lblVerifyMeasure1Val.Left

        ' The reference panel takes the grade strip's height so the two form one top row.
        PanelReference.Height = PanelGrades.Height


        ' Every validate control copies font, left and width from its verify twin and moves up by
        ' ValHigh; this must run after the verify controls are placed above.
        lblValidate.Font = lblVerify.Font
        lblValidate.Top = lblVerify.Top - ValHigh
        lblValidate.Left = lblVerify.Left
        lblValidate.Width = lblVerify.Width

        cbDevValidate.Font = cbDevVerify.Font
        cbDevValidate.Top = cbDevVerify.Top - ValHigh
        cbDevValidate.Left = cbDevVerify.Left
        cbDevValidate.Width = cbDevVerify.Width

        lblValidateMeasure1.Font = lblVerifyMeasure1.Font
        lblValidateMeasure1.Top = lblVerifyMeasure1.Top - ValHigh
        lblValidateMeasure1.Left = lblVerifyMeasure1.Left
        lblValidateMeasure1.Width = lblVerifyMeasure1.Width
        lblValidateMeasure1Val.Font = lblVerifyMeasure1Val.Font
        lblValidateMeasure1Val.Top = lblVerifyMeasure1Val.Top - ValHigh
        lblValidateMeasure1Val.Left = lblVerifyMeasure1Val.Left
        lblValidateMeasure1Val.Width = lblVerifyMeasure1Val.Width

        lblValidateMeasure2.Font = lblVerifyMeasure2.Font
        lblValidateMeasure2.Top = lblVerifyMeasure2.Top - ValHigh
        lblValidateMeasure2.Left = lblVerifyMeasure2.Left
        lblValidateMeasure2.Width = lblVerifyMeasure2.Width
        lblValidateMeasure2Val.Font = lblVerifyMeasure2Val.Font
        lblValidateMeasure2Val.Top = lblVerifyMeasure2Val.Top - ValHigh
        lblValidateMeasure2Val.Left = lblVerifyMeasure2Val.Left
        lblValidateMeasure2Val.Width = lblVerifyMeasure2Val.Width

        lblValidateCount.Font = lblVerifyCount.Font
        lblValidateCount.Top = lblVerifyCount.Top - ValHigh
        lblValidateCount.Width = lblVerifyCount.Width

        lblValidateQuality.Font = lblVerifyQuality.Font
        lblValidateQuality.Top = lblVerifyQuality.Top - ValHigh
        lblValidateQuality.Width = lblVerifyQuality.Width

        PanelCountValidate.Width = PanelCount.Width
        PanelCountValidate.Height = PanelCount.Height - ValHigh
        PanelQualityValidate.Width = PanelQuality.Width
        PanelQualityValidate.Height = PanelQuality.Height - ValHigh


        Me.BackColor = myColor.MainBackColor

        PanelReference.Location = New Point(0, 0)
        ' The reference panel fills the width left of the grade strip, for example a form of 1900
        ' with a 590 strip and gap 5 gives 1305.
        PanelReference.Width = Me.Width - PanelGrades.Width - GapCtrls

        PanelVerify.Top = PanelReference.Top + PanelReference.Height + GapCtrls
        PanelVerify.Left = PanelReference.Left
        If ViewVerify Then
            ' With verify shown, the verify row also leaves room for the errors column, which has
            ' the grade strip's width. For example 1900 - 15 - 590 - 140 - 140 = 1015.
            PanelVerify.Width = Me.Width - 3 * GapCtrls - PanelGrades.Width - PanelCount.Width - PanelQuality.Width
        Else
            PanelVerify.Width = Me.Width - 2 * GapCtrls - PanelCount.Width - PanelQuality.Width
        End If
        PanelCount.Top = PanelVerify.Top
        PanelCount.Left = PanelVerify.Left + PanelVerify.Width + GapCtrls
        PanelQuality.Top = PanelVerify.Top
        PanelQuality.Left = PanelCount.Left + PanelCount.Width + GapCtrls

        PanelValidate.Width = PanelVerify.Width
        PanelValidate.Height = PanelVerify.Height - ValHigh

        PanelChart.Top = PanelVerify.Top + PanelVerify.Height + GapCtrls
        PanelChart.Left = PanelReference.Left
        PanelChart.Width = PanelReference.Width
        If ViewValidate Then
            ' With both sections shown, the height left after the fixed rows is split between the
            ' two charts. For example a height of 1000 with rows of 98, 120 and 102 and gap 5
            ' gives (1000 - 98 - 120 - 102 - 10) / 2 - 5 = 330; the division yields a Double that
            ' is rounded when assigned to Height.
            PanelChart.Height = (Me.Height - PanelReference.Height - PanelVerify.Height - PanelValidate.Height - 2 * GapCtrls) / 2 - GapCtrls
        Else
            PanelChart.Height = Me.Height - PanelReference.Height - PanelVerify.Height - GapCtrls
        End If

        If ViewVerify Then
            PanelValidate.Top = PanelChart.Top + PanelChart.Height + GapCtrls
        Else
            ' Without verify, the validate row moves directly under the reference panel and the
            ' verify panels shrink to zero size. Their Left values were already computed, so the
            ' validate count and quality panels still line up with them.
            PanelValidate.Top = PanelReference.Top + PanelReference.Height + GapCtrls
            PanelChart.Width = 0
            PanelChart.Height = 0
            PanelVerify.Width = 0
            PanelVerify.Height = 0
            PanelCount.Width = 0
            PanelCount.Height = 0
            PanelQuality.Width = 0
            PanelQuality.Height = 0
        End If

        PanelValidate.Left = PanelVerify.Left
        PanelCountValidate.Top = PanelValidate.Top
        PanelCountValidate.Left = PanelCount.Left
        PanelQualityValidate.Top = PanelValidate.Top
        PanelQualityValidate.Left = PanelQuality.Left

        PanelChartValidate.Top = PanelValidate.Top + PanelValidate.Height + GapCtrls
        PanelChartValidate.Left = PanelReference.Left
        PanelChartValidate.Width = PanelChart.Width
        If ViewVerify Then
            PanelChartValidate.Height = PanelChart.Height
        Else
            ' In validate-only view the chart takes all remaining height and spans the full form
            ' width, grade column included.
            PanelChartValidate.Height = Me.Height - PanelReference.Height - PanelValidate.Height - 2 * GapCtrls
            PanelChartValidate.Width = PanelReference.Width + PanelGrades.Width + GapCtrls
        End If

        PanelGrades.Top = PanelReference.Top
        ' The grade strip starts right of the reference panel and is stretched to the form edge,
        ' but it never gets narrower than 590, the width of its seven large panels.
        PanelGrades.Left = PanelReference.Width + GapCtrls
        PanelGrades.Width = Me.Width - PanelReference.Width - GapCtrls
        If PanelGrades.Width < 590 Then PanelGrades.Width = 590

        If ViewVerify Then
            lblErrorsTitle.Left = PanelGrades.Left
            lblErrorsTitle.Top = PanelVerify.Top
            ' The errors column sits under the grade strip, level with the verify row, with a
            ' minimum width of 420. Its scroll size here is a first estimate from the list length,
            ' which PanelErrors_Paint replaces with the height it actually drew.
            lblErrorsTitle.Width = Me.Width - PanelChart.Width - GapCtrls
            PanelErrors.Left = lblErrorsTitle.Left
            PanelErrors.Top = lblErrorsTitle.Top + lblErrorsTitle.Height
            PanelErrors.Width = lblErrorsTitle.Width
            If PanelErrors.Width < 420 Then PanelErrors.Width = 420
            PanelErrors.Height = Me.Height - PanelGrades.Height - GapCtrls - lblErrorsTitle.Height
            PanelErrors.AutoScrollMinSize = New Size(PanelErrors.Width - 40, 25 + pflist.Count * TitleHigh)
        Else
            PanelErrors.Width = 0
            PanelErrors.Height = 0
        End If


        ' Painting is turned back on in the same panel order it was stopped above.
        SendMessage(PanelReference.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelGrades.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelErrors.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelVerify.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelValidate.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelCount.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelQuality.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelCountValidate.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelQualityValidate.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelChart.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))
        SendMessage(PanelChartValidate.Handle, WM_SETREDRAW, CType(1, IntPtr), CType(0, IntPtr))

        ' Visibility is applied again because turning redraw back on through WM_SETREDRAW can
        ' change a window's visible style underneath WinForms.
        If ViewVerify Then
            PanelVerify.Visible = True
            PanelCount.Visible = True
            PanelQuality.Visible = True
            PanelChart.Visible = True
            PanelErrors.Visible = True
        Else
            PanelVerify.Visible = False
            PanelCount.Visible = False
            PanelQuality.Visible = False
            PanelChart.Visible = False
            PanelErrors.Visible = False
        End If
        If ViewValidate Then
            PanelValidate.Visible = True
            PanelCountValidate.Visible = True
            PanelQualityValidate.Visible = True
            PanelChartValidate.Visible = True
        Else
            PanelValidate.Visible = False
            PanelCountValidate.Visible = False
            PanelQualityValidate.Visible = False
            PanelChartValidate.Visible = False
        End If

        ' Refresh repaints the form and its children at once instead of waiting for queued paint
        ' messages.
        Me.Refresh()
    End Sub
    Public Sub SaveReport(ByVal prefix As String)
        Dim vpath As String
        Dim wpath As String
        Dim countAvailable As Integer = 1
        Dim doc As String
        ' Nothing is written when neither section is shown.
        If ViewVerify Or ViewValidate Then
            ' The name is prefix plus date and time, such as prefix_20xx..._HHmmss.pdf. If that
            ' file exists, _1, _2 and so on are tried, and once the count passes 9 the loop stops
            ' and the error message is shown instead of overwriting a file.
            wpath = prefix & Now().ToString("yyyyMMdd") & "_" & Now().ToString("HHmmss")
            vpath = wpath & ".pdf"
            While File.Exists(Path.Combine(strReportPath, vpath))
                vpath = wpath & "_" & countAvailable.ToString & ".pdf"
                countAvailable += 1
                If countAvailable > 9 Then
                    Exit While
                End If
            End While
            If countAvailable > 9 Then
                MsgBox(My.Resources.NoReportCreate, MsgBoxStyle.Critical, My.Resources.NoReportTitle)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            ' The shared document is created here, before the generate routines are called with
            ' only the form, so both sections write into the same PDF.
            document = New PdfSharp.Pdf.PdfDocument

            document.Info.Title = My.Resources.mainTitle
            If ViewVerify Then
                ModProcessReport.Generate(Me)
            End If
            If ViewValidate Then
                ModValidateReport.Generate(Me)
            End If
            ' The counter is added after both sections' content.
            PrintCounter()

            ' An empty user password lets the file open without a prompt. The owner password is
            ' what makes the permission flags below apply: editing, annotations and page assembly
            ' are blocked, while printing, text extraction and form filling stay allowed.
            Dim securitySettings As PdfSharp.Pdf.Security.PdfSecuritySettings = document.SecuritySettings
            securitySettings.UserPassword = ""
            securitySettings.OwnerPassword = "OWNER_PASSWORD_PLACEHOLDER"
            ' Disallow other modifications
            securitySettings.PermitAnnotations = False
            securitySettings.PermitAssembleDocument = False
            securitySettings.PermitExtractContent = True
            securitySettings.PermitFormsFill = True
            securitySettings.PermitFullQualityPrint = True
            securitySettings.PermitModifyDocument = False
            securitySettings.PermitPrint = True

            ' The same combined path is saved and then handed to OpenDocument, so the user sees
            ' the file just written.
            document.Save(Path.Combine(strReportPath, vpath))

            Me.Cursor = Cursors.Default
            doc = Path.Combine(strReportPath, vpath)
            OpenDocument(doc)
        End If

    End Sub
    Public Sub SetAnalysis()
        MeasureError = False
        ' Flags the grades below the target in the same pattern as the grade panels; a target of F
        ' flags none.
        With AnalysisAnsi
            Select Case ProcessGrade
                Case AnsiGrade.A
                    .A = False
                    .B = True
                    .C = True
                    .D = True
                    .F = True
                Case AnsiGrade.B
                    .A = False
                    .B = False
                    .C = True
                    .D = True
                    .F = True
                Case AnsiGrade.C
                    .A = False
                    .B = False
                    .C = False
                    .D = True
                    .F = True
                Case AnsiGrade.D
                    .A = False
                    .B = False
                    .C = False
                    .D = False
                    .F = True
                Case AnsiGrade.F
                    .A = False
                    .B = False
                    .C = False
                    .D = False
                    .F = False
            End Select
        End With

        Dim vi As Integer
        ' All 82 report parameters are cleared and then only those in pflist are selected, so the
        ' report shows exactly the parameters currently listed as failing.
        For vi = 0 To 81
            ReportParams(vi).selected = False
        Next

        For Each item As paramidx In pflist
            ReportParams(item.param).selected = True
        Next

        Show1D = True
        Show2D = True

        ' The report filter takes the reference and date range from the process filter, blanks the
        ' second reference and the code value, and gets a copy of the process device list.
        ReportFilter.Reference = ""
        ReportFilter.Reference = ProcessFilter.Reference
        ReportFilter.Reference2 = ""
        ReportFilter.CodeValue = ""
        ReportFilter.DateFrom = ProcessFilter.DateFrom
        ReportFilter.DateTo = ProcessFilter.DateTo
        ReportDevices.Clear()
        For Each Devid As Integer In ProcessDevices
            ReportDevices.Add(Devid)
        Next
    End Sub
    Public Sub ParamFailList(ByVal g As AnsiGrade)
        Dim idxRead As paramidx
        Dim vi As Integer
        pflist.Clear()
        ' ReportParamsFails row 1 is A, 2 is B and so on up to 5 for F and 6 for NR, as
        ' GetReportParamFails fills it. For a target of B, rows 3 to 5 are summed; for example C
        ' 2, D 0 and F 1 give Count 3. A target of F or NR matches no case, so every Count stays 0
        ' and the list ends up empty.
        For vi = 0 To 81
            idxRead = New paramidx
            idxRead.param = vi
            Select Case g
                Case AnsiGrade.A
                    idxRead.Count = ReportParamsFails(2, vi) + ReportParamsFails(3, vi) + ReportParamsFails(4, vi) + ReportParamsFails(5, vi)
                Case AnsiGrade.B
                    idxRead.Count = ReportParamsFails(3, vi) + ReportParamsFails(4, vi) + ReportParamsFails(5, vi)
                Case AnsiGrade.C
                    idxRead.Count = ReportParamsFails(4, vi) + ReportParamsFails(5, vi)
                Case AnsiGrade.D
                    idxRead.Count = ReportParamsFails(5, vi)
            End Select
            If idxRead.Count > 0 Then
                pflist.Add(idxRead)
            End If
        Next
        ' Sorting ascending and then reversing gives most failures first; List.Sort is not stable,
        ' so the order among equal counts is not fixed.
        pflist.Sort(Function(x, y) x.Count.CompareTo(y.Count))
        pflist.Reverse()
    End Sub
    Private Sub PanelErrors_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelErrors.Paint
        Dim font1 As Font
        Dim font2 As Font
        Dim s As String
        Dim tot As Integer
        Dim measerr As Integer
        Dim ParamHeigh As Integer = 22
        Dim top As Integer = 0
        Dim gr As Grades

        ' Percentages in the panel are relative to tot, the A to F graded reads only; NR and
        ' measurement errors are not part of it, so their percentages can exceed 100%.
        If ViewVerify Then
            gr = VerifyGrades
        Else
            gr = ValidateGrades
        End If
        tot = gr(AnsiGrade.A) + gr(AnsiGrade.B) + gr(AnsiGrade.C) + gr(AnsiGrade.D) + gr(AnsiGrade.F)
        If PanelErrors.Visible Then
            Dim fmt As TextFormatFlags = TextFormatFlags.PreserveGraphicsClipping Or TextFormatFlags.PreserveGraphicsTranslateTransform Or TextFormatFlags.Right

            font1 = myColor.Font10
            font2 = myColor.Font10Bold
            ' Same compact threshold as redraw, so row height and fonts match the layout chosen
            ' there.
            If (MdiParent.Width <= 1600) Or (MdiParent.Height <= 900) Then
                font1 = myColor.Font8
                font2 = myColor.Font8Bold
                ParamHeigh = 17
                top = 0
            End If
            ' Shifting by AutoScrollPosition, which is negative when scrolled, moves everything
            ' drawn with the panel's scrolling. The Preserve flags make TextRenderer honour that
            ' transform and the clip.
            e.Graphics.TranslateTransform(PanelErrors.AutoScrollPosition.X, PanelErrors.AutoScrollPosition.Y)
            e.Graphics.Clear(PanelErrors.BackColor)
            If tot > 0 Then
                ' Each row gets a separator line, the caption at x 25, the count right-aligned in
                ' a box that starts at 66% of the width, and the percentage in the last 100
                ' pixels. For width 600 the count box is x 396, width 98, and the percentage box
                ' is x 500, width 75.
                For Each idxRead As paramidx In pflist
                    If idxRead.Count > 0 Then
                        Using linepen As New Pen(myColor.db_lightgray, 1)
                            e.Graphics.DrawLine(linepen, 20, top + ParamHeigh - 2, PanelErrors.Width - 20, top + ParamHeigh - 2)
                        End Using
                        TextRenderer.DrawText(e.Graphics, ReportParams(idxRead.param).Caption, font1, New Point(25, top), myColor.PanelForeColor, TextFormatFlags.PreserveGraphicsClipping Or TextFormatFlags.PreserveGraphicsTranslateTransform Or TextFormatFlags.Left)
                        TextRenderer.DrawText(e.Graphics, idxRead.Count.ToString, font2, New Rectangle(PanelErrors.Width * 0.66, top, PanelErrors.Width * 0.33 - 100, 25), myColor.PanelForeColor, fmt)
                        TextRenderer.DrawText(e.Graphics, (idxRead.Count / tot).ToString("P1"), font1, New Rectangle(PanelErrors.Width - 100, top, 75, 25), myColor.PanelForeColor, fmt)
                        top += ParamHeigh
                    End If
                Next
            End If
            ' One empty row is skipped, then a gray band two rows high holds the no-read and
            ' measurement-error totals.
            top += ParamHeigh
            Using fillbrush As New SolidBrush(myColor.gray240)
                e.Graphics.FillRectangle(fillbrush, 20, top - 2, PanelErrors.Width - 40, 2 * ParamHeigh + 2)
            End Using
            s = ""
            If tot > 0 Then
                ' Without graded reads, the percentage is left blank instead of dividing by zero.
                s = (gr(AnsiGrade.NR) / tot).ToString("P1")
            End If
            TextRenderer.DrawText(e.Graphics, My.Resources.NoRead, font1, New Point(25, top), myColor.PanelForeColor, TextFormatFlags.PreserveGraphicsClipping Or TextFormatFlags.PreserveGraphicsTranslateTransform Or TextFormatFlags.Left)
            TextRenderer.DrawText(e.Graphics, gr(AnsiGrade.NR).ToString, font2, New Rectangle(PanelErrors.Width * 0.66, top, PanelErrors.Width * 0.33 - 100, 25), myColor.PanelForeColor, fmt)
            TextRenderer.DrawText(e.Graphics, s, font1, New Rectangle(PanelErrors.Width - 100, top, 75, 25), myColor.PanelForeColor, fmt)
            top += ParamHeigh

            ' The measurement-error row reads CenAnsi's error count, the same value
            ' ChartGradePrint shows on the MF panel.
            measerr = CenAnsi.MeasureErrorCount
            s = ""
            If tot > 0 Then
                s = (measerr / tot).ToString("P1")
            End If
            TextRenderer.DrawText(e.Graphics, My.Resources.MeasurementError, font1, New Point(25, top), myColor.PanelForeColor, TextFormatFlags.PreserveGraphicsClipping Or TextFormatFlags.PreserveGraphicsTranslateTransform Or TextFormatFlags.Left)
            TextRenderer.DrawText(e.Graphics, CenAnsi.MeasureErrorCount.ToString, font2, New Rectangle(PanelErrors.Width * 0.66, top, PanelErrors.Width * 0.33 - 100, 25), myColor.PanelForeColor, fmt)
            TextRenderer.DrawText(e.Graphics, s, font1, New Rectangle(PanelErrors.Width - 100, top, 75, 25), myColor.PanelForeColor, fmt)
        End If
        ' The scroll area is set to the height actually drawn plus two rows, so the last lines can
        ' be scrolled into view. When the panel is hidden, top is still 0.
        PanelErrors.AutoScrollMinSize = New Size(PanelErrors.Width - 40, top + 2 * ParamHeigh)
    End Sub
    Public Sub Recalc()
        ' The device combos are rebuilt on every recalculation, before the device list is reset
        ' below.
        cbfill()
        If ViewVerify Then
            ' After a reference change the device choice and device list are reset; GradeReports
            ' then rebuilds ProcessDevices from the rows it reads.
            If ProcessFilter.ReferenceChanged Then
                ProcessFilter.ReferenceChanged = False
                DeviceVerify = 0
                ProcessDevices.Clear()
            End If
            ' Order matters: the bars are zeroed, grades are counted, bars are set and scaled, the
            ' labels that read the counts are filled, the fail list is built and the quality is
            ' coloured, and finally the errors panel is repainted from the new list.
            ChartClear()
            GradeReports(ProcessFilter)
            ChartSelect()
            ChartScale()
            ChartGradePrint()
            ParamFailList(ProcessGrade)
            QualityValColor()
            PanelErrors.Invalidate()
        End If
        frmStartup.lblTopRight.Text = My.Resources.LastUpdate & ": " & Now.ToString("HH:mm:ss")
    End Sub
    Public Sub ReadVerifyReports(ByRef refFilter As FilterSet, ByVal DeviceId As Integer, ByRef dtReport As DataTable)
        ' The table passed in is emptied first, so an empty reference leaves the caller with no
        ' rows. Because it is ByRef, a query result replaces the caller's table, and an empty
        ' DataTable stands in when SQLTable gives Nothing.
        dtReport.Rows.Clear()

        If refFilter.Reference.Trim.Length > 0 Then
            dtReport = SQLTable(ReportsSQL(refFilter, DeviceId), DBMS.None, "")
            If dtReport Is Nothing Then dtReport = New DataTable
        End If
    End Sub
    Public Function ReportsSQL(ByRef reffilter As FilterSet, ByVal DeviceId As Integer) As String
        ' The left join brings in the software version parameter of each report and still returns
        ' reports without one, with a null Version.
        ReportsSQL = "SELECT re.DeviceID, re.ReportID, re.SectorID, re.LclTime, re.Reference, re.OverallGrade, re.DecodedText, re.MeasureError, ver.ParameterValue as Version "
        ReportsSQL = ReportsSQL & "FROM Reports as re "
        ReportsSQL = ReportsSQL & "LEFT JOIN ReportData AS ver ON re.DeviceID = ver.DeviceID AND re.ReportID = ver.ReportID AND ParameterName = 'Software product and version' "
        ' Single quotes are doubled so the reference fits inside the SQL string literal. For
        ' example AB'1 becomes like '%AB''1%' in substring mode.
        If ExactReference Then
            ReportsSQL = ReportsSQL & "WHERE re.Reference = '" & reffilter.Reference.Trim.Replace("'", "''") & "' "
        Else
            ReportsSQL = ReportsSQL & "WHERE re.Reference like '%" & reffilter.Reference.Trim.Replace("'", "''") & "%' "
        End If
        ' The device condition is left out after a reference change, so all devices' reports come
        ' back and their IDs can refill the device list.
        If (Not reffilter.ReferenceChanged) Then
            If DeviceId > 0 Then
                ReportsSQL = ReportsSQL & " AND re.DeviceID = " & DeviceId.ToString
            End If
        End If
    End Function
    Public Sub GradeReports(ByRef refFilter As FilterSet)
        Dim val As Double = 0.0
        Dim valsum As Double = 0.0
        Dim hasError As Boolean
        ' With no rows the date range stays today to today; otherwise it starts inverted so the
        ' first row sets both ends.
        Dim datefrom As Date = Today
        Dim dateto As Date = Today
        VerifyGrades.Clear()
        MeasureErrorCount = 0
        If Not dtVerify Is Nothing Then
            If dtVerify.Rows.Count > 0 Then
                datefrom = Date.MaxValue
                dateto = Date.MinValue
            End If
            For Each Row In dtVerify.Rows
                If Row("LclTime") < datefrom Then datefrom = Row("LclTime")
                If Row("LclTime") > dateto Then dateto = Row("LclTime")
                ' Collects each distinct device ID found in the rows; Recalc has cleared this list
                ' beforehand only when the reference changed.
                If Not ProcessDevices.Contains(Row("DeviceID")) Then
                    ProcessDevices.Add(Row("DeviceID"))
                End If
                hasError = False
                ' A non-null, non-zero MeasureError counts as a measurement error, and that row is
                ' left out of the grade counts and the quality sum.
                If (Not IsDBNull(Row("MeasureError"))) Then
                    If Not Row("MeasureError") = 0 Then
                        hasError = True
                        MeasureErrorCount += 1
                    End If
                End If
                If Not IsDBNull(Row("OverallGrade")) Then
                    If Not hasError Then
                        ' The grade depends on the report's software version through isoversion,
                        ' while the value summed into GradeSum comes from the grade text alone;
                        ' only values above 0 are added.
                        VerifyGrades.Add(GetMeasureGrad(Row("OverallGrade"), isoversion(Row("Version"))))
                        val = GetMeasureVal(Row("OverallGrade"))
                        If val > 0 Then
                            valsum += val
                        End If
                    End If
                End If
            Next
        End If
        ' The min and max times go back through the ByRef filter and become the date range that
        ' ChartGradePrint shows.
        refFilter.DateFrom = datefrom
        refFilter.DateTo = dateto
        GradeSum = valsum
        ' The total counts every row that had a grade or a measurement error.
        MeasureCount = VerifyGrades(AnsiGrade.A) + VerifyGrades(AnsiGrade.B) + VerifyGrades(AnsiGrade.C) + VerifyGrades(AnsiGrade.D) + VerifyGrades(AnsiGrade.F) + VerifyGrades(AnsiGrade.NR) + MeasureErrorCount

    End Sub
    Public Sub cbfill()
        Dim cbtabVerify As New DataTable
        Dim cbtabValidate As New DataTable
        Dim devrow As DataRow
        ' Row 0 with ID 0 is the "all devices" choice, and the validate table is copied after
        ' adding it, so both lists start with it.
        cbtabVerify.Columns.Add("DeviceId", GetType(Integer))
        cbtabVerify.Columns.Add("DeviceName", GetType(String))
        cbtabVerify.Rows.Add(0, My.Resources.AllDevices)
        cbtabValidate = cbtabVerify.Copy

        For Each Devid As Integer In ProcessDevices
            devrow = GetDeviceRow(Devid)
            If Not devrow Is Nothing Then
                ' Devices of type 1 go to the verify list and type 2 to the validate list; IDs
                ' with no device row are skipped.
                If devrow("typ") = 1 Then
                    cbtabVerify.Rows.Add(Devid, devrow("name"))
                End If
            End If
        Next
        For Each Devid As Integer In ProcessValidators
            devrow = GetDeviceRow(Devid)
            If Not devrow Is Nothing Then
                If devrow("typ") = 2 Then
                    cbtabValidate.Rows.Add(Devid, devrow("name"))
                End If
            End If
        Next
        ' With exactly one real device, the "all" row is dropped. For example ProcessDevices {12}
        ' of type 1 leaves a single row and sets DeviceVerify to 12. If two IDs are listed but
        ' only one is type 1, the row is still dropped but DeviceVerify is not changed.
        If cbtabVerify.Rows.Count = 2 Then
            cbtabVerify.Rows.Remove(cbtabVerify.Rows(0))
            If ProcessDevices.Count = 1 Then
                DeviceVerify = ProcessDevices(0)
            End If
        End If
        If cbtabValidate.Rows.Count = 2 Then
            cbtabValidate.Rows.Remove(cbtabValidate.Rows(0))
            If ProcessValidators.Count = 1 Then
                DeviceValidate = ProcessValidators(0)
            End If
        End If
        ' The change handler is detached while rebinding, because setting DataSource and
        ' SelectedValue would otherwise fire it and start a new search.
        RemoveHandler cbDevVerify.SelectedIndexChanged, AddressOf cbDevVerify_SelectedIndexChanged
        cbDevVerify.DataSource = Nothing
        cbDevVerify.DataSource = cbtabVerify
        cbDevVerify.ValueMember = "DeviceId"
        cbDevVerify.DisplayMember = "DeviceName"
        cbDevVerify.SelectedValue = DeviceVerify
        AddHandler cbDevVerify.SelectedIndexChanged, AddressOf cbDevVerify_SelectedIndexChanged

        RemoveHandler cbDevValidate.SelectedIndexChanged, AddressOf cbDevValidate_SelectedIndexChanged
        cbDevValidate.DataSource = Nothing
        cbDevValidate.DataSource = cbtabValidate
        cbDevValidate.ValueMember = "DeviceId"
        cbDevValidate.DisplayMember = "DeviceName"
        cbDevValidate.SelectedValue = DeviceValidate
        AddHandler cbDevValidate.SelectedIndexChanged, AddressOf cbDevValidate_SelectedIndexChanged

    End Sub
    Public Sub GetReportParamFails()
        Dim hasError As Boolean
        Dim g As AnsiGrade
        Dim line As String
        Dim grad As Integer
        ' Row 0 of the fail table is not used; rows 1 to 6 are zeroed for all 82 parameters before
        ' counting.
        For vi As Integer = 0 To 81
            ReportParamsFails(1, vi) = 0
            ReportParamsFails(2, vi) = 0
            ReportParamsFails(3, vi) = 0
            ReportParamsFails(4, vi) = 0
            ReportParamsFails(5, vi) = 0
            ReportParamsFails(6, vi) = 0
        Next
        If Not dtVerify Is Nothing Then
            For Each Row In dtVerify.Rows
                hasError = False
                ' Measurement errors are added to MeasureErrorCount here as well, on top of its
                ' current value.
                If (Not IsDBNull(Row("MeasureError"))) Then
                    If Not Row("MeasureError") = 0 Then
                        hasError = True
                        MeasureErrorCount += 1
                    End If
                End If
                If Not hasError Then
                    grad = isoversion(Row("Version"))
                    If (Not IsDBNull(Row("OverallGrade"))) Then
                        ' Only reports whose overall grade ranks before NR are opened.
                        ' LoadReportData is called once for each such report, so the work grows
                        ' with the row count, and GetReportRowValue then reads from the data just
                        ' loaded.
                        If GetMeasureGrad(Row("OverallGrade"), grad) < AnsiGrade.NR Then
                            LoadReportData(Row("DeviceID"), Row("ReportID"))
                            For vi = 0 To 81
                                ' Only parameters flagged ANSI are counted, and empty values are
                                ' skipped; each value is graded with the same software version as
                                ' its report.
                                If ReportParams(vi).ANSI Then
                                    line = GetReportRowValue(ReportParams(vi).Name, 0)
                                    If Len(line) > 0 Then
                                        g = GetMeasureGrad(line, grad)
                                        Select Case g
                                            Case AnsiGrade.A
                                                ReportParamsFails(1, vi) += 1
                                            Case AnsiGrade.B
                                                ReportParamsFails(2, vi) += 1
                                            Case AnsiGrade.C
                                                ReportParamsFails(3, vi) += 1
                                            Case AnsiGrade.D
                                                ReportParamsFails(4, vi) += 1
                                            Case AnsiGrade.F
                                                ReportParamsFails(5, vi) += 1
                                            Case AnsiGrade.NR
                                                ReportParamsFails(6, vi) += 1
                                        End Select
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    Public Sub ChartClear()
        ' Zeroes all six bars in the order ChartVerifyInit created them, A to F and then NR.
        ChartBar(0, 0)
        ChartBar(1, 0)
        ChartBar(2, 0)
        ChartBar(3, 0)
        ChartBar(4, 0)
        ChartBar(5, 0)
        MeasureCount = 0
    End Sub
    Public Sub ChartVerifyInit()
        ' Six points are created once, in grade order; ChartBar indexes and ChartSelect depend on
        ' that order.
        Chart1.ChartAreas(0).AxisX.IsLabelAutoFit = False
        Chart1.ChartAreas(0).AxisX.LabelStyle.Font = myColor.Font10
        Chart1.Series.Add("Grading")
        Chart1.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Column
        Chart1.Series(0).Points.AddY(0)
        Chart1.Series(0).Points.AddY(0)
        Chart1.Series(0).Points.AddY(0)
        Chart1.Series(0).Points.AddY(0)
        Chart1.Series(0).Points.AddY(0)
        Chart1.Series(0).Points.AddY(0)
        For i = 0 To 5
            Chart1.Series(0).Points(i).IsValueShownAsLabel = True
            Chart1.Series(0).Points(i).LabelForeColor = Color.Black
        Next

        Chart1.Series(0).Points(0).AxisLabel = "4"
        Chart1.Series(0).Points(0).Color = myColor.ColorA
        Chart1.Series(0).Points(1).AxisLabel = "3"
        Chart1.Series(0).Points(1).Color = myColor.ColorB
        Chart1.Series(0).Points(2).AxisLabel = "2"
        Chart1.Series(0).Points(2).Color = myColor.ColorC
        Chart1.Series(0).Points(3).AxisLabel = "1"
        Chart1.Series(0).Points(3).Color = myColor.ColorD
        Chart1.Series(0).Points(4).AxisLabel = "0"
        Chart1.Series(0).Points(4).Color = myColor.ColorF
        Chart1.Series(0).Points(5).AxisLabel = "NR"
        Chart1.Series(0).Points(5).Color = myColor.ColorE
    End Sub
    Public Sub ChartSelect()
        ChartBar(0, VerifyGrades(AnsiGrade.A))
        ChartBar(1, VerifyGrades(AnsiGrade.B))
        ChartBar(2, VerifyGrades(AnsiGrade.C))
        ChartBar(3, VerifyGrades(AnsiGrade.D))
        ChartBar(4, VerifyGrades(AnsiGrade.F))
        ChartBar(5, VerifyGrades(AnsiGrade.NR))
    End Sub
    Public Sub ChartBar(ByVal index As Integer, ByVal value As Double)
        Dim chartvalue(1) As Double
        chartvalue(0) = value
        ' YValues is replaced with a two-element array whose first element is the bar height; the
        ' guard skips the call while the series does not yet exist.
        If Chart1.Series.Count > 0 Then Chart1.Series(0).Points(index).YValues = chartvalue
    End Sub
    Public Sub ChartScale()
        Dim maxy As Double = 0
        Dim index As Integer
        ' The axis maximum is rounded up to a tidy step. For max 37, l = 10, and 3.7 is below 5 so
        ' l becomes 1, giving CInt(38) * 1 = 38. For max 70, l = 10 and the maximum is CInt(8) *
        ' 10 = 80. For max 0, Log10 is negative infinity, l is 0 and the axis is left as it was.
        For index = 0 To Chart1.Series(0).Points.Count - 1
            If Chart1.Series(0).Points(index).YValues(0) > maxy Then
                maxy = Chart1.Series(0).Points(index).YValues(0)
            End If
        Next
        Dim l As Double = 10 ^ Math.Floor(Math.Log10(maxy))
        If l > 0 Then
            If (maxy / l) < 5 Then
                l /= 10
            End If
            Chart1.ChartAreas(0).AxisY.Maximum = CInt(maxy / l + 1) * l
        End If
    End Sub
    Public Sub ChartGradePrint()
        Dim chi As Integer
        Dim gr As Grades

        ' Verify counts are shown when the verify section is visible, otherwise the validate
        ' counts.
        If ViewVerify Then
            gr = VerifyGrades
        Else
            gr = ValidateGrades
        End If

        lblVerifyMeasure1Val.Text = ""
        lblVerifyMeasure2Val.Text = ""
        If dtVerify.Rows.Count > 0 Then
            lblVerifyMeasure1Val.Text = ProcessFilter.DateFrom.ToString("G")
            lblVerifyMeasure2Val.Text = ProcessFilter.DateTo.ToString("G")
        End If
        lblValidateMeasure1Val.Text = ""
        lblValidateMeasure2Val.Text = ""
        ' The validate dates are shown only after ChartValidateRead has found at least one scan;
        ' before that ValidateMaxDate stays at MinValue.
        If ValidateMaxDate > Date.MinValue Then
            lblValidateMeasure1Val.Text = ValidateMinDate.ToString("G")
            lblValidateMeasure2Val.Text = ValidateMaxDate.ToString("G")
        End If

        chi = gr.Sum(False)
        If chi > 0 Then
            ' The average quality is GradeSum divided by the graded count, formatted with one
            ' decimal. QualityValColor parses this text back.
            lblVerifyQuality.Text = (GradeSum / chi).ToString("#0.0")
        Else
            lblVerifyQuality.Text = ""
        End If
        ' The "#,#" format prints nothing for 0, so an empty result shows a blank count rather
        ' than 0.
        lblVerifyCount.Text = chi.ToString("#,#")

        GradePanelA.lblCount.Text = gr(AnsiGrade.A).ToString
        GradePanelB.lblCount.Text = gr(AnsiGrade.B).ToString
        GradePanelC.lblCount.Text = gr(AnsiGrade.C).ToString
        GradePanelD.lblCount.Text = gr(AnsiGrade.D).ToString
        GradePanelF.lblCount.Text = gr(AnsiGrade.F).ToString
        GradePanelNR.lblCount.Text = gr(AnsiGrade.NR).ToString
        GradePanelMF.lblCount.Text = CenAnsi.MeasureErrorCount.ToString
        ' Each panel's percentage is relative to chi, so the NR and MF shares are measured against
        ' the graded reads.
        If chi > 0 Then
            GradePanelA.lblPercent.Text = (gr(AnsiGrade.A) / chi).ToString("P1")
            GradePanelB.lblPercent.Text = (gr(AnsiGrade.B) / chi).ToString("P1")
            GradePanelC.lblPercent.Text = (gr(AnsiGrade.C) / chi).ToString("P1")
            GradePanelD.lblPercent.Text = (gr(AnsiGrade.D) / chi).ToString("P1")
            GradePanelF.lblPercent.Text = (gr(AnsiGrade.F) / chi).ToString("P1")
            GradePanelNR.lblPercent.Text = (gr(AnsiGrade.NR) / chi).ToString("P1")
            GradePanelMF.lblPercent.Text = (CenAnsi.MeasureErrorCount / chi).ToString("P1")
        Else
            GradePanelA.lblPercent.Text = ""
            GradePanelB.lblPercent.Text = ""
            GradePanelC.lblPercent.Text = ""
            GradePanelD.lblPercent.Text = ""
            GradePanelF.lblPercent.Text = ""
            GradePanelNR.lblPercent.Text = ""
            GradePanelMF.lblPercent.Text = ""
        End If
    End Sub
    Public Sub QualityValColor()
        If lblVerifyQuality.Text.Trim.Length > 0 Then
            Try
                ' The label text is parsed back with the current culture, the same one used to
                ' format it. A grade that ranks at or before the target in the enum order is shown
                ' green, any other red, and text that fails to parse leaves the colour unchanged.
                If CenAnsi.GetGrade(Convert.ToDouble(lblVerifyQuality.Text), 0) <= ProcessGrade Then
                    lblVerifyQuality.ForeColor = myColor.db_green
                Else
                    lblVerifyQuality.ForeColor = myColor.db_red
                End If
            Catch ex As Exception

            End Try

        End If
        If lblValidateQuality.Text.Trim.Length > 0 Then
            Try
                If CenAnsi.GetGrade(Convert.ToDouble(lblValidateQuality.Text), 0) <= ProcessGrade Then
                    lblValidateQuality.ForeColor = myColor.db_green
                Else
                    lblValidateQuality.ForeColor = myColor.db_red
                End If
            Catch ex As Exception

            End Try
        End If

    End Sub
    Private Sub cbDevVerify_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        ' SelectedValue is converted late-bound to the device ID; the filter is then marked stale
        ' and the main form's search runs again.
        DeviceVerify = cbDevVerify.SelectedValue
        ProcessFilter.Filtered = False
        frmStartup.btnSearch_Click(Nothing, System.EventArgs.Empty)
    End Sub

    Private Sub cbDevValidate_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        ' Same flow as the verify combo, for the validator device.
        DeviceValidate = cbDevValidate.SelectedValue
        ProcessFilter.Filtered = False
        frmStartup.btnSearch_Click(Nothing, System.EventArgs.Empty)
    End Sub

    Private Sub GradePanel_Click(sender As Object, e As EventArgs) Handles GradePanelF.Click, GradePanelD.Click, GradePanelC.Click, GradePanelB.Click, GradePanelA.Click
        ' Clicking a panel makes its grade the target and selects every grade below it. F is wired
        ' to this handler but matches no branch, so clicking it keeps the current target while
        ' everything below is still recomputed.
        If CType(sender, GradePanel).Name = "GradePanelA" Then
            GradePanelA.Selected = False
            GradePanelB.Selected = True
            GradePanelC.Selected = True
            GradePanelD.Selected = True
            GradePanelF.Selected = True
            ProcessGrade = AnsiGrade.A
        ElseIf CType(sender, GradePanel).Name = "GradePanelB" Then
            GradePanelA.Selected = False
            GradePanelB.Selected = False
            GradePanelC.Selected = True
            GradePanelD.Selected = True
            GradePanelF.Selected = True
            ProcessGrade = AnsiGrade.B
        ElseIf CType(sender, GradePanel).Name = "GradePanelC" Then
            GradePanelA.Selected = False
            GradePanelB.Selected = False
            GradePanelC.Selected = False
            GradePanelD.Selected = True
            GradePanelF.Selected = True
            ProcessGrade = AnsiGrade.C
        ElseIf CType(sender, GradePanel).Name = "GradePanelD" Then
            GradePanelA.Selected = False
            GradePanelB.Selected = False
            GradePanelC.Selected = False
            GradePanelD.Selected = False
            GradePanelF.Selected = True
            ProcessGrade = AnsiGrade.D
        End If
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the recalculation blocks the UI thread.
        Application.DoEvents()
        ' Only data that depends on the target is recomputed here: the fail list, the quality
        ' colours and the average-line colours. The counts themselves are not reread.
        ParamFailList(ProcessGrade)
        QualityValColor()
        ChartValidateColor(ProcessGrade)
        Me.Cursor = Cursors.Default
        PanelErrors.Invalidate()
        frmStartup.ProcessValidateRedraw()
    End Sub

    Public Sub ChartValidateInit()
        Chart2.Series.Clear()
        Chart2.ChartAreas(0).AxisX.IsLabelAutoFit = False
        Chart2.ChartAreas(0).AxisX.LabelStyle.Font = myColor.Font10
        ' The left axis is the 0 to 4 grade scale for the moving average; the right axis is 0 to
        ' 100% for the Errors series, which is bound to it.
        Chart2.ChartAreas(0).AxisY.Minimum = 0
        Chart2.ChartAreas(0).AxisY.Maximum = 4
        Chart2.ChartAreas(0).AxisY.Interval = 0.5
        Chart2.ChartAreas(0).AxisY.LabelStyle.Format = "0.0"

        Chart2.ChartAreas(0).AxisY2.Minimum = 0
        Chart2.ChartAreas(0).AxisY2.Maximum = 1
        Chart2.ChartAreas(0).AxisY2.Interval = 0.1
        Chart2.ChartAreas(0).AxisY2.LabelStyle.Format = "P0"
        Chart2.ChartAreas(0).AxisY2.LineColor = Color.Transparent
        Chart2.ChartAreas(0).AxisY2.MajorGrid.Enabled = False
        Chart2.ChartAreas(0).AxisY2.MajorTickMark.Enabled = False

        Chart2.Series.Add("Grades")
        Chart2.Series("Grades").ChartType = DataVisualization.Charting.SeriesChartType.Point

        Chart2.Series.Add("Average")
        Chart2.Series("Average").ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart2.Series("Average").MarkerSize = 3
        Chart2.Series("Average").BorderWidth = 2

        Chart2.Series.Add("Errors")
        Chart2.Series("Errors").ChartType = DataVisualization.Charting.SeriesChartType.Line
        Chart2.Series("Errors").YAxisType = DataVisualization.Charting.AxisType.Secondary
        Chart2.Series("Errors").MarkerSize = 3
        Chart2.Series("Errors").BorderWidth = 2
    End Sub
    Public Sub ChartValidateRead()
        Dim valmovesum As Double = 0.0
        Dim i As Integer
        Dim valsum As Double = 0.0
        Dim srv As ModSQL.DBMS
        Dim sql As String
        Dim conn As IDbConnection
        Dim cmd As IDbCommand
        Dim dataread As IDataReader
        Dim c As Double = 0.0
        Dim errcount As Double = 0.0
        Dim errcnt As Integer = 0
        ' Roughly one plotted point per chart pixel, for example 3000 scans on a 600-pixel chart
        ' give skip 5. Integer assignment rounds the quotient, and skip is kept at least 1.
        Dim skip As Integer = ValidateOldCount / Chart2.Width / 1

        If skip < 1 Then skip = 1
        Dim cntall As Integer = 0
        Dim skipcnt As Integer = 1
        Dim val_move As New List(Of Double)
        ' Each moving window starts with a 0 seed; skipcnt counts the window entries including
        ' that seed, and movelen is the window length chosen for the current scan count.
        val_move.Add(0.0)
        Dim err_move As New List(Of Double)
        err_move.Add(0.0)
        Dim movelen As Integer = GetAvgInterval(ValidateOldCount)
        Dim mingrade As Double = CenAnsi.GradeMin(ProcessGrade)
        Dim ie As Integer = 0
        Dim drow As DataRow
        drow = GetDeviceRow(DeviceValidate)
        If Not drow Is Nothing Then
            sql = ScanSQL(ProcessFilter, DeviceValidate)
            srv = drow("dbms")
            conn = SQLConn(srv, drow("dbconn"))

            ValidateValues.Clear()
            ValidateErrors.Clear()
            ValidateGrades.Clear()
            ValidateMinDate = Date.MaxValue
            ValidateMaxDate = Date.MinValue

            Using conn
                conn.Open()
                cmd = conn.CreateCommand
                cmd.CommandText = sql
                dataread = cmd.ExecuteReader
                While dataread.Read
                    ' The min and max scan times become the validate date range in
                    ' ChartGradePrint.
                    If dataread("LclTime") < ValidateMinDate Then
                        ValidateMinDate = dataread("LclTime")
                    End If
                    If dataread("LclTime") > ValidateMaxDate Then
                        ValidateMaxDate = dataread("LclTime")
                    End If
                    cntall += 1
                    c = GetMeasureVal(dataread("OverallGrade"))
                    ' A value below the target's minimum grade counts as an error, so the Errors
                    ' series is the share of the window below target.
                    If c < mingrade Then
                        ie = 1
                    Else
                        ie = 0
                    End If
                    ' Only values of 0 or more are averaged. While the window grows, the sum is
                    ' divided by the entry count including the 0 seed; for movelen 3, values 2 and
                    ' 4 give 6/3. Once full, each new value pushes out the oldest entry, seed
                    ' first, so values 2, 4, 3, 1 end with (4+3+1)/3.
                    If c >= 0.0 Then
                        i += 1
                        valsum += c
                        errcnt += 1
                        valmovesum += c
                        errcount += ie
                        If skipcnt < movelen Then
                            skipcnt += 1
                            val_move.Add(c)
                            err_move.Add(ie)
                        Else
                            val_move.Add(c)
                            valmovesum -= val_move(0)
                            val_move.RemoveAt(0)
                            err_move.Add(ie)
                            errcount -= err_move(0)
                            err_move.RemoveAt(0)
                        End If
                        ' A point is emitted after every skip averaged values, taking the current
                        ' window average and error share at that moment.
                        If errcnt = skip Then
                            ValidateValues.Add(valmovesum / skipcnt)
                            ValidateErrors.Add(errcount / skipcnt)
                            errcnt = 0
                            cntall = 0
                            ie = 0
                        End If
                    End If
                    ' Every scan, including negative values that are not averaged, is added to the
                    ' validate grade counts.
                    ValidateGrades.Add(CenAnsi.GetGrade(c, 0))
                End While
                dataread.Close()
            End Using
            ' A leftover of two or more values since the last point adds a final point; a single
            ' leftover value is not plotted.
            If errcnt > 1 Then
                ValidateValues.Add(valmovesum / skipcnt)
                ValidateErrors.Add(errcount / skipcnt)
            End If

            ' The overall quality is the plain mean of all non-negative values, not the moving
            ' average.
            If i > 0 Then
                ValidateValuesQuality = valsum / i
            Else
                ValidateValuesQuality = 0.0
            End If
        End If
    End Sub
    Private Sub ChartValidateFill(ByVal PointCount As Integer)
        Dim fi As Integer
        Dim v As Double
        If Not ViewVerify Then
            CenAnsi.GradeClear()
        End If

        ' Old points are cleared each time, so the chart always shows the full reread series.
        Chart2.Series("Grades").Points.Clear()
        Chart2.Series("Average").Points.Clear()
        Chart2.Series("Average").Color = myColor.db_lightblue
        Chart2.Series("Errors").Points.Clear()
        Chart2.Series("Errors").Color = myColor.db_pink
        ' With Skip at 1 and the counter reaching it on every pass, every computed value becomes a
        ' plotted point.
        Dim Skip As Double = 1.0
        Dim counter As Integer = 0

        For fi = 0 To ValidateValues.Count - 1
            counter += 1
            If counter >= Skip Then
                v = ValidateValues(fi)
                Chart2.Series("Average").Points.AddY(v)
                Chart2.Series("Errors").Points.AddY(ValidateErrors(fi))
                counter = 0
            End If
        Next
        Chart2.ChartAreas(0).AxisX.CustomLabels.Clear()

        fi = 1
        Dim start As Integer = 0
        Dim [End] As Integer = 0
        ' Axis labels are placed in scan-count units and mapped to point positions. For example
        ' 1000 scans, 200 points and step 100 put label "100" over points 10 to 30.
        Dim lstep = AxisValueStep(ValidateCount)
        While fi * lstep < ValidateCount
            start = (fi * lstep - lstep / 2) * ValidateValues.Count / ValidateCount
            [End] = (fi * lstep + lstep / 2) * ValidateValues.Count / ValidateCount
            Chart2.ChartAreas(0).AxisX.CustomLabels.Add(start, [End], (fi * lstep).ToString()).GridTicks = CType(-1, DataVisualization.Charting.GridTickTypes)
            fi += 1
        End While
    End Sub
    Private Sub ChartValidateColor(ByVal g As AnsiGrade)
        Dim mingrade As Double = CenAnsi.GradeMin(g)
        For Each p As DataVisualization.Charting.DataPoint In Chart2.Series("Average").Points
            ' Average points at or above the target's minimum grade are green, the rest red; this
            ' runs again whenever the target changes.
            If p.YValues(0) >= mingrade Then
                p.Color = myColor.db_green
            Else
                p.Color = myColor.db_red
            End If
        Next
    End Sub
    Private Sub TimerValidate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerValidate.Tick
        Dim intvl As TimeSpan = Now - ValidateTime
        ' A refresh is attempted once ValidateTimeout milliseconds have passed since the last
        ' attempt. Without a selected validator, the series are cleared on every tick.
        If DeviceValidate > 0 Then
            If intvl.TotalMilliseconds >= ValidateTimeout Then ChartValidateUpdate()
        Else
            Chart2.Series("Grades").Points.Clear()
            Chart2.Series("Average").Points.Clear()
            Chart2.Series("Errors").Points.Clear()
        End If
    End Sub
    Public Sub PanelValidateClear()
        ' Resetting the old count to 0 makes the next update with any scans start a full reread.
        ValidateOldCount = 0
        lblValidateMeasure1Val.Text = ""
        lblValidateMeasure2Val.Text = ""
        lblValidateCount.Text = ""
        lblValidateQuality.Text = ""
        ValidateMinDate = Date.MaxValue
        ValidateMaxDate = Date.MinValue

        Chart2.Series("Grades").Points.Clear()
        Chart2.Series("Average").Points.Clear()

    End Sub
    Public Sub ChartValidateUpdate()
        ' A new read starts only when the worker is idle and the scan count has grown since the
        ' last read, so an unchanged count never restarts it.
        If Not BgwValidate.IsBusy Then
            Dim drow As DataRow
            drow = GetDeviceRow(DeviceValidate)
            If Not drow Is Nothing Then
                ValidateCount = SQLGetInt(ScanCountSQL(ProcessFilter, DeviceValidate), drow("dbms"), drow("dbconn"))
                If ValidateCount > ValidateOldCount Then
                    ValidateOldCount = ValidateCount
                    frmStartup.ToolStripStatusLabel1.Text = My.Resources.WaitDataInfo
                    BgwValidate.RunWorkerAsync()
                End If
                ' With no scans the validate lists and labels are cleared.
                If ValidateCount = 0 Then
                    ValidateValues.Clear()
                    ValidateErrors.Clear()
                    PanelValidateClear()
                End If
            End If
        End If
        ' The timestamp is updated whether or not a read was started, so the timer waits a full
        ' timeout before trying again.
        ValidateTime = Now
    End Sub

    Private Sub BgwValidate_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BgwValidate.DoWork
        ' Runs off the UI thread; any exception ends up in e.Error of the completion handler.
        ChartValidateRead()
    End Sub

    Private Sub BgwValidate_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BgwValidate.RunWorkerCompleted
        ' Runs back on the UI thread. Results are plotted and labels filled only when the read
        ' finished without error. The status text is cleared in every case, so a failed read also
        ' leaves no wait message.
        If Not e.Cancelled AndAlso e.Error Is Nothing Then
            ChartValidateFill(Chart2.Size.Width)
            ChartValidateColor(ProcessGrade)
            If ValidateOldCount > 0 Then
                lblValidateQuality.Text = ValidateValuesQuality.ToString("#0.0")
            Else
                lblValidateQuality.Text = ""
            End If
            ' The count label shows the scan count that started this read.
            lblValidateCount.Text = ValidateOldCount.ToString("#,#")
            QualityValColor()
            ' Repaints the grade panels and dates, which show the validate counts when the verify
            ' section is hidden.
            ChartGradePrint()
        End If
        frmStartup.ToolStripStatusLabel1.Text = ""

    End Sub

End Class
