''' <summary>Barcode drawing for the code-width preview and the Code 128 encoding.</summary>
Module ModBarDraw
    Public barCodeValues As New List(Of Integer)

    Public Function Code128Encode(value As String) As List(Of Integer)
        Return New List(Of Integer)
    End Function
    Public Function Code128CodeChars(values As List(Of Integer)) As List(Of String)
        Return New List(Of String)
    End Function
    Public Function DrawBars2(sym As KnownSymbologies, value As String, dpi As Integer, xmodul As Double, ratio As Double, aspect As Double) As Bitmap
        Return Nothing
    End Function
    Public Function barimagecalc(sym As KnownSymbologies, width As Integer, height As Integer) As Image
        Return Nothing
    End Function
End Module
