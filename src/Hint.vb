''' <summary>
''' Holds one hint's key, plain text, tooltip, rich-text form and AnsiGrade, all set together by the
''' constructor and still writable afterward.
''' </summary>
Public Class Hint
    Public Property Key As String
    Public Property Text As String
    Public Property ToolTip As String
    Public Property Grade As AnsiGrade
    Public Property RtfText As String

    Public Sub New(ByVal Key As String, Text As String, ToolTip As String, Grade As AnsiGrade, RtfText As String)
        Me.Key = Key
        Me.Text = Text
        Me.ToolTip = ToolTip
        Me.Grade = Grade
        Me.RtfText = RtfText
    End Sub

End Class
