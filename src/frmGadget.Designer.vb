<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGadget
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGadget))
        Me.pnlDeviceList = New System.Windows.Forms.Panel
        Me.webDeviceList = New System.Windows.Forms.WebBrowser
        Me.pnlIcons = New System.Windows.Forms.Panel
        Me.picDevices = New System.Windows.Forms.PictureBox
        Me.picLog = New System.Windows.Forms.PictureBox
        Me.picHS = New System.Windows.Forms.PictureBox
        Me.picEvents = New System.Windows.Forms.PictureBox
        Me.picBorder = New System.Windows.Forms.PictureBox
        Me.picOnTop = New System.Windows.Forms.PictureBox
        Me.picDown = New System.Windows.Forms.PictureBox
        Me.picUp = New System.Windows.Forms.PictureBox
        Me.tmrGadgetScroll = New System.Windows.Forms.Timer(Me.components)
        Me.tmrHsIcon = New System.Windows.Forms.Timer(Me.components)
        Me.tipHsLog = New System.Windows.Forms.ToolTip(Me.components)
        Me.lstLinks = New System.Windows.Forms.ListBox
        Me.tmrResetAlertOnTop = New System.Windows.Forms.Timer(Me.components)
        Me.pnlDeviceList.SuspendLayout()
        Me.pnlIcons.SuspendLayout()
        CType(Me.picDevices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlDeviceList
        '
        Me.pnlDeviceList.BackColor = System.Drawing.Color.Blue
        Me.pnlDeviceList.Controls.Add(Me.webDeviceList)
        Me.pnlDeviceList.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlDeviceList.Location = New System.Drawing.Point(2, 3)
        Me.pnlDeviceList.Name = "pnlDeviceList"
        Me.pnlDeviceList.Size = New System.Drawing.Size(235, 248)
        Me.pnlDeviceList.TabIndex = 0
        '
        'webDeviceList
        '
        Me.webDeviceList.AllowWebBrowserDrop = False
        Me.webDeviceList.Location = New System.Drawing.Point(20, 3)
        Me.webDeviceList.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webDeviceList.Name = "webDeviceList"
        Me.webDeviceList.ScrollBarsEnabled = False
        Me.webDeviceList.Size = New System.Drawing.Size(192, 230)
        Me.webDeviceList.TabIndex = 0
        '
        'pnlIcons
        '
        Me.pnlIcons.BackColor = System.Drawing.Color.LimeGreen
        Me.pnlIcons.Controls.Add(Me.picDevices)
        Me.pnlIcons.Controls.Add(Me.picLog)
        Me.pnlIcons.Controls.Add(Me.picHS)
        Me.pnlIcons.Controls.Add(Me.picEvents)
        Me.pnlIcons.Controls.Add(Me.picBorder)
        Me.pnlIcons.Controls.Add(Me.picOnTop)
        Me.pnlIcons.Controls.Add(Me.picDown)
        Me.pnlIcons.Controls.Add(Me.picUp)
        Me.pnlIcons.Location = New System.Drawing.Point(2, 274)
        Me.pnlIcons.Name = "pnlIcons"
        Me.pnlIcons.Size = New System.Drawing.Size(235, 20)
        Me.pnlIcons.TabIndex = 1
        '
        'picDevices
        '
        Me.picDevices.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picDevices.Image = Global.privaBex.My.Resources.Resources.Devices
        Me.picDevices.Location = New System.Drawing.Point(97, 3)
        Me.picDevices.Name = "picDevices"
        Me.picDevices.Size = New System.Drawing.Size(16, 16)
        Me.picDevices.TabIndex = 7
        Me.picDevices.TabStop = False
        Me.tipHsLog.SetToolTip(Me.picDevices, "Control HS Devices")
        '
        'picLog
        '
        Me.picLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLog.Image = Global.privaBex.My.Resources.Resources.log
        Me.picLog.Location = New System.Drawing.Point(18, 2)
        Me.picLog.Name = "picLog"
        Me.picLog.Size = New System.Drawing.Size(16, 16)
        Me.picLog.TabIndex = 6
        Me.picLog.TabStop = False
        Me.tipHsLog.SetToolTip(Me.picLog, "HS Log")
        '
        'picHS
        '
        Me.picHS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHS.Image = Global.privaBex.My.Resources.Resources.HDNotConnected
        Me.picHS.Location = New System.Drawing.Point(1, 2)
        Me.picHS.Name = "picHS"
        Me.picHS.Size = New System.Drawing.Size(16, 16)
        Me.picHS.TabIndex = 5
        Me.picHS.TabStop = False
        Me.tipHsLog.SetToolTip(Me.picHS, "Links")
        '
        'picEvents
        '
        Me.picEvents.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picEvents.Image = Global.privaBex.My.Resources.Resources.Events
        Me.picEvents.Location = New System.Drawing.Point(35, 2)
        Me.picEvents.Name = "picEvents"
        Me.picEvents.Size = New System.Drawing.Size(16, 16)
        Me.picEvents.TabIndex = 4
        Me.picEvents.TabStop = False
        Me.tipHsLog.SetToolTip(Me.picEvents, "HS Events")
        '
        'picBorder
        '
        Me.picBorder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBorder.Image = Global.privaBex.My.Resources.Resources.BoarderYes
        Me.picBorder.Location = New System.Drawing.Point(75, 2)
        Me.picBorder.Name = "picBorder"
        Me.picBorder.Size = New System.Drawing.Size(16, 16)
        Me.picBorder.TabIndex = 3
        Me.picBorder.TabStop = False
        Me.tipHsLog.SetToolTip(Me.picBorder, "Borders")
        '
        'picOnTop
        '
        Me.picOnTop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picOnTop.Image = Global.privaBex.My.Resources.Resources.OnTopNo
        Me.picOnTop.Location = New System.Drawing.Point(57, 2)
        Me.picOnTop.Name = "picOnTop"
        Me.picOnTop.Size = New System.Drawing.Size(16, 16)
        Me.picOnTop.TabIndex = 2
        Me.picOnTop.TabStop = False
        Me.tipHsLog.SetToolTip(Me.picOnTop, "On Top")
        '
        'picDown
        '
        Me.picDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picDown.Image = CType(resources.GetObject("picDown.Image"), System.Drawing.Image)
        Me.picDown.Location = New System.Drawing.Point(137, 2)
        Me.picDown.Name = "picDown"
        Me.picDown.Size = New System.Drawing.Size(16, 16)
        Me.picDown.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDown.TabIndex = 1
        Me.picDown.TabStop = False
        Me.tipHsLog.SetToolTip(Me.picDown, "Scroll Down")
        '
        'picUp
        '
        Me.picUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picUp.Image = CType(resources.GetObject("picUp.Image"), System.Drawing.Image)
        Me.picUp.Location = New System.Drawing.Point(120, 2)
        Me.picUp.Name = "picUp"
        Me.picUp.Size = New System.Drawing.Size(16, 16)
        Me.picUp.TabIndex = 0
        Me.picUp.TabStop = False
        Me.tipHsLog.SetToolTip(Me.picUp, "Scroll Up")
        '
        'tmrGadgetScroll
        '
        Me.tmrGadgetScroll.Interval = 50
        '
        'tmrHsIcon
        '
        Me.tmrHsIcon.Interval = 1000
        '
        'lstLinks
        '
        Me.lstLinks.FormattingEnabled = True
        Me.lstLinks.Location = New System.Drawing.Point(13, 298)
        Me.lstLinks.Name = "lstLinks"
        Me.lstLinks.Size = New System.Drawing.Size(186, 30)
        Me.lstLinks.TabIndex = 2
        Me.lstLinks.Visible = False
        '
        'tmrResetAlertOnTop
        '
        Me.tmrResetAlertOnTop.Interval = 3000
        '
        'frmGadget
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(238, 341)
        Me.ControlBox = False
        Me.Controls.Add(Me.lstLinks)
        Me.Controls.Add(Me.pnlIcons)
        Me.Controls.Add(Me.pnlDeviceList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGadget"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "HS Devices"
        Me.TopMost = True
        Me.pnlDeviceList.ResumeLayout(False)
        Me.pnlIcons.ResumeLayout(False)
        Me.pnlIcons.PerformLayout()
        CType(Me.picDevices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOnTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlDeviceList As System.Windows.Forms.Panel
    Friend WithEvents pnlIcons As System.Windows.Forms.Panel
    Friend WithEvents webDeviceList As System.Windows.Forms.WebBrowser
    Friend WithEvents picDown As System.Windows.Forms.PictureBox
    Friend WithEvents picUp As System.Windows.Forms.PictureBox
    Friend WithEvents tmrGadgetScroll As System.Windows.Forms.Timer
    Friend WithEvents picOnTop As System.Windows.Forms.PictureBox
    Friend WithEvents picBorder As System.Windows.Forms.PictureBox
    Friend WithEvents picEvents As System.Windows.Forms.PictureBox
    Friend WithEvents picHS As System.Windows.Forms.PictureBox
    Friend WithEvents tmrHsIcon As System.Windows.Forms.Timer
    Friend WithEvents picLog As System.Windows.Forms.PictureBox
    Friend WithEvents tipHsLog As System.Windows.Forms.ToolTip
    Friend WithEvents lstLinks As System.Windows.Forms.ListBox
    Friend WithEvents tmrResetAlertOnTop As System.Windows.Forms.Timer
    Friend WithEvents picDevices As System.Windows.Forms.PictureBox
End Class
