<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCodeWidth
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCodeWidth))
        Me.ListViewModuls = New System.Windows.Forms.ListView()
        Me.dgvDPI = New System.Windows.Forms.DataGridView()
        Me.ListViewXModul = New System.Windows.Forms.ListView()
        Me.lblXModul = New System.Windows.Forms.Label()
        Me.lblModuls = New System.Windows.Forms.Label()
        Me.PanelModul = New System.Windows.Forms.Panel()
        Me.ListViewHeight = New System.Windows.Forms.ListView()
        Me.lblCodeHeight = New System.Windows.Forms.Label()
        Me.DGVCodes = New System.Windows.Forms.DataGridView()
        Me.lblCodes = New System.Windows.Forms.Label()
        Me.lblModulTitle = New System.Windows.Forms.Label()
        Me.dgvCode = New dashboard.RoDgv(Me.components)
        Me.PanelPrinter = New System.Windows.Forms.Panel()
        Me.lblPrinterTitle = New System.Windows.Forms.Label()
        Me.ListViewDots = New dashboard.ListViewDoubleBuffered()
        Me.PanelCode = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PanelCodeBottom = New System.Windows.Forms.Panel()
        Me.lblCodeLength = New System.Windows.Forms.Label()
        Me.PanelCodeTop = New System.Windows.Forms.Panel()
        Me.lblQuietLeft = New System.Windows.Forms.Label()
        Me.lblBarWidth = New System.Windows.Forms.Label()
        Me.lblQuietRight = New System.Windows.Forms.Label()
        Me.PanelCodeRight = New System.Windows.Forms.Panel()
        Me.lblSuited1 = New System.Windows.Forms.Label()
        Me.lblSuited2 = New System.Windows.Forms.Label()
        Me.lblCodeTitle = New System.Windows.Forms.Label()
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.lblInfoHeader = New System.Windows.Forms.Label()
        CType(Me.dgvDPI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelModul.SuspendLayout()
        CType(Me.DGVCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPrinter.SuspendLayout()
        Me.PanelCode.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelCodeBottom.SuspendLayout()
        Me.PanelCodeTop.SuspendLayout()
        Me.PanelCodeRight.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListViewModuls
        '
        resources.ApplyResources(Me.ListViewModuls, "ListViewModuls")
        Me.ListViewModuls.BackColor = System.Drawing.Color.White
        Me.ListViewModuls.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewModuls.ForeColor = System.Drawing.Color.Black
        Me.ListViewModuls.FullRowSelect = True
        Me.ListViewModuls.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewModuls.Name = "ListViewModuls"
        Me.ListViewModuls.OwnerDraw = True
        Me.ListViewModuls.Scrollable = False
        Me.ListViewModuls.UseCompatibleStateImageBehavior = False
        Me.ListViewModuls.View = System.Windows.Forms.View.Details
        '
        'dgvDPI
        '
        resources.ApplyResources(Me.dgvDPI, "dgvDPI")
        Me.dgvDPI.AllowUserToAddRows = False
        Me.dgvDPI.AllowUserToDeleteRows = False
        Me.dgvDPI.AllowUserToResizeColumns = False
        Me.dgvDPI.AllowUserToResizeRows = False
        Me.dgvDPI.BackgroundColor = System.Drawing.Color.White
        Me.dgvDPI.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDPI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDPI.ColumnHeadersVisible = False
        Me.dgvDPI.MultiSelect = False
        Me.dgvDPI.Name = "dgvDPI"
        Me.dgvDPI.RowHeadersVisible = False
        Me.dgvDPI.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'ListViewXModul
        '
        resources.ApplyResources(Me.ListViewXModul, "ListViewXModul")
        Me.ListViewXModul.BackColor = System.Drawing.Color.White
        Me.ListViewXModul.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewXModul.ForeColor = System.Drawing.Color.Black
        Me.ListViewXModul.FullRowSelect = True
        Me.ListViewXModul.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewXModul.Name = "ListViewXModul"
        Me.ListViewXModul.OwnerDraw = True
        Me.ListViewXModul.Scrollable = False
        Me.ListViewXModul.UseCompatibleStateImageBehavior = False
        Me.ListViewXModul.View = System.Windows.Forms.View.Details
        '
        'lblXModul
        '
        resources.ApplyResources(Me.lblXModul, "lblXModul")
        Me.lblXModul.BackColor = System.Drawing.Color.DimGray
        Me.lblXModul.ForeColor = System.Drawing.Color.White
        Me.lblXModul.Name = "lblXModul"
        '
        'lblModuls
        '
        resources.ApplyResources(Me.lblModuls, "lblModuls")
        Me.lblModuls.BackColor = System.Drawing.Color.DimGray
        Me.lblModuls.ForeColor = System.Drawing.Color.White
        Me.lblModuls.Name = "lblModuls"
        '
        'PanelModul
        '
        resources.ApplyResources(Me.PanelModul, "PanelModul")
        Me.PanelModul.Controls.Add(Me.ListViewHeight)
        Me.PanelModul.Controls.Add(Me.lblCodeHeight)
        Me.PanelModul.Controls.Add(Me.DGVCodes)
        Me.PanelModul.Controls.Add(Me.lblCodes)
        Me.PanelModul.Controls.Add(Me.lblModulTitle)
        Me.PanelModul.Controls.Add(Me.dgvCode)
        Me.PanelModul.Controls.Add(Me.ListViewXModul)
        Me.PanelModul.Controls.Add(Me.ListViewModuls)
        Me.PanelModul.Controls.Add(Me.lblModuls)
        Me.PanelModul.Controls.Add(Me.lblXModul)
        Me.PanelModul.ForeColor = System.Drawing.Color.Black
        Me.PanelModul.Name = "PanelModul"
        '
        'ListViewHeight
        '
        resources.ApplyResources(Me.ListViewHeight, "ListViewHeight")
        Me.ListViewHeight.BackColor = System.Drawing.Color.White
        Me.ListViewHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewHeight.ForeColor = System.Drawing.Color.Black
        Me.ListViewHeight.FullRowSelect = True
        Me.ListViewHeight.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewHeight.Name = "ListViewHeight"
        Me.ListViewHeight.OwnerDraw = True
        Me.ListViewHeight.Scrollable = False
        Me.ListViewHeight.UseCompatibleStateImageBehavior = False
        Me.ListViewHeight.View = System.Windows.Forms.View.Details
        '
        'lblCodeHeight
        '
        resources.ApplyResources(Me.lblCodeHeight, "lblCodeHeight")
        Me.lblCodeHeight.BackColor = System.Drawing.Color.DimGray
        Me.lblCodeHeight.ForeColor = System.Drawing.Color.White
        Me.lblCodeHeight.Name = "lblCodeHeight"
        '
        'DGVCodes
        '
        resources.ApplyResources(Me.DGVCodes, "DGVCodes")
        Me.DGVCodes.AllowUserToAddRows = False
        Me.DGVCodes.AllowUserToDeleteRows = False
        Me.DGVCodes.BackgroundColor = System.Drawing.Color.White
        Me.DGVCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVCodes.MultiSelect = False
        Me.DGVCodes.Name = "DGVCodes"
        Me.DGVCodes.ReadOnly = True
        '
        'lblCodes
        '
        resources.ApplyResources(Me.lblCodes, "lblCodes")
        Me.lblCodes.BackColor = System.Drawing.Color.DimGray
        Me.lblCodes.ForeColor = System.Drawing.Color.White
        Me.lblCodes.Name = "lblCodes"
        '
        'lblModulTitle
        '
        resources.ApplyResources(Me.lblModulTitle, "lblModulTitle")
        Me.lblModulTitle.BackColor = System.Drawing.Color.DimGray
        Me.lblModulTitle.ForeColor = System.Drawing.Color.White
        Me.lblModulTitle.Name = "lblModulTitle"
        '
        'dgvCode
        '
        resources.ApplyResources(Me.dgvCode, "dgvCode")
        Me.dgvCode.AllowUserToAddRows = False
        Me.dgvCode.AllowUserToDeleteRows = False
        Me.dgvCode.AllowUserToResizeColumns = False
        Me.dgvCode.AllowUserToResizeRows = False
        Me.dgvCode.BackgroundColor = System.Drawing.Color.White
        Me.dgvCode.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvCode.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCode.ColumnHeadersVisible = False
        Me.dgvCode.MultiSelect = False
        Me.dgvCode.Name = "dgvCode"
        Me.dgvCode.RowHeadersVisible = False
        Me.dgvCode.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvCode.RowTemplate.Height = 30
        Me.dgvCode.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'PanelPrinter
        '
        resources.ApplyResources(Me.PanelPrinter, "PanelPrinter")
        Me.PanelPrinter.Controls.Add(Me.lblPrinterTitle)
        Me.PanelPrinter.Controls.Add(Me.dgvDPI)
        Me.PanelPrinter.Controls.Add(Me.ListViewDots)
        Me.PanelPrinter.ForeColor = System.Drawing.Color.Black
        Me.PanelPrinter.Name = "PanelPrinter"
        '
        'lblPrinterTitle
        '
        resources.ApplyResources(Me.lblPrinterTitle, "lblPrinterTitle")
        Me.lblPrinterTitle.BackColor = System.Drawing.Color.DimGray
        Me.lblPrinterTitle.ForeColor = System.Drawing.Color.White
        Me.lblPrinterTitle.Name = "lblPrinterTitle"
        '
        'ListViewDots
        '
        resources.ApplyResources(Me.ListViewDots, "ListViewDots")
        Me.ListViewDots.BackColor = System.Drawing.Color.White
        Me.ListViewDots.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListViewDots.ForeColor = System.Drawing.Color.Black
        Me.ListViewDots.FullRowSelect = True
        Me.ListViewDots.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListViewDots.Name = "ListViewDots"
        Me.ListViewDots.OwnerDraw = True
        Me.ListViewDots.Scrollable = False
        Me.ListViewDots.UseCompatibleStateImageBehavior = False
        Me.ListViewDots.View = System.Windows.Forms.View.Details
        '
        'PanelCode
        '
        resources.ApplyResources(Me.PanelCode, "PanelCode")
        Me.PanelCode.Controls.Add(Me.PictureBox1)
        Me.PanelCode.Controls.Add(Me.PanelCodeBottom)
        Me.PanelCode.Controls.Add(Me.PanelCodeTop)
        Me.PanelCode.Controls.Add(Me.PanelCodeRight)
        Me.PanelCode.Controls.Add(Me.lblCodeTitle)
        Me.PanelCode.ForeColor = System.Drawing.Color.Black
        Me.PanelCode.Name = "PanelCode"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'PanelCodeBottom
        '
        resources.ApplyResources(Me.PanelCodeBottom, "PanelCodeBottom")
        Me.PanelCodeBottom.Controls.Add(Me.lblCodeLength)
        Me.PanelCodeBottom.Name = "PanelCodeBottom"
        '
        'lblCodeLength
        '
        resources.ApplyResources(Me.lblCodeLength, "lblCodeLength")
        Me.lblCodeLength.BackColor = System.Drawing.Color.DimGray
        Me.lblCodeLength.ForeColor = System.Drawing.Color.White
        Me.lblCodeLength.Name = "lblCodeLength"
        '
        'PanelCodeTop
        '
        resources.ApplyResources(Me.PanelCodeTop, "PanelCodeTop")
        Me.PanelCodeTop.Controls.Add(Me.lblQuietLeft)
        Me.PanelCodeTop.Controls.Add(Me.lblBarWidth)
        Me.PanelCodeTop.Controls.Add(Me.lblQuietRight)
        Me.PanelCodeTop.Name = "PanelCodeTop"
        '
        'lblQuietLeft
        '
        resources.ApplyResources(Me.lblQuietLeft, "lblQuietLeft")
        Me.lblQuietLeft.BackColor = System.Drawing.Color.DimGray
        Me.lblQuietLeft.ForeColor = System.Drawing.Color.White
        Me.lblQuietLeft.Name = "lblQuietLeft"
        '
        'lblBarWidth
        '
        resources.ApplyResources(Me.lblBarWidth, "lblBarWidth")
        Me.lblBarWidth.BackColor = System.Drawing.Color.DimGray
        Me.lblBarWidth.ForeColor = System.Drawing.Color.White
        Me.lblBarWidth.Name = "lblBarWidth"
        '
        'lblQuietRight
        '
        resources.ApplyResources(Me.lblQuietRight, "lblQuietRight")
        Me.lblQuietRight.BackColor = System.Drawing.Color.DimGray
        Me.lblQuietRight.ForeColor = System.Drawing.Color.White
        Me.lblQuietRight.Name = "lblQuietRight"
        '
        'PanelCodeRight
        '
        resources.ApplyResources(Me.PanelCodeRight, "PanelCodeRight")
        Me.PanelCodeRight.Controls.Add(Me.lblSuited1)
        Me.PanelCodeRight.Controls.Add(Me.lblSuited2)
        Me.PanelCodeRight.Name = "PanelCodeRight"
        '
        'lblSuited1
        '
        resources.ApplyResources(Me.lblSuited1, "lblSuited1")
        Me.lblSuited1.BackColor = System.Drawing.Color.Transparent
        Me.lblSuited1.ForeColor = System.Drawing.Color.LimeGreen
        Me.lblSuited1.Name = "lblSuited1"
        '
        'lblSuited2
        '
        resources.ApplyResources(Me.lblSuited2, "lblSuited2")
        Me.lblSuited2.BackColor = System.Drawing.Color.LimeGreen
        Me.lblSuited2.ForeColor = System.Drawing.Color.White
        Me.lblSuited2.Name = "lblSuited2"
        '
        'lblCodeTitle
        '
        resources.ApplyResources(Me.lblCodeTitle, "lblCodeTitle")
        Me.lblCodeTitle.BackColor = System.Drawing.Color.DimGray
        Me.lblCodeTitle.ForeColor = System.Drawing.Color.White
        Me.lblCodeTitle.Name = "lblCodeTitle"
        '
        'PanelInfo
        '
        resources.ApplyResources(Me.PanelInfo, "PanelInfo")
        Me.PanelInfo.Controls.Add(Me.RichTextBox1)
        Me.PanelInfo.ForeColor = System.Drawing.Color.Black
        Me.PanelInfo.Name = "PanelInfo"
        '
        'RichTextBox1
        '
        resources.ApplyResources(Me.RichTextBox1, "RichTextBox1")
        Me.RichTextBox1.BackColor = System.Drawing.Color.White
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        '
        'lblInfoHeader
        '
        resources.ApplyResources(Me.lblInfoHeader, "lblInfoHeader")
        Me.lblInfoHeader.BackColor = System.Drawing.Color.DimGray
        Me.lblInfoHeader.ForeColor = System.Drawing.Color.White
        Me.lblInfoHeader.Name = "lblInfoHeader"
        '
        'FormCodeWidth
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.lblInfoHeader)
        Me.Controls.Add(Me.PanelInfo)
        Me.Controls.Add(Me.PanelCode)
        Me.Controls.Add(Me.PanelPrinter)
        Me.Controls.Add(Me.PanelModul)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormCodeWidth"
        CType(Me.dgvDPI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelModul.ResumeLayout(False)
        CType(Me.DGVCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPrinter.ResumeLayout(False)
        Me.PanelCode.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelCodeBottom.ResumeLayout(False)
        Me.PanelCodeTop.ResumeLayout(False)
        Me.PanelCodeRight.ResumeLayout(False)
        Me.PanelInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListViewModuls As ListView
    Friend WithEvents dgvDPI As DataGridView
    Friend WithEvents ListViewXModul As ListView
    Friend WithEvents lblXModul As Label
    Friend WithEvents lblModuls As Label
    Friend WithEvents PanelModul As Panel
    Friend WithEvents lblModulTitle As Label
    Friend WithEvents PanelPrinter As Panel
    Friend WithEvents lblPrinterTitle As Label
    Friend WithEvents PanelCode As Panel
    Friend WithEvents lblCodeTitle As Label
    Friend WithEvents PanelInfo As Panel
    Friend WithEvents lblInfoHeader As Label
    Friend WithEvents lblSuited2 As Label
    Friend WithEvents lblQuietRight As Label
    Friend WithEvents lblCodeLength As Label
    Friend WithEvents lblBarWidth As Label
    Friend WithEvents lblQuietLeft As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PanelCodeRight As Panel
    Friend WithEvents PanelCodeBottom As Panel
    Friend WithEvents PanelCodeTop As Panel
    Friend WithEvents dgvCode As RoDgv
    Friend WithEvents lblSuited1 As Label
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents lblCodes As Label
    Friend WithEvents DGVCodes As DataGridView
    Friend WithEvents ListViewDots As ListViewDoubleBuffered
    Friend WithEvents ListViewHeight As ListView
    Friend WithEvents lblCodeHeight As Label
End Class
