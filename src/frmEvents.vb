' Lists the enabled events in a coloured window and triggers the double-clicked one through hs.
' The size lives in fields 2 and 3 of the comma-separated EventListWindow setting. These fields
' are read on load and rewritten after each resize, while fields 0 and 1 are kept as they are. The
' layout is recomputed on every resize.
Imports Scheduler
Public Class frmEvents

    Private Sub frmEvents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'This is right AFTER loading
        Dim xa() As String
        xa = My.Settings.EventListWindow.Split(","c)
        ' The setting needs at least four comma-separated fields, with numeric ones at indexes 2
        ' and 3, or these lines throw.
        Height = CInt(xa(2))
        Width = CInt(xa(3))
        BackColor = ColorTranslator.FromHtml("#003399")
        Me.ForeColor = ColorTranslator.FromHtml("#ffff00")
        lblStatus.ForeColor = ColorTranslator.FromHtml("#ffffff")
        lblStatus.Hide()
        lstEvents.ForeColor = Me.ForeColor
        lstEvents.BackColor = ColorTranslator.FromHtml("#003399")
        pnlIcons.BackColor = ColorTranslator.FromHtml("#000000")
        PlaceControls()
        GadgetForm.PlaceControls()
    End Sub

    Private Sub frmEvents_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the user is cancelled and the form only hidden; other close reasons let the
        ' form close.
        If e.CloseReason = CloseReason.UserClosing Then
            Hide()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Pins an 18-pixel icon strip to the bottom and gives the list the rest of the client area;
    ''' with a client height of 300, the list is 282 high and the strip's top is at 282.
    ''' </summary>
    Private Sub PlaceControls()
        Dim TotalIconHeight As Integer = 18

        pnlIcons.Height = TotalIconHeight
        pnlIcons.Width = ClientRectangle.Width
        lstEvents.Top = 0
        lstEvents.Left = 0
        lstEvents.Height = ClientRectangle.Height - pnlIcons.Height
        lstEvents.Width = ClientRectangle.Width

        pnlIcons.Left = 0
        pnlIcons.Top = ClientRectangle.Height - TotalIconHeight

    End Sub

    Friend Sub DisplayEventList()
        lstEvents.Items.Clear()
        ' Only event names flagged True are listed.
        For Each kvp As KeyValuePair(Of String, Boolean) In EventTable
            If kvp.Value Then lstEvents.Items.Add(kvp.Key)
        Next
    End Sub

    Private Sub frmEvents_ResizeEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Dim xa() As String
        xa = My.Settings.EventListWindow.Split(","c)
        ' Fields 0 and 1 are kept as read; for example, "10,20,300,200" resized to height 350 and
        ' width 250 becomes "10,20,350,250".
        xa(2) = Height.ToString
        xa(3) = Width.ToString
        My.Settings.EventListWindow = xa(0) & "," & xa(1) & "," & xa(2) & "," & xa(3)
        My.Settings.Save()

    End Sub

    Private Sub lstEvents_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEvents.DoubleClick
        If Not ConnectedToHomeSeer Then
            MyLog("Cannot Run Event, no connection to HomeSeer", True)
            Beep()
            Exit Sub
        End If
        Dim l As ListBox = CType(sender, ListBox)
        If l.SelectedIndex < 0 Then Exit Sub
        ' A trigger failure is treated as a dropped connection, and no status is shown.
        Try
            hs.TriggerEvent(l.Items(l.SelectedIndex).ToString)
        Catch ex As Exception
            HsConnectionDropped(ex.Message)
            Exit Sub
        End Try
        ' The label stays visible until the timer's first tick, which stops the timer and hides
        ' the label again.
        tmrStatus.Start()
        lblStatus.Text = "Event Triggered"
        lblStatus.Show()
    End Sub

    Private Sub frmEvents_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        PlaceControls()
    End Sub

    Private Sub tmrStatus_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStatus.Tick
        tmrStatus.Stop()
        lblStatus.Hide()
    End Sub

End Class
