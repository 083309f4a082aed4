<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Step16
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents cmdReceipt As System.Windows.Forms.Button
	Public WithEvents cmdAsync As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents cmdPrintLabel As System.Windows.Forms.Button
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents optBMLabel As System.Windows.Forms.RadioButton
	Public WithEvents optBMReceipt As System.Windows.Forms.RadioButton
	Public WithEvents optLabel As System.Windows.Forms.RadioButton
	Public WithEvents optReceipt As System.Windows.Forms.RadioButton
	Public WithEvents cmdSetPaperType As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents OPOSPOSPrinter1 As AxOposPOSPrinter_CCO.AxOPOSPOSPrinter
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Step16))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdExit = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.cmdReceipt = New System.Windows.Forms.Button
		Me.cmdAsync = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.cmdPrintLabel = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.optBMLabel = New System.Windows.Forms.RadioButton
		Me.optBMReceipt = New System.Windows.Forms.RadioButton
		Me.optLabel = New System.Windows.Forms.RadioButton
		Me.optReceipt = New System.Windows.Forms.RadioButton
		Me.cmdSetPaperType = New System.Windows.Forms.Button
		Me.OPOSPOSPrinter1 = New AxOposPOSPrinter_CCO.AxOPOSPOSPrinter
		Me.Frame1.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.OPOSPOSPrinter1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "Step 16 TM-P60PEELER sample program"
		Me.ClientSize = New System.Drawing.Size(467, 281)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "Step16"
		Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdExit.Text = "Close"
		Me.cmdExit.Size = New System.Drawing.Size(81, 25)
		Me.cmdExit.Location = New System.Drawing.Point(368, 248)
		Me.cmdExit.TabIndex = 3
		Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExit.CausesValidation = True
		Me.cmdExit.Enabled = True
		Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExit.TabStop = True
		Me.cmdExit.Name = "cmdExit"
		Me.Frame1.Text = "Receipt"
		Me.Frame1.Enabled = False
		Me.Frame1.Size = New System.Drawing.Size(217, 145)
		Me.Frame1.Location = New System.Drawing.Point(240, 16)
		Me.Frame1.TabIndex = 8
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Visible = True
		Me.Frame1.Name = "Frame1"
		Me.cmdReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdReceipt.Text = "Print Receipt"
		Me.cmdReceipt.Enabled = False
		Me.cmdReceipt.Size = New System.Drawing.Size(185, 25)
		Me.cmdReceipt.Location = New System.Drawing.Point(16, 104)
		Me.cmdReceipt.TabIndex = 2
		Me.cmdReceipt.BackColor = System.Drawing.SystemColors.Control
		Me.cmdReceipt.CausesValidation = True
		Me.cmdReceipt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReceipt.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReceipt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReceipt.TabStop = True
		Me.cmdReceipt.Name = "cmdReceipt"
		Me.cmdAsync.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdAsync.Text = "Asynchronous printing"
		Me.cmdAsync.Enabled = False
		Me.cmdAsync.Size = New System.Drawing.Size(185, 25)
		Me.cmdAsync.Location = New System.Drawing.Point(16, 64)
		Me.cmdAsync.TabIndex = 1
		Me.cmdAsync.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAsync.CausesValidation = True
		Me.cmdAsync.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAsync.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAsync.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAsync.TabStop = True
		Me.cmdAsync.Name = "cmdAsync"
		Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdPrint.Text = "Print"
		Me.cmdPrint.Enabled = False
		Me.cmdPrint.Size = New System.Drawing.Size(185, 25)
		Me.cmdPrint.Location = New System.Drawing.Point(16, 24)
		Me.cmdPrint.TabIndex = 0
		Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPrint.CausesValidation = True
		Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrint.TabStop = True
		Me.cmdPrint.Name = "cmdPrint"
		Me.Frame4.Text = "Label"
		Me.Frame4.Enabled = False
		Me.Frame4.Size = New System.Drawing.Size(217, 65)
		Me.Frame4.Location = New System.Drawing.Point(240, 168)
		Me.Frame4.TabIndex = 12
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Visible = True
		Me.Frame4.Name = "Frame4"
		Me.cmdPrintLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdPrintLabel.Text = "Merchandise label printing"
		Me.cmdPrintLabel.Enabled = False
		Me.cmdPrintLabel.Size = New System.Drawing.Size(185, 25)
		Me.cmdPrintLabel.Location = New System.Drawing.Point(16, 24)
		Me.cmdPrintLabel.TabIndex = 7
		Me.cmdPrintLabel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdPrintLabel.CausesValidation = True
		Me.cmdPrintLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdPrintLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdPrintLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdPrintLabel.TabStop = True
		Me.cmdPrintLabel.Name = "cmdPrintLabel"
		Me.Frame2.Text = "Set PaperLayout"
		Me.Frame2.Size = New System.Drawing.Size(217, 225)
		Me.Frame2.Location = New System.Drawing.Point(8, 8)
		Me.Frame2.TabIndex = 9
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Enabled = True
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Visible = True
		Me.Frame2.Name = "Frame2"
		Me.optBMLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.optBMLabel.Text = "Label with BlackMark"
		Me.optBMLabel.Size = New System.Drawing.Size(164, 25)
		Me.optBMLabel.Location = New System.Drawing.Point(32, 168)
		Me.optBMLabel.TabIndex = 11
		Me.optBMLabel.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.optBMLabel.BackColor = System.Drawing.SystemColors.Control
		Me.optBMLabel.CausesValidation = True
		Me.optBMLabel.Enabled = True
		Me.optBMLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optBMLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.optBMLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optBMLabel.Appearance = System.Windows.Forms.Appearance.Normal
		Me.optBMLabel.TabStop = True
		Me.optBMLabel.Checked = False
		Me.optBMLabel.Visible = True
		Me.optBMLabel.Name = "optBMLabel"
		Me.optBMReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.optBMReceipt.Text = "Roll Paper with BlackMark"
		Me.optBMReceipt.Size = New System.Drawing.Size(175, 28)
		Me.optBMReceipt.Location = New System.Drawing.Point(32, 136)
		Me.optBMReceipt.TabIndex = 10
		Me.optBMReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.optBMReceipt.BackColor = System.Drawing.SystemColors.Control
		Me.optBMReceipt.CausesValidation = True
		Me.optBMReceipt.Enabled = True
		Me.optBMReceipt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optBMReceipt.Cursor = System.Windows.Forms.Cursors.Default
		Me.optBMReceipt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optBMReceipt.Appearance = System.Windows.Forms.Appearance.Normal
		Me.optBMReceipt.TabStop = True
		Me.optBMReceipt.Checked = False
		Me.optBMReceipt.Visible = True
		Me.optBMReceipt.Name = "optBMReceipt"
		Me.optLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.optLabel.Text = "Label"
		Me.optLabel.Size = New System.Drawing.Size(161, 25)
		Me.optLabel.Location = New System.Drawing.Point(32, 104)
		Me.optLabel.TabIndex = 6
		Me.optLabel.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.optLabel.BackColor = System.Drawing.SystemColors.Control
		Me.optLabel.CausesValidation = True
		Me.optLabel.Enabled = True
		Me.optLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.optLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optLabel.Appearance = System.Windows.Forms.Appearance.Normal
		Me.optLabel.TabStop = True
		Me.optLabel.Checked = False
		Me.optLabel.Visible = True
		Me.optLabel.Name = "optLabel"
		Me.optReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.optReceipt.Text = "Roll Paper"
		Me.optReceipt.Size = New System.Drawing.Size(169, 25)
		Me.optReceipt.Location = New System.Drawing.Point(32, 72)
		Me.optReceipt.TabIndex = 5
		Me.optReceipt.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.optReceipt.BackColor = System.Drawing.SystemColors.Control
		Me.optReceipt.CausesValidation = True
		Me.optReceipt.Enabled = True
		Me.optReceipt.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optReceipt.Cursor = System.Windows.Forms.Cursors.Default
		Me.optReceipt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optReceipt.Appearance = System.Windows.Forms.Appearance.Normal
		Me.optReceipt.TabStop = True
		Me.optReceipt.Checked = False
		Me.optReceipt.Visible = True
		Me.optReceipt.Name = "optReceipt"
		Me.cmdSetPaperType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdSetPaperType.Text = "Set Paper Setting Infomation"
		Me.cmdSetPaperType.Size = New System.Drawing.Size(185, 25)
		Me.cmdSetPaperType.Location = New System.Drawing.Point(16, 24)
		Me.cmdSetPaperType.TabIndex = 4
		Me.cmdSetPaperType.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSetPaperType.CausesValidation = True
		Me.cmdSetPaperType.Enabled = True
		Me.cmdSetPaperType.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSetPaperType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSetPaperType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSetPaperType.TabStop = True
		Me.cmdSetPaperType.Name = "cmdSetPaperType"
		Me.OPOSPOSPrinter1.OcxState = CType(resources.GetObject("OPOSPOSPrinter1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.OPOSPOSPrinter1.Location = New System.Drawing.Point(304, 240)
		Me.OPOSPOSPrinter1.Name = "OPOSPOSPrinter1"
		Me.Controls.Add(cmdExit)
		Me.Controls.Add(Frame1)
		Me.Controls.Add(Frame4)
		Me.Controls.Add(Frame2)
		Me.Controls.Add(OPOSPOSPrinter1)
		Me.Frame1.Controls.Add(cmdReceipt)
		Me.Frame1.Controls.Add(cmdAsync)
		Me.Frame1.Controls.Add(cmdPrint)
		Me.Frame4.Controls.Add(cmdPrintLabel)
		Me.Frame2.Controls.Add(optBMLabel)
		Me.Frame2.Controls.Add(optBMReceipt)
		Me.Frame2.Controls.Add(optLabel)
		Me.Frame2.Controls.Add(optReceipt)
		Me.Frame2.Controls.Add(cmdSetPaperType)
		CType(Me.OPOSPOSPrinter1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame4.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
