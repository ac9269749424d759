''' <summary>
''' A grid control that keeps keyboard and mouse focus away from read-only cells. Both key overrides
''' send Shift+Tab, Left and Up to PrevEdit, and Tab, Return, Right and Down to NextEdit. Those two
''' search the cells row by row and return the target through their ByRef arguments, and the caller
''' then moves CurrentCell there. WndProc decodes the point of each left click or double-click and
''' asks IsReadonlyCell whether it lands on a read-only cell. If it does, the message never reaches
''' the base grid, so that cell cannot be selected.
''' </summary>
Public Class RoDgv

    ''' <summary>
    ''' Standard Win32 message numbers compared against Message.Msg in WndProc.
    ''' </summary>
    Dim WM_LBUTTONDOWN As Integer = 513
    Dim WM_LBUTTONDBLCLK As Integer = 515
    ''' <summary>
    ''' WndProc compares WParam to this value for equality, so only a plain left click, with no
    ''' Shift or Ctrl flag set, is passed on.
    ''' </summary>
    Dim MK_LBUTTON As Integer = 1


    ''' <summary>
    ''' Looks first to the right in the current row, then scans each later row from column 0. With
    ''' three columns where column 1 is read-only: from (0,0) the result is (0,2), and from (0,2) it
    ''' is (1,0). On failure it returns False and row ends at RowCount.
    ''' </summary>
    Private Function NextEdit(ByRef row As Integer, ByRef col As Integer) As Boolean
        NextEdit = False
        For c As Integer = col + 1 To Me.ColumnCount - 1
            If Not Me.Rows(row).Cells(c).ReadOnly Then
                col = c
                NextEdit = True
                Exit For
            End If
        Next
        If Not NextEdit Then
            col = -1
            row = row + 1
            While row < Me.RowCount
                ' col starts at -1 and is increased before the test, so column 0 is checked first
                ' and the loop leaves once col reaches ColumnCount.
                While col < Me.ColumnCount
                    col = col + 1
                    If col < Me.ColumnCount AndAlso Not Me.Rows(row).Cells(col).ReadOnly Then
                        NextEdit = True
                        Exit While
                    End If
                End While
                If NextEdit Then Exit While
                row = row + 1
                col = -1
            End While
        End If
    End Function

    ''' <summary>
    ''' Mirror of NextEdit that scans leftward and upward, starting each earlier row at its last
    ''' column. On failure row ends at -1.
    ''' </summary>
    Private Function PrevEdit(ByRef row As Integer, ByRef col As Integer) As Boolean
        PrevEdit = False
        For c As Integer = col - 1 To 0 Step -1
            If Not Me.Rows(row).Cells(c).ReadOnly Then
                col = c
                PrevEdit = True
                Exit For
            End If
        Next
        If Not PrevEdit Then
            col = Me.ColumnCount - 1
            row = row - 1
            While row >= 0
                While col >= 0
                    If col < Me.ColumnCount AndAlso Not Me.Rows(row).Cells(col).ReadOnly Then
                        PrevEdit = True
                        Exit While
                    End If
                    col = col - 1
                End While
                If PrevEdit Then Exit While
                row = row - 1
                col = Me.ColumnCount - 1
            End While
        End If
    End Function

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        Dim kc As Keys = (keyData And Keys.KeyCode)
        If Me.CurrentCell Is Nothing Then Return MyBase.ProcessDialogKey(keyData)
        Dim r As Integer = Me.CurrentCell.RowIndex
        Dim c As Integer = Me.CurrentCell.ColumnIndex

        ' And binds tighter than OrElse, so Left or Up alone also count as moving backward.
        If (keyData And Keys.Shift) > 0 And kc = Keys.Tab OrElse kc = Keys.Left OrElse kc = Keys.Up Then
            If PrevEdit(r, c) Then
                ' If setting CurrentCell throws, the exception is swallowed and the key is still
                ' reported as handled.
                Try
                    Me.CurrentCell = Rows(r).Cells(c)
                Catch
                    Return True
                End Try
            Else
                ' With no editable cell in that direction, the pending edit is committed and the
                ' key is consumed without moving.
                Me.EndEdit()
                Return True
            End If
            Return True
        ElseIf kc = Keys.Tab OrElse kc = Keys.Return OrElse kc = Keys.Right OrElse kc = Keys.Down Then
            If NextEdit(r, c) Then
                Try
                    Me.CurrentCell = Rows(r).Cells(c)
                Catch
                    Return True
                End Try
            Else
                Me.EndEdit()
                Return True
            End If
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Handles the same keys when the grid is not editing. Here Modifiers must be exactly Shift,
    ''' and nothing is committed when no target exists.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        If Me.CurrentCell Is Nothing Then Return MyBase.ProcessDataGridViewKey(e)
        Dim r As Integer = Me.CurrentCell.RowIndex
        Dim c As Integer = Me.CurrentCell.ColumnIndex

        If e.Modifiers = Keys.Shift And e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Up Then
            If PrevEdit(r, c) Then
                Try
                    Me.CurrentCell = Rows(r).Cells(c)
                Catch
                    Return True
                End Try
            End If
            ' Returning True even when nothing moved keeps the base grid from running its own
            ' navigation for these keys.
            Return True
        ElseIf e.KeyCode = Keys.Tab OrElse e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Right OrElse e.KeyCode = Keys.Down Then
            If NextEdit(r, c) Then
                Try
                    Me.CurrentCell = Rows(r).Cells(c)
                Catch
                    Return True
                End Try
            End If
            Return True
        Else
            Return MyBase.ProcessDataGridViewKey(e)
        End If
    End Function

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_LBUTTONDOWN OrElse m.Msg = WM_LBUTTONDBLCLK Then ' Left mouse button down/Left Mouse Button DBLCLK
            If m.WParam.ToInt32 = MK_LBUTTON Then
                Dim tmp As Integer = m.LParam.ToInt32
                ' The low 16 bits hold x and the high bits hold y. For example, LParam 3276900
                ' gives x 100 and y 50.
                Dim xpos As Integer = tmp And 65535
                Dim ypos As Integer = tmp >> 16
                If Not IsReadonlyCell(xpos, ypos) Then
                    MyBase.WndProc(m)
                End If
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' Finds the displayed column and row containing the point, using only their visible
    ''' rectangles. A click on headers or empty space leaves c or r equal to the count, so the
    ''' result is False.
    ''' </summary>
    Private Function IsReadonlyCell(ByVal xpos As Integer, ByVal ypos As Integer) As Boolean
        Dim c As Integer = 0
        Do While (c < MyBase.ColumnCount)
            If MyBase.GetColumnDisplayRectangle(c, True).Contains(xpos, ypos) Then Exit Do
            c += 1
        Loop
        Dim r As Integer = 0
        Do While (r < MyBase.RowCount)
            If MyBase.GetRowDisplayRectangle(r, True).Contains(xpos, ypos) Then Exit Do
            r += 1
        Loop

        If (c < MyBase.ColumnCount) And (r < MyBase.RowCount) Then
            ' Item takes the column index first, then the row.
            If Me.Item(c, r).ReadOnly Then               'ReadOnly Cell
                Return True
            Else
                Return False                ' Cell not readonly
            End If
        Else            ' Column/Row not found. 
            Return False
        End If
    End Function

End Class
