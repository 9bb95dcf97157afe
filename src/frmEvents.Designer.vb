<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvents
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvents))
        Me.lstEvents = New System.Windows.Forms.ListBox()
        Me.pnlIcons = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.tmrStatus = New System.Windows.Forms.Timer(Me.components)
        Me.pnlIcons.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstEvents
        '
        Me.lstEvents.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstEvents.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel, CType(0, Byte))
        Me.lstEvents.FormattingEnabled = True
        Me.lstEvents.ItemHeight = 12
        Me.lstEvents.Location = New System.Drawing.Point(12, 12)
        Me.lstEvents.Name = "lstEvents"
        Me.lstEvents.Size = New System.Drawing.Size(161, 324)
        Me.lstEvents.TabIndex = 0
        '
        'pnlIcons
        '
        Me.pnlIcons.BackColor = System.Drawing.Color.LimeGreen
        Me.pnlIcons.Controls.Add(Me.lblStatus)
        Me.pnlIcons.Location = New System.Drawing.Point(1, 359)
        Me.pnlIcons.Name = "pnlIcons"
        Me.pnlIcons.Size = New System.Drawing.Size(182, 20)
        Me.pnlIcons.TabIndex = 6
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(3, 3)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(83, 13)
        Me.lblStatus.TabIndex = 2
        Me.lblStatus.Text = "Event Triggered"
        '
        'tmrStatus
        '
        Me.tmrStatus.Interval = 1500
        '
        'frmEvents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(185, 392)
        Me.Controls.Add(Me.pnlIcons)
        Me.Controls.Add(Me.lstEvents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEvents"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "HS Events"
        Me.TopMost = True
        Me.pnlIcons.ResumeLayout(False)
        Me.pnlIcons.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstEvents As System.Windows.Forms.ListBox
    Friend WithEvents pnlIcons As System.Windows.Forms.Panel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents tmrStatus As System.Windows.Forms.Timer
End Class
