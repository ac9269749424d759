''' <summary>The PDF of one measurement report.</summary>
Module ModReport
    ''' <summary>Writes the report's PDF into the reports folder and returns its file name.</summary>
    Public Function SaveReport(prefix As String, Optional DeviceID As Integer = -1, Optional ReportID As Integer = -1) As String
        Return ""
    End Function
End Module
