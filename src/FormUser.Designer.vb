<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormUser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormUser))
        Me.lblAdminCaption = New System.Windows.Forms.Label()
        Me.lblAdmin = New System.Windows.Forms.Label()
        Me.lblStandardCaption = New System.Windows.Forms.Label()
        Me.lblStandart = New System.Windows.Forms.Label()
        Me.lblAccount = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.lblEditHeader = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tbLogin = New System.Windows.Forms.TextBox()
        Me.tbFact = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblFact = New System.Windows.Forms.Label()
        Me.tbPassword = New System.Windows.Forms.TextBox()
        Me.tbDept = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblDept = New System.Windows.Forms.Label()
        Me.tbName = New System.Windows.Forms.TextBox()
        Me.lblFunction = New System.Windows.Forms.Label()
        Me.tbFunction = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAdminCaption
        '
        resources.ApplyResources(Me.lblAdminCaption, "lblAdminCaption")
        Me.lblAdminCaption.BackColor = System.Drawing.Color.White
        Me.lblAdminCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAdminCaption.Name = "lblAdminCaption"
        '
        'lblAdmin
        '
        resources.ApplyResources(Me.lblAdmin, "lblAdmin")
        Me.lblAdmin.BackColor = System.Drawing.Color.White
        Me.lblAdmin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblAdmin.Name = "lblAdmin"
        '
        'lblStandardCaption
        '
        resources.ApplyResources(Me.lblStandardCaption, "lblStandardCaption")
        Me.lblStandardCaption.BackColor = System.Drawing.Color.White
        Me.lblStandardCaption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblStandardCaption.Name = "lblStandardCaption"
        '
        'lblStandart
        '
        resources.ApplyResources(Me.lblStandart, "lblStandart")
        Me.lblStandart.BackColor = System.Drawing.Color.White
        Me.lblStandart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblStandart.Name = "lblStandart"
        '
        'lblAccount
        '
        resources.ApplyResources(Me.lblAccount, "lblAccount")
        Me.lblAccount.BackColor = System.Drawing.Color.DimGray
        Me.lblAccount.ForeColor = System.Drawing.Color.White
        Me.lblAccount.Name = "lblAccount"
        '
        'lblId
        '
        resources.ApplyResources(Me.lblId, "lblId")
        Me.lblId.BackColor = System.Drawing.Color.DimGray
        Me.lblId.ForeColor = System.Drawing.Color.White
        Me.lblId.Name = "lblId"
        '
        'lblEditHeader
        '
        resources.ApplyResources(Me.lblEditHeader, "lblEditHeader")
        Me.lblEditHeader.BackColor = System.Drawing.Color.Gray
        Me.lblEditHeader.ForeColor = System.Drawing.Color.White
        Me.lblEditHeader.Image = My.Resources.Resources.settings32_white
        Me.lblEditHeader.Name = "lblEditHeader"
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
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblError
        '
        resources.ApplyResources(Me.lblError, "lblError")
        Me.lblError.BackColor = System.Drawing.Color.Transparent
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Name = "lblError"
        '
        'lblLogin
        '
        resources.ApplyResources(Me.lblLogin, "lblLogin")
        Me.lblLogin.BackColor = System.Drawing.Color.DimGray
        Me.lblLogin.ForeColor = System.Drawing.Color.White
        Me.lblLogin.Name = "lblLogin"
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
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'tbLogin
        '
        resources.ApplyResources(Me.tbLogin, "tbLogin")
        Me.tbLogin.BackColor = System.Drawing.Color.White
        Me.tbLogin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbLogin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbLogin.Name = "tbLogin"
        '
        'tbFact
        '
        resources.ApplyResources(Me.tbFact, "tbFact")
        Me.tbFact.BackColor = System.Drawing.Color.White
        Me.tbFact.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbFact.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbFact.Name = "tbFact"
        '
        'lblPassword
        '
        resources.ApplyResources(Me.lblPassword, "lblPassword")
        Me.lblPassword.BackColor = System.Drawing.Color.DimGray
        Me.lblPassword.ForeColor = System.Drawing.Color.White
        Me.lblPassword.Name = "lblPassword"
        '
        'lblFact
        '
        resources.ApplyResources(Me.lblFact, "lblFact")
        Me.lblFact.BackColor = System.Drawing.Color.DimGray
        Me.lblFact.ForeColor = System.Drawing.Color.White
        Me.lblFact.Name = "lblFact"
        '
        'tbPassword
        '
        resources.ApplyResources(Me.tbPassword, "tbPassword")
        Me.tbPassword.BackColor = System.Drawing.Color.White
        Me.tbPassword.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbPassword.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbPassword.Name = "tbPassword"
        '
        'tbDept
        '
        resources.ApplyResources(Me.tbDept, "tbDept")
        Me.tbDept.BackColor = System.Drawing.Color.White
        Me.tbDept.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbDept.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbDept.Name = "tbDept"
        '
        'lblName
        '
        resources.ApplyResources(Me.lblName, "lblName")
        Me.lblName.BackColor = System.Drawing.Color.DimGray
        Me.lblName.ForeColor = System.Drawing.Color.White
        Me.lblName.Name = "lblName"
        '
        'lblDept
        '
        resources.ApplyResources(Me.lblDept, "lblDept")
        Me.lblDept.BackColor = System.Drawing.Color.DimGray
        Me.lblDept.ForeColor = System.Drawing.Color.White
        Me.lblDept.Name = "lblDept"
        '
        'tbName
        '
        resources.ApplyResources(Me.tbName, "tbName")
        Me.tbName.BackColor = System.Drawing.Color.White
        Me.tbName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbName.Name = "tbName"
        '
        'lblFunction
        '
        resources.ApplyResources(Me.lblFunction, "lblFunction")
        Me.lblFunction.BackColor = System.Drawing.Color.DimGray
        Me.lblFunction.ForeColor = System.Drawing.Color.White
        Me.lblFunction.Name = "lblFunction"
        '
        'tbFunction
        '
        resources.ApplyResources(Me.tbFunction, "tbFunction")
        Me.tbFunction.BackColor = System.Drawing.Color.White
        Me.tbFunction.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbFunction.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbFunction.Name = "tbFunction"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblLogin)
        Me.Panel1.Controls.Add(Me.tbLogin)
        Me.Panel1.Controls.Add(Me.lblPassword)
        Me.Panel1.Controls.Add(Me.tbPassword)
        Me.Panel1.Controls.Add(Me.lblName)
        Me.Panel1.Controls.Add(Me.tbName)
        Me.Panel1.Controls.Add(Me.lblFunction)
        Me.Panel1.Controls.Add(Me.tbFunction)
        Me.Panel1.Controls.Add(Me.lblDept)
        Me.Panel1.Controls.Add(Me.tbDept)
        Me.Panel1.Controls.Add(Me.lblFact)
        Me.Panel1.Controls.Add(Me.tbFact)
        Me.Panel1.Controls.Add(Me.lblAccount)
        Me.Panel1.Controls.Add(Me.lblStandart)
        Me.Panel1.Controls.Add(Me.lblStandardCaption)
        Me.Panel1.Controls.Add(Me.lblAdmin)
        Me.Panel1.Controls.Add(Me.lblAdminCaption)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.lblId)
        Me.Panel1.Controls.Add(Me.lblEditHeader)
        Me.Panel1.Controls.Add(Me.lblError)
        Me.Panel1.Name = "Panel1"
        '
        'FormUser
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormUser"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblAdminCaption As Windows.Forms.Label
    Friend WithEvents lblAdmin As Windows.Forms.Label
    Friend WithEvents lblStandardCaption As Windows.Forms.Label
    Friend WithEvents lblStandart As Windows.Forms.Label
    Friend WithEvents lblAccount As Windows.Forms.Label
    Friend WithEvents lblId As Windows.Forms.Label
    Friend WithEvents lblEditHeader As Windows.Forms.Label
    Friend WithEvents btnCancel As Windows.Forms.Button
    Friend WithEvents lblError As Windows.Forms.Label
    Friend WithEvents lblLogin As Windows.Forms.Label
    Friend WithEvents btnSave As Windows.Forms.Button
    Friend WithEvents tbLogin As Windows.Forms.TextBox
    Friend WithEvents tbFact As Windows.Forms.TextBox
    Friend WithEvents lblPassword As Windows.Forms.Label
    Friend WithEvents lblFact As Windows.Forms.Label
    Friend WithEvents tbPassword As Windows.Forms.TextBox
    Friend WithEvents tbDept As Windows.Forms.TextBox
    Friend WithEvents lblName As Windows.Forms.Label
    Friend WithEvents lblDept As Windows.Forms.Label
    Friend WithEvents tbName As Windows.Forms.TextBox
    Friend WithEvents lblFunction As Windows.Forms.Label
    Friend WithEvents tbFunction As Windows.Forms.TextBox
    Friend WithEvents Panel1 As Windows.Forms.Panel
End Class
