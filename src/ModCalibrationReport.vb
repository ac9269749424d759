''' <summary>The calibration history of a device as PDF.</summary>
Module ModCalibrationReport
    Public Sub Generate(ByVal filename As String, DeviceID As Integer, DateFrom As Date, DateTo As Date)
    End Sub
End Module
