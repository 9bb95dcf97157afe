''' <summary>
''' Keeps a log list filling the whole window and stores the window's geometry in MyLogWindow as
''' "top,left,height,width". Move saves the first two fields and ResizeEnd the last two, while
''' FormIsLoading stops the moves made by Load from being saved. A user close only hides the window
''' and records ShowMyLog as False.
''' </summary>
Public Class frmMyLog
    Friend FormIsLoading As Boolean = True

    Private Sub frmMyLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Other close reasons let the form close for real.
        If e.CloseReason = CloseReason.UserClosing Then
            Me.Hide()
            frmStartup.mnuShowMyLog.Checked = False
            My.Settings.ShowMyLog = False
            My.Settings.Save()
            e.Cancel = True
        End If
    End Sub

    Private Sub frmMyLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FormIsLoading = True
        ' Setting Top and Left below raises Move, which FormIsLoading keeps from rewriting the
        ' saved string mid-load.
        Dim WindowParams() As String = My.Settings.MyLogWindow.Split(",")
        Me.Top = WindowParams(0)
        Me.Left = WindowParams(1)
        Me.Height = WindowParams(2)
        Me.Width = WindowParams(3)
        lstLog.Top = 0
        lstLog.Left = 0
        lstLog.Height = Me.ClientRectangle.Height
        lstLog.Width = Me.ClientRectangle.Width
        FormIsLoading = False
    End Sub

    Private Sub frmMyLog_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If FormIsLoading Then Exit Sub
        Dim WindowParams() As String = My.Settings.MyLogWindow.Split(",")
        WindowParams(0) = Me.Top.ToString
        WindowParams(1) = Me.Left.ToString
        My.Settings.MyLogWindow = WindowParams(0) & "," & WindowParams(1) & "," & WindowParams(2) & "," & WindowParams(3)
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Left unguarded by FormIsLoading because it only lays out the list and saves nothing.
    ''' </summary>
    Private Sub frmMyLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        lstLog.Top = 0
        lstLog.Left = 0
        lstLog.Height = Me.ClientRectangle.Height
        lstLog.Width = Me.ClientRectangle.Width
    End Sub

    Private Sub frmMyLog_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If FormIsLoading Then Exit Sub
        Dim WindowParams() As String = My.Settings.MyLogWindow.Split(",")
        WindowParams(2) = Me.Height.ToString
        WindowParams(3) = Me.Width.ToString
        My.Settings.MyLogWindow = WindowParams(0) & "," & WindowParams(1) & "," & WindowParams(2) & "," & WindowParams(3)
        My.Settings.Save()
    End Sub

End Class
