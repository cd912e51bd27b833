<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMain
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
	Public WithEvents cmdATCommand As System.Windows.Forms.Button
	Public WithEvents txtResults As System.Windows.Forms.TextBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents cmdOff As System.Windows.Forms.Button
	Public WithEvents cmdOn As System.Windows.Forms.Button
	Public WithEvents cmdLocProp As System.Windows.Forms.Button
	Public WithEvents cmdLocInfo As System.Windows.Forms.Button
	Public WithEvents cmdConfig As System.Windows.Forms.Button
	Public WithEvents cmdLineInfo As System.Windows.Forms.Button
	Public WithEvents cComm1 As AxSerialCommAX.AxcComm
	Public WithEvents txtSetting As System.Windows.Forms.TextBox
	Public WithEvents txtATCommand As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents lblResults As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdATCommand = New System.Windows.Forms.Button
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.cmdOff = New System.Windows.Forms.Button
        Me.cmdOn = New System.Windows.Forms.Button
        Me.cmdLocProp = New System.Windows.Forms.Button
        Me.cmdLocInfo = New System.Windows.Forms.Button
        Me.cmdConfig = New System.Windows.Forms.Button
        Me.cmdLineInfo = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.cComm1 = New AxSerialCommAX.AxcComm
        Me.txtSetting = New System.Windows.Forms.TextBox
        Me.txtATCommand = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblResults = New System.Windows.Forms.Label
        Me.Frame2.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        CType(Me.cComm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "Serial Comm ActiveX Sample"
        Me.ClientSize = New System.Drawing.Size(543, 640)
        Me.Location = New System.Drawing.Point(3, 29)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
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
        Me.Name = "frmMain"
        Me.cmdATCommand.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdATCommand.Text = "Send Command"
        Me.cmdATCommand.Enabled = False
        Me.cmdATCommand.Size = New System.Drawing.Size(145, 25)
        Me.cmdATCommand.Location = New System.Drawing.Point(272, 176)
        Me.cmdATCommand.TabIndex = 12
        Me.cmdATCommand.BackColor = System.Drawing.SystemColors.Control
        Me.cmdATCommand.CausesValidation = True
        Me.cmdATCommand.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdATCommand.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdATCommand.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdATCommand.TabStop = True
        Me.cmdATCommand.Name = "cmdATCommand"
        Me.txtResults.AutoSize = False
        Me.txtResults.BackColor = System.Drawing.Color.White
        Me.txtResults.ForeColor = System.Drawing.Color.Black
        Me.txtResults.Size = New System.Drawing.Size(513, 361)
        Me.txtResults.Location = New System.Drawing.Point(16, 264)
        Me.txtResults.Multiline = True
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.WordWrap = False
        Me.txtResults.TabIndex = 8
        Me.txtResults.AcceptsReturn = True
        Me.txtResults.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtResults.CausesValidation = True
        Me.txtResults.Enabled = True
        Me.txtResults.HideSelection = True
        Me.txtResults.ReadOnly = False
        Me.txtResults.MaxLength = 0
        Me.txtResults.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResults.TabStop = True
        Me.txtResults.Visible = True
        Me.txtResults.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtResults.Name = "txtResults"
        Me.Picture1.Size = New System.Drawing.Size(0, 0)
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.TabIndex = 7
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.None
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.CausesValidation = True
        Me.Picture1.Enabled = True
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.TabStop = True
        Me.Picture1.Visible = True
        Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Name = "Picture1"
        Me.Combo1.Size = New System.Drawing.Size(481, 21)
        Me.Combo1.Location = New System.Drawing.Point(32, 80)
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.TabIndex = 6
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.CausesValidation = True
        Me.Combo1.Enabled = True
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.IntegralHeight = True
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Sorted = False
        Me.Combo1.TabStop = True
        Me.Combo1.Visible = True
        Me.Combo1.Name = "Combo1"
        Me.cmdOff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdOff.Text = "OFF"
        Me.cmdOff.Enabled = False
        Me.cmdOff.Size = New System.Drawing.Size(65, 29)
        Me.cmdOff.Location = New System.Drawing.Point(352, 128)
        Me.cmdOff.TabIndex = 5
        Me.cmdOff.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOff.CausesValidation = True
        Me.cmdOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOff.TabStop = True
        Me.cmdOff.Name = "cmdOff"
        Me.cmdOn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdOn.Text = "ON"
        Me.cmdOn.Size = New System.Drawing.Size(65, 29)
        Me.cmdOn.Location = New System.Drawing.Point(272, 128)
        Me.cmdOn.TabIndex = 4
        Me.cmdOn.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOn.CausesValidation = True
        Me.cmdOn.Enabled = True
        Me.cmdOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOn.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOn.TabStop = True
        Me.cmdOn.Name = "cmdOn"
        Me.cmdLocProp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLocProp.Text = "Local Properties"
        Me.cmdLocProp.Size = New System.Drawing.Size(113, 29)
        Me.cmdLocProp.Location = New System.Drawing.Point(32, 32)
        Me.cmdLocProp.TabIndex = 3
        Me.cmdLocProp.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLocProp.CausesValidation = True
        Me.cmdLocProp.Enabled = True
        Me.cmdLocProp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLocProp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLocProp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLocProp.TabStop = True
        Me.cmdLocProp.Name = "cmdLocProp"
        Me.cmdLocInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLocInfo.Text = "Local Information"
        Me.cmdLocInfo.Size = New System.Drawing.Size(121, 29)
        Me.cmdLocInfo.Location = New System.Drawing.Point(272, 32)
        Me.cmdLocInfo.TabIndex = 2
        Me.cmdLocInfo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLocInfo.CausesValidation = True
        Me.cmdLocInfo.Enabled = True
        Me.cmdLocInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLocInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLocInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLocInfo.TabStop = True
        Me.cmdLocInfo.Name = "cmdLocInfo"
        Me.cmdConfig.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdConfig.Text = "Config"
        Me.cmdConfig.Size = New System.Drawing.Size(113, 29)
        Me.cmdConfig.Location = New System.Drawing.Point(400, 32)
        Me.cmdConfig.TabIndex = 1
        Me.cmdConfig.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfig.CausesValidation = True
        Me.cmdConfig.Enabled = True
        Me.cmdConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfig.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConfig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConfig.TabStop = True
        Me.cmdConfig.Name = "cmdConfig"
        Me.cmdLineInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdLineInfo.Text = "Line Info"
        Me.cmdLineInfo.Size = New System.Drawing.Size(113, 29)
        Me.cmdLineInfo.Location = New System.Drawing.Point(152, 32)
        Me.cmdLineInfo.TabIndex = 0
        Me.cmdLineInfo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLineInfo.CausesValidation = True
        Me.cmdLineInfo.Enabled = True
        Me.cmdLineInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLineInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLineInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLineInfo.TabStop = True
        Me.cmdLineInfo.Name = "cmdLineInfo"
        Me.Frame2.Text = "Comm Control ActiveX"
        Me.Frame2.Size = New System.Drawing.Size(513, 233)
        Me.Frame2.Location = New System.Drawing.Point(16, 8)
        Me.Frame2.TabIndex = 9
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Enabled = True
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Visible = True
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.Name = "Frame2"
        Me.cComm1.OcxState = CType(resources.GetObject("cComm1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.cComm1.Location = New System.Drawing.Point(448, 144)
        Me.cComm1.Name = "cComm1"
        Me.txtSetting.AutoSize = False
        Me.txtSetting.Size = New System.Drawing.Size(233, 25)
        Me.txtSetting.Location = New System.Drawing.Point(16, 120)
        Me.txtSetting.TabIndex = 14
        Me.txtSetting.Text = "baud=9600 parity=N data=8 stop=1"
        Me.txtSetting.AcceptsReturn = True
        Me.txtSetting.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSetting.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetting.CausesValidation = True
        Me.txtSetting.Enabled = True
        Me.txtSetting.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSetting.HideSelection = True
        Me.txtSetting.ReadOnly = False
        Me.txtSetting.MaxLength = 0
        Me.txtSetting.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSetting.Multiline = False
        Me.txtSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSetting.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtSetting.TabStop = True
        Me.txtSetting.Visible = True
        Me.txtSetting.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtSetting.Name = "txtSetting"
        Me.txtATCommand.AutoSize = False
        Me.txtATCommand.Size = New System.Drawing.Size(233, 25)
        Me.txtATCommand.Location = New System.Drawing.Point(16, 168)
        Me.txtATCommand.TabIndex = 11
        Me.txtATCommand.Text = "AT+VCID=1"
        Me.txtATCommand.AcceptsReturn = True
        Me.txtATCommand.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtATCommand.BackColor = System.Drawing.SystemColors.Window
        Me.txtATCommand.CausesValidation = True
        Me.txtATCommand.Enabled = True
        Me.txtATCommand.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtATCommand.HideSelection = True
        Me.txtATCommand.ReadOnly = False
        Me.txtATCommand.MaxLength = 0
        Me.txtATCommand.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtATCommand.Multiline = False
        Me.txtATCommand.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtATCommand.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtATCommand.TabStop = True
        Me.txtATCommand.Visible = True
        Me.txtATCommand.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtATCommand.Name = "txtATCommand"
        Me.Label4.Text = "Command:"
        Me.Label4.Size = New System.Drawing.Size(121, 17)
        Me.Label4.Location = New System.Drawing.Point(16, 152)
        Me.Label4.TabIndex = 17
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Enabled = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.UseMnemonic = True
        Me.Label4.Visible = True
        Me.Label4.AutoSize = False
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label4.Name = "Label4"
        Me.Label3.Text = "Lines:"
        Me.Label3.Size = New System.Drawing.Size(121, 17)
        Me.Label3.Location = New System.Drawing.Point(16, 56)
        Me.Label3.TabIndex = 16
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Enabled = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.UseMnemonic = True
        Me.Label3.Visible = True
        Me.Label3.AutoSize = False
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label3.Name = "Label3"
        Me.Label1.Text = "Setting:"
        Me.Label1.Size = New System.Drawing.Size(121, 17)
        Me.Label1.Location = New System.Drawing.Point(16, 104)
        Me.Label1.TabIndex = 15
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Enabled = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.UseMnemonic = True
        Me.Label1.Visible = True
        Me.Label1.AutoSize = False
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label1.Name = "Label1"
        Me.Label2.Text = "After sending the AT command you will receive an 'OK' message in the results scre" & _
            "en."
        Me.Label2.Size = New System.Drawing.Size(481, 25)
        Me.Label2.Location = New System.Drawing.Point(16, 200)
        Me.Label2.TabIndex = 13
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Enabled = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        Me.lblResults.Text = "Results:"
        Me.lblResults.Size = New System.Drawing.Size(39, 13)
        Me.lblResults.Location = New System.Drawing.Point(16, 248)
        Me.lblResults.TabIndex = 10
        Me.lblResults.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblResults.BackColor = System.Drawing.Color.Transparent
        Me.lblResults.Enabled = True
        Me.lblResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblResults.UseMnemonic = True
        Me.lblResults.Visible = True
        Me.lblResults.AutoSize = True
        Me.lblResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblResults.Name = "lblResults"
        Me.Controls.Add(cmdATCommand)
        Me.Controls.Add(txtResults)
        Me.Controls.Add(Picture1)
        Me.Controls.Add(Combo1)
        Me.Controls.Add(cmdOff)
        Me.Controls.Add(cmdOn)
        Me.Controls.Add(cmdLocProp)
        Me.Controls.Add(cmdLocInfo)
        Me.Controls.Add(cmdConfig)
        Me.Controls.Add(cmdLineInfo)
        Me.Controls.Add(Frame2)
        Me.Controls.Add(lblResults)
        Me.Frame2.Controls.Add(cComm1)
        Me.Frame2.Controls.Add(txtSetting)
        Me.Frame2.Controls.Add(txtATCommand)
        Me.Frame2.Controls.Add(Label4)
        Me.Frame2.Controls.Add(Label3)
        Me.Frame2.Controls.Add(Label1)
        Me.Frame2.Controls.Add(Label2)
        CType(Me.cComm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
