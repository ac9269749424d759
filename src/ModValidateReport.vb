' Renders a one-page validation report into a PDF with PdfSharp. Generate drives it: it stores the
' form, opens a page through PageAdd and draws the page frame. It then draws the label/value
' header, a grade table beside a PdfSharp.Charting column chart, and a GDI+ trend bitmap scaled
' into the lower half of the page. The PDF drawing goes through the module-level mygfx, so those
' helpers must run after PageAdd and before Generate disposes it. PDF positions are centimetres
' times 28.3333 points, while the bitmap chart works in millimetres times resizeFactor.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Charting

Imports PdfSharp.Pdf
Imports PdfSharp.Drawing.Layout

Module ModValidateReport
    Dim Headertext As String
    Dim lh As Integer = 12

    Dim pg As Integer = 1

    ''' <summary>
    ''' Form whose label texts feed the header and grade band; set by Generate before any helper
    ''' reads it.
    ''' </summary>
    Private FormData As FormProcess

    ''' <summary>
    ''' Graphics bound to the current page; PageAdd replaces it and Generate disposes it once
    ''' drawing is done.
    ''' </summary>
    Private mygfx As XGraphics

    ''' <summary>
    ''' Draws the fixed page frame: both logos, title, user and date line with a separator, and the
    ''' footer line with its credit text. FooterTop and YPos must already hold page coordinates,
    ''' because the footer is placed at FooterTop and YPos is overwritten as it goes.
    ''' </summary>
    Private Function PdfNewPage(ByRef page As PDFPage, bartyp As SymbologyTyp, pc As Integer, ByRef gfx As XGraphics)
        Dim pb As New XSolidBrush(XColors.Black)
        ' Logo
        Dim pdfimage As XImage = ToXImage(My.Resources.LogoCQMAS_Flat)
        ' Width is fixed at 70 points and height follows the image's pixel aspect ratio, so a
        ' 400x200 logo is drawn 70 by 35 points.
        gfx.DrawImage(pdfimage, BorderLeft, 45.33328, 70, 70 * pdfimage.PixelHeight / pdfimage.PixelWidth)
        pdfimage.Dispose()

        ' Demo
        If bDemo Then gfx.DrawString(My.Resources.DemoText, ModPdf.fontHeaderBold, XBrushes.Black, New XRect(BorderLeft + 75, 43.633282, BorderLeft + 175, 30), XStringFormats.TopLeft)

        ' Customer Logo
        Dim customerlogo As Image = AppLogoPrint
        ' The customer logo sits 16.9 cm from the left edge and 3.2 cm wide, again keeping its
        ' aspect ratio.
        pdfimage = ToXImage(customerlogo)
        gfx.DrawImage(pdfimage, 16.9 * 28.3333, 1 * 28.3333, 3.2 * 28.3333, 3.2 * 28.3333 * pdfimage.PixelHeight / pdfimage.PixelWidth)
        pdfimage.Dispose()

        ' ----------- Name -----------
        YPos = 2.5 * 28.3333
        ' YPos starts 2.5 cm down for the title and steps 0.7 cm to the user/date line.
        gfx.DrawString(My.Resources.ProcessReport, ModPdf.fontHeaderBold, XBrushes.Black, New XRect(BorderLeft, YPos, 15 * 28.3333, 1 * 28.3333), XStringFormats.TopLeft)
        YPos += 0.7 * 28.3333

        ' ----------- User ------
        Dim t As String
        Dim w As Double

        XPos = BorderLeft
        ' The user name is placed just after the measured width of the bold label plus 0.5 cm, so
        ' it never overlaps a label of any length.
        t = "CQmas " & My.Resources.LangUser
        gfx.DrawString(t, ModPdf.fontDetailbold, XBrushes.Black, New XRect(BorderLeft, YPos, 4 * 28.3333, LineHeight), XStringFormats.TopLeft)
        w = gfx.MeasureString(t, ModPdf.fontDetailbold).Width
        ' Select returns the matching rows and (0) takes the first; if no user row has this ID,
        ' the indexing throws.
        gfx.DrawString(ModSQL.dtusers.Select("ID=" & userid.ToString)(0)("Name"), ModPdf.fontDetail, XBrushes.Black, New XRect(BorderLeft + w + 0.5 * 28.3333, YPos, 4 * 28.3333, LineHeight), XStringFormats.TopLeft)

        ' -----------  Date --------------
        XPos = 14.2 * 28.3333
        gfx.DrawString("CQmas " & My.Resources.LangDate, ModPdf.fontDetailbold, XBrushes.Black, New XRect(XPos, YPos, 4 * 28.3333, LineHeight), XStringFormats.TopLeft)
        ' The date is right-aligned by hand: its measured width is subtracted from the right
        ' border to get the left edge of its box.
        t = Now.ToString("g", gci)
        w = gfx.MeasureString(t, ModPdf.fontDetail).Width
        gfx.DrawString(t, ModPdf.fontDetail, XBrushes.Black, New XRect(page.Width.Point - BorderRight - w, YPos, 5.5 * 28.3333, LineHeight), XStringFormats.TopLeft)

        ' The separator runs the full width between the borders, 0.2 cm below the user/date line.
        YPos += LineHeight + 0.2 * 28.3333
        gfx.DrawLine(pen, New XPoint(BorderLeft, YPos), New XPoint(page.Width.Point - BorderRight, YPos))

        Dim fx As Double = BorderLeft
        Dim fy = 1 * 28.3333
        ' FooterTop is set by Generate from the page height before this call, which is why that
        ' assignment must come first.
        YPos = FooterTop
        gfx.DrawLine(pen, New XPoint(BorderLeft, YPos), New XPoint(page.Width.Point - BorderRight, YPos))

        ' Each footer piece is measured and fx advances by its width plus 0.1 cm, so the bold text
        ' follows the regular text directly.
        w = gfx.MeasureString(My.Resources.ReportPoweredBy, ModPdf.fontDetail).Width + 0.1 * 28.3333
        gfx.DrawString(My.Resources.ReportPoweredBy, ModPdf.fontDetail, XBrushes.Black, New XRect(fx, YPos, w, fy), XStringFormats.TopLeft)
        fx += w
        w = gfx.MeasureString("JALRITIA IDENT", ModPdf.fontDetailbold).Width + 0.1 * 28.3333
        gfx.DrawString("JALRITIA IDENT", ModPdf.fontDetailbold, XBrushes.Black, New XRect(fx, YPos, w, fy), XStringFormats.TopLeft)

        Return (30)
    End Function

    ''' <summary>
    ''' Appends a page to the shared document in portrait orientation and rebinds mygfx to it.
    ''' </summary>
    Private Sub PageAdd()
        page = document.AddPage
        page.Size = PageSize
        page.Orientation = PdfSharp.PageOrientation.Portrait
        ' The previous page's graphics is disposed first, because an XGraphics stays bound to the
        ' page it was created for.
        If mygfx IsNot Nothing Then mygfx.Dispose()
        mygfx = XGraphics.FromPdfPage(page)
    End Sub


    ' Create the PDF Report
    Public Sub Generate(myform As FormProcess)
        ' Setup
        FormData = myform
        ' The steps below are order-dependent: the page and mygfx must exist before FooterTop is
        ' derived from the page height, and the frame, header, grade table and charts all draw
        ' onto that one page.
        LineHeight = 11.899986
        pen = New XPen(XColor.FromArgb(0, 0, 0), 0.3)
        PageAdd()

        ' Footer top is the page height minus the bottom border, so the footer line sits a fixed
        ' margin above the page bottom.
        FooterTop = page.Height.Point - BorderBottom

        PdfNewPage(page, SymbologyTyp.unknown, 1, mygfx)
        PrintHeader()

        ' A light gray band 0.7 cm tall across the content width titles the grade section; the
        ' label text is centred on it 0.03 cm lower.
        mygfx.DrawRectangle(XBrushes.LightGray, BorderLeft, 6.1 * 28.3333, page.Width.Point - 2 * BorderLeft, 0.7 * 28.3333)
        mygfx.DrawString(FormData.lblGradesTitle.Text, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(BorderLeft, 6.13 * 28.3333, page.Width.Point - 2 * BorderLeft, 0.7 * 28.3333), XStringFormats.TopCenter)

        ' Grade rows start 11.7 cm from the left and 7.3 cm down, beside the column chart that
        ' PrintChart places at 2 cm.
        PrintGrades(11.7 * 28.3333, 7.3 * 28.3333)
        PrintChart()

        mygfx.DrawRectangle(XBrushes.LightGray, BorderLeft, 12.1 * 28.3333, page.Width.Point - 2 * BorderLeft, 0.7 * 28.3333)
        mygfx.DrawString(My.Resources.ProcessTracking, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(BorderLeft, 12.13 * 28.3333, page.Width.Point - 2 * BorderLeft, 0.7 * 28.3333), XStringFormats.TopCenter)

        ' The Using block disposes both the bitmap and its XImage once it is drawn 14 cm down, 9
        ' cm tall and stretched to the content width.
        Using chartbmp As Bitmap = PrintValueChart2(), chartimage As XImage = ToXImage(chartbmp)
            mygfx.DrawImage(chartimage, BorderLeft, 14 * 28.3333, page.Width.Point - BorderLeft - BorderLeft, 9 * 28.3333)
        End Using

        ' Disposing here ends drawing on the page; any later drawing needs PageAdd to create a new
        ' graphics.
        mygfx.Dispose()
    End Sub

    ' Print Report Header
    Private Sub PrintHeader()

        ' Layout uses two columns: left labels right-aligned in a 4 cm box with bold values at
        ' +4.5 cm, right labels from 10.5 cm with bold values centred in a 3 cm box at 16.5 cm.
        ' Rows are 0.7 cm apart starting at 3.9 cm.
        Dim tf As New XTextFormatter(mygfx)
        ' XTextFormatter takes its alignment from this property rather than from the format
        ' argument, which is why the calls below still pass TopLeft.
        tf.Alignment = XParagraphAlignment.Right
        tf.DrawString(FormData.lblHeaderRef.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(BorderLeft, 3.9 * 28.3333, 4 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)
        mygfx.DrawString(FormData.lblHeaderRefVal.Text, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(BorderLeft + 4.5 * 28.3333, 3.9 * 28.3333, 8 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)

        tf.DrawString(FormData.lblValidateMeasure1.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(BorderLeft, 4.6 * 28.3333, 4 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)
        mygfx.DrawString(FormData.lblValidateMeasure1Val.Text, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(BorderLeft + 4.5 * 28.3333, 4.6 * 28.3333, 5 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)

        tf.DrawString(FormData.lblValidateMeasure2.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(BorderLeft, 5.3 * 28.3333, 4 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)
        mygfx.DrawString(FormData.lblValidateMeasure2Val.Text, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(BorderLeft + 4.5 * 28.3333, 5.3 * 28.3333, 5 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)

        ' The selected device text fills the top row of the right column, where the other rows
        ' have a label/value pair.
        mygfx.DrawString(FormData.cbDevValidate.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(14.2 * 28.3333, 3.9 * 28.3333, 7 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)

        tf.DrawString(FormData.lblQualityValidateTitle.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(10.5 * 28.3333, 4.6 * 28.3333, 6 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)
        mygfx.DrawString(FormData.lblValidateQuality.Text, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(16.5 * 28.3333, 4.6 * 28.3333, 3 * 28.3333, 0.7 * 28.3333), XStringFormats.TopCenter)

        tf.DrawString(FormData.lblCountValidateTitle.Text, ModPdf.fontHeader2, XBrushes.Black, New XRect(10.5 * 28.3333, 5.3 * 28.3333, 6 * 28.3333, 0.7 * 28.3333), XStringFormats.TopLeft)
        mygfx.DrawString(FormData.lblValidateCount.Text, ModPdf.fontHeader2bold, XBrushes.Black, New XRect(16.5 * 28.3333, 5.3 * 28.3333, 3 * 28.3333, 0.7 * 28.3333), XStringFormats.TopCenter)

    End Sub

    ''' <summary>
    ''' Prints one table row for a grade: its number, its count and its share of all graded
    ''' measurements.
    ''' </summary>
    Private Sub printGrade(grade As AnsiGrade, x As Double, y As Double)
        Dim gradenumber As Integer = CenAnsi.GradeNumber(grade)
        ' The share is this grade's count divided by ValidateGrades.Sum(True), shown with one
        ' decimal as a percentage; for example, 30 of 200 gives 0.15, printed as 15.0 %.
        PrintGradeText(" " & gradenumber.ToString & " ", ValidateGrades(grade).ToString("#,##0"), My.Resources.Measurements, (ValidateGrades(grade) / ValidateGrades.Sum(True)).ToString("P1"), x, y)
    End Sub

    ''' <summary>
    ''' Lays out one row in fixed columns from x: t1 centred in 2 cm, a colon at +1 cm, t2
    ''' right-aligned to end at +3.5 cm, t3 from +3.7 cm, and t4 right-aligned to end at +7.3 cm.
    ''' Each row is half a centimetre tall.
    ''' </summary>
    Private Sub PrintGradeText(t1 As String, t2 As String, t3 As String, t4 As String, x As Double, y As Double)
        Dim tf As New XTextFormatter(mygfx)
        mygfx.DrawString(t1, ModPdf.fontHeader2, XBrushes.Black, New XRect(x, y, 2 * 28.3333, 1 * 28.3333 / 2), XStringFormats.TopCenter)
        mygfx.DrawString(":", ModPdf.fontHeader2, XBrushes.Black, New XRect(x + 1 * 28.3333, y, 0.5 * 28.3333, 1 * 28.3333 / 2), XStringFormats.TopCenter)
        tf.Alignment = XParagraphAlignment.Right
        ' Right alignment keeps counts of different digit lengths lined up on their last digit.
        tf.DrawString(t2, ModPdf.fontHeader2, XBrushes.Black, New XRect(x + 1.5 * 28.3333, y, 2 * 28.3333, 1 * 28.3333 / 2), XStringFormats.TopLeft)

        mygfx.DrawString(t3, ModPdf.fontHeader2, XBrushes.Black, New XRect(x + 3.7 * 28.3333, y, 4.5 * 28.3333, 1 * 28.3333 / 2), XStringFormats.TopLeft)
        tf.Alignment = XParagraphAlignment.Right
        ' t4's box starts inside t3's box; t4 is right-aligned, so it ends at +7.3 cm after the
        ' shorter t3 text.
        tf.DrawString(t4, ModPdf.fontHeader2, XBrushes.Black, New XRect(x + 4.3 * 28.3333, y, 3 * 28.3333, 1 * 28.3333 / 2), XStringFormats.TopLeft)
    End Sub

    ''' <summary>
    ''' Rows for grades A to F are 0.7 cm apart; the Total row sits 0.9 cm below F to set it off.
    ''' Its empty last column leaves no percentage.
    ''' </summary>
    Private Sub PrintGrades(x As Double, y As Double)
        Dim _x As Double = x
        Dim _y As Double = y
        printGrade(AnsiGrade.A, _x, _y)
        printGrade(AnsiGrade.B, _x, _y + 0.7 * 28.3333)
        printGrade(AnsiGrade.C, _x, _y + 1.4 * 28.3333)
        printGrade(AnsiGrade.D, _x, _y + 2.1 * 28.3333)
        printGrade(AnsiGrade.F, _x, _y + 2.8 * 28.3333)
        PrintGradeText("Total", ValidateGrades.Sum(True).ToString("#,##0"), My.Resources.Measurements, "", _x, _y + 3.7 * 28.3333)

    End Sub

    Private Sub PrintValueChart(x, y)
        Dim pen As New XPen(XColors.LightGray, 0.3)

        Dim ivr As Integer
        Dim mvr As Double = 0
        Dim dvr As Integer
        Dim avr As Integer

        Dim mybmp As New Bitmap(2200, 1000)
        Dim gr = Graphics.FromImage(mybmp)
        Dim mysf As New StringFormat()
        mysf.Alignment = StringAlignment.Center
        mysf.LineAlignment = StringAlignment.Center

        mygfx.DrawString(CenAnsi.GradeNumber(AnsiGrade.A).ToString, ModPdf.fontHeader2, XBrushes.Black, New XRect(x, y, 0.5 * 28.3333, 2 * 28.3333), XStringFormats.TopCenter)
        ' Grid lines run from 0.5 cm right of x to the right border; grade A's line is the top
        ' one, F's the lowest at y+8.3 cm.
        mygfx.DrawLine(pen, x + 0.5 * 28.3333, y + 0.3 * 28.3333, page.Width.Point - BorderLeft, y + 0.3 * 28.3333)
        mygfx.DrawString(CenAnsi.GradeNumber(AnsiGrade.B).ToString, ModPdf.fontHeader2, XBrushes.Black, New XRect(x, y + 2 * 28.3333, 0.5 * 28.3333, 2 * 28.3333), XStringFormats.TopCenter)
        mygfx.DrawLine(pen, x + 0.5 * 28.3333, y + 2.3 * 28.3333, page.Width.Point - BorderLeft, y + 2.3 * 28.3333)
        mygfx.DrawString(CenAnsi.GradeNumber(AnsiGrade.C).ToString, ModPdf.fontHeader2, XBrushes.Black, New XRect(x, y + 4 * 28.3333, 0.5 * 28.3333, 2 * 28.3333), XStringFormats.TopCenter)
        mygfx.DrawLine(pen, x + 0.5 * 28.3333, y + 4.3 * 28.3333, page.Width.Point - BorderLeft, y + 4.3 * 28.3333)
        mygfx.DrawString(CenAnsi.GradeNumber(AnsiGrade.D).ToString, ModPdf.fontHeader2, XBrushes.Black, New XRect(x, y + 6 * 28.3333, 0.5 * 28.3333, 2 * 28.3333), XStringFormats.TopCenter)
        mygfx.DrawLine(pen, x + 0.5 * 28.3333, y + 6.3 * 28.3333, page.Width.Point - BorderLeft, y + 6.3 * 28.3333)
        mygfx.DrawString(CenAnsi.GradeNumber(AnsiGrade.F).ToString, ModPdf.fontHeader2, XBrushes.Black, New XRect(x, y + 8 * 28.3333, 0.5 * 28.3333, 2 * 28.3333), XStringFormats.TopCenter)
        mygfx.DrawLine(pen, x + 0.5 * 28.3333, y + 8.3 * 28.3333, page.Width.Point - BorderLeft, y + 8.3 * 28.3333)


        ' --------------------- Print Value distribution <----------------------
        Dim v As Double = 0.05 * 28.3333 ' Point diameter --> 0.5 mm

        ' The averaging window is nr/100, or nr/10 when that is 10 or less, with a floor of 2. For
        ' example, 5000 values give 50, 800 values give 80, and 5 values give 2.
        Dim nr As Integer = ValidateValues.Count
        Dim r As New Random
        If (nr > 0) Then

            Dim _x As Double = x + 0.5 * 28.3333

            Dim _w = (page.Width.Point - _x - BorderLeft) / nr
            dvr = CInt(nr / 100)
            If (dvr <= 10) Then
                dvr = CInt(nr / 10)
            End If
            If (dvr <= 1) Then
                dvr = CInt(nr / 10)
            End If
            If (dvr <= 1) Then
                dvr = 2
            End If

            ' Tick spacing comes from the order of magnitude: 2500 values give c=3, avr=100, then
            ' 1000, so ticks are drawn at 1000 and 2000.
            Dim c As Integer = Int(Math.Log10(nr))
            avr = 10 ^ c / 10
            If (avr > 5) Then
                avr *= 10
            Else
                avr *= 5
            End If

            Dim index As Integer = 1
            ' Only ticks strictly below nr are drawn, each placed at its measurement index times
            ' the slot width _w.
            Do While index * avr < nr
                mygfx.DrawString(index * avr.ToString, ModPdf.fontDetail, XBrushes.Black, New XRect(x + 0.5 * 28.3333 + index * avr * _w, y + 8.6 * 28.3333, 0.5 * 28.3333, 2 * 28.3333), XStringFormats.TopCenter)
                mygfx.DrawLine(pen, x + 0.5 * 28.3333 + index * avr * _w, y + 8.3 * 28.3333, x + 0.5 * 28.3333 + index * avr * _w, y + 8.6 * 28.3333)
                index += 1
            Loop

            For vr = 1 To nr
                mygfx.DrawEllipse(New XSolidBrush(XColor.FromArgb(db_green.ToArgb)), New XRect(_x + (vr - 1) * _w - v / 2, (4 - ValidateValues(vr - 1)) * 20 * 2.83333 + y + 0.3 * 28.3333 - v / 2, v, v))
                mvr = ValidateValues(vr - 1)
                ' mvr averages the current value with up to dvr-1 earlier ones; near the start
                ' fewer values exist, so ivr counts only those actually added.
                ivr = 1
                For i = 1 To dvr - 1
                    If vr - 1 - i >= 0 Then
                        mvr = mvr + ValidateValues(vr - 1 - i)
                        ivr += 1
                    End If
                Next
                mvr = mvr / ivr
                ' With slots wider than a point, the average is drawn as a flat segment across the
                ' slot; otherwise it is a single dot.
                If (_w > 1) Then
                    mygfx.DrawLine(New XPen(XColor.FromArgb(myColor.db_lightblue.ToArgb), v), _x + (vr - 1) * _w, (4 - mvr) * 20 * 2.83333 + y + 0.3 * 28.3333, _x + vr * _w, (4 - mvr) * 20 * 2.83333 + y + 0.3 * 28.3333)
                Else
                    mygfx.DrawEllipse(New XSolidBrush(XColor.FromArgb(myColor.db_lightblue.ToArgb)), New XRect(_x + (vr - 1) * _w, (4 - mvr) * 20 * 2.83333 + y + 0.3 * 28.3333, v, v))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Picks the x-axis tick spacing from ValidateCount. Counts with a leading ratio above 5 step
    ''' by the power of ten, above 2 by half, otherwise by a quarter, with a minimum of 1.
    ''' </summary>
    Function AxisValueStep(Count As Integer) As Integer

        Dim avr As Integer = 0
        ' ValidateCount must be at least 1: Log10 of zero is negative infinity, which cannot
        ' convert to Integer.
        Dim c As Integer = Int(Math.Log10(ValidateCount))
        avr = 10 ^ c
        ' For example, 7000 keeps 1000, 3000 gives 500, and 1500 gives 250; 3 gives 0.5, which
        ' rounds to 0 and is then raised to 1.
        If (ValidateCount / avr > 5) Then
            avr = avr / 1
        ElseIf (ValidateCount / avr > 2) Then
            avr = avr / 10 * 5
        Else
            avr = avr / 10 * 2.5
        End If
        If (avr < 1) Then
            avr = 1
        End If
        Return avr
    End Function

    Private Function PrintValueChart2() As Bitmap

        Dim pen As New XPen(XColors.LightGray, 0.3)
        Dim myLegendString As String

        Dim value As Single
        Dim error_value As Single
        Dim previous_value As Single
        Dim previous_error_value As Single
        Dim avr As Integer
        Dim resizeFactor As Single
        Dim point As Single
        Dim pen6 As Single
        Dim GradeMin As Double
        Dim TextColor As Color


        ' The layout below is written in millimetres and multiplied by resizeFactor to give bitmap
        ' pixels.
        resizeFactor = 300 / inch ' Scaling in mm at 300 dpi

        ' The bitmap is 106 mm tall: 80 mm of plot from 3 mm to 83 mm, then room for the tick
        ' labels at 85 mm.
        Dim mybmp As New Bitmap(2200, Convert.ToInt32(106 * resizeFactor))
        Dim g As Graphics = Graphics.FromImage(mybmp)
        Dim mysf As New StringFormat()
        mysf.Alignment = StringAlignment.Center
        mysf.LineAlignment = StringAlignment.Near

        ' Define fonts
        Dim myFont As New System.Drawing.Font("Segoe UI", 24, FontStyle.Regular)
        Dim myLegendFont As New System.Drawing.Font("Segoe UI", 36, FontStyle.Regular)

        Dim rect As RectangleF

        Dim pen1 As New Pen(Color.Gray, 1)
        pen1.Brush = Brushes.Gray

        Dim pen2 As New Pen(Color.Gray, 1)

        pen2.Brush = Brushes.LightGray

        point = 10 * resizeFactor
        pen6 = 3 * resizeFactor '   3mm
        ' Grade g is placed at (20*(4-g)+3) mm, so grade 4.0 is at 3 mm and 0.0 at 83 mm; labels
        ' fill the left 10 mm column.
        For gradeCount As Integer = 0 To 4
            Dim t As String
            pen6 = (20 * gradeCount + 3) * resizeFactor '   3mm

            rect = New RectangleF(0, pen6 - 3 * resizeFactor, 10 * resizeFactor, 20 * resizeFactor)
            t = (4 - gradeCount).ToString("#0.0")
            g.DrawString(t, myLegendFont, Brushes.Black, rect, mysf)
            g.DrawLine(pen1, point, pen6, mybmp.Width - point, pen6)
        Next

        ' Percent labels run every 8 mm from 100% at 3 mm to 0% at 83 mm, the same span as the
        ' grades, so one error fraction unit covers the whole plot height.
        For PerCount As Integer = 0 To 10

            pen6 = (8 * PerCount + 3) * resizeFactor '   3mm

            rect = New RectangleF(mybmp.Width - point, pen6 - 3 * resizeFactor, 10 * resizeFactor, 20 * resizeFactor)
            myLegendString = (1 - PerCount / 10).ToString("P0")
            g.DrawString(myLegendString, myFont, Brushes.Black, rect, mysf)
        Next


        ' Grade 5.....
        For gradeCount As Integer = 0 To 3

            ' Half-grade lines at 13, 33, 53 and 73 mm are labelled 3.5 down to 0.5 and drawn
            ' lighter than the whole-grade lines.
            pen6 = (20 * gradeCount + 10 + 3) * resizeFactor '   3mm

            rect = New RectangleF(0, pen6 - 3 * resizeFactor, 10 * resizeFactor, 20 * resizeFactor)
            g.DrawString((4 - gradeCount - 0.5).ToString("#0.0"), myLegendFont, Brushes.Black, rect, mysf)
            g.DrawLine(pen2, point, pen6, mybmp.Width - point, pen6)
        Next

        ' --------------------- Print Value distribution <----------------------
        Dim v As Single = 0.5 * resizeFactor ' Point diameter --> 0.5 mm

        Dim nr As Integer = ValidateValues.Count
        Dim r As New Random
        If (nr > 0) Then

            Dim _x = point
            ' Each measurement gets an equal slot of _w pixels between the 10 mm margins.
            Dim _w = (mybmp.Width - 2 * point) / nr
            ' Tick x positions multiply a measurement index by _w, so they assume ValidateCount
            ' counts the same measurements as ValidateValues.
            avr = AxisValueStep(ValidateCount)


            Dim index As Integer = 1
            ' Tick labels are centred in a 15 mm box under a 2 mm tick mark below the 83 mm
            ' baseline.
            Do While index * avr < ValidateCount
                If ValidateCount > 100000 Then
                    Dim str As String
                    Dim dbl As Double
                    dbl = (index * avr) / 1000
                    str = dbl.ToString & "T"
                    str = (index * avr).ToString("#,##")
                    g.DrawString(str, myFont, Brushes.Black, New Rectangle(point + index * avr * _w - 7.5 * resizeFactor, 85 * resizeFactor, 15 * resizeFactor, 20 * resizeFactor), mysf)
                Else
                    g.DrawString((index * avr).ToString("#,##"), myFont, Brushes.Black, New Rectangle(point + index * avr * _w - 7.5 * resizeFactor, 85 * resizeFactor, 15 * resizeFactor, 20 * resizeFactor), mysf)
                End If

                g.DrawLine(pen1, point + index * avr * _w, 83 * resizeFactor, point + index * avr * _w, 85 * resizeFactor)

                index += 1
            Loop

            ' Grade Lowest Value
            GradeMin = CenAnsi.GradeMin(ProcessGrade)
            ' The previous values start at the first measurement, so the first segment is flat.
            previous_value = ValidateValues(0)
            previous_error_value = ValidateErrors(0)

            For vr = 1 To nr

                'Read data from results
                value = ValidateValues(vr - 1)
                ' Define color for measure and error distance
                If (value >= GradeMin) Then
                    TextColor = db_green
                Else
                    TextColor = db_red
                End If

                error_value = ValidateErrors(vr - 1)

                ' Each slot draws a line from the previous value to the current one, giving a
                ' connected polyline over all measurements.
                If (_w > 1) Then
                    Using valuepen As New Pen(TextColor, 7)
                        g.DrawLine(valuepen, _x + (vr - 1) * _w, (4 - previous_value) * 20 * resizeFactor + 3 * resizeFactor, _x + vr * _w, (4 - value) * 20 * resizeFactor + 3 * resizeFactor)
                    End Using
                    Using errorpen As New Pen(db_pink, 7)
                        ' The error fraction is multiplied by 4 to use the grade scale, so an
                        ' error of 0.25 lands on the 3.0 line, matching 25% on the right axis.
                        g.DrawLine(errorpen, _x + (vr - 1) * _w, (4 - previous_error_value * 4) * 20 * resizeFactor + 3 * resizeFactor, _x + vr * _w, (4 - error_value * 4) * 20 * resizeFactor + 3 * resizeFactor)
                    End Using
                Else
                    ' With more measurements than pixels, lines would collapse, so each value and
                    ' error is a 0.5 mm dot at the slot's left edge.
                    Using valuebrush As New SolidBrush(TextColor), errorbrush As New SolidBrush(db_red)
                        g.FillEllipse(valuebrush, New Rectangle(_x + (vr - 1) * _w - v / 2, (4 - value) * 20 * resizeFactor + 3 * resizeFactor - v / 2, v, v))
                        g.FillEllipse(errorbrush, New Rectangle(_x + (vr - 1) * _w - v / 2, (4 - error_value * 4) * 20 * resizeFactor + 3 * resizeFactor - v / 2, v, v))
                    End Using


                End If
                previous_value = value
                previous_error_value = error_value
            Next
        End If
        ' The GDI objects are released here, but the bitmap is returned undisposed for the caller
        ' to draw.
        g.Dispose()
        mysf.Dispose()
        myFont.Dispose()
        myLegendFont.Dispose()
        pen1.Dispose()
        pen2.Dispose()
        Return (mybmp)
    End Function
    ''' <summary>
    ''' Returns the averaging window size with the same rule PrintValueChart uses: 5000 gives 50,
    ''' 800 gives 80, and 12 gives 2.
    ''' </summary>
    Function GetAvgInterval(vc As Integer) As Integer
        Dim dvr As Integer
        dvr = CInt(vc / 100)
        If (dvr <= 10) Then
            dvr = CInt(vc / 10)
        End If
        If (dvr <= 1) Then
            dvr = CInt(vc / 10)
        End If

        If (dvr <= 1) Then
            dvr = 2
        End If
        Return dvr
    End Function
    ''' <summary>
    ''' Returns the trailing average of values(n) and up to mi-1 values before it, using fewer at
    ''' the start. For example, values 3, 4, 2 with n=2 and mi=5 average all three to 3.
    ''' </summary>
    Function GetAvg(n As Integer, mi As Integer, values As List(Of Single)) As Single
        Dim ci As Integer = 1 ' Counter
        Dim s, avg As Single ' Sum and Average
        avg = 0
        s = values(n)
        ci = 1
        For i = 1 To mi - 1 ' Min Interval
            If ((n - i) >= 0) Then
                s = s + values(n - i)
                ci += 1
            End If
        Next
        avg = s / ci
        Return avg
    End Function

    ''' <summary>
    ''' Places the column chart in a 10 by 5 cm frame at 2 cm, 7 cm on the current page graphics.
    ''' </summary>
    Private Sub PrintChart()
        Dim ch = BarChart()
        ' The frame's location and size are in points, so the cm figures are scaled by 28.3333
        ' like the rest of the page.
        Dim cf As New ChartFrame With {.Location = New XPoint(2 * 28.3333, 7 * 28.3333), .Size = New XSize(10 * 28.3333, 5 * 28.3333)}
        cf.Add(ch)
        cf.DrawChart(mygfx)
    End Sub

    ''' <summary>
    ''' Builds a 2D column chart with one single-value series per grade, so each grade gets its own
    ''' column, colour and value label.
    ''' </summary>
    Private Function BarChart() As Chart
        Dim bar As New Chart(ChartType.Column2D)
        ' Grade A
        Dim barSeries As Series = bar.SeriesCollection.AddSeries()
        barSeries.Name = "A"
        ' Each series holds just this grade's count, giving one column per series.
        barSeries.Add(New Double() {ValidateGrades(AnsiGrade.A)})
        barSeries.FillFormat.Color = XColor.FromArgb(ColorA.ToArgb)
        barSeries.DataLabel.Font.Color = XColors.Black
        barSeries.DataLabel.Position = DataLabelPosition.OutsideEnd

        ' Grade B
        barSeries = bar.SeriesCollection.AddSeries()
        barSeries.Name = "B"
        barSeries.Add(New Double() {ValidateGrades(AnsiGrade.B)})
        barSeries.FillFormat.Color = XColor.FromArgb(ColorB.ToArgb)
        barSeries.DataLabel.Font.Color = XColors.Black
        barSeries.DataLabel.Position = DataLabelPosition.OutsideEnd

        ' Grade C
        barSeries = bar.SeriesCollection.AddSeries()
        barSeries.Name = "C"
        barSeries.Add(New Double() {ValidateGrades(AnsiGrade.C)})
        barSeries.FillFormat.Color = XColor.FromArgb(ColorC.ToArgb)
        barSeries.DataLabel.Font.Color = XColors.Black
        barSeries.DataLabel.Position = DataLabelPosition.OutsideEnd

        ' Grade D
        barSeries = bar.SeriesCollection.AddSeries()
        barSeries.Name = "D"
        barSeries.Add(New Double() {ValidateGrades(AnsiGrade.D)})
        barSeries.FillFormat.Color = XColor.FromArgb(ColorD.ToArgb)
        barSeries.DataLabel.Font.Color = XColors.Black
        barSeries.DataLabel.Position = DataLabelPosition.OutsideEnd

        ' Grade F
        barSeries = bar.SeriesCollection.AddSeries()
        barSeries.Name = "F"
        barSeries.Add(New Double() {ValidateGrades(AnsiGrade.F)})
        barSeries.FillFormat.Color = XColor.FromArgb(ColorF.ToArgb)
        barSeries.DataLabel.Font.Color = XColors.Black
        barSeries.DataLabel.Position = DataLabelPosition.OutsideEnd

        ' Grade NR
        barSeries = bar.SeriesCollection.AddSeries()
        barSeries.Name = "NR"
        barSeries.Add(New Double() {ValidateGrades(AnsiGrade.NR)})
        ' NR uses ColorE, so its column shares that colour rather than having a grade-letter
        ' colour of its own.
        barSeries.FillFormat.Color = XColor.FromArgb(ColorE.ToArgb)
        barSeries.DataLabel.Font.Color = XColors.Black
        barSeries.DataLabel.Position = DataLabelPosition.OutsideEnd

        bar.XAxis.MajorTickMark = TickMarkType.None
        ' White 1-point tick labels hide the category labels, leaving the series colours to tell
        ' the columns apart.
        bar.XAxis.TickLabels.Font.Color = XColors.White
        bar.XAxis.TickLabels.Font.Size = 1
        bar.YAxis.TickLabels.Format = "#0"
        bar.YAxis.TickLabels.Font.Color = XColors.DimGray
        bar.YAxis.MajorTickMark = TickMarkType.Outside
        bar.YAxis.LineFormat.Color = XColors.White
        bar.YAxis.HasMajorGridlines = True
        bar.YAxis.MajorGridlines.LineFormat.Color = XColors.DimGray

        bar.PlotArea.LineFormat.Color = XColors.DimGray
        bar.PlotArea.LineFormat.Width = 1
        bar.PlotArea.LineFormat.Visible = False
        bar.DataLabel.Type = DataLabelType.Value
        ' The chart-level label settings sit alongside the OutsideEnd position that each series
        ' sets for itself.
        bar.DataLabel.Position = DataLabelPosition.InsideEnd
        Return (bar)
    End Function

End Module
