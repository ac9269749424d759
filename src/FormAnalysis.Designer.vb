<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAnalysis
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
        Me.PanelConfig = New System.Windows.Forms.Panel()
        Me.clbParams = New System.Windows.Forms.CheckedListBox()
        Me.PanelChoice = New System.Windows.Forms.Panel()
        Me.cb2D = New System.Windows.Forms.CheckBox()
        Me.cb1D = New System.Windows.Forms.CheckBox()
        Me.cbNR = New System.Windows.Forms.CheckBox()
        Me.cbF = New System.Windows.Forms.CheckBox()
        Me.cbD = New System.Windows.Forms.CheckBox()
        Me.cbC = New System.Windows.Forms.CheckBox()
        Me.cbB = New System.Windows.Forms.CheckBox()
        Me.cbA = New System.Windows.Forms.CheckBox()
        Me.lvReports = New System.Windows.Forms.ListView()
        Me.lvLegend = New System.Windows.Forms.ListView()
        Me.PanelConfig.SuspendLayout()
        Me.PanelChoice.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelConfig
        '
        Me.PanelConfig.Controls.Add(Me.clbParams)
        Me.PanelConfig.Controls.Add(Me.PanelChoice)
        Me.PanelConfig.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelConfig.Location = New System.Drawing.Point(0, 0)
        Me.PanelConfig.Name = "PanelConfig"
        Me.PanelConfig.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelConfig.Size = New System.Drawing.Size(1000, 230)
        Me.PanelConfig.TabIndex = 0
        Me.PanelConfig.Visible = False
        '
        'clbParams
        '
        Me.clbParams.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.clbParams.CheckOnClick = True
        Me.clbParams.ColumnWidth = 210
        Me.clbParams.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbParams.IntegralHeight = False
        Me.clbParams.MultiColumn = True
        Me.clbParams.Name = "clbParams"
        Me.clbParams.TabIndex = 0
        '
        'PanelChoice
        '
        Me.PanelChoice.Controls.Add(Me.cb2D)
        Me.PanelChoice.Controls.Add(Me.cb1D)
        Me.PanelChoice.Controls.Add(Me.cbNR)
        Me.PanelChoice.Controls.Add(Me.cbF)
        Me.PanelChoice.Controls.Add(Me.cbD)
        Me.PanelChoice.Controls.Add(Me.cbC)
        Me.PanelChoice.Controls.Add(Me.cbB)
        Me.PanelChoice.Controls.Add(Me.cbA)
        Me.PanelChoice.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelChoice.Name = "PanelChoice"
        Me.PanelChoice.Size = New System.Drawing.Size(140, 220)
        Me.PanelChoice.TabIndex = 1
        '
        'cbA
        '
        Me.cbA.Location = New System.Drawing.Point(10, 0)
        Me.cbA.Name = "cbA"
        Me.cbA.Size = New System.Drawing.Size(55, 24)
        Me.cbA.Text = "A"
        '
        'cbB
        '
        Me.cbB.Location = New System.Drawing.Point(10, 26)
        Me.cbB.Name = "cbB"
        Me.cbB.Size = New System.Drawing.Size(55, 24)
        Me.cbB.Text = "B"
        '
        'cbC
        '
        Me.cbC.Location = New System.Drawing.Point(10, 52)
        Me.cbC.Name = "cbC"
        Me.cbC.Size = New System.Drawing.Size(55, 24)
        Me.cbC.Text = "C"
        '
        'cbD
        '
        Me.cbD.Location = New System.Drawing.Point(10, 78)
        Me.cbD.Name = "cbD"
        Me.cbD.Size = New System.Drawing.Size(55, 24)
        Me.cbD.Text = "D"
        '
        'cbF
        '
        Me.cbF.Location = New System.Drawing.Point(10, 104)
        Me.cbF.Name = "cbF"
        Me.cbF.Size = New System.Drawing.Size(55, 24)
        Me.cbF.Text = "F"
        '
        'cbNR
        '
        Me.cbNR.Location = New System.Drawing.Point(10, 130)
        Me.cbNR.Name = "cbNR"
        Me.cbNR.Size = New System.Drawing.Size(55, 24)
        Me.cbNR.Text = "NR"
        '
        'cb1D
        '
        Me.cb1D.Location = New System.Drawing.Point(75, 0)
        Me.cb1D.Name = "cb1D"
        Me.cb1D.Size = New System.Drawing.Size(55, 24)
        Me.cb1D.Text = "1D"
        '
        'cb2D
        '
        Me.cb2D.Location = New System.Drawing.Point(75, 26)
        Me.cb2D.Name = "cb2D"
        Me.cb2D.Size = New System.Drawing.Size(55, 24)
        Me.cb2D.Text = "2D"
        '
        'lvReports
        '
        Me.lvReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvReports.FullRowSelect = True
        Me.lvReports.GridLines = True
        Me.lvReports.HideSelection = False
        Me.lvReports.Name = "lvReports"
        Me.lvReports.TabIndex = 1
        Me.lvReports.UseCompatibleStateImageBehavior = False
        Me.lvReports.View = System.Windows.Forms.View.Details
        '
        'lvLegend
        '
        Me.lvLegend.Dock = System.Windows.Forms.DockStyle.Right
        Me.lvLegend.FullRowSelect = True
        Me.lvLegend.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvLegend.Name = "lvLegend"
        Me.lvLegend.Size = New System.Drawing.Size(320, 500)
        Me.lvLegend.TabIndex = 2
        Me.lvLegend.UseCompatibleStateImageBehavior = False
        Me.lvLegend.View = System.Windows.Forms.View.Details
        '
        'FormAnalysis
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.lvReports)
        Me.Controls.Add(Me.lvLegend)
        Me.Controls.Add(Me.PanelConfig)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormAnalysis"
        Me.PanelChoice.ResumeLayout(False)
        Me.PanelConfig.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelConfig As System.Windows.Forms.Panel
    Friend WithEvents clbParams As System.Windows.Forms.CheckedListBox
    Friend WithEvents PanelChoice As System.Windows.Forms.Panel
    Friend WithEvents cbA As System.Windows.Forms.CheckBox
    Friend WithEvents cbB As System.Windows.Forms.CheckBox
    Friend WithEvents cbC As System.Windows.Forms.CheckBox
    Friend WithEvents cbD As System.Windows.Forms.CheckBox
    Friend WithEvents cbF As System.Windows.Forms.CheckBox
    Friend WithEvents cbNR As System.Windows.Forms.CheckBox
    Friend WithEvents cb1D As System.Windows.Forms.CheckBox
    Friend WithEvents cb2D As System.Windows.Forms.CheckBox
    Friend WithEvents lvReports As System.Windows.Forms.ListView
    Friend WithEvents lvLegend As System.Windows.Forms.ListView
End Class
