<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartup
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartup))
        Me.lblConnected = New System.Windows.Forms.Label()
        Me.tmrStartup = New System.Windows.Forms.Timer(Me.components)
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuTrayIconMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetrieveAllDevicesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowMyLog = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrEvents = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSsCheck = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAlerts = New System.Windows.Forms.Timer(Me.components)
        Me.tmrFlashLogIcon = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMonitorConnection = New System.Windows.Forms.Timer(Me.components)
        Me.mnuTrayIconMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblConnected
        '
        Me.lblConnected.BackColor = System.Drawing.SystemColors.Control
        Me.lblConnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnected.ForeColor = System.Drawing.Color.Red
        Me.lblConnected.Location = New System.Drawing.Point(12, 9)
        Me.lblConnected.Name = "lblConnected"
        Me.lblConnected.Size = New System.Drawing.Size(255, 20)
        Me.lblConnected.TabIndex = 42
        Me.lblConnected.Text = "Starting . . ."
        Me.lblConnected.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrStartup
        '
        '
        'TrayIcon
        '
        Me.TrayIcon.Icon = CType(resources.GetObject("TrayIcon.Icon"), System.Drawing.Icon)
        Me.TrayIcon.Text = "privaBex"
        Me.TrayIcon.Visible = True
        '
        'mnuTrayIconMenu
        '
        Me.mnuTrayIconMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.RetrieveAllDevicesToolStripMenuItem, Me.ToolStripSeparator1, Me.mnuShowLog, Me.mnuShowMyLog, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.mnuTrayIconMenu.Name = "mnuTrayIconMenu"
        Me.mnuTrayIconMenu.Size = New System.Drawing.Size(217, 126)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'RetrieveAllDevicesToolStripMenuItem
        '
        Me.RetrieveAllDevicesToolStripMenuItem.Name = "RetrieveAllDevicesToolStripMenuItem"
        Me.RetrieveAllDevicesToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.RetrieveAllDevicesToolStripMenuItem.Text = "&Retrieve HS Devices/Events"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(213, 6)
        '
        'mnuShowLog
        '
        Me.mnuShowLog.Checked = True
        Me.mnuShowLog.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowLog.Name = "mnuShowLog"
        Me.mnuShowLog.Size = New System.Drawing.Size(216, 22)
        Me.mnuShowLog.Text = "Show HomeSeer Log"
        '
        'mnuShowMyLog
        '
        Me.mnuShowMyLog.Checked = True
        Me.mnuShowMyLog.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowMyLog.Name = "mnuShowMyLog"
        Me.mnuShowMyLog.Size = New System.Drawing.Size(216, 22)
        Me.mnuShowMyLog.Text = "Show privaBex Log"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(213, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(216, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'tmrEvents
        '
        '
        'tmrSsCheck
        '
        '
        'tmrAlerts
        '
        Me.tmrAlerts.Interval = 1000
        '
        'tmrFlashLogIcon
        '
        Me.tmrFlashLogIcon.Interval = 500
        '
        'tmrMonitorConnection
        '
        Me.tmrMonitorConnection.Interval = 15000
        '
        'frmStartup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(301, 46)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblConnected)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStartup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "privaBex Starting ..."
        Me.TopMost = True
        Me.mnuTrayIconMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblConnected As System.Windows.Forms.Label
    Friend WithEvents tmrStartup As System.Windows.Forms.Timer
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents mnuTrayIconMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RetrieveAllDevicesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmrEvents As System.Windows.Forms.Timer
    Friend WithEvents mnuShowMyLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrSsCheck As System.Windows.Forms.Timer
    Friend WithEvents tmrAlerts As System.Windows.Forms.Timer
    Friend WithEvents tmrFlashLogIcon As System.Windows.Forms.Timer
    Friend WithEvents tmrMonitorConnection As System.Windows.Forms.Timer
End Class
