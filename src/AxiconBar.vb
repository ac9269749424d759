''' <summary>
''' Plain data holder for one bar: its position and width, plus three integer measures.
''' </summary>
Public Class AxiconBar
    Public Position As Double
    Public Width As Double
    Public Peak As Integer
    Public Worst As Integer
    Public Nonuniformity As Integer
End Class
