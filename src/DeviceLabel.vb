''' <summary>
''' A Label that starts with a tick image aligned bottom-right.
''' </summary>
Public Class DeviceLabel
    Inherits Label

    Public Sub New()
        MyBase.New
        Me.Image = My.Resources.tick_white
        Me.ImageAlign = ContentAlignment.BottomRight
    End Sub
End Class
