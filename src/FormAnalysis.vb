''' <summary>Analyses view: chosen parameters of the reports over a period.</summary>
Public Class FormAnalysis
    Inherits Form
    Public datavalid As Boolean = False
    Public PDFReport As String = ""
    Public Sub Redraw()
    End Sub
    Public Sub SetParams()
    End Sub
    Public Sub ListReports()
    End Sub
    Public Sub ListLegend()
    End Sub
    Public Function Print() As String
        Return ""
    End Function
    Public Sub AnalyseShow(file As String)
    End Sub
End Class
