Imports System.Drawing.Drawing2D
Imports System.Xml.XPath

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private LoadingEventCheckList As Boolean = False
    Private EventsPanelWasVisible As Boolean = False

    Friend FormIsLoading As Boolean = True

    ' container loading flag
    Private IsLoadingDisplayDevice As Boolean = True

    ' display device selection, editing control panel
    Friend SelectedDisplayDeviceRef As Integer = -1

    ' webPics control array
    Private webPics(8) As WebBrowser

    ' Page Preview: Supports 1-9 formats per page.
    Private DisplayedFormat As Integer = 1

    ' Button deactivators.
    Private UpButtonActive As Boolean = False
    Private DownButtonActive As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, not from finalization, and only
            ' when a container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form still releases its resources even when disposing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
