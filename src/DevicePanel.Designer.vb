<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DevicePanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DevicePanel))
        Me.Station = New System.Windows.Forms.Label()
        Me.DeviceName = New System.Windows.Forms.Label()
        Me.Manufacturer = New System.Windows.Forms.Label()
        Me.Devicetyp = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Reports = New System.Windows.Forms.Label()
        Me.Deviceseries = New System.Windows.Forms.Label()
        Me.DevicePicture = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Serial = New System.Windows.Forms.Label()
        Me.LastCal = New System.Windows.Forms.Label()
        Me.NextService = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Software = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lastSync = New System.Windows.Forms.Label()
        Me.PanelSurface = New System.Windows.Forms.Panel()
        Me.UserPicture = New System.Windows.Forms.PictureBox()
        CType(Me.DevicePicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSurface.SuspendLayout()
        CType(Me.UserPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Station
        '
        Me.Station.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Station, "Station")
        Me.Station.ForeColor = System.Drawing.Color.DimGray
        Me.Station.Name = "Station"
        '
        'DeviceName
        '
        Me.DeviceName.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.DeviceName, "DeviceName")
        Me.DeviceName.ForeColor = System.Drawing.Color.DimGray
        Me.DeviceName.Name = "DeviceName"
        '
        'Manufacturer
        '
        Me.Manufacturer.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Manufacturer, "Manufacturer")
        Me.Manufacturer.ForeColor = System.Drawing.Color.DimGray
        Me.Manufacturer.Name = "Manufacturer"
        '
        'Devicetyp
        '
        Me.Devicetyp.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Devicetyp, "Devicetyp")
        Me.Devicetyp.ForeColor = System.Drawing.Color.DimGray
        Me.Devicetyp.Name = "Devicetyp"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'Reports
        '
        Me.Reports.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Reports, "Reports")
        Me.Reports.ForeColor = System.Drawing.Color.DimGray
        Me.Reports.Name = "Reports"
        '
        'Deviceseries
        '
        Me.Deviceseries.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Deviceseries, "Deviceseries")
        Me.Deviceseries.ForeColor = System.Drawing.Color.DimGray
        Me.Deviceseries.Name = "Deviceseries"
        '
        'DevicePicture
        '
        Me.DevicePicture.BackColor = System.Drawing.Color.Transparent
        Me.DevicePicture.Image = My.Resources.Resources.lvs9580
        resources.ApplyResources(Me.DevicePicture, "DevicePicture")
        Me.DevicePicture.Name = "DevicePicture"
        Me.DevicePicture.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.DimGray
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.DimGray
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.DimGray
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.DimGray
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.DimGray
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.DimGray
        Me.Label7.Name = "Label7"
        '
        'Serial
        '
        Me.Serial.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Serial, "Serial")
        Me.Serial.ForeColor = System.Drawing.Color.DimGray
        Me.Serial.Name = "Serial"
        '
        'LastCal
        '
        Me.LastCal.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LastCal, "LastCal")
        Me.LastCal.ForeColor = System.Drawing.Color.DimGray
        Me.LastCal.Name = "LastCal"
        '
        'NextService
        '
        Me.NextService.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.NextService, "NextService")
        Me.NextService.ForeColor = System.Drawing.Color.DimGray
        Me.NextService.Name = "NextService"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Software
        '
        Me.Software.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Software, "Software")
        Me.Software.ForeColor = System.Drawing.Color.DimGray
        Me.Software.Name = "Software"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.DimGray
        Me.Label8.Name = "Label8"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Name = "Label1"
        '
        'lastSync
        '
        Me.lastSync.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lastSync, "lastSync")
        Me.lastSync.ForeColor = System.Drawing.Color.DimGray
        Me.lastSync.Name = "lastSync"
        '
        'PanelSurface
        '
        Me.PanelSurface.BackColor = System.Drawing.Color.LightGray
        Me.PanelSurface.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelSurface.Controls.Add(Me.UserPicture)
        Me.PanelSurface.Controls.Add(Me.Devicetyp)
        Me.PanelSurface.Controls.Add(Me.Manufacturer)
        Me.PanelSurface.Controls.Add(Me.lastSync)
        Me.PanelSurface.Controls.Add(Me.Station)
        Me.PanelSurface.Controls.Add(Me.Label1)
        Me.PanelSurface.Controls.Add(Me.DeviceName)
        Me.PanelSurface.Controls.Add(Me.Panel3)
        Me.PanelSurface.Controls.Add(Me.Reports)
        Me.PanelSurface.Controls.Add(Me.ProgressBar1)
        Me.PanelSurface.Controls.Add(Me.Deviceseries)
        Me.PanelSurface.Controls.Add(Me.Software)
        Me.PanelSurface.Controls.Add(Me.DevicePicture)
        Me.PanelSurface.Controls.Add(Me.Label8)
        Me.PanelSurface.Controls.Add(Me.Label2)
        Me.PanelSurface.Controls.Add(Me.Panel2)
        Me.PanelSurface.Controls.Add(Me.Label3)
        Me.PanelSurface.Controls.Add(Me.Panel1)
        Me.PanelSurface.Controls.Add(Me.Label4)
        Me.PanelSurface.Controls.Add(Me.NextService)
        Me.PanelSurface.Controls.Add(Me.Label5)
        Me.PanelSurface.Controls.Add(Me.LastCal)
        Me.PanelSurface.Controls.Add(Me.Label6)
        Me.PanelSurface.Controls.Add(Me.Serial)
        Me.PanelSurface.Controls.Add(Me.Label7)
        resources.ApplyResources(Me.PanelSurface, "PanelSurface")
        Me.PanelSurface.Name = "PanelSurface"
        '
        'UserPicture
        '
        resources.ApplyResources(Me.UserPicture, "UserPicture")
        Me.UserPicture.Image = My.Resources.Resources.user16
        Me.UserPicture.Name = "UserPicture"
        Me.UserPicture.TabStop = False
        '
        'DevicePanel
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelSurface)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Name = "DevicePanel"
        CType(Me.DevicePicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSurface.ResumeLayout(False)
        Me.PanelSurface.PerformLayout()
        CType(Me.UserPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Station As Label
    Friend WithEvents DeviceName As Label
    Friend WithEvents Manufacturer As Label
    Friend WithEvents Devicetyp As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Reports As Label
    Friend WithEvents Deviceseries As Label
    Friend WithEvents DevicePicture As PictureBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Serial As Label
    Friend WithEvents LastCal As Label
    Friend WithEvents NextService As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Software As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents lastSync As Label
    Friend WithEvents PanelSurface As Panel
    Friend WithEvents UserPicture As PictureBox
End Class
