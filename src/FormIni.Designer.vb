<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormIni
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormIni))
        Me.lblEditHeader = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblError = New System.Windows.Forms.Label
        Me.lblDbTyp = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.tbDatabase = New System.Windows.Forms.TextBox
        Me.lblServer = New System.Windows.Forms.Label
        Me.lblDatabase = New System.Windows.Forms.Label
        Me.tbPassword = New System.Windows.Forms.TextBox
        Me.tbServer = New System.Windows.Forms.TextBox
        Me.lblPort = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.tbPort = New System.Windows.Forms.TextBox
        Me.lblUser = New System.Windows.Forms.Label
        Me.tbUser = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblOverallAnsi = New System.Windows.Forms.Label
        Me.tbOverallAnsi = New System.Windows.Forms.TextBox
        Me.lblTempates = New System.Windows.Forms.Label
        Me.tbTemplates = New System.Windows.Forms.TextBox
        Me.cbDbTypSelect = New System.Windows.Forms.ComboBox
        Me.tbDbTyp = New System.Windows.Forms.TextBox
        Me.lblPathheader = New System.Windows.Forms.Label
        Me.lblLclHeader = New System.Windows.Forms.Label
        Me.lblTimeHeader = New System.Windows.Forms.Label
        Me.lblDbHeader = New System.Windows.Forms.Label
        Me.lblExportName = New System.Windows.Forms.Label
        Me.tbExportName = New System.Windows.Forms.TextBox
        Me.lblExports = New System.Windows.Forms.Label
        Me.tbExports = New System.Windows.Forms.TextBox
        Me.lblReports = New System.Windows.Forms.Label
        Me.tbReports = New System.Windows.Forms.TextBox
        Me.lblReportsTime = New System.Windows.Forms.Label
        Me.tbReportsTime = New System.Windows.Forms.TextBox
        Me.lblProcess = New System.Windows.Forms.Label
        Me.tbProcess = New System.Windows.Forms.TextBox
        Me.lblConnection = New System.Windows.Forms.Label
        Me.tbConnection = New System.Windows.Forms.TextBox
        Me.lblSynchronize = New System.Windows.Forms.Label
        Me.tbSynchronize = New System.Windows.Forms.TextBox
        Me.lblIdle = New System.Windows.Forms.Label
        Me.tbIdle = New System.Windows.Forms.TextBox
        Me.lblPagesize = New System.Windows.Forms.Label
        Me.tbPageSize = New System.Windows.Forms.TextBox
        Me.lblCulture = New System.Windows.Forms.Label
        Me.tbCulture = New System.Windows.Forms.TextBox
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.tbLanguage = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblEditHeader
        '
        resources.ApplyResources(Me.lblEditHeader, "lblEditHeader")
        Me.lblEditHeader.BackColor = System.Drawing.Color.Gray
        Me.lblEditHeader.ForeColor = System.Drawing.Color.White
        Me.lblEditHeader.Image = My.Resources.Resources.settings32_white
        Me.lblEditHeader.Name = "lblEditHeader"
        Me.ToolTip1.SetToolTip(Me.lblEditHeader, resources.GetString("lblEditHeader.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColor = System.Drawing.Color.DimGray
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        Me.btnCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Name = "btnCancel"
        Me.ToolTip1.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblError
        '
        resources.ApplyResources(Me.lblError, "lblError")
        Me.lblError.BackColor = System.Drawing.Color.Transparent
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Name = "lblError"
        Me.ToolTip1.SetToolTip(Me.lblError, resources.GetString("lblError.ToolTip"))
        '
        'lblDbTyp
        '
        resources.ApplyResources(Me.lblDbTyp, "lblDbTyp")
        Me.lblDbTyp.BackColor = System.Drawing.Color.DimGray
        Me.lblDbTyp.ForeColor = System.Drawing.Color.White
        Me.lblDbTyp.Name = "lblDbTyp"
        Me.ToolTip1.SetToolTip(Me.lblDbTyp, resources.GetString("lblDbTyp.ToolTip"))
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.Color.DimGray
        Me.btnSave.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnSave.FlatAppearance.BorderSize = 0
        Me.btnSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        Me.btnSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        Me.btnSave.ForeColor = System.Drawing.Color.White
        Me.btnSave.Name = "btnSave"
        Me.ToolTip1.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'tbDatabase
        '
        resources.ApplyResources(Me.tbDatabase, "tbDatabase")
        Me.tbDatabase.BackColor = System.Drawing.Color.White
        Me.tbDatabase.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbDatabase.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbDatabase.Name = "tbDatabase"
        Me.ToolTip1.SetToolTip(Me.tbDatabase, resources.GetString("tbDatabase.ToolTip"))
        '
        'lblServer
        '
        resources.ApplyResources(Me.lblServer, "lblServer")
        Me.lblServer.BackColor = System.Drawing.Color.DimGray
        Me.lblServer.ForeColor = System.Drawing.Color.White
        Me.lblServer.Name = "lblServer"
        Me.ToolTip1.SetToolTip(Me.lblServer, resources.GetString("lblServer.ToolTip"))
        '
        'lblDatabase
        '
        resources.ApplyResources(Me.lblDatabase, "lblDatabase")
        Me.lblDatabase.BackColor = System.Drawing.Color.DimGray
        Me.lblDatabase.ForeColor = System.Drawing.Color.White
        Me.lblDatabase.Name = "lblDatabase"
        Me.ToolTip1.SetToolTip(Me.lblDatabase, resources.GetString("lblDatabase.ToolTip"))
        '
        'tbPassword
        '
        resources.ApplyResources(Me.tbPassword, "tbPassword")
        Me.tbPassword.BackColor = System.Drawing.Color.White
        Me.tbPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbPassword.Name = "tbPassword"
        Me.ToolTip1.SetToolTip(Me.tbPassword, resources.GetString("tbPassword.ToolTip"))
        '
        'tbServer
        '
        resources.ApplyResources(Me.tbServer, "tbServer")
        Me.tbServer.BackColor = System.Drawing.Color.White
        Me.tbServer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbServer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbServer.Name = "tbServer"
        Me.ToolTip1.SetToolTip(Me.tbServer, resources.GetString("tbServer.ToolTip"))
        '
        'lblPort
        '
        resources.ApplyResources(Me.lblPort, "lblPort")
        Me.lblPort.BackColor = System.Drawing.Color.DimGray
        Me.lblPort.ForeColor = System.Drawing.Color.White
        Me.lblPort.Name = "lblPort"
        Me.ToolTip1.SetToolTip(Me.lblPort, resources.GetString("lblPort.ToolTip"))
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.BackColor = System.Drawing.Color.DimGray
        Me.lblPassword.ForeColor = System.Drawing.Color.White
        Me.lblPassword.Name = "lblPassword"
        Me.ToolTip1.SetToolTip(Me.lblPassword, resources.GetString("lblPassword.ToolTip"))
        '
        'tbPort
        '
        resources.ApplyResources(Me.tbPort, "tbPort")
        Me.tbPort.BackColor = System.Drawing.Color.White
        Me.tbPort.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPort.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbPort.Name = "tbPort"
        Me.ToolTip1.SetToolTip(Me.tbPort, resources.GetString("tbPort.ToolTip"))
        '
        'lblUser
        '
        resources.ApplyResources(Me.lblUser, "lblUser")
        Me.lblUser.BackColor = System.Drawing.Color.DimGray
        Me.lblUser.ForeColor = System.Drawing.Color.White
        Me.lblUser.Name = "lblUser"
        Me.ToolTip1.SetToolTip(Me.lblUser, resources.GetString("lblUser.ToolTip"))
        '
        'tbUser
        '
        resources.ApplyResources(Me.tbUser, "tbUser")
        Me.tbUser.BackColor = System.Drawing.Color.White
        Me.tbUser.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbUser.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbUser.Name = "tbUser"
        Me.ToolTip1.SetToolTip(Me.tbUser, resources.GetString("tbUser.ToolTip"))
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblOverallAnsi)
        Me.Panel1.Controls.Add(Me.tbOverallAnsi)
        Me.Panel1.Controls.Add(Me.lblTempates)
        Me.Panel1.Controls.Add(Me.tbTemplates)
        Me.Panel1.Controls.Add(Me.cbDbTypSelect)
        Me.Panel1.Controls.Add(Me.tbDbTyp)
        Me.Panel1.Controls.Add(Me.lblPathheader)
        Me.Panel1.Controls.Add(Me.lblLclHeader)
        Me.Panel1.Controls.Add(Me.lblTimeHeader)
        Me.Panel1.Controls.Add(Me.lblDbHeader)
        Me.Panel1.Controls.Add(Me.lblExportName)
        Me.Panel1.Controls.Add(Me.tbExportName)
        Me.Panel1.Controls.Add(Me.lblExports)
        Me.Panel1.Controls.Add(Me.tbExports)
        Me.Panel1.Controls.Add(Me.lblReports)
        Me.Panel1.Controls.Add(Me.tbReports)
        Me.Panel1.Controls.Add(Me.lblReportsTime)
        Me.Panel1.Controls.Add(Me.tbReportsTime)
        Me.Panel1.Controls.Add(Me.lblProcess)
        Me.Panel1.Controls.Add(Me.tbProcess)
        Me.Panel1.Controls.Add(Me.lblConnection)
        Me.Panel1.Controls.Add(Me.tbConnection)
        Me.Panel1.Controls.Add(Me.lblSynchronize)
        Me.Panel1.Controls.Add(Me.tbSynchronize)
        Me.Panel1.Controls.Add(Me.lblIdle)
        Me.Panel1.Controls.Add(Me.tbIdle)
        Me.Panel1.Controls.Add(Me.lblPagesize)
        Me.Panel1.Controls.Add(Me.tbPageSize)
        Me.Panel1.Controls.Add(Me.lblCulture)
        Me.Panel1.Controls.Add(Me.tbCulture)
        Me.Panel1.Controls.Add(Me.lblLanguage)
        Me.Panel1.Controls.Add(Me.tbLanguage)
        Me.Panel1.Controls.Add(Me.lblDbTyp)
        Me.Panel1.Controls.Add(Me.lblServer)
        Me.Panel1.Controls.Add(Me.tbPassword)
        Me.Panel1.Controls.Add(Me.lblPort)
        Me.Panel1.Controls.Add(Me.tbPort)
        Me.Panel1.Controls.Add(Me.lblUser)
        Me.Panel1.Controls.Add(Me.tbUser)
        Me.Panel1.Controls.Add(Me.lblPassword)
        Me.Panel1.Controls.Add(Me.tbServer)
        Me.Panel1.Controls.Add(Me.lblDatabase)
        Me.Panel1.Controls.Add(Me.tbDatabase)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.lblEditHeader)
        Me.Panel1.Controls.Add(Me.lblError)
        Me.Panel1.Name = "Panel1"
        Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'lblOverallAnsi
        '
        resources.ApplyResources(Me.lblOverallAnsi, "lblOverallAnsi")
        Me.lblOverallAnsi.BackColor = System.Drawing.Color.DimGray
        Me.lblOverallAnsi.ForeColor = System.Drawing.Color.White
        Me.lblOverallAnsi.Name = "lblOverallAnsi"
        Me.ToolTip1.SetToolTip(Me.lblOverallAnsi, resources.GetString("lblOverallAnsi.ToolTip"))
        '
        'tbOverallAnsi
        '
        resources.ApplyResources(Me.tbOverallAnsi, "tbOverallAnsi")
        Me.tbOverallAnsi.BackColor = System.Drawing.Color.White
        Me.tbOverallAnsi.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbOverallAnsi.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbOverallAnsi.Name = "tbOverallAnsi"
        Me.ToolTip1.SetToolTip(Me.tbOverallAnsi, resources.GetString("tbOverallAnsi.ToolTip"))
        '
        'lblTempates
        '
        resources.ApplyResources(Me.lblTempates, "lblTempates")
        Me.lblTempates.BackColor = System.Drawing.Color.DimGray
        Me.lblTempates.ForeColor = System.Drawing.Color.White
        Me.lblTempates.Name = "lblTempates"
        Me.ToolTip1.SetToolTip(Me.lblTempates, resources.GetString("lblTempates.ToolTip"))
        '
        'tbTemplates
        '
        resources.ApplyResources(Me.tbTemplates, "tbTemplates")
        Me.tbTemplates.BackColor = System.Drawing.Color.White
        Me.tbTemplates.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbTemplates.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbTemplates.Name = "tbTemplates"
        Me.ToolTip1.SetToolTip(Me.tbTemplates, resources.GetString("tbTemplates.ToolTip"))
        '
        'cbDbTypSelect
        '
        resources.ApplyResources(Me.cbDbTypSelect, "cbDbTypSelect")
        Me.cbDbTypSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDbTypSelect.FormattingEnabled = True
        Me.cbDbTypSelect.Name = "cbDbTypSelect"
        Me.ToolTip1.SetToolTip(Me.cbDbTypSelect, resources.GetString("cbDbTypSelect.ToolTip"))
        '
        'tbDbTyp
        '
        resources.ApplyResources(Me.tbDbTyp, "tbDbTyp")
        Me.tbDbTyp.BackColor = System.Drawing.Color.White
        Me.tbDbTyp.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbDbTyp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbDbTyp.Name = "tbDbTyp"
        Me.tbDbTyp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.tbDbTyp, resources.GetString("tbDbTyp.ToolTip"))
        '
        'lblPathheader
        '
        resources.ApplyResources(Me.lblPathheader, "lblPathheader")
        Me.lblPathheader.BackColor = System.Drawing.Color.DimGray
        Me.lblPathheader.ForeColor = System.Drawing.Color.White
        Me.lblPathheader.Name = "lblPathheader"
        Me.ToolTip1.SetToolTip(Me.lblPathheader, resources.GetString("lblPathheader.ToolTip"))
        '
        'lblLclHeader
        '
        resources.ApplyResources(Me.lblLclHeader, "lblLclHeader")
        Me.lblLclHeader.BackColor = System.Drawing.Color.DimGray
        Me.lblLclHeader.ForeColor = System.Drawing.Color.White
        Me.lblLclHeader.Name = "lblLclHeader"
        Me.ToolTip1.SetToolTip(Me.lblLclHeader, resources.GetString("lblLclHeader.ToolTip"))
        '
        'lblTimeHeader
        '
        resources.ApplyResources(Me.lblTimeHeader, "lblTimeHeader")
        Me.lblTimeHeader.BackColor = System.Drawing.Color.DimGray
        Me.lblTimeHeader.ForeColor = System.Drawing.Color.White
        Me.lblTimeHeader.Name = "lblTimeHeader"
        Me.ToolTip1.SetToolTip(Me.lblTimeHeader, resources.GetString("lblTimeHeader.ToolTip"))
        '
        'lblDbHeader
        '
        resources.ApplyResources(Me.lblDbHeader, "lblDbHeader")
        Me.lblDbHeader.BackColor = System.Drawing.Color.DimGray
        Me.lblDbHeader.ForeColor = System.Drawing.Color.White
        Me.lblDbHeader.Name = "lblDbHeader"
        Me.ToolTip1.SetToolTip(Me.lblDbHeader, resources.GetString("lblDbHeader.ToolTip"))
        '
        'lblExportName
        '
        resources.ApplyResources(Me.lblExportName, "lblExportName")
        Me.lblExportName.BackColor = System.Drawing.Color.DimGray
        Me.lblExportName.ForeColor = System.Drawing.Color.White
        Me.lblExportName.Name = "lblExportName"
        Me.ToolTip1.SetToolTip(Me.lblExportName, resources.GetString("lblExportName.ToolTip"))
        '
        'tbExportName
        '
        resources.ApplyResources(Me.tbExportName, "tbExportName")
        Me.tbExportName.BackColor = System.Drawing.Color.White
        Me.tbExportName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbExportName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbExportName.Name = "tbExportName"
        Me.ToolTip1.SetToolTip(Me.tbExportName, resources.GetString("tbExportName.ToolTip"))
        '
        'lblExports
        '
        resources.ApplyResources(Me.lblExports, "lblExports")
        Me.lblExports.BackColor = System.Drawing.Color.DimGray
        Me.lblExports.ForeColor = System.Drawing.Color.White
        Me.lblExports.Name = "lblExports"
        Me.ToolTip1.SetToolTip(Me.lblExports, resources.GetString("lblExports.ToolTip"))
        '
        'tbExports
        '
        resources.ApplyResources(Me.tbExports, "tbExports")
        Me.tbExports.BackColor = System.Drawing.Color.White
        Me.tbExports.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbExports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbExports.Name = "tbExports"
        Me.ToolTip1.SetToolTip(Me.tbExports, resources.GetString("tbExports.ToolTip"))
        '
        'lblReports
        '
        resources.ApplyResources(Me.lblReports, "lblReports")
        Me.lblReports.BackColor = System.Drawing.Color.DimGray
        Me.lblReports.ForeColor = System.Drawing.Color.White
        Me.lblReports.Name = "lblReports"
        Me.ToolTip1.SetToolTip(Me.lblReports, resources.GetString("lblReports.ToolTip"))
        '
        'tbReports
        '
        resources.ApplyResources(Me.tbReports, "tbReports")
        Me.tbReports.BackColor = System.Drawing.Color.White
        Me.tbReports.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbReports.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbReports.Name = "tbReports"
        Me.ToolTip1.SetToolTip(Me.tbReports, resources.GetString("tbReports.ToolTip"))
        '
        'lblReportsTime
        '
        resources.ApplyResources(Me.lblReportsTime, "lblReportsTime")
        Me.lblReportsTime.BackColor = System.Drawing.Color.DimGray
        Me.lblReportsTime.ForeColor = System.Drawing.Color.White
        Me.lblReportsTime.Name = "lblReportsTime"
        Me.ToolTip1.SetToolTip(Me.lblReportsTime, resources.GetString("lblReportsTime.ToolTip"))
        '
        'tbReportsTime
        '
        resources.ApplyResources(Me.tbReportsTime, "tbReportsTime")
        Me.tbReportsTime.BackColor = System.Drawing.Color.White
        Me.tbReportsTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbReportsTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbReportsTime.Name = "tbReportsTime"
        Me.ToolTip1.SetToolTip(Me.tbReportsTime, resources.GetString("tbReportsTime.ToolTip"))
        '
        'lblProcess
        '
        resources.ApplyResources(Me.lblProcess, "lblProcess")
        Me.lblProcess.BackColor = System.Drawing.Color.DimGray
        Me.lblProcess.ForeColor = System.Drawing.Color.White
        Me.lblProcess.Name = "lblProcess"
        Me.ToolTip1.SetToolTip(Me.lblProcess, resources.GetString("lblProcess.ToolTip"))
        '
        'tbProcess
        '
        resources.ApplyResources(Me.tbProcess, "tbProcess")
        Me.tbProcess.BackColor = System.Drawing.Color.White
        Me.tbProcess.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbProcess.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbProcess.Name = "tbProcess"
        Me.ToolTip1.SetToolTip(Me.tbProcess, resources.GetString("tbProcess.ToolTip"))
        '
        'lblConnection
        '
        resources.ApplyResources(Me.lblConnection, "lblConnection")
        Me.lblConnection.BackColor = System.Drawing.Color.DimGray
        Me.lblConnection.ForeColor = System.Drawing.Color.White
        Me.lblConnection.Name = "lblConnection"
        Me.ToolTip1.SetToolTip(Me.lblConnection, resources.GetString("lblConnection.ToolTip"))
        '
        'tbConnection
        '
        resources.ApplyResources(Me.tbConnection, "tbConnection")
        Me.tbConnection.BackColor = System.Drawing.Color.White
        Me.tbConnection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbConnection.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbConnection.Name = "tbConnection"
        Me.ToolTip1.SetToolTip(Me.tbConnection, resources.GetString("tbConnection.ToolTip"))
        '
        'lblSynchronize
        '
        resources.ApplyResources(Me.lblSynchronize, "lblSynchronize")
        Me.lblSynchronize.BackColor = System.Drawing.Color.DimGray
        Me.lblSynchronize.ForeColor = System.Drawing.Color.White
        Me.lblSynchronize.Name = "lblSynchronize"
        Me.ToolTip1.SetToolTip(Me.lblSynchronize, resources.GetString("lblSynchronize.ToolTip"))
        '
        'tbSynchronize
        '
        resources.ApplyResources(Me.tbSynchronize, "tbSynchronize")
        Me.tbSynchronize.BackColor = System.Drawing.Color.White
        Me.tbSynchronize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbSynchronize.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbSynchronize.Name = "tbSynchronize"
        Me.ToolTip1.SetToolTip(Me.tbSynchronize, resources.GetString("tbSynchronize.ToolTip"))
        '
        'lblIdle
        '
        resources.ApplyResources(Me.lblIdle, "lblIdle")
        Me.lblIdle.BackColor = System.Drawing.Color.DimGray
        Me.lblIdle.ForeColor = System.Drawing.Color.White
        Me.lblIdle.Name = "lblIdle"
        Me.ToolTip1.SetToolTip(Me.lblIdle, resources.GetString("lblIdle.ToolTip"))
        '
        'tbIdle
        '
        resources.ApplyResources(Me.tbIdle, "tbIdle")
        Me.tbIdle.BackColor = System.Drawing.Color.White
        Me.tbIdle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbIdle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbIdle.Name = "tbIdle"
        Me.ToolTip1.SetToolTip(Me.tbIdle, resources.GetString("tbIdle.ToolTip"))
        '
        'lblPagesize
        '
        resources.ApplyResources(Me.lblPagesize, "lblPagesize")
        Me.lblPagesize.BackColor = System.Drawing.Color.DimGray
        Me.lblPagesize.ForeColor = System.Drawing.Color.White
        Me.lblPagesize.Name = "lblPagesize"
        Me.ToolTip1.SetToolTip(Me.lblPagesize, resources.GetString("lblPagesize.ToolTip"))
        '
        'tbPageSize
        '
        resources.ApplyResources(Me.tbPageSize, "tbPageSize")
        Me.tbPageSize.BackColor = System.Drawing.Color.White
        Me.tbPageSize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPageSize.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbPageSize.Name = "tbPageSize"
        Me.ToolTip1.SetToolTip(Me.tbPageSize, resources.GetString("tbPageSize.ToolTip"))
        '
        'lblCulture
        '
        resources.ApplyResources(Me.lblCulture, "lblCulture")
        Me.lblCulture.BackColor = System.Drawing.Color.DimGray
        Me.lblCulture.ForeColor = System.Drawing.Color.White
        Me.lblCulture.Name = "lblCulture"
        Me.ToolTip1.SetToolTip(Me.lblCulture, resources.GetString("lblCulture.ToolTip"))
        '
        'tbCulture
        '
        resources.ApplyResources(Me.tbCulture, "tbCulture")
        Me.tbCulture.BackColor = System.Drawing.Color.White
        Me.tbCulture.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCulture.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbCulture.Name = "tbCulture"
        Me.ToolTip1.SetToolTip(Me.tbCulture, resources.GetString("tbCulture.ToolTip"))
        '
        'lblLanguage
        '
        resources.ApplyResources(Me.lblLanguage, "lblLanguage")
        Me.lblLanguage.BackColor = System.Drawing.Color.DimGray
        Me.lblLanguage.ForeColor = System.Drawing.Color.White
        Me.lblLanguage.Name = "lblLanguage"
        Me.ToolTip1.SetToolTip(Me.lblLanguage, resources.GetString("lblLanguage.ToolTip"))
        '
        'tbLanguage
        '
        resources.ApplyResources(Me.tbLanguage, "tbLanguage")
        Me.tbLanguage.BackColor = System.Drawing.Color.White
        Me.tbLanguage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbLanguage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbLanguage.Name = "tbLanguage"
        Me.ToolTip1.SetToolTip(Me.tbLanguage, resources.GetString("tbLanguage.ToolTip"))
        '
        'FormIni
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormIni"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblEditHeader As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblDbTyp As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents tbDatabase As System.Windows.Forms.TextBox
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents tbPassword As System.Windows.Forms.TextBox
    Friend WithEvents tbServer As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents tbPort As System.Windows.Forms.TextBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents tbUser As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblExportName As System.Windows.Forms.Label
    Friend WithEvents tbExportName As System.Windows.Forms.TextBox
    Friend WithEvents lblExports As System.Windows.Forms.Label
    Friend WithEvents tbExports As System.Windows.Forms.TextBox
    Friend WithEvents lblReports As System.Windows.Forms.Label
    Friend WithEvents tbReports As System.Windows.Forms.TextBox
    Friend WithEvents lblReportsTime As System.Windows.Forms.Label
    Friend WithEvents tbReportsTime As System.Windows.Forms.TextBox
    Friend WithEvents lblProcess As System.Windows.Forms.Label
    Friend WithEvents tbProcess As System.Windows.Forms.TextBox
    Friend WithEvents lblConnection As System.Windows.Forms.Label
    Friend WithEvents tbConnection As System.Windows.Forms.TextBox
    Friend WithEvents lblSynchronize As System.Windows.Forms.Label
    Friend WithEvents tbSynchronize As System.Windows.Forms.TextBox
    Friend WithEvents lblIdle As System.Windows.Forms.Label
    Friend WithEvents tbIdle As System.Windows.Forms.TextBox
    Friend WithEvents lblPagesize As System.Windows.Forms.Label
    Friend WithEvents tbPageSize As System.Windows.Forms.TextBox
    Friend WithEvents lblCulture As System.Windows.Forms.Label
    Friend WithEvents tbCulture As System.Windows.Forms.TextBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents tbLanguage As System.Windows.Forms.TextBox
    Friend WithEvents lblPathheader As System.Windows.Forms.Label
    Friend WithEvents lblLclHeader As System.Windows.Forms.Label
    Friend WithEvents lblTimeHeader As System.Windows.Forms.Label
    Friend WithEvents lblDbHeader As System.Windows.Forms.Label
    Friend WithEvents cbDbTypSelect As System.Windows.Forms.ComboBox
    Friend WithEvents tbDbTyp As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblTempates As System.Windows.Forms.Label
    Friend WithEvents tbTemplates As System.Windows.Forms.TextBox
    Friend WithEvents lblOverallAnsi As System.Windows.Forms.Label
    Friend WithEvents tbOverallAnsi As System.Windows.Forms.TextBox
End Class
