''' <summary>
''' Shows a log list whose window geometry is kept in the HsLogWindow setting as
''' "top,left,height,width". Load reads all four fields, Move rewrites the first two and ResizeEnd
''' rewrites the last two. FormIsLoading keeps Load's own moves from saving half-applied values. A
''' user close only hides the window, items matching LogRecordMatches are drawn in red, and
''' activating the window or moving the mouse over it clears NewLogAlert.
''' </summary>
Public Class frmHsLog
    ''' <summary>
    ''' Set by the Freeze/Scroll button, whose text names the action the next click will take rather
    ''' than the current state.
    ''' </summary>
    Friend FreezeLog As Boolean = False
    Dim FormIsLoading As Boolean = True

    Private Sub btnFreezeLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFreezeLog.Click
        If btnFreezeLog.Text = "Freeze" Then
            btnFreezeLog.Text = "Scroll"
            FreezeLog = True
        Else
            btnFreezeLog.Text = "Freeze"
            FreezeLog = False
        End If

    End Sub

    Private Sub frmHsLog_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
            NewLogAlert = False
    End Sub

    Private Sub frmHsLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Only a user close becomes a hide; other close reasons, such as application shutdown, let
        ' the form close.
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            frmStartup.mnuShowLog.Checked = False
            My.Settings.ShowLog = False
            My.Settings.Save()
            e.Cancel = True
        End If
    End Sub

    Private Sub frmHsLog_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If FormIsLoading Then Exit Sub
        ' Expects at least four fields; for example "100,200,300,400" becomes "150,200,300,400"
        ' after a move to Top 150, keeping the saved size.
        Dim WindowParams() As String = My.Settings.HsLogWindow.Split(",")
        WindowParams(0) = Me.Top.ToString
        WindowParams(1) = Me.Left.ToString
        My.Settings.HsLogWindow = WindowParams(0) & "," & WindowParams(1) & "," & WindowParams(2) & "," & WindowParams(3)
        My.Settings.Save()
    End Sub

    Private Sub frmHsLog_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If FormIsLoading Then Exit Sub
        Dim WindowParams() As String = My.Settings.HsLogWindow.Split(",")
        WindowParams(2) = Me.Height.ToString
        WindowParams(3) = Me.Width.ToString
        My.Settings.HsLogWindow = WindowParams(0) & "," & WindowParams(1) & "," & WindowParams(2) & "," & WindowParams(3)
        My.Settings.Save()
    End Sub

    Private Sub frmHsLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormIsLoading = True
        Dim WindowParams() As String = My.Settings.HsLogWindow.Split(",")
        ' The string fields are converted implicitly to the integer Top, Left, Height and Width
        ' properties.
        Me.Top = WindowParams(0)
        Me.Left = WindowParams(1)
        Me.Height = WindowParams(2)
        Me.Width = WindowParams(3)
        lstHomeseerLog.Top = 30
        lstHomeseerLog.Left = 0
        ' The list sits 30 pixels below the top and fills the rest, so a 400-pixel-high client
        ' area gives a 370-pixel list.
        lstHomeseerLog.Height = Me.ClientRectangle.Height - 30
        lstHomeseerLog.Width = Me.ClientRectangle.Width
        FormIsLoading = False
    End Sub

    Private Sub frmHsLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        lstHomeseerLog.Top = 30
        lstHomeseerLog.Left = 0
        lstHomeseerLog.Height = Me.ClientRectangle.Height - 30
        lstHomeseerLog.Width = Me.ClientRectangle.Width
    End Sub

    Private Sub lstHomeseerLog_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstHomeseerLog.DrawItem

        'Define the default color of the brush as black.
        Dim myBrush As Brush = Brushes.Black
        ' A negative index arrives when there is no item to draw, such as in an empty list, so
        ' nothing is painted.
        If e.Index < 0 Then Exit Sub
        Dim myFont As Font = e.Font
        e.DrawBackground()
        If LogRecordMatches(lstHomeseerLog.Items(e.Index).ToString) Then myBrush = Brushes.Red

        'Draw the text of the current item.
        e.Graphics.DrawString(lstHomeseerLog.Items(e.Index).ToString, myFont, myBrush, e.Bounds.X, e.Bounds.Y)
    End Sub

    Private Sub frmHsLog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
            NewLogAlert = False
    End Sub

    Private Sub lstHomeseerLog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstHomeseerLog.MouseMove
        NewLogAlert = False
    End Sub
End Class
