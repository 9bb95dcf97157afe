''' <summary>
''' Load fills the boxes from saved My.Settings values, and Button2 writes them back, saves them,
''' then closes the startup form.
''' </summary>
Public Class frmConnection

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        My.Settings.HsComputer = txtHsComputer.Text
        My.Settings.HsUsername = txtHsUserid.Text
        My.Settings.HsPassword = txtHsPassword.Text
        My.Settings.Save()

        StartupForm.Close()
    End Sub

    Private Sub frmConnection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtHsComputer.Text = My.Settings.HsComputer
        txtHsUserid.Text = My.Settings.HsUsername
        txtHsPassword.Text = My.Settings.HsPassword

        ' Keeps this dialog above the application's other windows while it is open.
        Me.TopMost = True
    End Sub


    Private Sub txtHsComputer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHsComputer.TextChanged
        If txtHsComputer.Text.Contains(":") Then
            Beep()
            ' Drops the last character; setting Text raises TextChanged again, so this repeats
            ' until no colon remains.
            txtHsComputer.Text = txtHsComputer.Text.Substring(0, txtHsComputer.Text.Length - 1)
        End If
    End Sub
End Class
