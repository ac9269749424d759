<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSettingsDevices
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSettingsDevices))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.tbScanPath = New System.Windows.Forms.TextBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.tbDB = New System.Windows.Forms.TextBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.tbSyncPath = New System.Windows.Forms.TextBox()
        Me.tbExportName = New System.Windows.Forms.TextBox()
        Me.cbSynchroUser = New System.Windows.Forms.ComboBox()
        Me.lblSynchroCheck = New System.Windows.Forms.Label()
        Me.lblSynchro = New System.Windows.Forms.Label()
        Me.lblExportCheck = New System.Windows.Forms.Label()
        Me.lblExport = New System.Windows.Forms.Label()
        Me.cbServerTyp = New System.Windows.Forms.ComboBox()
        Me.tbServerTyp = New System.Windows.Forms.TextBox()
        Me.lblServertyp = New System.Windows.Forms.Label()
        Me.cbDeviceSelect = New System.Windows.Forms.ComboBox()
        Me.tbSyncFile = New System.Windows.Forms.TextBox()
        Me.lblSyncFile = New System.Windows.Forms.Label()
        Me.lblScanPath = New System.Windows.Forms.Label()
        Me.lblSyncPath = New System.Windows.Forms.Label()
        Me.tbName = New System.Windows.Forms.TextBox()
        Me.tbLocation = New System.Windows.Forms.TextBox()
        Me.tbTyp = New System.Windows.Forms.TextBox()
        Me.tbSerial = New System.Windows.Forms.TextBox()
        Me.tbServer = New System.Windows.Forms.TextBox()
        Me.tbPort = New System.Windows.Forms.TextBox()
        Me.tbUser = New System.Windows.Forms.TextBox()
        Me.tbPass = New System.Windows.Forms.TextBox()
        Me.lblSerial = New System.Windows.Forms.Label()
        Me.lblPass = New System.Windows.Forms.Label()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lblServer = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblLocation = New System.Windows.Forms.Label()
        Me.lblDB = New System.Windows.Forms.Label()
        Me.lblTyp = New System.Windows.Forms.Label()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblId = New System.Windows.Forms.Label()
        Me.lblEditHeader = New System.Windows.Forms.Label()
        Me.lblError = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnDeleteData = New System.Windows.Forms.Button()
        Me.lblSyncFormat = New System.Windows.Forms.Label()
        Me.tbSyncFormat = New System.Windows.Forms.TextBox()
        Me.cbSyncFormat = New System.Windows.Forms.ComboBox()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.cbSyncFormat)
        Me.Panel1.Controls.Add(Me.tbSyncFormat)
        Me.Panel1.Controls.Add(Me.lblSyncFormat)
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.tbExportName)
        Me.Panel1.Controls.Add(Me.cbSynchroUser)
        Me.Panel1.Controls.Add(Me.lblSynchroCheck)
        Me.Panel1.Controls.Add(Me.lblSynchro)
        Me.Panel1.Controls.Add(Me.lblExportCheck)
        Me.Panel1.Controls.Add(Me.lblExport)
        Me.Panel1.Controls.Add(Me.cbServerTyp)
        Me.Panel1.Controls.Add(Me.tbServerTyp)
        Me.Panel1.Controls.Add(Me.lblServertyp)
        Me.Panel1.Controls.Add(Me.cbDeviceSelect)
        Me.Panel1.Controls.Add(Me.tbSyncFile)
        Me.Panel1.Controls.Add(Me.lblSyncFile)
        Me.Panel1.Controls.Add(Me.lblScanPath)
        Me.Panel1.Controls.Add(Me.lblSyncPath)
        Me.Panel1.Controls.Add(Me.tbName)
        Me.Panel1.Controls.Add(Me.tbLocation)
        Me.Panel1.Controls.Add(Me.tbTyp)
        Me.Panel1.Controls.Add(Me.tbSerial)
        Me.Panel1.Controls.Add(Me.tbServer)
        Me.Panel1.Controls.Add(Me.tbPort)
        Me.Panel1.Controls.Add(Me.tbUser)
        Me.Panel1.Controls.Add(Me.tbPass)
        Me.Panel1.Controls.Add(Me.lblSerial)
        Me.Panel1.Controls.Add(Me.lblPass)
        Me.Panel1.Controls.Add(Me.lblUser)
        Me.Panel1.Controls.Add(Me.lblServer)
        Me.Panel1.Controls.Add(Me.lblName)
        Me.Panel1.Controls.Add(Me.lblLocation)
        Me.Panel1.Controls.Add(Me.lblDB)
        Me.Panel1.Controls.Add(Me.lblTyp)
        Me.Panel1.Controls.Add(Me.lblPort)
        Me.Panel1.Name = "Panel1"
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.tbScanPath)
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'tbScanPath
        '
        Me.tbScanPath.BackColor = System.Drawing.Color.White
        Me.tbScanPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbScanPath, "tbScanPath")
        Me.tbScanPath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbScanPath.Name = "tbScanPath"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.tbDB)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'tbDB
        '
        Me.tbDB.BackColor = System.Drawing.Color.White
        Me.tbDB.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbDB, "tbDB")
        Me.tbDB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbDB.Name = "tbDB"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.tbSyncPath)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'tbSyncPath
        '
        Me.tbSyncPath.BackColor = System.Drawing.Color.White
        Me.tbSyncPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbSyncPath, "tbSyncPath")
        Me.tbSyncPath.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSyncPath.Name = "tbSyncPath"
        '
        'tbExportName
        '
        Me.tbExportName.BackColor = System.Drawing.Color.White
        Me.tbExportName.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbExportName, "tbExportName")
        Me.tbExportName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbExportName.Name = "tbExportName"
        '
        'cbSynchroUser
        '
        Me.cbSynchroUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbSynchroUser, "cbSynchroUser")
        Me.cbSynchroUser.FormattingEnabled = True
        Me.cbSynchroUser.Name = "cbSynchroUser"
        '
        'lblSynchroCheck
        '
        Me.lblSynchroCheck.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblSynchroCheck, "lblSynchroCheck")
        Me.lblSynchroCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSynchroCheck.Name = "lblSynchroCheck"
        '
        'lblSynchro
        '
        Me.lblSynchro.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblSynchro, "lblSynchro")
        Me.lblSynchro.ForeColor = System.Drawing.Color.White
        Me.lblSynchro.Name = "lblSynchro"
        '
        'lblExportCheck
        '
        Me.lblExportCheck.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lblExportCheck, "lblExportCheck")
        Me.lblExportCheck.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblExportCheck.Name = "lblExportCheck"
        '
        'lblExport
        '
        Me.lblExport.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblExport, "lblExport")
        Me.lblExport.ForeColor = System.Drawing.Color.White
        Me.lblExport.Name = "lblExport"
        '
        'cbServerTyp
        '
        Me.cbServerTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbServerTyp, "cbServerTyp")
        Me.cbServerTyp.FormattingEnabled = True
        Me.cbServerTyp.Name = "cbServerTyp"
        '
        'tbServerTyp
        '
        Me.tbServerTyp.BackColor = System.Drawing.Color.White
        Me.tbServerTyp.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbServerTyp, "tbServerTyp")
        Me.tbServerTyp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbServerTyp.Name = "tbServerTyp"
        Me.tbServerTyp.TabStop = False
        '
        'lblServertyp
        '
        Me.lblServertyp.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblServertyp, "lblServertyp")
        Me.lblServertyp.ForeColor = System.Drawing.Color.White
        Me.lblServertyp.Name = "lblServertyp"
        '
        'cbDeviceSelect
        '
        Me.cbDeviceSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbDeviceSelect, "cbDeviceSelect")
        Me.cbDeviceSelect.FormattingEnabled = True
        Me.cbDeviceSelect.Name = "cbDeviceSelect"
        '
        'tbSyncFile
        '
        Me.tbSyncFile.BackColor = System.Drawing.Color.White
        Me.tbSyncFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbSyncFile, "tbSyncFile")
        Me.tbSyncFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSyncFile.Name = "tbSyncFile"
        '
        'lblSyncFile
        '
        Me.lblSyncFile.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblSyncFile, "lblSyncFile")
        Me.lblSyncFile.ForeColor = System.Drawing.Color.White
        Me.lblSyncFile.Name = "lblSyncFile"
        '
        'lblScanPath
        '
        Me.lblScanPath.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblScanPath, "lblScanPath")
        Me.lblScanPath.ForeColor = System.Drawing.Color.White
        Me.lblScanPath.Name = "lblScanPath"
        '
        'lblSyncPath
        '
        Me.lblSyncPath.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblSyncPath, "lblSyncPath")
        Me.lblSyncPath.ForeColor = System.Drawing.Color.White
        Me.lblSyncPath.Name = "lblSyncPath"
        '
        'tbName
        '
        Me.tbName.BackColor = System.Drawing.Color.White
        Me.tbName.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbName, "tbName")
        Me.tbName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbName.Name = "tbName"
        '
        'tbLocation
        '
        Me.tbLocation.BackColor = System.Drawing.Color.White
        Me.tbLocation.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbLocation, "tbLocation")
        Me.tbLocation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbLocation.Name = "tbLocation"
        '
        'tbTyp
        '
        Me.tbTyp.BackColor = System.Drawing.Color.White
        Me.tbTyp.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbTyp, "tbTyp")
        Me.tbTyp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbTyp.Name = "tbTyp"
        Me.tbTyp.TabStop = False
        '
        'tbSerial
        '
        Me.tbSerial.BackColor = System.Drawing.Color.White
        Me.tbSerial.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbSerial, "tbSerial")
        Me.tbSerial.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSerial.Name = "tbSerial"
        '
        'tbServer
        '
        Me.tbServer.BackColor = System.Drawing.Color.White
        Me.tbServer.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbServer, "tbServer")
        Me.tbServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbServer.Name = "tbServer"
        '
        'tbPort
        '
        Me.tbPort.BackColor = System.Drawing.Color.White
        Me.tbPort.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbPort, "tbPort")
        Me.tbPort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbPort.Name = "tbPort"
        '
        'tbUser
        '
        Me.tbUser.BackColor = System.Drawing.Color.White
        Me.tbUser.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbUser, "tbUser")
        Me.tbUser.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbUser.Name = "tbUser"
        '
        'tbPass
        '
        Me.tbPass.BackColor = System.Drawing.Color.White
        Me.tbPass.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbPass, "tbPass")
        Me.tbPass.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbPass.Name = "tbPass"
        '
        'lblSerial
        '
        Me.lblSerial.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblSerial, "lblSerial")
        Me.lblSerial.ForeColor = System.Drawing.Color.White
        Me.lblSerial.Name = "lblSerial"
        '
        'lblPass
        '
        Me.lblPass.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblPass, "lblPass")
        Me.lblPass.ForeColor = System.Drawing.Color.White
        Me.lblPass.Name = "lblPass"
        '
        'lblUser
        '
        Me.lblUser.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblUser, "lblUser")
        Me.lblUser.ForeColor = System.Drawing.Color.White
        Me.lblUser.Name = "lblUser"
        '
        'lblServer
        '
        Me.lblServer.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblServer, "lblServer")
        Me.lblServer.ForeColor = System.Drawing.Color.White
        Me.lblServer.Name = "lblServer"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.ForeColor = System.Drawing.Color.White
        Me.lblName.Name = "lblName"
        '
        'lblLocation
        '
        Me.lblLocation.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblLocation, "lblLocation")
        Me.lblLocation.ForeColor = System.Drawing.Color.White
        Me.lblLocation.Name = "lblLocation"
        '
        'lblDB
        '
        Me.lblDB.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblDB, "lblDB")
        Me.lblDB.ForeColor = System.Drawing.Color.White
        Me.lblDB.Name = "lblDB"
        '
        'lblTyp
        '
        Me.lblTyp.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblTyp, "lblTyp")
        Me.lblTyp.ForeColor = System.Drawing.Color.White
        Me.lblTyp.Name = "lblTyp"
        '
        'lblPort
        '
        Me.lblPort.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblPort, "lblPort")
        Me.lblPort.ForeColor = System.Drawing.Color.White
        Me.lblPort.Name = "lblPort"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.DimGray
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.Color.DimGray
        Me.btnSave.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnSave.FlatAppearance.BorderSize = 0
        Me.btnSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        Me.btnSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Name = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'lblId
        '
        Me.lblId.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblId, "lblId")
        Me.lblId.ForeColor = System.Drawing.Color.White
        Me.lblId.Name = "lblId"
        '
        'lblEditHeader
        '
        Me.lblEditHeader.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.lblEditHeader, "lblEditHeader")
        Me.lblEditHeader.ForeColor = System.Drawing.Color.White
        Me.lblEditHeader.Image = My.Resources.Resources.settings32_white
        Me.lblEditHeader.Name = "lblEditHeader"
        '
        'lblError
        '
        Me.lblError.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblError, "lblError")
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Name = "lblError"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblId)
        Me.Panel2.Controls.Add(Me.lblEditHeader)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnDeleteData)
        Me.Panel3.Controls.Add(Me.btnSave)
        Me.Panel3.Controls.Add(Me.btnCancel)
        Me.Panel3.Controls.Add(Me.lblError)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'btnDeleteData
        '
        Me.btnDeleteData.BackColor = System.Drawing.Color.DimGray
        Me.btnDeleteData.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnDeleteData.FlatAppearance.BorderSize = 0
        Me.btnDeleteData.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        Me.btnDeleteData.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        resources.ApplyResources(Me.btnDeleteData, "btnDeleteData")
        Me.btnDeleteData.ForeColor = System.Drawing.Color.White
        Me.btnDeleteData.Name = "btnDeleteData"
        Me.btnDeleteData.UseVisualStyleBackColor = False
        '
        'lblSyncFormat
        '
        Me.lblSyncFormat.BackColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.lblSyncFormat, "lblSyncFormat")
        Me.lblSyncFormat.ForeColor = System.Drawing.Color.White
        Me.lblSyncFormat.Name = "lblSyncFormat"
        '
        'tbSyncFormat
        '
        Me.tbSyncFormat.BackColor = System.Drawing.Color.White
        Me.tbSyncFormat.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tbSyncFormat, "tbSyncFormat")
        Me.tbSyncFormat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSyncFormat.Name = "tbSyncFormat"
        Me.tbSyncFormat.TabStop = False
        '
        'cbSyncFormat
        '
        Me.cbSyncFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbSyncFormat, "cbSyncFormat")
        Me.cbSyncFormat.FormattingEnabled = True
        Me.cbSyncFormat.Name = "cbSyncFormat"
        '
        'FormSettingsDevices
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.CancelButton = Me.btnCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSettingsDevices"
        Me.ShowInTaskbar = False
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tbName As System.Windows.Forms.TextBox
    Friend WithEvents tbLocation As System.Windows.Forms.TextBox
    Friend WithEvents tbTyp As System.Windows.Forms.TextBox
    Friend WithEvents tbSerial As System.Windows.Forms.TextBox
    Friend WithEvents tbServer As System.Windows.Forms.TextBox
    Friend WithEvents tbPort As System.Windows.Forms.TextBox
    Friend WithEvents tbDB As System.Windows.Forms.TextBox
    Friend WithEvents tbUser As System.Windows.Forms.TextBox
    Friend WithEvents tbPass As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblSerial As System.Windows.Forms.Label
    Friend WithEvents lblPass As System.Windows.Forms.Label
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents lblEditHeader As System.Windows.Forms.Label
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents lblDB As System.Windows.Forms.Label
    Friend WithEvents lblTyp As System.Windows.Forms.Label
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents tbSyncFile As System.Windows.Forms.TextBox
    Friend WithEvents lblSyncFile As System.Windows.Forms.Label
    Friend WithEvents tbScanPath As System.Windows.Forms.TextBox
    Friend WithEvents tbSyncPath As System.Windows.Forms.TextBox
    Friend WithEvents lblScanPath As System.Windows.Forms.Label
    Friend WithEvents lblSyncPath As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cbDeviceSelect As System.Windows.Forms.ComboBox
    Friend WithEvents cbServerTyp As System.Windows.Forms.ComboBox
    Friend WithEvents tbServerTyp As System.Windows.Forms.TextBox
    Friend WithEvents lblServertyp As System.Windows.Forms.Label
    Friend WithEvents lblExport As System.Windows.Forms.Label
    Friend WithEvents lblExportCheck As System.Windows.Forms.Label
    Friend WithEvents cbSynchroUser As System.Windows.Forms.ComboBox
    Friend WithEvents lblSynchroCheck As System.Windows.Forms.Label
    Friend WithEvents lblSynchro As System.Windows.Forms.Label
    Friend WithEvents tbExportName As System.Windows.Forms.TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents btnDeleteData As System.Windows.Forms.Button
    Friend WithEvents lblSyncFormat As Label
    Friend WithEvents cbSyncFormat As ComboBox
    Friend WithEvents tbSyncFormat As TextBox
End Class
