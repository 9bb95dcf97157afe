Imports System.Threading
Imports Xunit.Abstractions
Imports Xunit.Sdk
Imports privaBex

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's tests in name order: they share one running program, and Exit comes last.
''' </summary>
Public Class ByName
    Implements ITestCaseOrderer
    Public Function OrderTestCases(Of T As ITestCase)(ByVal testCases As IEnumerable(Of T)) As IEnumerable(Of T) Implements ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(c) c.TestMethod.Method.Name, StringComparer.Ordinal)
    End Function
End Class

''' <summary>
''' Starts the program once, the way its My application starts it, on a UI thread of its own, with
''' its settings and profile INI in a fresh folder; tests reach its forms through Ui.
''' </summary>
Friend Module Harness
    Friend DataDir As String

    Friend ReadOnly Property Settings As Global.privaBex.My.MySettings
        Get
            Return Global.privaBex.My.MySettings.Default
        End Get
    End Property

    Friend Sub StartProgram()
        If DataDir IsNot Nothing Then Return
        DataDir = IO.Path.Combine(IO.Path.GetTempPath(), "privaBexTests" & Process.GetCurrentProcess.Id)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", DataDir)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", DataDir)
        Run()
        ' The first start has no saved devices, so the program asks whether to retrieve them.
        Dim question = AnswerMsgBox("Yes")
        Assert.Contains("No HS Devices Found", question)
        WaitFor(Function() DevicesForm IsNot Nothing)
    End Sub

    ''' <summary>
    ''' Runs the program on a new UI thread and waits until its startup form has handed itself over.
    ''' </summary>
    Friend Sub Run()
        Dim before = StartupForm
        Dim t As New Thread(Sub() Global.privaBex.My.MyProject.Application.Run(New String() {}))
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        WaitFor(Function() StartupForm IsNot Nothing AndAlso StartupForm IsNot before AndAlso StartupForm.IsHandleCreated)
    End Sub

    Friend Function Ui(Of T)(ByVal f As Func(Of T)) As T
        Return CType(StartupForm.Invoke(f), T)
    End Function

    Friend Sub Ui(ByVal a As Action)
        StartupForm.Invoke(a)
    End Sub

    Friend Sub WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 20)
        Dim limit = Now.AddSeconds(seconds)
        Do Until If(StartupForm Is Nothing OrElse Not StartupForm.IsHandleCreated, cond(), Ui(cond))
            If Now > limit Then Throw New TimeoutException("condition not met in " & seconds & " s")
            Thread.Sleep(50)
        Loop
    End Sub

    Friend Function Logged(ByVal text As String) As Boolean
        Return Ui(Function() MyLogForm.lstLog.Items.Cast(Of Object).Any(Function(l) l.ToString.Contains(text)))
    End Function

    Friend Function ServerLogged(ByVal text As String) As Boolean
        Return Ui(Function() HsLogForm.lstHomeseerLog.Items.Cast(Of Object).Any(Function(l) l.ToString.Contains(text)))
    End Function

    ''' <summary>
    ''' Raises a control's event as the user's mouse would: Click, DoubleClick, MouseDown or MouseUp.
    ''' </summary>
    Friend Sub Raise(ByVal c As Object, ByVal evt As String, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Dim args As EventArgs = If(evt.StartsWith("Mouse"), New MouseEventArgs(button, 1, 0, 0, 0), EventArgs.Empty)
        c.GetType.GetMethod("On" & evt, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {args})
    End Sub

    ''' <summary>
    ''' Waits for a message box, presses the named button and returns the box's text.
    ''' </summary>
    Friend Function AnswerMsgBox(ByVal button As String) As String
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm")
                    Return box IsNot Nothing
                End Function)
        Return Ui(Function()
                      Dim text = box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box).ToString
                      box.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                      Return text
                  End Function)
    End Function

    ''' <summary>
    ''' Starts an action that ends in a message box, answers it and returns its text.
    ''' </summary>
    Friend Function WithMsgBox(ByVal a As Action, Optional ByVal button As String = "OK") As String
        StartupForm.BeginInvoke(a)
        Return AnswerMsgBox(button)
    End Function
End Module
