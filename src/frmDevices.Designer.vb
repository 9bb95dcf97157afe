<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDevices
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
        Me.lstLocations = New System.Windows.Forms.ListBox()
        Me.lstDevices = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstActions = New System.Windows.Forms.ListBox()
        Me.lblActions = New System.Windows.Forms.Label()
        Me.chkShowOnlySelected = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lstLocations
        '
        Me.lstLocations.FormattingEnabled = True
        Me.lstLocations.HorizontalScrollbar = True
        Me.lstLocations.Location = New System.Drawing.Point(12, 54)
        Me.lstLocations.Name = "lstLocations"
        Me.lstLocations.Size = New System.Drawing.Size(120, 199)
        Me.lstLocations.TabIndex = 0
        '
        'lstDevices
        '
        Me.lstDevices.FormattingEnabled = True
        Me.lstDevices.HorizontalScrollbar = True
        Me.lstDevices.Location = New System.Drawing.Point(138, 54)
        Me.lstDevices.Name = "lstDevices"
        Me.lstDevices.Size = New System.Drawing.Size(120, 199)
        Me.lstDevices.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Select Location"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(135, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Select Device"
        '
        'lstActions
        '
        Me.lstActions.FormattingEnabled = True
        Me.lstActions.HorizontalScrollbar = True
        Me.lstActions.Location = New System.Drawing.Point(12, 289)
        Me.lstActions.Name = "lstActions"
        Me.lstActions.Size = New System.Drawing.Size(246, 134)
        Me.lstActions.TabIndex = 4
        '
        'lblActions
        '
        Me.lblActions.AutoSize = True
        Me.lblActions.Location = New System.Drawing.Point(9, 273)
        Me.lblActions.Name = "lblActions"
        Me.lblActions.Size = New System.Drawing.Size(100, 13)
        Me.lblActions.TabIndex = 5
        Me.lblActions.Text = "Double-Click Action"
        '
        'chkShowOnlySelected
        '
        Me.chkShowOnlySelected.AutoSize = True
        Me.chkShowOnlySelected.Location = New System.Drawing.Point(12, 12)
        Me.chkShowOnlySelected.Name = "chkShowOnlySelected"
        Me.chkShowOnlySelected.Size = New System.Drawing.Size(164, 17)
        Me.chkShowOnlySelected.TabIndex = 6
        Me.chkShowOnlySelected.Text = "Show Only Selected Devices"
        Me.chkShowOnlySelected.UseVisualStyleBackColor = True
        '
        'frmDevices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(271, 439)
        Me.Controls.Add(Me.chkShowOnlySelected)
        Me.Controls.Add(Me.lblActions)
        Me.Controls.Add(Me.lstActions)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstDevices)
        Me.Controls.Add(Me.lstLocations)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDevices"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Control HS Devices"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstLocations As System.Windows.Forms.ListBox
    Friend WithEvents lstDevices As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstActions As System.Windows.Forms.ListBox
    Friend WithEvents lblActions As System.Windows.Forms.Label
    Friend WithEvents chkShowOnlySelected As System.Windows.Forms.CheckBox
End Class
