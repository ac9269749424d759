Imports System.Runtime.InteropServices

''' <summary>Windows API declarations and small helpers of the user interface.</summary>
Module ModWin32
    Private Const EM_SETRECT As Integer = &HB3

    <StructLayout(LayoutKind.Sequential)>
    Private Structure RECT
        Public Left, Top, Right, Bottom As Integer
    End Structure

    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (hWnd As IntPtr, msg As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (hWnd As IntPtr, msg As Integer, wParam As IntPtr, ByRef lParam As RECT) As IntPtr
    Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (hWnd As IntPtr, nIndex As Integer) As Integer
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (hWnd As IntPtr, nIndex As Integer, dwNewLong As Integer) As Integer
    Public Declare Function SetWindowPos Lib "user32" (hWnd As IntPtr, hWndInsertAfter As IntPtr, X As Integer, Y As Integer, cx As Integer, cy As Integer, uFlags As UInteger) As Boolean
    Public Declare Function ShowScrollBar Lib "user32" (hWnd As IntPtr, wBar As Integer, bShow As Boolean) As Boolean
    Public Declare Function FreeConsole Lib "kernel32" () As Boolean

    ''' <summary>Sets the inner margins of a text box through its formatting rectangle.</summary>
    Public Sub SetPadding(ctrl As TextBoxBase, padding As Padding)
        Dim r As New RECT With {.Left = padding.Left, .Top = padding.Top, .Right = ctrl.ClientSize.Width - padding.Right, .Bottom = ctrl.ClientSize.Height - padding.Bottom}
        SendMessage(ctrl.Handle, EM_SETRECT, IntPtr.Zero, r)
    End Sub

    ''' <summary>Sets the language of the resources and the culture of dates and numbers.</summary>
    Public Sub loadLang(lang As String, culture As String)
        Try
            Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(lang)
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
        Catch ex As Globalization.CultureNotFoundException
        End Try
    End Sub

    ''' <summary>
    ''' Opens a document with the program the system associates with it. Mono 6.8 does not hand a
    ''' file that is not executable on to xdg-open (Process.Start throws Win32Exception), so under Unix
    ''' xdg-open is then started directly.
    ''' </summary>
    Public Sub OpenDocument(file As String)
        Try
            Process.Start(file)
        Catch ex As System.ComponentModel.Win32Exception When Environment.OSVersion.Platform = PlatformID.Unix
            Process.Start(New ProcessStartInfo("xdg-open", """" & System.IO.Path.GetFullPath(file) & """") With {.UseShellExecute = False})
        End Try
    End Sub
End Module
