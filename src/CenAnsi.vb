''' <summary>
''' Tracks and formats letter grades A to F, plus NR. AnsiSet holds one flag per grade, and the
''' CenAnsi module keeps tally arrays indexed by AnsiGrade that every caller shares. GetGrade turns
''' a numeric score into a grade, and GradeAdd tallies it. GradeNumber, GradeString, GradeText,
''' GradeColor, GradeMin and GradeMax map a grade to its point value, label, color or score range.
''' </summary>
Public Class AnsiSet
    Public A As Boolean = False
    Public B As Boolean = False
    Public C As Boolean = False
    Public D As Boolean = False
    Public F As Boolean = False
    Public NR As Boolean = False
End Class

Module CenAnsi
    ''' <summary>
    ''' Each array has slots 0 to 6 and is indexed by AnsiGrade values; GradeCount holds the tally
    ''' for each grade.
    ''' </summary>
    Public GradeCount(6) As Integer
    Public GradeVerify(6) As Integer
    Public GradeValidate(6) As Integer
    Public GradeSum As Double
    Public MeasureErrorCount As Integer

    ''' <summary>
    ''' Module constructor that runs once before the module is first used, so the tallies start at
    ''' zero.
    ''' </summary>
    Sub New()
        GradeClear()
    End Sub
    ''' <summary>
    ''' Resets only GradeCount, one slot per grade; GradeVerify, GradeValidate, GradeSum and
    ''' MeasureErrorCount keep their values.
    ''' </summary>
    Sub GradeClear()
        GradeCount(AnsiGrade.A) = 0
        GradeCount(AnsiGrade.B) = 0
        GradeCount(AnsiGrade.C) = 0
        GradeCount(AnsiGrade.D) = 0
        GradeCount(AnsiGrade.F) = 0
        GradeCount(AnsiGrade.NR) = 0
    End Sub
    Sub GradeAdd(ByVal g As AnsiGrade)
        ' There is no range check: the grade is used directly as the array index, so it must lie
        ' within 0 to 6.
        GradeCount(g) += 1
    End Sub
    ''' <summary>
    ''' Gives the points for each grade, from 4 for A down to 0 for F; NR and any unlisted value
    ''' give -1, which keeps them apart from a real F.
    ''' </summary>
    Function GradeNumber(ByVal g As AnsiGrade) As Integer
        Select Case g
            Case AnsiGrade.A
                Return 4
            Case AnsiGrade.B
                Return 3
            Case AnsiGrade.C
                Return 2
            Case AnsiGrade.D
                Return 1
            Case AnsiGrade.F
                Return 0
            Case AnsiGrade.NR
                Return -1
            Case Else
                Return -1
        End Select
    End Function
    ''' <summary>
    ''' Returns the bare letter; NR and unknown values produce no text.
    ''' </summary>
    Function GradeString(ByVal g As AnsiGrade) As String
        Select Case g
            Case AnsiGrade.A
                Return "A"
            Case AnsiGrade.B
                Return "B"
            Case AnsiGrade.C
                Return "C"
            Case AnsiGrade.D
                Return "D"
            Case AnsiGrade.F
                Return "F"
            Case AnsiGrade.NR
                Return ""
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Same as GradeString but wrapped in parentheses, such as "(B)", for appending to other text.
    ''' </summary>
    Function GradeText(ByVal g As AnsiGrade) As String
        Select Case g
            Case AnsiGrade.A
                Return "(A)"
            Case AnsiGrade.B
                Return "(B)"
            Case AnsiGrade.C
                Return "(C)"
            Case AnsiGrade.D
                Return "(D)"
            Case AnsiGrade.F
                Return "(F)"
            Case AnsiGrade.NR
                Return ""
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Converts score d to a grade using the scheme chosen by v. Scheme 0 uses cutoffs at 3.5, 2.5,
    ''' 1.5 and 0.5, and scheme 1 uses whole-number cutoffs at 4, 3, 2 and 1. Cases are tested from
    ''' the top, so the first lower bound that matches wins. For d = 3.6, v = 0 gives A but v = 1
    ''' gives B; for d = 3.2 both give B. A negative d gives NR, and any v other than 0 or 1 falls
    ''' through to n, which is NR.
    ''' </summary>
    Function GetGrade(ByVal d As Double, ByVal v As Integer) As AnsiGrade
        Dim n As AnsiGrade = AnsiGrade.NR
        Select Case v
            Case 0
                Select Case d
                    Case Is >= 3.5
                        Return AnsiGrade.A
                    Case Is >= 2.5
                        Return AnsiGrade.B
                    Case Is >= 1.5
                        Return AnsiGrade.C
                    Case Is >= 0.5
                        Return AnsiGrade.D
                    Case Is >= 0.0
                        Return AnsiGrade.F
                    Case Else
                        Return AnsiGrade.NR
                End Select
            Case 1
                Select Case d
                    Case Is >= 4.0
                        Return AnsiGrade.A
                    Case Is >= 3.0
                        Return AnsiGrade.B
                    Case Is >= 2.0
                        Return AnsiGrade.C
                    Case Is >= 1.0
                        Return AnsiGrade.D
                    Case Is >= 0.0
                        Return AnsiGrade.F
                    Case Else
                        Return AnsiGrade.NR
                End Select
        End Select
        Return n
    End Function
    ''' <summary>
    ''' Lower bound of each grade's score range under the v = 0 scheme of GetGrade; NR and unknown
    ''' grades give 0.
    ''' </summary>
    Function GradeMin(ByVal g As AnsiGrade) As Double
        Select Case g
            Case AnsiGrade.A
                Return 3.5
            Case AnsiGrade.B
                Return 2.5
            Case AnsiGrade.C
                Return 1.5
            Case AnsiGrade.D
                Return 0.5
            Case AnsiGrade.F
                Return 0.0
            Case Else
                Return 0.0
        End Select
    End Function
    ''' <summary>
    ''' Upper bound that matches GradeMin, so adjacent grades share an edge: B spans 2.5 to 3.5. NR
    ''' and unknown grades give 0.
    ''' </summary>
    Function GradeMax(ByVal g As AnsiGrade) As Double
        Select Case g
            Case AnsiGrade.A
                Return 4.0
            Case AnsiGrade.B
                Return 3.5
            Case AnsiGrade.C
                Return 2.5
            Case AnsiGrade.D
                Return 1.5
            Case AnsiGrade.F
                Return 0.5
            Case Else
                Return 0.0
        End Select
    End Function
    ''' <summary>
    ''' Looks up the display color in myColor; NR and any unlisted grade use ColorE.
    ''' </summary>
    Function GradeColor(ByVal g As AnsiGrade) As Color
        Select Case g
            Case AnsiGrade.A
                Return myColor.ColorA
            Case AnsiGrade.B
                Return myColor.ColorB
            Case AnsiGrade.C
                Return myColor.ColorC
            Case AnsiGrade.D
                Return myColor.ColorD
            Case AnsiGrade.F
                Return myColor.ColorF
            Case Else
                Return myColor.ColorE
        End Select
    End Function
End Module
