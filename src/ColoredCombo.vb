' ComboBox that draws a one-pixel border in its ForeColor after each normal paint.
#Region ""
Public Class ColoredCombo
    Inherits ComboBox

    Private Const WM_PAINT As Integer = 15
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Base painting runs first, so the border drawn afterwards stays on top.
        MyBase.WndProc(m)
        If m.Msg = WM_PAINT Then
            Using g As Graphics = Graphics.FromHwnd(Me.Handle)
                Using borderPen As Pen = New Pen(Me.ForeColor)
                    g.DrawRectangle(borderPen, 0, 0, Me.Width - 1, Me.Height - 1)
                End Using
            End Using
        End If
    End Sub
End Class
#End Region
