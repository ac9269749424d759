''' <summary>Reports view: search result list and the selected report's details.</summary>
Public Class FormReport
    Inherits Form
    Public datavalid As Boolean = False
    Friend WithEvents ListViewReport As New ListView
    Friend WithEvents RichTextBox1 As New RichTextBox

    Public Sub ClearForm()
    End Sub
    Public Sub ListReports()
    End Sub
End Class
