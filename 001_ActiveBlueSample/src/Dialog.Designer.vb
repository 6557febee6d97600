<System.Runtime.InteropServices.ComVisible(False)> <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Dialog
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
	Public WithEvents chkSupportUnknownDevices As System.Windows.Forms.CheckBox
	Public WithEvents cmdAbout As System.Windows.Forms.Button
	Public WithEvents cmdAuthenticate As System.Windows.Forms.Button
	Public WithEvents cmdDeviceProperties As System.Windows.Forms.Button
	Public WithEvents chkAutoRefresh As System.Windows.Forms.CheckBox
	Public WithEvents cmdRefreshDevice As System.Windows.Forms.Button
	Public WithEvents cmdCancelReceiveFile As System.Windows.Forms.Button
	Public WithEvents cmdReceiveFile As System.Windows.Forms.Button
	Public WithEvents cmdRemoveDevice As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents txtDevice As System.Windows.Forms.TextBox
	Public WithEvents cmdCancelSendFile As System.Windows.Forms.Button
	Public WithEvents cmdSendFile As System.Windows.Forms.Button
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public WithEvents cmdSelectDevice As System.Windows.Forms.Button
	Public WithEvents cmdAddDevice As System.Windows.Forms.Button
	Public WithEvents lvwDevices As System.Windows.Forms.ListView
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Dialog))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkSupportUnknownDevices = New System.Windows.Forms.CheckBox
        Me.cmdAbout = New System.Windows.Forms.Button
        Me.cmdAuthenticate = New System.Windows.Forms.Button
        Me.cmdDeviceProperties = New System.Windows.Forms.Button
        Me.chkAutoRefresh = New System.Windows.Forms.CheckBox
        Me.cmdRefreshDevice = New System.Windows.Forms.Button
        Me.cmdCancelReceiveFile = New System.Windows.Forms.Button
        Me.cmdReceiveFile = New System.Windows.Forms.Button
        Me.cmdRemoveDevice = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.cmdCancelSendFile = New System.Windows.Forms.Button
        Me.cmdSendFile = New System.Windows.Forms.Button
        Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
        Me.cmdSelectDevice = New System.Windows.Forms.Button
        Me.cmdAddDevice = New System.Windows.Forms.Button
        Me.lvwDevices = New System.Windows.Forms.ListView
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.shpSendFileStatus1 = New System.Windows.Forms.Label
        Me.shpSendFileStatus2 = New System.Windows.Forms.Label
        Me.lblSendFileStatus = New System.Windows.Forms.Label
        Me.shpReceiveFileStatus1 = New System.Windows.Forms.Label
        Me.shpReceiveFileStatus2 = New System.Windows.Forms.Label
        Me.lblReceiveFileStatus = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'chkSupportUnknownDevices
        '
        Me.chkSupportUnknownDevices.BackColor = System.Drawing.SystemColors.Control
        Me.chkSupportUnknownDevices.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSupportUnknownDevices.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSupportUnknownDevices.Location = New System.Drawing.Point(8, 222)
        Me.chkSupportUnknownDevices.Name = "chkSupportUnknownDevices"
        Me.chkSupportUnknownDevices.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSupportUnknownDevices.Size = New System.Drawing.Size(157, 17)
        Me.chkSupportUnknownDevices.TabIndex = 4
        Me.chkSupportUnknownDevices.Text = "Support &unknown devices"
        Me.chkSupportUnknownDevices.UseVisualStyleBackColor = False
        '
        'cmdAbout
        '
        Me.cmdAbout.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAbout.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAbout.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAbout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAbout.Location = New System.Drawing.Point(440, 356)
        Me.cmdAbout.Name = "cmdAbout"
        Me.cmdAbout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAbout.Size = New System.Drawing.Size(97, 23)
        Me.cmdAbout.TabIndex = 19
        Me.cmdAbout.Text = "About..."
        Me.cmdAbout.UseVisualStyleBackColor = True
        '
        'cmdAuthenticate
        '
        Me.cmdAuthenticate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAuthenticate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAuthenticate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAuthenticate.Location = New System.Drawing.Point(8, 326)
        Me.cmdAuthenticate.Name = "cmdAuthenticate"
        Me.cmdAuthenticate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAuthenticate.Size = New System.Drawing.Size(117, 23)
        Me.cmdAuthenticate.TabIndex = 11
        Me.cmdAuthenticate.Text = "Authenticate Device..."
        Me.cmdAuthenticate.UseVisualStyleBackColor = True
        '
        'cmdDeviceProperties
        '
        Me.cmdDeviceProperties.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeviceProperties.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeviceProperties.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeviceProperties.Location = New System.Drawing.Point(8, 300)
        Me.cmdDeviceProperties.Name = "cmdDeviceProperties"
        Me.cmdDeviceProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeviceProperties.Size = New System.Drawing.Size(117, 23)
        Me.cmdDeviceProperties.TabIndex = 10
        Me.cmdDeviceProperties.Text = "Device Properties..."
        Me.cmdDeviceProperties.UseVisualStyleBackColor = True
        '
        'chkAutoRefresh
        '
        Me.chkAutoRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutoRefresh.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoRefresh.Checked = True
        Me.chkAutoRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoRefresh.Location = New System.Drawing.Point(8, 202)
        Me.chkAutoRefresh.Name = "chkAutoRefresh"
        Me.chkAutoRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoRefresh.Size = New System.Drawing.Size(129, 17)
        Me.chkAutoRefresh.TabIndex = 3
        Me.chkAutoRefresh.Text = "&AutoRefreshDevices"
        Me.chkAutoRefresh.UseVisualStyleBackColor = False
        '
        'cmdRefreshDevice
        '
        Me.cmdRefreshDevice.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRefreshDevice.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRefreshDevice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRefreshDevice.Location = New System.Drawing.Point(8, 176)
        Me.cmdRefreshDevice.Name = "cmdRefreshDevice"
        Me.cmdRefreshDevice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRefreshDevice.Size = New System.Drawing.Size(97, 23)
        Me.cmdRefreshDevice.TabIndex = 2
        Me.cmdRefreshDevice.Text = "&Refresh Devices"
        Me.cmdRefreshDevice.UseVisualStyleBackColor = True
        '
        'cmdCancelReceiveFile
        '
        Me.cmdCancelReceiveFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelReceiveFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelReceiveFile.Enabled = False
        Me.cmdCancelReceiveFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelReceiveFile.Location = New System.Drawing.Point(540, 300)
        Me.cmdCancelReceiveFile.Name = "cmdCancelReceiveFile"
        Me.cmdCancelReceiveFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelReceiveFile.Size = New System.Drawing.Size(97, 23)
        Me.cmdCancelReceiveFile.TabIndex = 18
        Me.cmdCancelReceiveFile.Text = "Cancel"
        Me.cmdCancelReceiveFile.UseVisualStyleBackColor = True
        '
        'cmdReceiveFile
        '
        Me.cmdReceiveFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReceiveFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReceiveFile.Enabled = False
        Me.cmdReceiveFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReceiveFile.Location = New System.Drawing.Point(208, 300)
        Me.cmdReceiveFile.Name = "cmdReceiveFile"
        Me.cmdReceiveFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReceiveFile.Size = New System.Drawing.Size(97, 23)
        Me.cmdReceiveFile.TabIndex = 16
        Me.cmdReceiveFile.Text = "Rece&ive File..."
        Me.cmdReceiveFile.UseVisualStyleBackColor = True
        '
        'cmdRemoveDevice
        '
        Me.cmdRemoveDevice.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRemoveDevice.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveDevice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemoveDevice.Location = New System.Drawing.Point(540, 176)
        Me.cmdRemoveDevice.Name = "cmdRemoveDevice"
        Me.cmdRemoveDevice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemoveDevice.Size = New System.Drawing.Size(97, 23)
        Me.cmdRemoveDevice.TabIndex = 7
        Me.cmdRemoveDevice.Text = "Remove Device..."
        Me.cmdRemoveDevice.UseVisualStyleBackColor = True
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(540, 356)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(97, 23)
        Me.cmdExit.TabIndex = 20
        Me.cmdExit.Text = "&Exit"
        Me.cmdExit.UseVisualStyleBackColor = True
        '
        'txtDevice
        '
        Me.txtDevice.AcceptsReturn = True
        Me.txtDevice.BackColor = System.Drawing.SystemColors.Window
        Me.txtDevice.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDevice.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDevice.Location = New System.Drawing.Point(8, 276)
        Me.txtDevice.MaxLength = 0
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.ReadOnly = True
        Me.txtDevice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDevice.Size = New System.Drawing.Size(117, 20)
        Me.txtDevice.TabIndex = 9
        Me.txtDevice.TabStop = False
        Me.txtDevice.Text = "- none -"
        '
        'cmdCancelSendFile
        '
        Me.cmdCancelSendFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelSendFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancelSendFile.Enabled = False
        Me.cmdCancelSendFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelSendFile.Location = New System.Drawing.Point(540, 276)
        Me.cmdCancelSendFile.Name = "cmdCancelSendFile"
        Me.cmdCancelSendFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancelSendFile.Size = New System.Drawing.Size(97, 23)
        Me.cmdCancelSendFile.TabIndex = 15
        Me.cmdCancelSendFile.Text = "Cancel"
        Me.cmdCancelSendFile.UseVisualStyleBackColor = True
        '
        'cmdSendFile
        '
        Me.cmdSendFile.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSendFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSendFile.Enabled = False
        Me.cmdSendFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSendFile.Location = New System.Drawing.Point(208, 276)
        Me.cmdSendFile.Name = "cmdSendFile"
        Me.cmdSendFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSendFile.Size = New System.Drawing.Size(97, 23)
        Me.cmdSendFile.TabIndex = 13
        Me.cmdSendFile.Text = "&Send File..."
        Me.cmdSendFile.UseVisualStyleBackColor = True
        '
        'CommonDialog1Open
        '
        '
        'cmdSelectDevice
        '
        Me.cmdSelectDevice.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectDevice.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectDevice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectDevice.Location = New System.Drawing.Point(440, 176)
        Me.cmdSelectDevice.Name = "cmdSelectDevice"
        Me.cmdSelectDevice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectDevice.Size = New System.Drawing.Size(97, 23)
        Me.cmdSelectDevice.TabIndex = 6
        Me.cmdSelectDevice.Text = "Select Device..."
        Me.cmdSelectDevice.UseVisualStyleBackColor = True
        '
        'cmdAddDevice
        '
        Me.cmdAddDevice.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddDevice.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddDevice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddDevice.Location = New System.Drawing.Point(340, 176)
        Me.cmdAddDevice.Name = "cmdAddDevice"
        Me.cmdAddDevice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddDevice.Size = New System.Drawing.Size(97, 23)
        Me.cmdAddDevice.TabIndex = 5
        Me.cmdAddDevice.Text = "Add Device..."
        Me.cmdAddDevice.UseVisualStyleBackColor = True
        '
        'lvwDevices
        '
        Me.lvwDevices.AllowColumnReorder = True
        Me.lvwDevices.BackColor = System.Drawing.SystemColors.Window
        Me.lvwDevices.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lvwDevices.FullRowSelect = True
        Me.lvwDevices.GridLines = True
        Me.lvwDevices.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwDevices.HideSelection = False
        Me.lvwDevices.LabelWrap = False
        Me.lvwDevices.Location = New System.Drawing.Point(8, 24)
        Me.lvwDevices.Name = "lvwDevices"
        Me.lvwDevices.Size = New System.Drawing.Size(629, 149)
        Me.lvwDevices.TabIndex = 1
        Me.lvwDevices.UseCompatibleStateImageBehavior = False
        Me.lvwDevices.View = System.Windows.Forms.View.Details
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(143, 13)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Available Bluetooth-&Devices:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(5, 260)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Current Device:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(205, 260)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Filetransfer:"
        '
        'shpSendFileStatus1
        '
        Me.shpSendFileStatus1.BackColor = System.Drawing.SystemColors.Window
        Me.shpSendFileStatus1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.shpSendFileStatus1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.shpSendFileStatus1.Location = New System.Drawing.Point(308, 276)
        Me.shpSendFileStatus1.Name = "shpSendFileStatus1"
        Me.shpSendFileStatus1.Size = New System.Drawing.Size(229, 23)
        Me.shpSendFileStatus1.TabIndex = 29
        '
        'shpSendFileStatus2
        '
        Me.shpSendFileStatus2.BackColor = System.Drawing.SystemColors.Highlight
        Me.shpSendFileStatus2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.shpSendFileStatus2.Location = New System.Drawing.Point(308, 276)
        Me.shpSendFileStatus2.Name = "shpSendFileStatus2"
        Me.shpSendFileStatus2.Size = New System.Drawing.Size(133, 23)
        Me.shpSendFileStatus2.TabIndex = 30
        Me.shpSendFileStatus2.Visible = False
        '
        'lblSendFileStatus
        '
        Me.lblSendFileStatus.BackColor = System.Drawing.SystemColors.Window
        Me.lblSendFileStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSendFileStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSendFileStatus.Location = New System.Drawing.Point(372, 280)
        Me.lblSendFileStatus.Name = "lblSendFileStatus"
        Me.lblSendFileStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSendFileStatus.Size = New System.Drawing.Size(101, 15)
        Me.lblSendFileStatus.TabIndex = 31
        Me.lblSendFileStatus.Text = "xxx%"
        Me.lblSendFileStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblSendFileStatus.Visible = False
        '
        'shpReceiveFileStatus1
        '
        Me.shpReceiveFileStatus1.BackColor = System.Drawing.SystemColors.Window
        Me.shpReceiveFileStatus1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.shpReceiveFileStatus1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.shpReceiveFileStatus1.Location = New System.Drawing.Point(308, 300)
        Me.shpReceiveFileStatus1.Name = "shpReceiveFileStatus1"
        Me.shpReceiveFileStatus1.Size = New System.Drawing.Size(229, 23)
        Me.shpReceiveFileStatus1.TabIndex = 32
        '
        'shpReceiveFileStatus2
        '
        Me.shpReceiveFileStatus2.BackColor = System.Drawing.SystemColors.Highlight
        Me.shpReceiveFileStatus2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.shpReceiveFileStatus2.Location = New System.Drawing.Point(308, 300)
        Me.shpReceiveFileStatus2.Name = "shpReceiveFileStatus2"
        Me.shpReceiveFileStatus2.Size = New System.Drawing.Size(113, 23)
        Me.shpReceiveFileStatus2.TabIndex = 33
        Me.shpReceiveFileStatus2.Visible = False
        '
        'lblReceiveFileStatus
        '
        Me.lblReceiveFileStatus.BackColor = System.Drawing.SystemColors.Window
        Me.lblReceiveFileStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblReceiveFileStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblReceiveFileStatus.Location = New System.Drawing.Point(372, 304)
        Me.lblReceiveFileStatus.Name = "lblReceiveFileStatus"
        Me.lblReceiveFileStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblReceiveFileStatus.Size = New System.Drawing.Size(101, 15)
        Me.lblReceiveFileStatus.TabIndex = 34
        Me.lblReceiveFileStatus.Text = "xxx%"
        Me.lblReceiveFileStatus.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblReceiveFileStatus.Visible = False
        '
        'Dialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(645, 388)
        Me.Controls.Add(Me.lblReceiveFileStatus)
        Me.Controls.Add(Me.shpReceiveFileStatus2)
        Me.Controls.Add(Me.shpReceiveFileStatus1)
        Me.Controls.Add(Me.lblSendFileStatus)
        Me.Controls.Add(Me.shpSendFileStatus2)
        Me.Controls.Add(Me.shpSendFileStatus1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkSupportUnknownDevices)
        Me.Controls.Add(Me.cmdAbout)
        Me.Controls.Add(Me.cmdAuthenticate)
        Me.Controls.Add(Me.cmdDeviceProperties)
        Me.Controls.Add(Me.chkAutoRefresh)
        Me.Controls.Add(Me.cmdRefreshDevice)
        Me.Controls.Add(Me.cmdCancelReceiveFile)
        Me.Controls.Add(Me.cmdReceiveFile)
        Me.Controls.Add(Me.cmdRemoveDevice)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.txtDevice)
        Me.Controls.Add(Me.cmdCancelSendFile)
        Me.Controls.Add(Me.cmdSendFile)
        Me.Controls.Add(Me.cmdSelectDevice)
        Me.Controls.Add(Me.cmdAddDevice)
        Me.Controls.Add(Me.lvwDevices)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(135, 290)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ActiveBlue-Sample"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents shpSendFileStatus1 As System.Windows.Forms.Label
	Public WithEvents shpSendFileStatus2 As System.Windows.Forms.Label
	Public WithEvents lblSendFileStatus As System.Windows.Forms.Label
	Public WithEvents shpReceiveFileStatus1 As System.Windows.Forms.Label
	Public WithEvents shpReceiveFileStatus2 As System.Windows.Forms.Label
	Public WithEvents lblReceiveFileStatus As System.Windows.Forms.Label
#End Region
End Class
