''' <summary>The verify part of the process report.</summary>
Module ModProcessReport
    Public Sub Generate(form As FormProcess)
    End Sub
End Module
