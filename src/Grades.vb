''' <summary>
''' Tallies how many items fall under each AnsiGrade in a seven-slot array indexed by the grade
''' value; callers increment with Add or set counts through the default indexer, read totals from
''' Sum, and reset everything with Clear.
''' </summary>
Public Class Grades
    Private gc(6) As Integer

    Public Default Property Count(ByVal g As AnsiGrade) As Integer
        Get
            Return gc(g)
        End Get
        Set(value As Integer)
            gc(g) = value
        End Set
    End Property

    Public ReadOnly Property Sum(ByVal NR As Boolean) As Integer
        Get
            Sum = gc(AnsiGrade.G1) + gc(AnsiGrade.G2) + gc(AnsiGrade.G3) + gc(AnsiGrade.G4) + gc(AnsiGrade.G5)
            If NR Then Sum += gc(AnsiGrade.NR)
        End Get
    End Property

    Public Sub Add(ByVal g As AnsiGrade)
        gc(g) += 1
    End Sub

    Public Sub Clear()
        gc(AnsiGrade.G1) = 0
        gc(AnsiGrade.G2) = 0
        gc(AnsiGrade.G3) = 0
        gc(AnsiGrade.G4) = 0
        gc(AnsiGrade.G5) = 0
        gc(AnsiGrade.NR) = 0
    End Sub

End Class
