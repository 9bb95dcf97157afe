<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHsLog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHsLog))
        Me.lstHomeseerLog = New System.Windows.Forms.ListBox()
        Me.btnFreezeLog = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lstHomeseerLog
        '
        Me.lstHomeseerLog.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lstHomeseerLog.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstHomeseerLog.FormattingEnabled = True
        Me.lstHomeseerLog.HorizontalExtent = 3000
        Me.lstHomeseerLog.HorizontalScrollbar = True
        Me.lstHomeseerLog.Location = New System.Drawing.Point(0, 29)
        Me.lstHomeseerLog.Name = "lstHomeseerLog"
        Me.lstHomeseerLog.Size = New System.Drawing.Size(723, 238)
        Me.lstHomeseerLog.TabIndex = 46
        '
        'btnFreezeLog
        '
        Me.btnFreezeLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFreezeLog.Location = New System.Drawing.Point(10, 6)
        Me.btnFreezeLog.Name = "btnFreezeLog"
        Me.btnFreezeLog.Size = New System.Drawing.Size(75, 21)
        Me.btnFreezeLog.TabIndex = 55
        Me.btnFreezeLog.Text = "Freeze"
        Me.btnFreezeLog.UseVisualStyleBackColor = False
        '
        'frmHsLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(735, 298)
        Me.Controls.Add(Me.btnFreezeLog)
        Me.Controls.Add(Me.lstHomeseerLog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHsLog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "HomeSeer Log"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstHomeseerLog As System.Windows.Forms.ListBox
    Friend WithEvents btnFreezeLog As System.Windows.Forms.Button
End Class
