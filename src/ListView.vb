' Provides three ListView helpers: a comparer that orders items by a date shown in one subitem
' column, a double-buffered ListView, and a ListView that raises ColumnHeaderMouse when the mouse
' moves within its top 20 pixels.
Imports System.Windows.Forms
Imports System.Globalization
''' <summary>
''' Assign it to ListView.ListViewItemSorter and set SortColumn and Order before sorting; while
''' Order is None, every pair compares equal.
''' </summary>
Public Class ListViewColumnDateSorter
    Implements IComparer

    Private ColumnToSort As Integer
    Private OrderOfSort As SortOrder
    Private ObjectCompare As CaseInsensitiveComparer

    Public Sub New()
        Me.ColumnToSort = 0
        Me.OrderOfSort = SortOrder.None
        Me.ObjectCompare = New CaseInsensitiveComparer()
    End Sub

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim compareResult As Integer
        Dim listviewX, listviewY As ListViewItem

        listviewX = CType(x, ListViewItem)
        listviewY = CType(y, ListViewItem)

        Dim Datex As Date
        Dim Datey As Date

        ' Text that fails to parse in the current culture leaves the date at Date.MinValue, so
        ' such items sort before every real date in ascending order.
        Date.TryParse(listviewX.SubItems(ColumnToSort).Text, CultureInfo.CurrentCulture, DateTimeStyles.None, Datex)
        Date.TryParse(listviewY.SubItems(ColumnToSort).Text, CultureInfo.CurrentCulture, DateTimeStyles.None, Datey)
        compareResult = 0

        If Date.Compare(Datex, Datey) < 0 Then compareResult = -1
        If Date.Compare(Datex, Datey) > 0 Then compareResult = 1

        ' Determine whether the sort order is descending.
        If (OrderOfSort = SortOrder.Ascending) Then
            ' Return the result of the comparison.
            Return compareResult
        ElseIf (OrderOfSort = SortOrder.Descending) Then
            ' Invert the result of the comparison.
            Return (-compareResult)
        Else
            ' Return '0' to indicate that they are equal.
            Return 0
        End If
    End Function

    Public Property SortColumn() As Integer
        Set(ByVal Value As Integer)
            ColumnToSort = Value
        End Set
        Get
            Return ColumnToSort
        End Get
    End Property

    Public Property Order() As SortOrder
        Set(ByVal Value As SortOrder)
            OrderOfSort = Value
        End Set
        Get
            Return OrderOfSort
        End Get
    End Property

End Class

Public Class ListViewDoubleBuffered
    Inherits ListView


    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class

Public Class ListViewH
    Inherits System.Windows.Forms.ListView

    Const WM_MOUSEMOVE As Integer = &H200
    Dim XPos As Integer
    Dim YPos As Integer
    Dim e As Windows.Forms.MouseEventArgs

    Protected Overrides Sub WndProc(ByRef m As Windows.Forms.Message)
        MyBase.WndProc(m)


        If m.Msg = WM_MOUSEMOVE Then

            ' The low 16 bits of lParam hold x and the high part holds y, both relative to the
            ' client area; e.g. lParam &HA0005 gives x 5 and y 10.
            XPos = m.LParam.ToInt32 And &HFFFF
            YPos = CInt(m.LParam.ToInt32 / &H10000)

            e = New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.None, 0, XPos, YPos, 0)

            ' The top 20 pixels are treated as the column header band; the base handler has
            ' already run, so this only adds the event.
            If YPos < 20 Then
                OnColumnHeaderMouse(e)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Declared as EventHandler, so handlers receive a MouseEventArgs typed as EventArgs and must
    ''' cast it to read X and Y.
    ''' </summary>
    Public Event ColumnHeaderMouse As EventHandler

    Protected Overridable Sub OnColumnHeaderMouse(ByVal e As Windows.Forms.MouseEventArgs)
        RaiseEvent ColumnHeaderMouse(Me, e)
    End Sub

End Class
