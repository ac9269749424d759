<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.PanelLeft = New System.Windows.Forms.Panel()
        Me.lblUsers = New System.Windows.Forms.Label()
        Me.lblDevices = New System.Windows.Forms.Label()
        Me.lblIni = New System.Windows.Forms.Label()
        Me.lblLicenses = New System.Windows.Forms.Label()
        Me.lblLog = New System.Windows.Forms.Label()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.lvSettings = New System.Windows.Forms.ListView()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.PanelLeft.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelLeft
        '
        Me.PanelLeft.Controls.Add(Me.lblUsers)
        Me.PanelLeft.Controls.Add(Me.lblDevices)
        Me.PanelLeft.Controls.Add(Me.lblIni)
        Me.PanelLeft.Controls.Add(Me.lblLicenses)
        Me.PanelLeft.Controls.Add(Me.lblLog)
        Me.PanelLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Size = New System.Drawing.Size(220, 600)
        '
        'lblUsers
        '
        Me.lblUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblUsers.Location = New System.Drawing.Point(5, 5)
        Me.lblUsers.Name = "lblUsers"
        Me.lblUsers.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblUsers.Size = New System.Drawing.Size(210, 40)
        Me.lblUsers.Tag = SettingsView.Users
        Me.lblUsers.Text = "Users"
        Me.lblUsers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDevices
        '
        Me.lblDevices.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblDevices.Location = New System.Drawing.Point(5, 50)
        Me.lblDevices.Name = "lblDevices"
        Me.lblDevices.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblDevices.Size = New System.Drawing.Size(210, 40)
        Me.lblDevices.Tag = SettingsView.Devices
        Me.lblDevices.Text = "Devices"
        Me.lblDevices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIni
        '
        Me.lblIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblIni.Location = New System.Drawing.Point(5, 95)
        Me.lblIni.Name = "lblIni"
        Me.lblIni.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblIni.Size = New System.Drawing.Size(210, 40)
        Me.lblIni.Tag = SettingsView.Ini
        Me.lblIni.Text = "Settings"
        Me.lblIni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLicenses
        '
        Me.lblLicenses.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblLicenses.Location = New System.Drawing.Point(5, 140)
        Me.lblLicenses.Name = "lblLicenses"
        Me.lblLicenses.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblLicenses.Size = New System.Drawing.Size(210, 40)
        Me.lblLicenses.Tag = SettingsView.Licenses
        Me.lblLicenses.Text = "Licenses"
        Me.lblLicenses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLog
        '
        Me.lblLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.lblLog.Location = New System.Drawing.Point(5, 185)
        Me.lblLog.Name = "lblLog"
        Me.lblLog.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblLog.Size = New System.Drawing.Size(210, 40)
        Me.lblLog.Tag = SettingsView.Log
        Me.lblLog.Text = "Log"
        Me.lblLog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.lvSettings)
        Me.PanelClient.Controls.Add(Me.PanelButtons)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Padding = New System.Windows.Forms.Padding(10)
        '
        'lvSettings
        '
        Me.lvSettings.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.lvSettings.FullRowSelect = True
        Me.lvSettings.HideSelection = False
        Me.lvSettings.MultiSelect = False
        Me.lvSettings.Name = "lvSettings"
        Me.lvSettings.UseCompatibleStateImageBehavior = False
        Me.lvSettings.View = System.Windows.Forms.View.Details
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.btnNew)
        Me.PanelButtons.Controls.Add(Me.btnEdit)
        Me.PanelButtons.Controls.Add(Me.btnDelete)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(600, 50)
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.btnNew.Image = My.Resources.Resources.dbadd32_white
        Me.btnNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNew.Location = New System.Drawing.Point(0, 10)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(200, 40)
        Me.btnNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNew.UseVisualStyleBackColor = False
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.btnEdit.Image = My.Resources.Resources.edit32_white
        Me.btnEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdit.Location = New System.Drawing.Point(205, 10)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(200, 40)
        Me.btnEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.btnDelete.Image = My.Resources.Resources.dbdel32_white
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.Location = New System.Drawing.Point(410, 10)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(200, 40)
        Me.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'FormSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelLeft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormSettings"
        Me.Text = "Settings"
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        Me.PanelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelLeft As Panel
    Friend WithEvents lblUsers As Label
    Friend WithEvents lblDevices As Label
    Friend WithEvents lblIni As Label
    Friend WithEvents lblLicenses As Label
    Friend WithEvents lblLog As Label
    Friend WithEvents PanelClient As Panel
    Friend WithEvents lvSettings As ListView
    Friend WithEvents PanelButtons As Panel
    Friend WithEvents btnNew As Button
    Friend WithEvents btnEdit As Button
    Friend WithEvents btnDelete As Button
End Class
