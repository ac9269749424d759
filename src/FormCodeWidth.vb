''' <summary>
''' Calculates the printed size of an ITF, Code 39, EAN-13 or Code 128 barcode from module width,
''' ratio, printer resolution and characters, and shows a preview with dimension arrows. Edits in
''' dgvCode and dgvDPI reach their CellValueChanged handlers, which update the shared fields xmodul,
''' ratio, dpi and barvalue, refill the module and dot lists and call BarCalc. BarCalc runs the Calc
''' method for CodeWidthState, which stores quiet zones and bar width in millimetres, then asks
''' ModBarDraw for the image; the panel Paint handlers read those stored widths. CodeWidthState must
''' be set before init, and BarCalc does nothing until init has finished.
''' </summary>
Public Class FormCodeWidth

    ''' <summary>
    ''' Row indices of dgvCode for ITF and Code 39, in the order CodeGrid adds the rows; cell 1 of
    ''' each row holds the value. The BarPairs row is read-only and is written only by the code.
    ''' </summary>
    Private Enum CodeGridRow1D
        XModul = 0
        Ratio = 1
        BarChars = 2
        BarValue = 3
        BarPairs = 4
    End Enum
    ''' <summary>
    ''' Row indices of dgvCode for EAN-13 and Code 128, which get just these two rows. XModul shares
    ''' index 0 with the other layout, so a test for row 0 works for every symbology, while index 1
    ''' is Ratio there but BarValue here.
    ''' </summary>
    Private Enum CodeGridRow1DVar
        XModul = 0
        BarValue = 1
    End Enum

    ''' <summary>
    ''' Selects the symbology: it decides which row layout CodeGrid builds, which Calc method
    ''' BarCalc runs and which extra list init shows. Nothing reacts to a change of it by itself, so
    ''' init has to run after setting it.
    ''' </summary>
    Public CodeWidthState As CodeWidthView = CodeWidthView.ITF

    ''' <summary>
    ''' False while init rebuilds the grid and lists; dgvCode_CellValueChanged and BarCalc return at
    ''' once until init sets it True as its last step.
    ''' </summary>
    Private BarReady As Boolean = False

    ''' <summary>
    ''' Gate for dgvCode_CellValidating. It stays False until the first CodeGrid call and is lowered
    ''' while CodeGrid clears the rows, so validating cells that are being removed cannot overwrite
    ''' ratio or xmodul.
    ''' </summary>
    Private GridValidate As Boolean = False
    ''' <summary>
    ''' Cell coordinates the Load handler uses to preselect the value cell of the first row in both
    ''' grids.
    ''' </summary>
    Private CodeRow As Integer = -1
    Private CodeCell As Integer = -1

    ''' <summary>
    ''' Shared calculation inputs, lengths in millimetres. The Load handler assigns these values
    ''' again; init does not touch them, so dpi, xmodul and ratio carry over when the symbology
    ''' changes.
    ''' </summary>
    Private dpi As Double = 300.0#
    Private xmodul As Double = 0.339      'mm
    Private ratio As Double = 2.5
    ''' <summary>
    ''' Centre of the eleven ratio rows currently shown in ListViewModuls, kept so the mouse wheel
    ''' can move the window by 0.1 from it.
    ''' </summary>
    Private ratioCenter As Double
    ''' <summary>
    ''' Inclusive bounds a ratio must lie within for ITF or Code 39 to be marked suited; they also
    ''' limit how far the mouse wheel moves the list centre.
    ''' </summary>
    Private ratioMin As Double = 2.0
    Private ratioMax As Double = 3.0
    ''' <summary>
    ''' Millimetre deviation read from the selected ListViewModuls row; a value below toleranceMin,
    ''' together with a ratio inside the bounds, marks the code as suited.
    ''' </summary>
    Private tolerance As Double = 1.0
    Private toleranceMin As Double = 0.01
    '
    'Variablen fuer die Neuberechnung des Barcodes
    Private odpi As Double = 0
    ''' <summary>
    ''' The o-prefixed fields hold the inputs of the last completed calculation. Each Calc method
    ''' compares the current inputs with them and recomputes widths and labels only when one
    ''' differs; init zeroes them so the next calculation always runs.
    ''' </summary>
    Private oxmodul As Double = 0
    Private oratio As Double = 0
    Private obarchars As Double = 0
    Private obarvalue As String = ""
    ''' <summary>
    ''' Left quiet zone, right quiet zone and bar width in millimetres from the last calculation.
    ''' PanelCodeTop_Paint splits its arrow in proportion to them and draws nothing while all three
    ''' are zero.
    ''' </summary>
    Private QZL As Double = 0
    Private QZR As Double = 0
    Private BarWidth As Double = 0

    ''' <summary>
    ''' Character count, held as a Double so it compares directly with obarchars.
    ''' </summary>
    Private barchars As Double = 10     'Anzahl Zeichen im Barcode
    Private barvalue As String = "0123456789"  'Wert des Barcode

    Private PBorder As Integer = 5
    ''' <summary>
    ''' Fonts for grid cells, labels and owner-drawn list rows; Redraw swaps in smaller ones on
    ''' small parent windows, and PanelModulDraw pushes fontlabel into the grid cells.
    ''' </summary>
    Private fontlabel As Font = myColor.Font10
    Private fontlabelbold As Font = myColor.Font10Bold
    Private fontlabelbig As Font = myColor.Font12

    ''' <summary>
    ''' Checks an edited value cell before dgvCode commits it. Setting e.Cancel keeps the cell in
    ''' edit mode, so text Convert cannot read as a number never reaches CellValueChanged. For the
    ''' module and ratio rows the parsed number is stored at once; the character-count row is only
    ''' tested for an integer, so input like 12.5 is refused. Column 0 and the characters row pass
    ''' unchecked.
    ''' </summary>
    Private Sub dgvCode_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvCode.CellValidating
        If GridValidate AndAlso e.ColumnIndex = 1 Then
            ' The same row index means different rows in the two layouts, so the state picks the
            ' enum to compare with.
            Select Case CodeWidthState
                Case CodeWidthView.ITF, CodeWidthView.Code39
                    Select Case e.RowIndex
                        Case CodeGridRow1D.XModul
                            Try
                                xmodul = Convert.ToDouble(e.FormattedValue.ToString)
                            Catch ex As Exception
                                e.Cancel = True
                            End Try
                        Case CodeGridRow1D.Ratio
                            Try
                                ratio = Convert.ToDouble(e.FormattedValue)
                            Catch ex As Exception
                                e.Cancel = True
                            End Try
                        Case CodeGridRow1D.BarChars
                            Try
                                Convert.ToInt32(e.FormattedValue)
                            Catch ex As Exception
                                e.Cancel = True
                            End Try
                    End Select
                Case CodeWidthView.EAN13, CodeWidthView.Code128
                    Select Case e.RowIndex
                        Case CodeGridRow1DVar.XModul
                            Try
                                xmodul = Convert.ToDouble(e.FormattedValue.ToString)
                            Catch ex As Exception
                                e.Cancel = True
                            End Try
                    End Select
            End Select
        End If
    End Sub

    Private Sub dgvCode_Validated(sender As Object, e As EventArgs) Handles dgvCode.Validated

    End Sub

    ''' <summary>
    ''' Main reaction to edits in dgvCode and to values other handlers write into it, such as
    ''' SetXModul and ListViewModuls_Click. It reads the changed row from the grid cells rather than
    ''' from e, normalises the characters for the symbology, writes the normalised text back and
    ''' ends with BarCalc.
    ''' </summary>
    Private Sub dgvCode_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' The handler writes back into dgvCode cells. Detaching it first stops those writes from
        ' re-entering this method; it is attached again before BarCalc. Rows added by init (which
        ' Mono reports as value changes) are not edits.
        If Not BarReady Then Exit Sub
        RemoveHandler dgvCode.CellValueChanged, AddressOf dgvCode_CellValueChanged
        ' Row 0 is the module width in both layouts, so this runs for every symbology. A new
        ' module width changes every dot and millimetre figure, so all three lists are refilled.
        If e.RowIndex = CodeGridRow1D.XModul Then
            xmodul = Convert.ToDouble(dgvCode.Rows(CodeGridRow1D.XModul).Cells(1).Value)
            ListXModulFill()
            ListModulFill()
            ListHeightFill()
        End If
        Dim i, chars As Integer
        Select Case CodeWidthState
            Case CodeWidthView.ITF, CodeWidthView.Code39
                Select Case e.RowIndex
                    Case CodeGridRow1D.Ratio
                        Try
                            ratio = Convert.ToDouble(dgvCode.Rows(CodeGridRow1D.Ratio).Cells(1).Value)
                            ListModulFill()
                        Catch ex As Exception
                            ratio = 2.5
                        End Try
                    Case CodeGridRow1D.BarChars
                        ' The count may be stored as text or as a number, hence the conversion
                        ' through Double. ITF encodes digits in pairs, so an odd count empties the
                        ' characters, which makes BarCalc hide the preview; barchars keeps its old
                        ' value in that case.
                        chars = CInt(Convert.ToDouble(dgvCode.Rows(CodeGridRow1D.BarChars).Cells(1).Value))
                        If CodeWidthState = CodeWidthView.ITF And chars Mod 2 <> 0 Then
                            barvalue = ""
                        Else
                            barvalue = dgvCode.Rows(CodeGridRow1D.BarValue).Cells(1).Value.Trim
                            ' When the present characters do not match the new count, a digit run
                            ' of that length replaces them, taking the last digit of each position
                            ' from 1 to n: a count of 12 gives 123456789012.
                            If barvalue.Length <> chars Then
                                barvalue = ""
                                For i = 1 To chars
                                    barvalue &= i.ToString.Substring(i.ToString.Length - 1, 1)
                                Next
                                barchars = chars
                            End If
                        End If
                        ' Written while this handler is detached, so the BarValue branch below
                        ' does not run for this write.
                        dgvCode.Rows(CodeGridRow1D.BarValue).Cells(1).Value = barvalue
                    ' A missing or DBNull value becomes an empty string, which BarCalc treats as
                    ' no code. For ITF an odd length gets a leading 0, so 12345 becomes 012345,
                    ' the count row shows 6 and the pairs row 3. For Code 39 an odd count shows a
                    ' fractional pair count here.
                    Case CodeGridRow1D.BarValue
                        With dgvCode.Rows(CodeGridRow1D.BarValue).Cells(1)
                            If .Value Is Nothing OrElse IsDBNull(.Value) Then
                                barvalue = ""
                                .Value = barvalue
                            Else
                                barvalue = .Value.Trim
                            End If
                        End With
                        Select Case CodeWidthState
                            Case CodeWidthView.ITF
                                'ITF braucht eine gerade Anzahl Zeichen
                                If barvalue.Length Mod 2 <> 0 Then barvalue = "0" & barvalue
                        End Select
                        barchars = barvalue.Length
                        dgvCode.Rows(CodeGridRow1D.BarValue).Cells(1).Value = barvalue
                        dgvCode.Rows(CodeGridRow1D.BarChars).Cells(1).Value = barchars.ToString
                        dgvCode.Rows(CodeGridRow1D.BarPairs).Cells(1).Value = (barchars / 2).ToString
                End Select
            Case CodeWidthView.EAN13
                If e.RowIndex = CodeGridRow1DVar.BarValue Then
                    With dgvCode.Rows(CodeGridRow1DVar.BarValue).Cells(1)
                        If .Value Is Nothing OrElse IsDBNull(.Value) Then
                            barvalue = ""
                            .Value = barvalue
                        Else
                            barvalue = .Value.Trim
                        End If
                    End With
                    ' A shorter entry is appended to the 13-character default and only the last 13
                    ' characters are kept, so a 3-character entry ends up behind the default's
                    ' last 10. A longer entry is cut to its first 13 characters.
                    If barvalue.Length < 13 Then barvalue = ("4012345678912" & barvalue).Substring(barvalue.Length)
                    If barvalue.Length > 13 Then barvalue = barvalue.Substring(0, 13)
                    dgvCode.Rows(CodeGridRow1DVar.BarValue).Cells(1).Value = barvalue
                End If
            ' Reads the characters row whichever row changed; Code 128 takes any length, so only a
            ' missing value is replaced.
            Case CodeWidthView.Code128
                With dgvCode.Rows(CodeGridRow1DVar.BarValue).Cells(1)
                    If .Value Is Nothing OrElse IsDBNull(.Value) Then
                        barvalue = ""
                        .Value = barvalue
                    Else
                        barvalue = .Value.Trim
                    End If
                End With
        End Select
        ' The pairs row that ITFCalc and Code39Calc write during BarCalc re-enters this handler;
        ' the nested call matches no branch for that row, and its Calc step finds the cached
        ' inputs already updated.
        AddHandler dgvCode.CellValueChanged, AddressOf dgvCode_CellValueChanged
        BarCalc()
    End Sub

    Private Sub dgvCode_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCode.CellEndEdit

    End Sub

    ''' <summary>
    ''' Styleparameter
    ''' </summary>
    ''' <returns></returns>
    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            ' Takes the base parameters and ORs one extended-style bit into them, so every style
            ' the base class sets is kept.
            Dim cp As CreateParams = MyBase.CreateParams
            ' Flicker bei Resize reduzieren / Flicker Reduction while resizing
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Defines and draws the Panel Code with CodeTitel, CodeTop, CodeBottom, Code right(bars layout in PictureBox) and left
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PanelCodeDraw()

        ' The four dimension labels get fixed 140 x 30 px boxes in 12 pt; the bar width and code
        ' length labels are centred in their panels, the quiet-zone labels kept 5 px from the
        ' edges.
        Dim myWidth As Integer = 140
        Dim myHeight As Integer = 30
        Dim myFont As Font = myColor.Font12

        lblQuietLeft.Width = myWidth
        lblQuietLeft.Height = myHeight
        lblQuietLeft.Font = myFont

        lblQuietRight.Width = myWidth
        lblQuietRight.Height = myHeight
        lblQuietRight.Font = myFont

        lblBarWidth.Width = myWidth
        lblBarWidth.Height = myHeight
        lblBarWidth.Font = myFont

        lblCodeLength.Width = myWidth
        lblCodeLength.Height = myHeight
        lblCodeLength.Font = myFont


        lblQuietLeft.Left = 5
        lblBarWidth.Left = CInt((PanelCodeTop.Width - lblBarWidth.Width) / 2.0)
        lblQuietRight.Left = PanelCodeTop.Width - lblQuietRight.Width - 5

        lblCodeLength.Left = CInt((PanelCodeBottom.Width - lblCodeLength.Width) / 2.0)

        ' The two suitability labels are stacked and centred as one block in PanelCodeRight.
        lblSuited1.Left = CInt((PanelCodeRight.Width - lblSuited1.Width) / 2.0)
        lblSuited1.Top = CInt((PanelCodeRight.Height - (lblSuited1.Height + lblSuited2.Height)) / 2.0)
        lblSuited2.Left = lblSuited1.Left
        lblSuited2.Top = lblSuited1.Top + lblSuited1.Height
    End Sub


    ''' <summary>
    ''' Lays out the parameter column from top to bottom: dgvCode, the module-width list, the module
    ''' list, then either the Code 128 value grid or the EAN-13 height list. Row height follows the
    ''' font: 20 px for 8 pt, else 24 px when the parent is at most 900 px tall, else 28 px. It
    ''' reads Me.MdiParent, so the form must be an MDI child.
    ''' </summary>
    Public Sub PanelModulDraw()
        Dim myWidth As Integer
        Dim myHeight As Integer
        '
        If fontlabel.Size = 8 Then
            myHeight = 20
        ElseIf Me.MdiParent.Height <= 900 Then
            myHeight = 24
        Else
            myHeight = 28
        End If
        '
        If lblXModul.Font.Size <> fontlabel.Size Then
            'dgv
            For Each dgvRow As DataGridViewRow In dgvCode.Rows
                For Each dgvCell As DataGridViewCell In dgvRow.Cells
                    dgvCell.Style.Font = fontlabel
                Next
            Next
            'label und Listview
            lblXModul.Font = fontlabel
            ListViewXModul.Font = fontlabel
            lblModuls.Font = fontlabel
            ListViewModuls.Font = fontlabel
            'dgvCodes
            For Each dgvRow As DataGridViewRow In DGVCodes.Rows
                For Each dgvCell As DataGridViewCell In dgvRow.Cells
                    dgvCell.Style.Font = fontlabel
                Next
                dgvRow.Height = myHeight
            Next
            'label
            lblCodes.Font = fontlabel
        End If
        'dgv
        For Each dgvRow As DataGridViewRow In dgvCode.Rows
            dgvRow.Height = myHeight
            ' Rows that init has rebuilt would keep the 12 pt row template font, which does not fit
            ' into these rows (Mono then draws no text).
            dgvRow.DefaultCellStyle.Font = fontlabel
        Next
        ' Sizes the grid to its rows so no scroll bar appears: five rows of 24 px give 122 px.
        dgvCode.Height = dgvCode.Rows(0).Height * dgvCode.Rows.Count + 2


        ' Centred in PanelModul, but never closer than 5 px to its left edge.
        Dim myLeft As Integer = CInt((PanelModul.Width - dgvCode.Width) / 2.0)
        If myLeft < 5 Then myLeft = 5
        dgvCode.Left = myLeft
        dgvCode.Top = lblModulTitle.Height + 5

        myWidth = ListViewXModul.Width
        lblXModul.Width = myWidth
        lblXModul.Left = dgvCode.Left
        lblXModul.Top = dgvCode.Top + dgvCode.Height
        lblXModul.Height = myHeight

        ListViewXModul.Left = dgvCode.Left
        ListViewXModul.Top = lblXModul.Top + lblXModul.Height

        lblModuls.Width = myWidth
        lblModuls.Left = dgvCode.Left
        lblModuls.Top = ListViewXModul.Top + ListViewXModul.Height
        lblModuls.Height = myHeight

        ListViewModuls.Width = myWidth
        ListViewModuls.Left = dgvCode.Left
        ListViewModuls.Top = lblModuls.Top + lblModuls.Height

        'label
        lblCodes.Width = myWidth
        lblCodes.Left = dgvCode.Left
        lblCodes.Top = ListViewModuls.Top + ListViewModuls.Height
        lblCodes.Height = myHeight
        'dgvCodes
        For Each dgvRow As DataGridViewRow In DGVCodes.Rows
            dgvRow.Height = myHeight
        Next
        DGVCodes.Width = myWidth
        DGVCodes.Left = dgvCode.Left
        DGVCodes.Top = lblCodes.Top + lblCodes.Height

        lblCodeHeight.Font = fontlabel
        lblCodeHeight.Height = myHeight
        lblCodeHeight.Width = myWidth
        lblCodeHeight.Left = dgvCode.Left
        ' Same top as lblCodes: init shows either the Code 128 pair or the EAN-13 pair, never
        ' both, so they share one slot.
        lblCodeHeight.Top = ListViewModuls.Top + ListViewModuls.Height
        lblCodeHeight.Height = myHeight

        ListViewHeight.Font = fontlabel
        ListViewHeight.Width = myWidth
        ListViewHeight.Left = dgvCode.Left
        ListViewHeight.Top = lblCodeHeight.Top + lblCodeHeight.Height
        ' Each column takes half the width; 460 px gives 230 px per column.
        ListViewHeight.Columns(0).Width = CInt(myWidth / 2.0)
        ListViewHeight.Columns(1).Width = CInt(myWidth / 2.0)
    End Sub

    ''' <summary>
    ''' Stacks dgvDPI and ListViewDots at the left of PanelPrinter and shrinks the list font by one
    ''' point when the list would reach past the panel's bottom.
    ''' </summary>
    Public Sub PanelPrinterDraw()
        dgvDPI.Left = 5
        dgvDPI.Top = lblPrinterTitle.Height + 5
        dgvDPI.Height = dgvDPI.Rows(0).Height * dgvDPI.Rows.Count + 2
        ListViewDots.Top = dgvDPI.Top + dgvDPI.Height
        ListViewDots.Left = dgvDPI.Left
        ListViewDots.Font = fontlabel
        ListViewDots.Items(0).GetBounds(ItemBoundsPortion.Entire)

        ' The font was just reset to fontlabel, so each call ends at most one point below it.
        If lblPrinterTitle.Height + ListViewDots.Top + ListViewDots.Height > PanelPrinter.Height Then
            'Font in ListViewDots einen kleiner wenn sonst Platz zu klein
            ListViewDots.Font = New Font(ListViewDots.Font.Name, ListViewDots.Font.SizeInPoints - 1, ListViewDots.Font.Style)
            ListViewDots.Items(0).GetBounds(ItemBoundsPortion.Entire)
        End If
    End Sub
    ''' <summary>
    ''' Chooses a zoom from the parent width and sizes the help text from 760 x 700 px: a 1500 px
    ''' wide parent gives zoom 0.8 and a 608 x 560 px box. The box is centred when narrower than
    ''' PanelInfo, otherwise aligned left.
    ''' </summary>
    Public Sub PanelInfoDraw()
        'Grundposition
        RichTextBox1.Top = 0
        If Me.MdiParent.Width > 1600 Then
            RichTextBox1.ZoomFactor = 1.0
        ElseIf Me.MdiParent.Width <= 1600 And Me.MdiParent.Width > 1366 Then
            RichTextBox1.ZoomFactor = 0.8
        ElseIf Me.MdiParent.Width <= 1366 Then
            RichTextBox1.ZoomFactor = 0.6
        End If
        RichTextBox1.Width = 760 * RichTextBox1.ZoomFactor
        RichTextBox1.Height = 700 * RichTextBox1.ZoomFactor
        'posiotnierung
        If RichTextBox1.Width < PanelInfo.Width Then
            RichTextBox1.Left = CInt((PanelInfo.Width - RichTextBox1.Width) / 2)
        Else
            RichTextBox1.Left = 0
        End If

    End Sub
    ''' <summary>
    ''' Recomputes fonts, border and the whole panel layout from the parent window's size, then
    ''' recalculates the barcode. The size tests cascade: a 1366 x 768 parent meets both and ends
    ''' with the 8 pt fonts, while a 1600 x 900 parent keeps 10 pt with a 3 px border.
    ''' </summary>
    Public Sub Redraw()

        Me.BackColor = myColor.MainBackColor

        PBorder = 5
        fontlabel = myColor.Font10
        fontlabelbold = myColor.Font10Bold

        If Me.MdiParent.Width <= 1600 Or Me.MdiParent.Height <= 900 Then
            PBorder = 3
            fontlabel = myColor.Font10
        End If
        If Me.MdiParent.Width <= 1366 Or Me.MdiParent.Height <= 768 Then
            PBorder = 3
            fontlabel = myColor.Font8
            fontlabelbold = myColor.Font8Bold
        End If
        '
        'bereiche footer und main sind schon angepasst
        'Panel CodeTop
        PanelCode.Top = 0
        PanelCode.Left = 0
        PanelCode.Width = Me.Width
        PanelCode.Height = 230
        PanelCodeTop.Height = 63
        PanelCodeBottom.Height = 40
        If Me.MdiParent.Height <= 900 Then PanelCode.Height = PanelCode.Height - 30

        'Panel gleichen Breiten, Links und Tops
        PanelModul.Left = PanelCode.Left
        ' Widths follow the grids sized in the Load handler: PanelModul is 470 px, PanelPrinter
        ' 140 px at left 475, and the info header starts at 620 px and takes the rest of the
        ' form's width.
        PanelModul.Top = PanelCode.Top + PanelCode.Height + 5
        PanelModul.Height = Me.Height - PanelModul.Top
        PanelModul.Width = dgvCode.Width + 10

        PanelPrinter.Top = PanelModul.Top
        PanelPrinter.Width = dgvDPI.Width + 10
        PanelPrinter.Height = PanelModul.Height
        PanelPrinter.Left = PanelModul.Left + PanelModul.Width + 5

        lblInfoHeader.Top = PanelModul.Top
        lblInfoHeader.Left = PanelPrinter.Left + PanelPrinter.Width + 5
        lblInfoHeader.Width = Me.Width - PanelPrinter.Width - PanelModul.Width - 10

        PanelInfo.Top = lblInfoHeader.Top + lblInfoHeader.Height
        PanelInfo.Left = lblInfoHeader.Left
        PanelInfo.Width = lblInfoHeader.Width
        PanelInfo.Height = Me.Height - PanelCode.Height - lblInfoHeader.Height - 5

        'code panel ausrichten
        PanelCodeDraw()
        'modul
        PanelModulDraw()
        'printer
        PanelPrinterDraw()
        'info
        PanelInfoDraw()

        ' Runs after the layout so the preview is built for the current PictureBox size.
        BarCalc()

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Resets the form for the symbology in CodeWidthState: default characters, zeroed cached
    ''' inputs, title, rebuilt grid and lists, and the visibility of the Code 128 and EAN-13 extras.
    ''' It draws nothing itself; the Load handler follows it with Redraw, which calls BarCalc.
    ''' </summary>
    Public Sub init()
        BarReady = False
        barchars = 10     'Anzahl Zeichen im Barcode
        barvalue = "0123456789"  'Wert des Barcode
        ' EAN-13 is padded or cut to 13 characters elsewhere, so it starts from a 13-character
        ' default instead of the ten digits.
        If CodeWidthState = CodeWidthView.EAN13 Then barvalue = "4012345678912"
        odpi = 0
        oxmodul = 0
        oratio = 0
        obarchars = 0
        obarvalue = ""
        QZL = 0
        QZR = 0
        BarWidth = 0

        Select Case CodeWidthState
            Case CodeWidthView.ITF
                lblCodeTitle.Text = My.Resources.CodeWidth.TitleITF
            Case CodeWidthView.Code39
                lblCodeTitle.Text = My.Resources.CodeWidth.TitleCode39
            Case CodeWidthView.EAN13
                lblCodeTitle.Text = My.Resources.CodeWidth.TitleEAN
            Case CodeWidthView.Code128
                lblCodeTitle.Text = My.Resources.CodeWidth.TitleCode128
        End Select
        PictureBox1.Image = Nothing
        'dgvCode
        CodeGrid()
        dgvCode.Rows(0).Cells(1).Selected = True
        'listviewmodul widths
        ListXModul()
        ListXModulFill()
        ListModulWidths()
        ListModulFill()
        ListHeight()
        ListHeightFill()

        '
        If CodeWidthState = CodeWidthView.Code128 Then
            lblCodes.Visible = True
            DGVCodes.Visible = True
        Else
            lblCodes.Visible = False
            DGVCodes.Visible = False
        End If
        '
        If CodeWidthState = CodeWidthView.EAN13 Then
            lblCodeHeight.Visible = True
            ListViewHeight.Visible = True
        Else
            lblCodeHeight.Visible = False
            ListViewHeight.Visible = False
        End If
        BarReady = True
    End Sub


    ''' <summary>
    ''' Builds the grid columns and colours, sets the calculation defaults, fills the printer side,
    ''' then runs init and Redraw and loads the help text for the language. The dgvDPI handlers and
    ''' the CellValueChanged handler of dgvCode are attached only at the end, so rows added during
    ''' setup trigger no recalculation.
    ''' </summary>
    Private Sub FormCodeWidth_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'dgvCode
        dgvCode.BackgroundColor = myColor.db_back
        dgvCode.Columns.Add("Desc", My.Resources.CodeWidth.Parameter)
        dgvCode.Columns(0).ReadOnly = True
        dgvCode.Columns(0).Width = 145
        dgvCode.Columns.Add("Value", My.Resources.CodeWidth.Value)
        dgvCode.Columns(1).Width = 313
        dgvCode.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvCode.ClearSelection()
        dgvCode.Width = 460
        'dgvDPI
        dgvDPI.BackgroundColor = myColor.db_back
        dgvDPI.Columns.Add("Desc", My.Resources.CodeWidth.Parameter)
        dgvDPI.Columns(0).ReadOnly = True
        dgvDPI.Columns(0).Width = 65
        dgvDPI.Columns.Add(New System.Windows.Forms.DataGridViewTextBoxColumn())
        dgvDPI.Columns(1).Name = "Value"
        dgvDPI.Columns(1).HeaderText = My.Resources.CodeWidth.Value
        dgvDPI.Columns(1).Width = 63
        dgvDPI.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvDPI.ClearSelection()
        dgvDPI.Width = 130
        'Farben uebernehmen
        PanelCode.BackColor = myColor.PanelBackColor
        PanelInfo.BackColor = myColor.PanelBackColor
        PanelModul.BackColor = myColor.PanelBackColor
        PanelPrinter.BackColor = myColor.PanelBackColor
        '
        lblCodeTitle.BackColor = myColor.LabelBackColor
        lblModulTitle.BackColor = myColor.LabelBackColor
        lblPrinterTitle.BackColor = myColor.LabelBackColor
        lblInfoHeader.BackColor = myColor.LabelBackColor
        PictureBox1.BackColor = myColor.LabelNoSelectBackColor

        lblXModul.BackColor = myColor.LabelBackColor
        lblXModul.ForeColor = myColor.LabelForeColor
        lblModuls.BackColor = myColor.LabelBackColor
        lblModuls.ForeColor = myColor.LabelForeColor
        lblCodes.BackColor = myColor.LabelBackColor
        lblCodes.ForeColor = myColor.LabelForeColor
        lblCodeHeight.BackColor = myColor.LabelBackColor
        lblCodeHeight.ForeColor = myColor.LabelForeColor
        lblQuietLeft.BackColor = myColor.LabelBackColor
        lblQuietRight.BackColor = myColor.LabelBackColor
        lblBarWidth.BackColor = myColor.LabelBackColor
        lblCodeLength.BackColor = myColor.LabelBackColor

        lblQuietLeft.ForeColor = myColor.LabelForeColor
        lblQuietRight.ForeColor = myColor.LabelForeColor
        lblBarWidth.ForeColor = myColor.LabelForeColor
        lblCodeLength.ForeColor = myColor.LabelForeColor

        lblQuietLeft.Text = "0,00 mm"
        lblQuietRight.Text = "0,00 mm"
        lblBarWidth.Text = "0,00 mm"
        lblCodeLength.Text = "0,00 mm"

        'bisher im designer eingefügt
        lblSuited(False, False)

        'grundwerte vorbereiten
        dpi = 300.0#
        xmodul = 0.339      'mm
        ratio = 2.5
        ratioMin = 2.0
        ratioMax = 3.0
        tolerance = 1.0
        toleranceMin = 0.01
        '
        'vorbereiten grids
        DPIGrid()
        ListDots()
        ListDotsFill()


        'init
        init()
        Redraw()
        'Text
        If modGlobal.strLang = "de" Then
            RichTextBox1.Rtf = My.Resources.Codebreite
        Else
            RichTextBox1.Rtf = My.Resources.Codebreite_en
        End If

        'handler registrieren
        AddHandler dgvDPI.CellValidating, AddressOf dgvDPI_CellValidating
        AddHandler dgvDPI.CellValueChanged, AddressOf dgvDPI_CellValueChanged
        AddHandler dgvDPI.CellEndEdit, AddressOf dgvDPI_CellEndEdit
        'handler registrieren
        AddHandler dgvCode.CellValueChanged, AddressOf dgvCode_CellValueChanged
        AddHandler dgvCode.CellEndEdit, AddressOf dgvCode_CellEndEdit

        ' Preselects the value cell of row 0 in both grids; in dgvDPI it is the only editable
        ' cell, which dgvDPI_SelectionChanged also enforces.
        CodeRow = 0
        CodeCell = 1
        dgvCode.Rows(CodeRow).Cells(CodeCell).Selected = True
        dgvDPI.Rows(CodeRow).Cells(CodeCell).Selected = True

        DGVCodes.Font = fontlabel
    End Sub

    ''' <summary>
    ''' Writes xmodul into the grid, which raises dgvCode_CellValueChanged for row 0 once BarReady
    ''' is set; that handler reads the value back, refills the lists and recalculates. Widths below
    ''' 0.01 mm get six decimals so they do not show as 0.000.
    ''' </summary>
    Private Sub SetXModul()
        dgvCode.Rows(CodeGridRow1D.XModul).Cells(1).Value = xmodul
        If xmodul < 0.01 Then
            dgvCode.Rows(CodeGridRow1D.XModul).Cells(1).Style.Format = "#0.000000"
        Else
            dgvCode.Rows(CodeGridRow1D.XModul).Cells(1).Style.Format = "#0.000"
        End If
    End Sub
    ''' <summary>
    ''' visible shows or hides both labels; suited picks the recommended or the not-recommended text
    ''' and green or red. lblSuited1_Paint draws its frame in the ForeColor set here.
    ''' </summary>
    Public Sub lblSuited(ByVal visible As Boolean, ByVal suited As Boolean)
        lblSuited1.Visible = visible
        lblSuited2.Visible = visible
        If visible Then
            If suited Then
                lblSuited1.Text = My.Resources.Resources.Barcode
                lblSuited2.Text = My.Resources.Resources.recommended
                lblSuited1.ForeColor = myColor.db_green
                lblSuited2.BackColor = myColor.db_green
            Else
                lblSuited1.Text = My.Resources.Resources.LanguageNot
                lblSuited2.Text = My.Resources.Resources.recommended
                lblSuited1.ForeColor = myColor.db_red
                lblSuited2.BackColor = myColor.db_red
            End If
        End If
    End Sub
    ''' <summary>
    ''' Width of the bars alone, excluding quiet zones. With the defaults, 10 characters, ratio 2.5
    ''' and 0.339 mm: (10 × 8 + 2.5 + 6) × 0.339 = 88.5 × 0.339 = 30.0015 mm.
    ''' </summary>
    Public Function ITFWidth() As Double
        Dim value As Double
        value = (barchars * (2.0 * ratio + 3.0) + ratio + 6.0) * xmodul
        Return value
    End Function
    ''' <summary>
    ''' Counts the characters plus two for the delimiting asterisks unless the text already starts
    ''' and ends with one; an empty text counts as two. With n characters the width is (6n +
    ''' 3n·ratio + n − 1)·xmodul: the default ten digits give n = 12 and (72 + 90 + 11) × 0.339 =
    ''' 58.647 mm.
    ''' </summary>
    Public Function Code39Width() As Double
        Dim value As Double
        Dim chars As Integer

        chars = barvalue.Length
        If chars > 0 Then
            If barvalue.Substring(0, 1) <> "*" Or barvalue.Substring(barvalue.Length - 1, 1) <> "*" Then
                chars = chars + 2
            End If
        Else
            chars = 2
        End If

        value = (6 * chars + 3 * chars * ratio + chars - 1) * xmodul
        Return value
    End Function
    ''' <summary>
    ''' Reads the symbol values left in ModBarDraw.barCodeValues by Code128Calc, so it is only
    ''' meaningful after that encoding. Five values give (55 + 13) × 0.339 = 23.052 mm.
    ''' </summary>
    Public Function Code128Width() As Double
        Dim value As Double
        Dim chars As Integer

        chars = ModBarDraw.barCodeValues.Count
        value = (11 * chars + 13) * xmodul
        Return value
    End Function

    ''' <summary>
    ''' value of barcode und width calculating and setting in label
    ''' label PictureBox ans panel CodeBottom and CodeTop will be refres
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub BarCalc()
        ' mypicture only signals that a preview could be built; the image shown is rendered again
        ' by ModBarDraw.barimagecalc at the PictureBox's size.
        Dim mypicture As Image = Nothing
        '
        If BarReady Then
            Dim sym As KnownSymbologies
            ' The preview shown so far; only the PictureBox holds it, so it is disposed once replaced.
            Dim oldpicture As Image = PictureBox1.Image
            ' An empty text skips the Calc methods, hides the suitability labels and, for Code
            ' 128, empties the symbol grid; the preview and dimension labels are then hidden
            ' below.
            If barvalue.Length > 0 Then
                Select Case CodeWidthState
                    Case CodeWidthView.ITF
                        ITFCalc()
                        sym = KnownSymbologies.ITF
                    Case CodeWidthView.Code39
                        Code39Calc()
                        sym = KnownSymbologies.Code39
                    Case CodeWidthView.EAN13
                        EAN13Calc()
                        sym = KnownSymbologies.EAN13
                    Case CodeWidthView.Code128
                        Code128Calc()
                        sym = KnownSymbologies.Code128
                End Select
                'barcode berechnung, anzeige
                mypicture = ImageCalc(sym)
            Else
                lblSuited(False, False)
                If CodeWidthState = CodeWidthView.Code128 Then
                    DGVCodes.Rows.Clear()
                    DGVCodes.Columns.Clear()
                End If
            End If

            'picturebox1
            If mypicture IsNot Nothing Then
                lblQuietLeft.Visible = True
                lblQuietRight.Visible = True
                lblBarWidth.Visible = True
                lblCodeLength.Visible = True
                PictureBox1.Visible = True
                ' sym still holds the symbology chosen above; with an empty text mypicture stays
                ' Nothing and this branch is not reached.
                PictureBox1.Image = ModBarDraw.barimagecalc(sym, PictureBox1.Width, PictureBox1.Height)
            Else
                lblQuietLeft.Visible = False
                lblQuietRight.Visible = False
                lblBarWidth.Visible = False
                lblCodeLength.Visible = False
                PictureBox1.Visible = False
                PictureBox1.Image = Nothing
            End If
            ' Disposed only after the PictureBox holds its replacement, so the control never
            ' paints a disposed image.
            If oldpicture IsNot Nothing Then oldpicture.Dispose()

            'top and bottom draw
            PanelCodeTop.Invalidate()
            ' Invalidating both panels makes their Paint handlers redraw the arrows from the new
            ' QZL, BarWidth and QZR.
            PanelCodeBottom.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Widens a bar pattern by an integer factor: myMul = CInt(target width / source width), and
    ''' only for a factor above 1 a new bitmap of myMul·source width is made with the target's
    ''' aspect ratio. Each column copies the colour of the source's top pixel into myMul columns
    ''' over the full height. A 100 px source for 350 x 100 gives factor 4 and a 400 x 114 bitmap;
    ''' with Nothing, zero width or a factor of 1 or less the source itself is returned.
    ''' </summary>
    Public Function ImageResize(ByVal src As Bitmap, ByVal dimension As Size) As Bitmap
        Dim myBitmap As Bitmap = src
        If src IsNot Nothing Then
            If src.Width > 0 Then
                Dim myMul As Integer = CInt(dimension.Width / src.Width)
                If myMul > 1 Then
                    Dim mycolor As System.Drawing.Color
                    Dim x, y, ym As Integer
                    myBitmap = New Bitmap(myMul * src.Width, CType(myMul * src.Width * dimension.Height / dimension.Width, Integer))
                    For x = 0 To src.Width - 1
                        mycolor = src.GetPixel(x, 0)
                        For y = 0 To myBitmap.Height - 1
                            For ym = 0 To myMul - 1
                                myBitmap.SetPixel(x * myMul + ym, y, mycolor)
                            Next
                        Next
                    Next
                End If
            End If
        End If
        Return myBitmap
    End Function
    '
    Public Function ImageCalc(ByVal sym As KnownSymbologies) As Image
        ' Builds the bar image with ModBarDraw.DrawBars2 from the characters, dpi, module width
        ' and ratio, passing the PictureBox's width-to-height ratio; a dpi of 60000 or more
        ' returns Nothing, which makes BarCalc hide the preview.
        Dim barImage As Bitmap = Nothing
        If dpi < 60000 Then
            barImage = ModBarDraw.DrawBars2(sym, barvalue, CInt(dpi), xmodul, ratio, PictureBox1.ClientSize.Width / PictureBox1.ClientSize.Height)
            If barImage IsNot Nothing Then
                Select Case sym
                    Case KnownSymbologies.Code128

                    Case KnownSymbologies.Code39

                    Case KnownSymbologies.DataMatrix

                    Case KnownSymbologies.EAN13

                End Select
            End If
        End If
        Return barImage
    End Function
    ''' <summary>
    ''' Fixed layout of 11 modules left quiet zone, 95 modules of bars and 7 modules right quiet
    ''' zone: at 0.339 mm that is 3.729 + 32.205 + 2.373 = 38.307 mm. Only xmodul and barvalue are
    ''' compared with the cache, and the characters are not checked here; no suitability verdict is
    ''' given.
    ''' </summary>
    Public Sub EAN13Calc()
        'BarCode
        If xmodul <> oxmodul Or barvalue <> obarvalue Then
            lblSuited(False, False)
            obarvalue = barvalue
            odpi = dpi
            oxmodul = xmodul
            QZL = 11 * xmodul
            QZR = 7 * xmodul
            BarWidth = 95 * xmodul

            lblQuietLeft.Text = QZL.ToString("#0.00 mm")
            lblBarWidth.Text = BarWidth.ToString("#0.00 mm")
            lblQuietRight.Text = QZR.ToString("#0.00 mm")
            lblCodeLength.Text = (QZL + BarWidth + QZR).ToString("#0.00 mm")
        End If
    End Sub

    ''' <summary>
    ''' Recomputes only when one of the five inputs differs from the cache. Valid digits update the
    ''' cache, set 10-module quiet zones and the width from ITFWidth: with the defaults 3.39 +
    ''' 30.0015 + 3.39 = 36.7815 mm. Invalid or empty text clears the labels and preview and leaves
    ''' the cache as it was, so that text is checked again on the next call.
    ''' </summary>
    Public Sub ITFCalc()
        Dim myException As Exception

        'BarCode
        If barchars <> obarchars Or barvalue <> obarvalue Or dpi <> odpi Or xmodul <> oxmodul Or ratio <> oratio Then
            If barvalue <> "" And Symbologies.ITF.ValidChars(barvalue) Then
                obarchars = barchars
                obarvalue = barvalue
                odpi = dpi
                oxmodul = xmodul
                oratio = ratio
                QZL = 10 * xmodul
                QZR = QZL
                BarWidth = ITFWidth()

                dgvCode.Rows(CodeGridRow1D.BarPairs).Cells(1).Value = (barchars / 2).ToString("#0")
                lblQuietLeft.Text = QZL.ToString("#0.00 mm")
                lblBarWidth.Text = BarWidth.ToString("#0.00 mm")
                lblQuietRight.Text = QZR.ToString("#0.00 mm")
                lblCodeLength.Text = (QZL + BarWidth + QZR).ToString("#0.00 mm")
                ' The tolerance is column 6 of the selected module row; with no selected row the
                ' index throws and tolerance becomes 1.0, which always fails the 0.01 limit.
                Try
                    tolerance = Convert.ToDouble(ListViewModuls.SelectedItems(0).SubItems(6).Text)
                Catch ex As Exception
                    myException = ex
                    tolerance = 1.0
                End Try
                ' Suited requires a deviation below 0.01 mm and ratio between 2.0 and 3.0
                ' inclusive; a ratio of 3.2 is never suited, whatever its deviation.
                If tolerance < toleranceMin And ratio >= ratioMin And ratio <= ratioMax Then
                    lblSuited(True, True)
                Else
                    lblSuited(True, False)
                End If
            Else
                PictureBox1.Image = Nothing
                lblQuietLeft.Text = ""
                lblBarWidth.Text = ""
                lblQuietRight.Text = ""
                lblCodeLength.Text = ""
                lblSuited(False, False)
                PanelCodeTop.Invalidate()
                PanelCodeBottom.Invalidate()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as ITFCalc, with Code 39 validation and Code39Width, including the cache check and
    ''' the suitability test on the selected module row.
    ''' </summary>
    Public Sub Code39Calc()
        Dim myException As Exception

        'BarCode
        If barchars <> obarchars Or barvalue <> obarvalue Or dpi <> odpi Or xmodul <> oxmodul Or ratio <> oratio Then
            If barvalue <> "" And Symbologies.Code39.ValidChars(barvalue) Then
                obarchars = barchars
                obarvalue = barvalue
                odpi = dpi
                oxmodul = xmodul
                oratio = ratio
                QZL = 10 * xmodul
                QZR = QZL
                BarWidth = Code39Width()

                dgvCode.Rows(CodeGridRow1D.BarPairs).Cells(1).Value = (barchars / 2).ToString("#0")
                lblQuietLeft.Text = QZL.ToString("#0.00 mm")
                lblBarWidth.Text = BarWidth.ToString("#0.00 mm")
                lblQuietRight.Text = QZR.ToString("#0.00 mm")
                lblCodeLength.Text = (QZL + BarWidth + QZR).ToString("#0.00 mm")
                Try
                    tolerance = Convert.ToDouble(ListViewModuls.SelectedItems(0).SubItems(6).Text)
                Catch ex As Exception
                    myException = ex
                    tolerance = 1.0
                End Try
                If tolerance < toleranceMin And ratio >= ratioMin And ratio <= ratioMax Then
                    lblSuited(True, True)
                Else
                    lblSuited(True, False)
                End If
            Else
                PictureBox1.Image = Nothing
                lblQuietLeft.Text = ""
                lblBarWidth.Text = ""
                lblQuietRight.Text = ""
                lblCodeLength.Text = ""
                lblSuited(False, False)
                PanelCodeTop.Invalidate()
                PanelCodeBottom.Invalidate()
            End If
        End If
    End Sub
    Public Sub Code128Calc()
        'Checkvariablen für Berechnung feststellen
        If barchars <> obarchars Or barvalue <> obarvalue Or dpi <> odpi Or xmodul <> oxmodul Then
            'Eingabevariablen ändern, Ergebnisse berechnen
            If barvalue <> "" And Symbologies.Code128.ValidChars(barvalue) Then
                ' Encoding comes first because GridCodesFill and Code128Width both read the shared
                ' barCodeValues list. ratio is not part of the change check, since Code 128 uses
                ' fixed module widths; no suitability verdict is given.
                ModBarDraw.barCodeValues = ModBarDraw.Code128Encode(barvalue)
                GridCodesFill()

                obarchars = barchars
                obarvalue = barvalue
                odpi = dpi
                oxmodul = xmodul
                QZL = 10 * xmodul
                QZR = QZL
                BarWidth = Code128Width()
                lblQuietLeft.Text = QZL.ToString("#0.00 mm")
                lblBarWidth.Text = BarWidth.ToString("#0.00 mm")
                lblQuietRight.Text = QZR.ToString("#0.00 mm")
                lblCodeLength.Text = (QZL + BarWidth + QZR).ToString("#0.00 mm")
            Else
                PictureBox1.Image = Nothing
                lblQuietLeft.Text = ""
                lblBarWidth.Text = ""
                lblQuietRight.Text = ""
                lblCodeLength.Text = ""
                lblSuited(False, False)
                PanelCodeTop.Invalidate()
                PanelCodeBottom.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' X Modul and value or bar fill. value be lost when switching between grid but globally saved
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CodeGrid()
        'row wechseln
        'Variable ratio wird durch codegridfill ueberschrieben, mit dem Value des Grids! Dann funktioniert es in Switch nicht mehr
        'da die zelle validation aberimmer wieder ausgeloest wird und ratio dann leer ist 
        'Erweitert um GridValidate = false und wieder true, jetzt ist Validation deaktiviert
        'dann kann der Rest bestehen bleiben
        'ratio sichern und wieder einsetzen
        Dim dr As Double
        dr = ratio
        GridValidate = False
        dgvCode.Rows.Clear()
        GridValidate = True
        ratio = dr

        ' Row 0 is the module width in every layout; the rows after it must be added in the order
        ' of CodeGridRow1D or CodeGridRow1DVar, because every handler addresses them through those
        ' indices.
        dgvCode.Rows.Add("X Modul", xmodul)
        dgvCode.Rows(CodeGridRow1D.XModul).Cells(1).Style.Format = "#0.000"
        Select Case CodeWidthState
            Case CodeWidthView.ITF, CodeWidthView.Code39

                dgvCode.Rows.Add(My.Resources.CodeWidth.Ratio, ratio.ToString("#0.0"))
                dgvCode.Rows.Add(My.Resources.CodeWidth.CharacterCount, barchars.ToString("#0"))
                dgvCode.Rows.Add(My.Resources.CodeWidth.Characters, barvalue)
                ' Stays empty until ITFCalc or Code39Calc writes the pair count.
                dgvCode.Rows.Add(My.Resources.CodeWidth.CharacterPairs, "")
                dgvCode.Rows(CodeGridRow1D.BarPairs).ReadOnly = True

            Case CodeWidthView.EAN13, CodeWidthView.Code128

                dgvCode.Rows.Add(My.Resources.CodeWidth.Characters, barvalue)

        End Select

        'readonly
        For Each myrow As DataGridViewRow In dgvCode.Rows
            ' Read-only cells, column 0 and the pairs row, get dark grey with white text and
            ' editable cells white with black, so the user can see which values may be typed.
            For Each mycell As DataGridViewCell In myrow.Cells
                If mycell.ReadOnly Then
                    mycell.Style.BackColor = myColor.db_darkgray
                    mycell.Style.ForeColor = Color.White
                Else
                    mycell.Style.BackColor = Color.White
                    mycell.Style.ForeColor = Color.Black
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Row 0 holds the editable dots-per-inch value, row 1 the size of one dot, blank until
    ''' dgvDPI_CellValueChanged fills it, and row 2 a fixed text. The dpi field is not read from
    ''' here; the Load handler and the change handler set it.
    ''' </summary>
    Private Sub DPIGrid()

        dgvDPI.Rows.Clear()
        dgvDPI.Rows.Add(My.Resources.CodeWidth.DotPerInch, "300")
        dgvDPI.Rows.Add(My.Resources.CodeWidth.Dot, "")
        dgvDPI.Rows.Add(My.Resources.CodeWidth.Inch, "25,4")
        dgvDPI.Rows(1).ReadOnly = True
        dgvDPI.Rows(2).ReadOnly = True

        'readonly
        For Each myrow As DataGridViewRow In dgvDPI.Rows
            For Each mycell As DataGridViewCell In myrow.Cells
                If mycell.ReadOnly Then
                    mycell.Style.BackColor = myColor.db_darkgray
                    mycell.Style.ForeColor = Color.White
                Else
                    mycell.Style.BackColor = Color.White
                    mycell.Style.ForeColor = Color.Black
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Defines the seven module-list columns; column 6, the millimetre deviation, is what ITFCalc,
    ''' Code39Calc and ListViewModuls_DrawSubItem read by index, so the order must stay. Column 0 is
    ''' captioned as element for EAN-13 and Code 128, as ratio otherwise.
    ''' </summary>
    Public Sub ListModulWidths()
        ListViewModuls.BeginUpdate()
        ListViewModuls.Padding = New Padding(0)
        ListViewModuls.Items.Clear()
        ListViewModuls.Columns.Clear()
        ListViewModuls.Columns.Add("Ratio")
        Select Case CodeWidthState
            Case CodeWidthView.EAN13, CodeWidthView.Code128
                ListViewModuls.Columns(0).Text = My.Resources.CodeWidth.Element
            Case Else
                ListViewModuls.Columns(0).Text = My.Resources.CodeWidth.Ratio
        End Select
        ListViewModuls.Columns.Add("Modul")
        ListViewModuls.Columns(1).Text = My.Resources.CodeWidth.Modul
        ListViewModuls.Columns.Add("Toleranz")
        ListViewModuls.Columns(2).Text = My.Resources.CodeWidth.Tolerance
        ListViewModuls.Columns.Add("Dots")
        ListViewModuls.Columns(3).Text = My.Resources.CodeWidth.Dots
        ListViewModuls.Columns.Add("DotGanz")
        ListViewModuls.Columns(4).Text = My.Resources.CodeWidth.Rounded
        ListViewModuls.Columns.Add("DotEinzel")
        ListViewModuls.Columns(5).Text = My.Resources.CodeWidth.Dots
        ListViewModuls.Columns.Add("Dotmm")
        ListViewModuls.Columns(6).Text = My.Resources.Units.LengthShort
        '
        ListViewModuls.Columns(0).Width = 60
        ListViewModuls.Columns(1).Width = 60
        ListViewModuls.Columns(2).Width = 80
        ListViewModuls.Columns(3).Width = 60
        ListViewModuls.Columns(4).Width = 80
        ListViewModuls.Columns(5).Width = 60
        ListViewModuls.Columns(6).Width = 60
        ListViewModuls.Width = 460
        ListViewModuls.EndUpdate()
    End Sub
    ''' <summary>
    ''' EAN-13 and Code 128 list fixed element widths; ITF and Code 39 list a range of ratios around
    ''' the current one.
    ''' </summary>
    Public Sub ListModulFill()

        Select Case CodeWidthState
            Case CodeWidthView.EAN13, CodeWidthView.Code128
                VarListModulFill()
            Case Else
                SingleListModulFill()
        End Select
    End Sub
    ''' <summary>
    ''' Picks the list centre. A ratio inside the bounds is the centre itself; outside them the
    ''' centre moves toward the bound in 0.1 steps but no more than 0.5 away, so ratio stays inside
    ''' the shown window. Ratio 1.2 with minimum 2.0 would step to 2.0, is capped at 1.7, and the
    ''' list shows 1.2 to 2.2; ratio 3.3 steps to 3.0 and shows 2.5 to 3.5.
    ''' </summary>
    Private Sub SingleListModulFill()
        'find center
        Dim myRatio As Double
        myRatio = ratio
        If ratio < ratioMin Then
            While myRatio < ratioMin
                myRatio = Math.Round(myRatio + 0.1, 2)
            End While
            'wenn weiter als 0.5 schritte weg dan 0.5schritte zurueck
            If myRatio - ratio > 0.5 Then myRatio = ratio + 0.5
            SingleListModulFill(myRatio)
        ElseIf ratio > ratioMax Then
            While myRatio > ratioMax
                myRatio = Math.Round(myRatio - 0.1, 2)
            End While
            'wenn weiter als 0.5 schritte weg dan 0.5schritte zurueck
            If ratio - myRatio > 0.5 Then myRatio = ratio - 0.5
            SingleListModulFill(myRatio)
        Else
            SingleListModulFill(ratio)
        End If
    End Sub
    ''' <summary>
    ''' Fills eleven rows from centre − 0.5 to centre + 0.5 in 0.1 steps. Per row: the ratio, its
    ''' width ratio·xmodul, |18·ratio − 21| / 80 · xmodul, the dots at dpi, those dots rounded, the
    ''' leftover fraction, and that fraction as a length. At ratio 2.5 and 0.339 mm the width is
    ''' 0.8475 mm and the third column |45 − 21| / 80 × 0.339 = 0.1017, shown 0.102.
    ''' </summary>
    Private Sub SingleListModulFill(ByVal myCenter As Double)
        Dim myItem As ListViewItem
        Dim myVarBar As Double
        Dim myToleranz As Double
        Dim myDots As Double
        Dim myDotsAbgerundet As Double

        ratioCenter = Math.Round(myCenter, 2)
        ListViewModuls.BeginUpdate()
        ListViewModuls.Items.Clear()

        For i As Integer = 0 To 10
            myVarBar = Math.Round((ratioCenter + (i - 5) / 10), 2)
            myToleranz = myVarBar * xmodul
            myDots = myToleranz / inch * dpi
            myDotsAbgerundet = Math.Round(myDots)

            myItem = New ListViewItem(myVarBar.ToString("#0.00"))
            myItem.SubItems.Add(myToleranz.ToString("#0.000"))
            myItem.SubItems.Add(Math.Abs((18.0 * myVarBar - 21.0) / 80.0 * xmodul).ToString("#0.000"))
            myItem.SubItems.Add(myDots.ToString("#0.0"))
            myItem.SubItems.Add(myDotsAbgerundet.ToString("#0.0"))
            myItem.SubItems.Add(Math.Abs(myDots - myDotsAbgerundet).ToString("#0.0"))
            myItem.SubItems.Add((Math.Abs(myDots - myDotsAbgerundet) * inch / dpi).ToString("#0.000"))
            ListViewModuls.Items.Add(myItem)
            ' Exact comparison of the rounded row value with ratio: a ratio with more than two
            ' decimals selects no row, and the Calc methods then fall back to tolerance 1.0.
            If myVarBar = ratio Then myItem.Selected = True
        Next
        ListViewModuls.EndUpdate()
        lvHeight(ListViewModuls)
    End Sub
    ''' <summary>
    ''' Lists elements 2, 3 and 4 modules wide instead of a ratio range. The tolerance column is
    ''' 0.0375·xmodul on every row, 0.0127 mm at 0.339 mm, shown 0.013; the suitability labels are
    ''' hidden since these symbologies get no verdict.
    ''' </summary>
    Private Sub VarListModulFill()
        Dim myItem As ListViewItem
        Dim myToleranz As Double
        Dim myDots As Double
        Dim myDotsAbgerundet As Double

        ListViewModuls.BeginUpdate()
        ListViewModuls.Items.Clear()
        lblSuited(False, False)

        For i As Integer = 2 To 4

            myToleranz = i * xmodul
            myDots = myToleranz / inch * dpi
            myDotsAbgerundet = Math.Round(myDots)

            myItem = New ListViewItem(i.ToString("#0.00"))
            myItem.SubItems.Add(myToleranz.ToString("#0.000"))
            myItem.SubItems.Add(Math.Abs(0.0375 * xmodul).ToString("#0.000"))
            myItem.SubItems.Add(myDots.ToString("#0.0"))
            myItem.SubItems.Add(myDotsAbgerundet.ToString("#0.0"))
            myItem.SubItems.Add(Math.Abs(myDots - myDotsAbgerundet).ToString("#0.0"))
            myItem.SubItems.Add((Math.Abs(myDots - myDotsAbgerundet) * inch / dpi).ToString("#0.000"))
            ListViewModuls.Items.Add(myItem)
        Next
        ListViewModuls.EndUpdate()
        lvHeight(ListViewModuls)
    End Sub

    ''' <summary>
    ''' Sets the height to the top of the first item, which lies below the column header, plus the
    ''' height of each item, so every row shows without spare space. An empty list keeps its height.
    ''' </summary>
    Public Sub lvHeight(ByVal lv As ListView)
        Dim i As Integer = 0
        Dim myTop As Integer = 0
        With lv
            If lv.Items.Count > 0 Then
                myTop = .Items(i).GetBounds(ItemBoundsPortion.Entire).Top
                For i = 0 To lv.Items.Count - 1
                    myTop += .Items(i).GetBounds(ItemBoundsPortion.ItemOnly).Height
                Next
                lv.Height = myTop
            End If
        End With
    End Sub

    ''' <summary>
    ''' Same seven columns as ListModulWidths; here only EAN-13 gets the element caption for column
    ''' 0.
    ''' </summary>
    Public Sub ListXModul()
        ListViewXModul.BeginUpdate()
        ListViewXModul.Padding = New Padding(0)
        ListViewXModul.Items.Clear()
        ListViewXModul.Columns.Clear()
        ListViewXModul.Columns.Add("Ratio")
        Select Case CodeWidthState
            Case CodeWidthView.EAN13
                ListViewXModul.Columns(0).Text = My.Resources.CodeWidth.Element
            Case Else
                ListViewXModul.Columns(0).Text = My.Resources.CodeWidth.Ratio
        End Select
        ListViewXModul.Columns.Add("Modul")
        ListViewXModul.Columns(1).Text = My.Resources.CodeWidth.Modul
        ListViewXModul.Columns.Add("Toleranz")
        ListViewXModul.Columns(2).Text = My.Resources.CodeWidth.Tolerance
        ListViewXModul.Columns.Add("Dots")
        ListViewXModul.Columns(3).Text = My.Resources.CodeWidth.Dots
        ListViewXModul.Columns.Add("DotGanz")
        ListViewXModul.Columns(4).Text = My.Resources.CodeWidth.Rounded
        ListViewXModul.Columns.Add("DotEinzel")
        ListViewXModul.Columns(5).Text = My.Resources.CodeWidth.Dots
        ListViewXModul.Columns.Add("Dotmm")
        ListViewXModul.Columns(6).Text = My.Resources.Units.LengthShort
        '
        ListViewXModul.Columns(0).Width = 60
        ListViewXModul.Columns(1).Width = 60
        ListViewXModul.Columns(2).Width = 80
        ListViewXModul.Columns(3).Width = 60
        ListViewXModul.Columns(4).Width = 80
        ListViewXModul.Columns(5).Width = 60
        ListViewXModul.Columns(6).Width = 60
        ListViewXModul.Width = 460
        ListViewXModul.EndUpdate()
    End Sub
    ''' <summary>
    ''' One row for a single module, x = 1: the width equals xmodul and the tolerance column |18 −
    ''' 21| / 80 · xmodul = 0.0375·xmodul, the same figure VarListModulFill shows.
    ''' </summary>
    Private Sub ListXModulFill()
        Dim myItem As ListViewItem
        Dim x As Double
        Dim myToleranz As Double
        Dim myDots As Double
        Dim myDotsAbgerundet As Double

        ListViewXModul.BeginUpdate()
        ListViewXModul.Items.Clear()
        x = 1
        myToleranz = x * xmodul
        myDots = myToleranz / inch * dpi
        myDotsAbgerundet = Math.Round(myDots)

        myItem = New ListViewItem(x.ToString("#0.0"))
        myItem.SubItems.Add(myToleranz.ToString("#0.000"))
        myItem.SubItems.Add(Math.Abs((18.0 * x - 21.0) / 80.0 * xmodul).ToString("#0.000"))
        myItem.SubItems.Add(myDots.ToString("#0.0"))
        myItem.SubItems.Add(myDotsAbgerundet.ToString("#0.0"))
        myItem.SubItems.Add(Math.Abs(myDots - myDotsAbgerundet).ToString("#0.0"))
        myItem.SubItems.Add((Math.Abs(myDots - myDotsAbgerundet) * inch / dpi).ToString("#0.000"))
        ListViewXModul.Items.Add(myItem)
        If ListViewXModul.Items.Count > 0 Then
            ListViewXModul.Items(0).Selected = True
        End If
        ListViewXModul.EndUpdate()
        lvHeight(ListViewXModul)
    End Sub

    ''' <summary>
    ''' Two columns: a dot count and the length it covers at the current dpi.
    ''' </summary>
    Public Sub ListDots()
        ListViewDots.BeginUpdate()
        ListViewDots.Padding = New Padding(0)
        ListViewDots.Items.Clear()
        ListViewDots.Columns.Clear()
        ListViewDots.Columns.Add("DotEinzel")
        ListViewDots.Columns(0).Text = My.Resources.CodeWidth.Dots
        ListViewDots.Columns.Add("Dotmm")
        ListViewDots.Columns(1).Text = My.Resources.Units.LengthShort
        ListViewDots.Columns(0).Width = 65
        ListViewDots.Columns(1).Width = 65
        ListViewDots.Width = 130
        ListViewDots.EndUpdate()
    End Sub
    ''' <summary>
    ''' Rebuilds the dot list for the current dpi. It always starts with a 1-dot row; first and last
    ''' are the dot counts of 0.1·dpi/inch and 1.5·dpi/inch, which choose one of three ways to
    ''' continue.
    ''' </summary>
    Private Sub ListDotsFill()
        Dim myItem As ListViewItem
        Dim x, first, last As Integer


        ListViewDots.BeginUpdate()
        ListViewDots.Items.Clear()
        'dot
        first = CInt(Math.Max(0.1 * dpi / inch, 1))
        last = CInt(1.5 * dpi / inch)
        myItem = New ListViewItem(1.ToString("#0"))
        myItem.SubItems.Add((inch / dpi).ToString("#0.000"))
        ListViewDots.Items.Add(myItem)


        x = first
        'bis zu 10 0,1mm schritte, je 0,1mm eine Size
        If first = 1 Then
            For x = 2 To 15
                myItem = New ListViewItem(x.ToString("#0"))
                myItem.SubItems.Add(((x * inch) / dpi).ToString("#0.000"))
                ListViewDots.Items.Add(myItem)
            Next
        End If

        ' Steps by first while below last: if 0.1·dpi/inch were 3.0, first is 3 and last 45,
        ' giving rows 3, 6, … 42 after the 1-dot row.
        If first > 1 And first <= 10 Then
            While x < last
                myItem = New ListViewItem(x.ToString("#0"))
                myItem.SubItems.Add(((x * inch) / dpi).ToString("#0.000"))
                ListViewDots.Items.Add(myItem)
                '1 zu entsprechend der genauigkeit
                x = x + first
            End While

        End If

        ' Fifteen rows at x·0.1·dpi/inch dots; the length column gives the exact length of the
        ' rounded dot count, so it may differ slightly from x·0.1.
        If first > 10 Then
            For x = 1 To 15
                myItem = New ListViewItem(((x * 0.1 * dpi / inch).ToString("#0")))
                myItem.SubItems.Add(((Math.Round(x * 0.1 * dpi / inch) * inch / dpi).ToString("#0.000")))
                ListViewDots.Items.Add(myItem)
            Next
        End If

        'dot end
        'want selectes und lvheight berechnen
        ListViewDots.EndUpdate()
        ' Item 0 is the 1-dot row, so dgvDPI_CellValueChanged, which reads the selected row, sets
        ' the module width to one dot.
        If ListViewDots.Items.Count > 0 Then
            ListViewDots.Items(0).Selected = True
        End If
        lvHeight(ListViewDots)
    End Sub

    ''' <summary>
    ''' Two columns: a factor and the height derived from it.
    ''' </summary>
    Public Sub ListHeight()
        ListViewHeight.BeginUpdate()
        ListViewHeight.Padding = New Padding(0)
        ListViewHeight.Items.Clear()
        ListViewHeight.Columns.Clear()
        ListViewHeight.Columns.Add("factor")
        ListViewHeight.Columns(0).Text = My.Resources.CodeWidth.factor
        ListViewHeight.Columns.Add("height")
        ListViewHeight.Columns(1).Text = My.Resources.CodeWidth.height
        ListViewHeight.Columns(0).Width = 65
        ListViewHeight.Columns(1).Width = 65
        ListViewHeight.Width = 130
        ListViewHeight.EndUpdate()
    End Sub
    ''' <summary>
    ''' One row: factor xmodul / 0.33 and height 22.85 × factor. At 0.339 mm the factor is 1.0273,
    ''' shown 1.03, and the height 23.47.
    ''' </summary>
    Private Sub ListHeightFill()
        Dim myItem As ListViewItem
        Dim x As Double
        'Height

        x = xmodul / 0.33
        ListViewHeight.BeginUpdate()
        ListViewHeight.Items.Clear()
        myItem = New ListViewItem(x.ToString("#0.00"))
        myItem.SubItems.Add((22.85 * x).ToString("#0.00"))
        ListViewHeight.Items.Add(myItem)
        ListViewHeight.EndUpdate()
        lvHeight(ListViewHeight)
    End Sub

    ''' <summary>
    ''' DGVCodes mit den Code128-Werten befuellen, eine Spalte je Symbol,
    ''' in der zweiten Zeile Zeichen oder Bild des Steuerzeichens
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GridCodesFill()
        Dim mystrReplace(256) As String

        ' One column per symbol value, headed by its index; row 0 holds the values, and columns
        ' whose value has three digits get 35 px, others 28 px. Row 1 holds the character from
        ' Code128CodeChars, or a picture for start, code switch, FNC and SHIFT names; for those
        ' the cell is replaced by an image cell before its value is set, since a text cell cannot
        ' show an image. An empty value list leaves the grid empty.
        With DGVCodes
            .Rows.Clear()
            .Columns.Clear()
            If ModBarDraw.barCodeValues.Count > 0 Then
                For i = 0 To ModBarDraw.barCodeValues.Count - 1
                    .Columns.Add("col" + i.ToString, i.ToString)
                    .Columns(i).Width = 30
                    .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                Next i
                .Rows.Add()
                For i = 0 To ModBarDraw.barCodeValues.Count - 1
                    .Rows(0).Cells(i).Value = ModBarDraw.barCodeValues(i).ToString("#0")
                Next i
                For i = 0 To ModBarDraw.barCodeValues.Count - 1
                    If .Rows(0).Cells(i).Value.ToString.Length > 2 Then
                        .Columns(i).Width = 35
                    Else
                        .Columns(i).Width = 28
                    End If
                Next i
                .Rows.Add()
                Dim myStrings As List(Of String)
                myStrings = ModBarDraw.Code128CodeChars(ModBarDraw.barCodeValues)
                For i = 0 To myStrings.Count - 1
                    Select Case myStrings(i)
                        Case "Code A"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.codea
                        Case "Code B"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.codeb
                        Case "Code C"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.codec
                        Case "Start A"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.starta
                        Case "Start B"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.startb
                        Case "Start C"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.startc
                        Case "FNC1"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.fnc1
                        Case "FNC2"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.fnc2
                        Case "FNC3"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.fnc3
                        Case "FNC4"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.fnc4
                        Case "SHIFT"
                            .Rows(1).Cells(i) = New System.Windows.Forms.DataGridViewImageCell
                            .Rows(1).Cells(i).Value = My.Resources.Resources.shift
                        Case Else
                            .Rows(1).Cells(i).Value = myStrings(i)
                    End Select
                Next i
                ' Fits the header, both rows and a horizontal scroll bar for codes wider than the
                ' grid, plus 3 px.
                .Height = .ColumnHeadersHeight + .Rows(0).Height * 2 + SystemInformation.HorizontalScrollBarHeight + 3
            End If
        End With
    End Sub
    '
    'DPI grid was divided into row areas
    '0xDots per Inch
    '1xDot, 2xInch
    Private Sub dgvDPI_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
        Dim number As Double

        ' Only the dpi cell is checked; text that Double.TryParse rejects under the current
        ' culture keeps the cell in edit mode.
        If e.RowIndex = 0 And e.ColumnIndex = 1 Then
            If Not Double.TryParse(CType(e.FormattedValue, String), number) Then
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' A new dpi changes the size of one dot, so row 1 shows inch/dpi, the dot list is rebuilt and
    ''' xmodul becomes one dot. SetXModul writes it into dgvCode, whose handler refills the lists
    ''' and recalculates as well; the refills and BarCalc here run in any case.
    ''' </summary>
    Private Sub dgvDPI_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If e.RowIndex = 0 And e.ColumnIndex = 1 Then
            dpi = Convert.ToDouble(dgvDPI.Rows(0).Cells(1).Value)
            dgvDPI.Rows(1).Cells(1).Value = (inch / Convert.ToDouble(dgvDPI.Rows(0).Cells(1).Value)).ToString("#0.000")
            ListDotsFill()
            ' Rounded away from zero to 0.001 mm, so the module width is within 0.0005 mm of the
            ' exact dot size.
            xmodul = Math.Round(CDbl(ListViewDots.SelectedItems(0).SubItems(0).Text) * inch / dpi, 3, MidpointRounding.AwayFromZero)
            SetXModul()
            ListModulFill()
            ListXModulFill()
            BarCalc()
        End If
    End Sub
    Private Sub dgvDPI_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDPI.CellEndEdit

    End Sub

    ''' <summary>
    ''' Header painter shared by all four lists: label colours and a fixed 8 pt font, independent of
    ''' fontlabel.
    ''' </summary>
    Private Sub listView_DrawColumnHeader(sender As Object, e As DrawListViewColumnHeaderEventArgs) Handles ListViewModuls.DrawColumnHeader, ListViewXModul.DrawColumnHeader, ListViewDots.DrawColumnHeader, ListViewHeight.DrawColumnHeader
        Dim myRect As Rectangle = New Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
        Dim mybrush As New SolidBrush(myColor.LabelBackColor)
        e.Graphics.FillRectangle(mybrush, myRect)
        mybrush.Dispose()
        TextRenderer.DrawText(e.Graphics, e.Header.Text, myColor.Font8, myRect, myColor.LabelForeColor)
    End Sub
    Private Sub ListView_DrawItem(sender As Object, e As DrawListViewItemEventArgs) Handles ListViewModuls.DrawItem, ListViewXModul.DrawItem, ListViewDots.DrawItem

    End Sub
    ''' <summary>
    ''' Alternates panel colour and light grey by row index and right-aligns the text 13 px from the
    ''' cell's right edge.
    ''' </summary>
    Private Sub ListViewXModul_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListViewXModul.DrawSubItem
        Dim mybrush As Brush
        If e.ItemIndex Mod 2 = 0 Then
            mybrush = New SolidBrush(myColor.PanelBackColor)
        Else
            mybrush = New SolidBrush(myColor.db_lightgray)
        End If
        e.Graphics.FillRectangle(mybrush, e.Bounds)
        mybrush.Dispose()
        Dim mysize As SizeF = TextRenderer.MeasureText(e.SubItem.Text, fontlabel)
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, fontlabel, New Point(CInt(e.Bounds.Left + e.Bounds.Width - mysize.Width - 13), e.Bounds.Top), Color.Black)
    End Sub
    Private Sub ListViewModuls_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListViewModuls.DrawSubItem
        Dim mybrush As Brush
        Dim mysize As SizeF
        Dim myFont As Font = fontlabel
        If e.Item.Selected Then
            myFont = fontlabelbold
            e.Graphics.FillRectangle(Brushes.LightSkyBlue, e.Bounds)
        Else
            If e.ItemIndex Mod 2 = 0 Then
                mybrush = New SolidBrush(myColor.PanelBackColor)
            Else
                mybrush = New SolidBrush(myColor.db_lightgray)
            End If
            e.Graphics.FillRectangle(mybrush, e.Bounds)
            mybrush.Dispose()
        End If
        'Abweichung in mm unter 0,01 gruen markieren
        If e.ColumnIndex = 6 AndAlso Convert.ToDouble(e.SubItem.Text) < 0.01 Then
            mybrush = New SolidBrush(myColor.db_green)
            e.Graphics.FillRectangle(mybrush, e.Bounds)
            mybrush.Dispose()
        End If
        mysize = TextRenderer.MeasureText(e.SubItem.Text, myFont)
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, myFont, New Point(CInt(e.Bounds.Left + e.Bounds.Width - mysize.Width - 13), e.Bounds.Top), myColor.PanelForeColor)
    End Sub
    ''' <summary>
    ''' The bold font is built from the list's own font, which PanelPrinterDraw may have shrunk,
    ''' once per selected subitem, and disposed after drawing.
    ''' </summary>
    Private Sub ListViewDots_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListViewDots.DrawSubItem
        Dim mybrush As Brush
        Dim mysize As SizeF
        Dim myFont As Font = ListViewDots.Font
        If e.Item.Selected Then
            myFont = New Font(myFont.Name, myFont.SizeInPoints, FontStyle.Bold)
            e.Graphics.FillRectangle(Brushes.LightSkyBlue, e.Bounds)
        Else
            If e.ItemIndex Mod 2 = 0 Then
                mybrush = New SolidBrush(myColor.PanelBackColor)
            Else
                mybrush = New SolidBrush(myColor.db_lightgray)
            End If
            e.Graphics.FillRectangle(mybrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            mybrush.Dispose()
        End If
        mysize = TextRenderer.MeasureText(e.SubItem.Text, myFont)
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, myFont, New Point(CInt(e.Bounds.Left + e.Bounds.Width - mysize.Width - 13), e.Bounds.Top), Color.Black)
        If e.Item.Selected Then myFont.Dispose()
    End Sub
    ''' <summary>
    ''' Plain panel background with the text centred in the cell.
    ''' </summary>
    Private Sub ListViewHeight_DrawSubItem(sender As Object, e As DrawListViewSubItemEventArgs) Handles ListViewHeight.DrawSubItem
        Dim mybrush As Brush = New SolidBrush(myColor.PanelBackColor)
        e.Graphics.FillRectangle(mybrush, e.Bounds)
        mybrush.Dispose()
        Dim mysize As SizeF = TextRenderer.MeasureText(e.SubItem.Text, fontlabel)
        TextRenderer.DrawText(e.Graphics, e.SubItem.Text, fontlabel, New Point(CInt(e.Bounds.Left + (e.Bounds.Width - mysize.Width) / 2), e.Bounds.Top), Color.Black)
    End Sub

    ''' <summary>
    ''' Turns the clicked dot count into a module width, count·inch/dpi rounded to 0.001 mm;
    ''' SetXModul writes it into dgvCode, whose handler recalculates. Without exactly one selected
    ''' row nothing changes.
    ''' </summary>
    Private Sub ListViewDots_Click(sender As Object, e As EventArgs) Handles ListViewDots.Click
        If ListViewDots.SelectedItems.Count = 1 Then
            'gefundenen Wert in Codegrid uebernehmen
            xmodul = Math.Round(CDbl(ListViewDots.SelectedItems(0).SubItems(0).Text) * inch / dpi, 3, MidpointRounding.AwayFromZero)
            SetXModul()
        End If
    End Sub
    ''' <summary>
    ''' For ITF and Code 39 the clicked ratio text goes into the ratio cell;
    ''' dgvCode_CellValueChanged parses it, refills the list around it and recalculates. For EAN-13
    ''' and Code 128 the rows are element widths, so a click changes nothing.
    ''' </summary>
    Private Sub ListViewModuls_Click(sender As Object, e As EventArgs) Handles ListViewModuls.Click
        Select Case CodeWidthState
            Case CodeWidthView.ITF, CodeWidthView.Code39
                If ListViewModuls.SelectedItems.Count = 1 Then
                    dgvCode.Rows(CodeGridRow1D.Ratio).Cells(1).Value = ListViewModuls.SelectedItems(0).SubItems(0).Text
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Moves the ratio window by 0.1 per wheel event without changing ratio; only the sign of
    ''' myMove counts. Turning down raises the centre, turning up lowers it, and a step is taken
    ''' only if the new centre stays within ratioMin to ratioMax.
    ''' </summary>
    Private Sub ListViewModuls_MouseWheel(sender As Object, e As MouseEventArgs) Handles ListViewModuls.MouseWheel

        Dim myMove As Integer = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / 120)
        Select Case CodeWidthState
            Case CodeWidthView.ITF, CodeWidthView.Code39
                'ein schritt nach oben
                If myMove < 0 AndAlso ratioCenter + 0.1 <= ratioMax Then SingleListModulFill(ratioCenter + 0.1)
                If myMove > 0 AndAlso ratioCenter - 0.1 >= ratioMin Then SingleListModulFill(ratioCenter - 0.1)
        End Select

    End Sub

    ''' <summary>
    ''' Draws three arrows below lblBarWidth for left quiet zone, bars and right quiet zone, each as
    ''' long as its share of the total. With the ITF defaults, a total of 36.7815 mm and a fitted
    ''' width of 400 px, the left arrow ends at 37 px and the bar arrow 326 px later, at 363 px.
    ''' </summary>
    Private Sub PanelCodeTop_Paint(sender As Object, e As PaintEventArgs) Handles PanelCodeTop.Paint
        'Pfeile fuer Ruhezone links, Balkenbreite und Ruhezone rechts ueber dem Barcode zeichnen
        If PictureBox1.Image IsNot Nothing Then
            Dim myRatioWidth As Double
            Dim myRatioHeight As Double
            Dim myRatioMax As Double
            Dim myTop, myLeft, myRight As Integer
            Dim mybrush As Brush
            Dim mypen As Pen
            'Positionen Detailliert anpassen
            myRatioWidth = CDbl(PictureBox1.Image.Width / PictureBox1.ClientSize.Width)
            myRatioHeight = CDbl(PictureBox1.Image.Height / PictureBox1.ClientSize.Height)
            myRatioMax = Math.Max(myRatioWidth, myRatioHeight)
            Dim mysize As Size = New Size(CInt(PictureBox1.Image.Width / myRatioMax), CInt(PictureBox1.Image.Height / myRatioMax))
            mybrush = New SolidBrush(myColor.db_darkgray)
            mypen = New Pen(mybrush, 2)
            Dim mycap As New Drawing2D.AdjustableArrowCap(6, 4, True)
            mypen.StartCap = Drawing2D.LineCap.Custom
            mypen.CustomStartCap = mycap
            mypen.EndCap = Drawing2D.LineCap.Custom
            mypen.CustomEndCap = mycap
            'right boarder below label
            myTop = lblBarWidth.Top + lblBarWidth.Height + 10
            ' With all three widths zero the shares would divide by zero, so nothing is drawn.
            If QZL <> 0 Or QZR <> 0 Or BarWidth <> 0 Then
                'left
                myLeft = CInt((PanelCodeTop.Width - mysize.Width) / 2)
                myRight = CInt(myLeft + mysize.Width * (QZL) / (QZL + BarWidth + QZR))
                e.Graphics.DrawLine(mypen, myLeft, myTop, myRight, myTop)
                'bar
                myLeft = myRight
                myRight = CInt(myLeft + mysize.Width * BarWidth / (QZL + BarWidth + QZR))
                e.Graphics.DrawLine(mypen, myLeft, myTop, myRight, myTop)
                'right
                myLeft = myRight
                myRight = CInt(myLeft + mysize.Width * QZR / (QZL + BarWidth + QZR))
                e.Graphics.DrawLine(mypen, myLeft, myTop, myRight, myTop)
            End If
            mypen.Dispose()
            mycap.Dispose()
            mybrush.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Draws one arrow from the left edge of the fitted image to lblCodeLength and a second from
    ''' the label to the mirrored right edge, both at the label's vertical middle. myPen carries the
    ''' head at its start and myPen2 at its end, so both heads point outward.
    ''' </summary>
    Private Sub PanelCodeBottom_Paint(sender As Object, e As PaintEventArgs) Handles PanelCodeBottom.Paint

        If PictureBox1.Image IsNot Nothing Then
            Dim myRatioWidth As Double
            Dim myRatioHeight As Double
            Dim myRatio As Double
            Dim myTop As Integer
            Dim myLeft As Integer
            Dim myRight As Integer
            Dim mybrush As Brush
            Dim myPen As Pen
            Dim myPen2 As Pen

            'Positionen Detailliert anpassen
            myRatioWidth = CDbl(PictureBox1.Image.Width / PictureBox1.ClientSize.Width)
            myRatioHeight = CDbl(PictureBox1.Image.Height / PictureBox1.ClientSize.Height)
            myRatio = Math.Max(myRatioWidth, myRatioHeight)
            Dim mysize As Size = New Size(CInt(PictureBox1.Image.Width / myRatio), CInt(PictureBox1.Image.Height / myRatio))

            'left boarder in middle of label CodeLength
            mybrush = New SolidBrush(myColor.db_darkgray)
            myPen = New Pen(myColor.db_darkgray, 2)
            Dim mycap As New Drawing2D.AdjustableArrowCap(6, 4, True)
            myPen.StartCap = Drawing2D.LineCap.Custom
            myPen.CustomStartCap = mycap
            myPen2 = New Pen(myColor.db_darkgray, 2)
            myPen2.EndCap = Drawing2D.LineCap.Custom
            myPen2.CustomEndCap = mycap

            myTop = CInt((lblCodeLength.Height) / 2 + lblCodeLength.Top)
            myLeft = CInt((PanelCodeBottom.Width - mysize.Width) / 2)
            myRight = PanelCodeBottom.Width - myLeft - 1
            e.Graphics.DrawLine(myPen, myLeft, myTop, lblCodeLength.Left, myTop)
            e.Graphics.DrawLine(myPen2, lblCodeLength.Left + lblCodeLength.Width, myTop, myRight, myTop)
            myPen.Dispose()
            myPen2.Dispose()
            mycap.Dispose()
            mybrush.Dispose()

        End If

    End Sub
    ''' <summary>
    ''' Draws six lines at rows top − 3 to top + 3, leaving top itself out, each ending at left +
    ''' len and starting 6, 4 or 2 px in, so their left ends form a point toward left.
    ''' </summary>
    Public Sub TriangleLeftDraw(ByVal gfx As Graphics, ByVal p As Pen, ByVal left As Integer, ByVal top As Integer, ByVal len As Integer)

        gfx.DrawLine(p, left + 6, top - 3, left + len, top - 3)
        gfx.DrawLine(p, left + 4, top - 2, left + len, top - 2)
        gfx.DrawLine(p, left + 2, top - 1, left + len, top - 1)
        gfx.DrawLine(p, left + 2, top + 1, left + len, top + 1)
        gfx.DrawLine(p, left + 4, top + 2, left + len, top + 2)
        gfx.DrawLine(p, left + 6, top + 3, left + len, top + 3)

    End Sub
    '
    Public Sub TriangleRightDraw(ByVal gfx As Graphics, ByVal p As Pen, ByVal right As Integer, ByVal top As Integer, ByVal len As Integer)

        ' Six short lines starting at right − len, 1, 3 and 5 px long from the outer rows inward,
        ' forming a wedge that is widest beside top.
        gfx.DrawLine(p, right - len, top - 3, right - len + 1, top - 3)
        gfx.DrawLine(p, right - len, top - 2, right - len + 3, top - 2)
        gfx.DrawLine(p, right - len, top - 1, right - len + 5, top - 1)
        gfx.DrawLine(p, right - len, top + 1, right - len + 5, top + 1)
        gfx.DrawLine(p, right - len, top + 2, right - len + 3, top + 2)
        gfx.DrawLine(p, right - len, top + 3, right - len + 1, top + 3)

    End Sub

    ''' <summary>
    ''' Frames the label with a 5 px pen in its ForeColor, so the green or red that lblSuited sets
    ''' also colours the frame.
    ''' </summary>
    Private Sub lblSuited1_Paint(sender As Object, e As PaintEventArgs) Handles lblSuited1.Paint
        Dim mybrush As Brush = New SolidBrush(lblSuited1.ForeColor)
        Dim myPen As Pen = New Pen(mybrush, 5)
        e.Graphics.DrawRectangle(myPen, 0, 0, lblSuited1.Width, lblSuited1.Height)
        myPen.Dispose()
        mybrush.Dispose()
    End Sub
    ''' <summary>
    ''' Shows the preview again whenever the form is not minimized.
    ''' </summary>
    Private Sub FormCodeWidth_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            PictureBox1.Visible = True
        End If
    End Sub

#Region "globales für NEU dgvDPI"

    ''' <summary>
    ''' Any selection or click collapses the selection and moves focus to dgvCode, so the help text
    ''' cannot stay selected and key input goes to the parameter grid.
    ''' </summary>
    Private Sub RichTextBox1_SelectionChanged(sender As Object, e As EventArgs) Handles RichTextBox1.SelectionChanged, RichTextBox1.Click, RichTextBox1.DoubleClick
        Me.RichTextBox1.SelectionLength = 0
        'enterfocus
        dgvCode.Focus()
    End Sub
    ''' <summary>
    ''' Forces the current cell back to column 1, row 0, the one editable cell; setting CurrentCell
    ''' raises this event again, which then finds the right cell and does nothing.
    ''' </summary>
    Private Sub dgvDPI_SelectionChanged(sender As Object, e As EventArgs) Handles dgvDPI.SelectionChanged
        If dgvDPI.CurrentCell.ColumnIndex <> 1 Or dgvDPI.CurrentCell.RowIndex <> 0 Then
            dgvDPI.CurrentCell.Selected = False
            dgvDPI.CurrentCell = dgvDPI(1, 0)
        End If
    End Sub
#End Region
End Class
