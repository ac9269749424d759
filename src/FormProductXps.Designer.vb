<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormProductXps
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
    'Das Bearbeiten ist mit dem Windows-Formular-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProductXps))
        Me.lblEditHeader = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblError = New System.Windows.Forms.Label()
        Me.lblText1 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tbText1 = New System.Windows.Forms.TextBox()
        Me.lblText2 = New System.Windows.Forms.Label()
        Me.tbText2 = New System.Windows.Forms.TextBox()
        Me.lblText3 = New System.Windows.Forms.Label()
        Me.tbText3 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblData = New System.Windows.Forms.Label()
        Me.tbData = New System.Windows.Forms.TextBox()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.lblItemName = New System.Windows.Forms.Label()
        Me.tbItemName = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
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
        'lblText1
        '
        resources.ApplyResources(Me.lblText1, "lblText1")
        Me.lblText1.BackColor = System.Drawing.Color.DimGray
        Me.lblText1.ForeColor = System.Drawing.Color.White
        Me.lblText1.Name = "lblText1"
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
        'tbText1
        '
        resources.ApplyResources(Me.tbText1, "tbText1")
        Me.tbText1.BackColor = System.Drawing.Color.White
        Me.tbText1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbText1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbText1.Name = "tbText1"
        '
        'lblText2
        '
        resources.ApplyResources(Me.lblText2, "lblText2")
        Me.lblText2.BackColor = System.Drawing.Color.DimGray
        Me.lblText2.ForeColor = System.Drawing.Color.White
        Me.lblText2.Name = "lblText2"
        '
        'tbText2
        '
        resources.ApplyResources(Me.tbText2, "tbText2")
        Me.tbText2.BackColor = System.Drawing.Color.White
        Me.tbText2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbText2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbText2.Name = "tbText2"
        '
        'lblText3
        '
        resources.ApplyResources(Me.lblText3, "lblText3")
        Me.lblText3.BackColor = System.Drawing.Color.DimGray
        Me.lblText3.ForeColor = System.Drawing.Color.White
        Me.lblText3.Name = "lblText3"
        '
        'tbText3
        '
        resources.ApplyResources(Me.tbText3, "tbText3")
        Me.tbText3.BackColor = System.Drawing.Color.White
        Me.tbText3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbText3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbText3.Name = "tbText3"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblData)
        Me.Panel1.Controls.Add(Me.tbData)
        Me.Panel1.Controls.Add(Me.btnSelect)
        Me.Panel1.Controls.Add(Me.lblItemName)
        Me.Panel1.Controls.Add(Me.tbItemName)
        Me.Panel1.Controls.Add(Me.lblText1)
        Me.Panel1.Controls.Add(Me.tbText1)
        Me.Panel1.Controls.Add(Me.lblText2)
        Me.Panel1.Controls.Add(Me.tbText2)
        Me.Panel1.Controls.Add(Me.lblText3)
        Me.Panel1.Controls.Add(Me.tbText3)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.lblEditHeader)
        Me.Panel1.Controls.Add(Me.lblError)
        Me.Panel1.Name = "Panel1"
        '
        'lblData
        '
        resources.ApplyResources(Me.lblData, "lblData")
        Me.lblData.BackColor = System.Drawing.Color.DimGray
        Me.lblData.ForeColor = System.Drawing.Color.White
        Me.lblData.Name = "lblData"
        '
        'tbData
        '
        resources.ApplyResources(Me.tbData, "tbData")
        Me.tbData.BackColor = System.Drawing.Color.White
        Me.tbData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbData.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbData.Name = "tbData"
        '
        'btnSelect
        '
        resources.ApplyResources(Me.btnSelect, "btnSelect")
        Me.btnSelect.BackColor = System.Drawing.Color.DimGray
        Me.btnSelect.FlatAppearance.BorderColor = System.Drawing.Color.DarkGray
        Me.btnSelect.FlatAppearance.BorderSize = 0
        Me.btnSelect.FlatAppearance.MouseDownBackColor = System.Drawing.Color.DimGray
        Me.btnSelect.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkGray
        Me.btnSelect.ForeColor = System.Drawing.Color.White
        Me.btnSelect.Image = My.Resources.Resources.edit32_white
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'lblItemName
        '
        resources.ApplyResources(Me.lblItemName, "lblItemName")
        Me.lblItemName.BackColor = System.Drawing.Color.DimGray
        Me.lblItemName.ForeColor = System.Drawing.Color.White
        Me.lblItemName.Name = "lblItemName"
        '
        'tbItemName
        '
        resources.ApplyResources(Me.tbItemName, "tbItemName")
        Me.tbItemName.BackColor = System.Drawing.Color.White
        Me.tbItemName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbItemName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.tbItemName.Name = "tbItemName"
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.RichTextBox1)
        Me.Panel2.Name = "Panel2"
        '
        'RichTextBox1
        '
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.TabStop = False
        '
        'FormProductXps
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DarkGray
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormProductXps"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblEditHeader As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblError As Label
    Friend WithEvents lblText1 As Label
    Friend WithEvents btnSave As Button
    Friend WithEvents tbText1 As TextBox
    Friend WithEvents lblText2 As Label
    Friend WithEvents tbText2 As TextBox
    Friend WithEvents lblText3 As Label
    Friend WithEvents tbText3 As TextBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents lblItemName As Label
    Friend WithEvents tbItemName As TextBox
    Friend WithEvents btnSelect As Button
    Friend WithEvents lblData As Label
    Friend WithEvents tbData As TextBox
End Class
