Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

''' <summary>State and helpers shared by the PDF reports: one document, its current page and graphics, fonts and borders in points.</summary>
Module ModPdf
    Private FontsReady As Boolean = SetFontResolver()

    Public document As PdfDocument
    Public page As PdfPage
    Public gfx As XGraphics
    Public pen As XPen
    Public LineHeight As Double = 11.33332
    Public XPos, YPos As Double
    Public FooterTop As Double
    Public BorderLeft As Double = 56.6666
    Public BorderRight As Double = 42.5
    Public BorderTop As Double = 56.6666
    Public BorderBottom As Double = 42.5

    Public fontHeader2 As New XFont(myColor.Fontname, 12)
    Public fontHeader2bold As New XFont(myColor.Fontname, 12, XFontStyleEx.Bold)
    Public fontHeaderBold As New XFont(myColor.Fontname, 14, XFontStyleEx.Bold)
    Public fontDetail As New XFont(myColor.Fontname, 9)
    Public fontDetailbold As New XFont(myColor.Fontname, 9, XFontStyleEx.Bold)
    Public fontCaption As New XFont(myColor.Fontname, 9, XFontStyleEx.Bold)
    Public fontsmall As New XFont(myColor.Fontname, 7)

    ''' <summary>Lines that text needs at the given width beyond the first; 0 when it fits on one.</summary>
    Public Function SplitTxt(text As String, font As XFont, width As Double) As Integer
        Dim measure As XGraphics = XGraphics.CreateMeasureContext(New XSize(10000, 1000), XGraphicsUnit.Point, XPageDirection.Downwards)
        Dim w As Double = measure.MeasureString(text, font).Width
        If w <= width Then Return 0
        Return CInt(Math.Ceiling(w / width)) - 1
    End Function

    ''' <summary>Stamps "page i/n" under the footer line of every page of document.</summary>
    Public Sub PrintCounter()
        For i As Integer = 0 To document.PageCount - 1
            Dim p As PdfPage = document.Pages(i)
            Using g As XGraphics = XGraphics.FromPdfPage(p, XGraphicsPdfPageOptions.Append)
                g.DrawString(My.Resources.page & " " & (i + 1).ToString & "/" & document.PageCount.ToString, fontDetail, XBrushes.Black, New XRect(0, p.Height.Point - BorderBottom + 2.83333, p.Width.Point, BorderBottom - 2), XStringFormats.TopCenter)
            End Using
        Next
    End Sub

    ''' <summary>An image of System.Drawing as an XImage, through a PNG stream.</summary>
    Public Function ToXImage(img As Image) As XImage
        Dim ms As New System.IO.MemoryStream
        img.Save(ms, Imaging.ImageFormat.Png)
        ms.Position = 0
        Return XImage.FromStream(ms)
    End Function

    Private Function SetFontResolver() As Boolean
        If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New FileFontResolver
        Return True
    End Function

    ''' <summary>Every font family from the DejaVu Sans files of the system, or Arial under Windows.</summary>
    Private Class FileFontResolver
        Implements IFontResolver

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(If(bold Or italic, If(bold, "B", "") & If(italic, "I", ""), "R"))
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Dim files As String() = {"DejaVuSans.ttf", "DejaVuSans-Bold.ttf", "DejaVuSans-Oblique.ttf", "DejaVuSans-BoldOblique.ttf"}
            Dim winfiles As String() = {"arial.ttf", "arialbd.ttf", "ariali.ttf", "arialbi.ttf"}
            Dim i As Integer = Array.IndexOf({"R", "B", "I", "BI"}, faceName)
            Dim linux As String = System.IO.Path.Combine("/usr/share/fonts/truetype/dejavu", files(i))
            If System.IO.File.Exists(linux) Then Return System.IO.File.ReadAllBytes(linux)
            Return System.IO.File.ReadAllBytes(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Fonts), winfiles(i)))
        End Function
    End Class
End Module
