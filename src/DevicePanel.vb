''' <summary>
''' A user control that shows one device's details and can be highlighted as selected. The Selected
''' property switches the highlight between the outer control and its inner surface panel. Clicks
''' and double-clicks on the surface or on any child label or picture are re-raised as the control's
''' own events, so a container handling DevicePanel events sees them wherever the user clicked.
''' SetForeColor recolors the text labels together. The public fields id, db and active hold
''' caller-set values and start at 0 and False.
''' </summary>
Public Class DevicePanel
    Inherits System.Windows.Forms.UserControl
    Public id As Integer
    Public db As Boolean
    Public active As Boolean
    Public _Selected As Boolean

    Public Sub New()
        InitializeComponent()
        id = 0
        db = False
        active = False
        ' Assigning through the property instead of _Selected applies the unselected styling
        ' (transparent background, bordered surface) at construction.
        Selected = False
    End Sub

    <System.ComponentModel.Category("Behavior")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Description("State of control selected")>
    Public Property Selected As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value

            ' Borders alternate so exactly one shows: selected gives the outer control a gold
            ' background and border and removes the surface's border, and unselected reverses
            ' this.
            If _Selected Then
                Me.BackColor = Color.Gold
                Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                Me.PanelSurface.BorderStyle = Windows.Forms.BorderStyle.None
            Else
                Me.BackColor = Color.Transparent
                Me.BorderStyle = Windows.Forms.BorderStyle.None
                Me.PanelSurface.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            End If
        End Set
    End Property

    Private Sub Station_Click(sender As Object, e As EventArgs) Handles PanelSurface.Click, Station.Click, DeviceName.Click, Manufacturer.Click, Devicetyp.Click, ProgressBar1.Click, Reports.Click, Deviceseries.Click, DevicePicture.Click, Label2.Click, Label3.Click, Label4.Click, Label5.Click, Label6.Click, Label7.Click, Serial.Click, LastCal.Click, NextService.Click, Software.Click, Label8.Click, lastSync.Click, Label1.Click
        ' OnClick raises Click with the panel as sender, so handlers attached to DevicePanel.Click
        ' also receive clicks that landed on a child control.
        OnClick(e)
    End Sub

    Private Sub Station_DoubleClick(sender As Object, e As EventArgs) Handles PanelSurface.DoubleClick, Station.DoubleClick, DeviceName.DoubleClick, Manufacturer.DoubleClick, Devicetyp.DoubleClick, ProgressBar1.DoubleClick, Reports.DoubleClick, Deviceseries.DoubleClick, DevicePicture.DoubleClick, Label2.DoubleClick, Label3.DoubleClick, Label4.DoubleClick, Label5.DoubleClick, Label6.DoubleClick, Label7.DoubleClick, Serial.DoubleClick, LastCal.DoubleClick, NextService.DoubleClick, Software.DoubleClick, Label8.DoubleClick, lastSync.DoubleClick, Label1.DoubleClick
        ' Does the same for double-clicks, letting one DoubleClick handler on the panel cover
        ' every listed child.
        OnDoubleClick(e)
    End Sub

    ''' <summary>
    ''' Only the listed labels change color; PanelSurface, DevicePicture and ProgressBar1 keep their
    ''' own colors.
    ''' </summary>
    Public Sub SetForeColor(fg As Color)
        Manufacturer.ForeColor = fg
        Deviceseries.ForeColor = fg
        Devicetyp.ForeColor = fg
        Station.ForeColor = fg
        DeviceName.ForeColor = fg
        Reports.ForeColor = fg
        Serial.ForeColor = fg
        Software.ForeColor = fg
        NextService.ForeColor = fg
        LastCal.ForeColor = fg
        lastSync.ForeColor = fg
        Label1.ForeColor = fg
        Label2.ForeColor = fg
        Label3.ForeColor = fg
        Label4.ForeColor = fg
        Label5.ForeColor = fg
        Label6.ForeColor = fg
        Label7.ForeColor = fg
        Label8.ForeColor = fg
    End Sub
End Class
