''' <summary>
''' A user control made of three labels on a panel that acts as one clickable, selectable tile.
''' Clicks on any child are raised as the control's own Click. When Grading is on, Selected colours
''' the panel red for true and green for false; with Grading off, it only stores the flag. Resizing
''' stretches the labels to full width and switches between a small and a large font layout at 80
''' pixels.
''' </summary>
Public Class GradePanel
    Private _BorderThickness As Integer
    Private _BorderColor As Color

    Private _ForeColor As Color
    Private _Selected As Boolean
    ''' <summary>
    ''' Defaults to off, so Selected changes no colours until Grading is set.
    ''' </summary>
    Private _grade As Boolean = False

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    <System.ComponentModel.Category("Appearance")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Description("Thickness of fixed border line")>
    Property BorderThickness() As Integer
        Get
            Return _BorderThickness
        End Get
        Set(ByVal value As Integer)
            _BorderThickness = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Description("Color of fixed border line")>
    Property BorderColor() As Color
        Get
            Return _BorderColor
        End Get
        Set(ByVal value As Color)
            _BorderColor = value
        End Set
    End Property

    <System.ComponentModel.Category("Appearance")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Description("foreground color of text")>
    Public Overrides Property ForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal value As Color)
            ' Pushing the value to each child label and the panel recolours the existing text
            ' immediately.
            _ForeColor = value
            lblClass.ForeColor = value
            lblCount.ForeColor = value
            lblPercent.ForeColor = value
            lblCount.ForeColor = value
            lblPercent.ForeColor = value
            Panel1.ForeColor = value
            MyBase.ForeColor = value
        End Set
    End Property
    <System.ComponentModel.Category("Behavior")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Description("State of control selected")>
    Property Selected() As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
            If _grade Then
                If _Selected Then
                    Panel1.BackColor = myColor.db_red
                Else
                    Panel1.BackColor = myColor.db_green
                End If
            End If
        End Set
    End Property

    <System.ComponentModel.Category("Behavior")>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Description("State of control selected")>
    Property Grading() As Boolean
        Get
            Return _grade
        End Get
        Set(ByVal value As Boolean)
            ' Setting Grading does not recolour anything; the panel colour only follows on the
            ' next Selected assignment.
            _grade = value
        End Set
    End Property

    Private Sub Controls_Click(sender As Object, e As EventArgs) Handles lblClass.Click, lblCount.Click, lblPercent.Click, Panel1.Click
        ' Calling OnClick lets Click handlers on this control fire whichever child was clicked.
        Me.OnClick(e)
    End Sub
    Protected Overrides Sub OnResize(ByVal e As EventArgs)

        MyBase.OnResize(e)

        lblClass.Width = Me.Width
        lblCount.Width = Me.Width
        lblPercent.Width = Me.Width
        ' Below 80 pixels the smaller fonts and tighter offsets (20, 38) apply; at exactly 80 or
        ' wider, the larger set (28, 54) applies.
        If Me.Width < 80 Then
            lblClass.Font = myColor.Font10
            lblCount.Font = myColor.Font10Bold
            lblPercent.Font = myColor.Font8
            lblCount.Top = 20
            lblPercent.Top = 38
        Else
            lblClass.Font = myColor.Font12
            lblCount.Font = myColor.Font12Bold
            lblPercent.Font = myColor.Font10
            lblCount.Top = 28
            lblPercent.Top = 54
        End If
        Panel1.Invalidate()

    End Sub

End Class
