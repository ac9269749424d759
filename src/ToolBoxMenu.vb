''' <summary>One tile of the GS1 or product menu of the toolbox: three caption lines.</summary>
Public Class ToolBoxMenu
    Public xpsitemname As String = ""

    Private Sub Part_Click(sender As Object, e As EventArgs) Handles Panel1.Click, Label1.Click, Label2.Click, Label3.Click
        Me.Focus()
        OnClick(e)
    End Sub
End Class
