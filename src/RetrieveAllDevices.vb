''' <summary>
''' Progress window shown while GetAllDevices and GetAllEvents read the server; they find the label
''' by its name "lblDeviceName".
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RetrieveAllDevices
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDeviceName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblDeviceName
        '
        Me.lblDeviceName.Location = New System.Drawing.Point(12, 9)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(324, 20)
        Me.lblDeviceName.TabIndex = 0
        '
        'RetrieveAllDevices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(348, 40)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDeviceName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "RetrieveAllDevices"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Callers look up the Name string set above, not this field.
    ''' </summary>
    Friend WithEvents lblDeviceName As System.Windows.Forms.Label
End Class
