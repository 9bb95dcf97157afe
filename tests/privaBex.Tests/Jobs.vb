Imports privaBex

''' <summary>
''' The jobs of the running program, one test each, in name order; the program starts once, as the
''' user starts it, against the server stand-in's sample house, and answers Yes to the first-run
''' question.
''' </summary>
<TestCaseOrderer("privaBex.Tests.ByName", "privaBex.Tests")>
Partial Public Class Jobs
    ''' <summary>
    ''' LeftButton and RightButton are anonymous objects with a button member, passed where
    ''' HtmlEvents takes the page's event object; with LeftButton the device panel toggles (Job06)
    ''' and with RightButton the device is switched off (Job07).
    ''' </summary>
    Private Shared ReadOnly LeftButton As Object = New With {.button = 1}
    Private Shared ReadOnly RightButton As Object = New With {.button = 2}

    ''' <summary>
    ''' xUnit builds a new Jobs instance for each test, so every test calls StartProgram, which
    ''' returns at once after the first call; all tests share one running program and its state,
    ''' which is why each test puts back what it changes.
    ''' </summary>
    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>
    ''' Reads the gadget's MainDiv markup on the UI thread; tests search it for device names and for
    ''' line ids made of dev plus a six-digit reference.
    ''' </summary>
    Private Shared Function GadgetHtml() As String
        Return Ui(Function() GadgetForm.webDeviceList.Document.GetElementById("MainDiv").InnerHtml)
    End Function

    ''' <summary>
    ''' Pads the reference to six digits, so device 4 becomes dev000004, the id of that device's
    ''' line; GetElementById returns Nothing for an unlisted device and OuterHtml would then throw,
    ''' so callers ask only for lines they expect to be shown.
    ''' </summary>
    Private Shared Function LineOf(ByVal devRef As Integer) As String
        Return Ui(Function() GadgetForm.webDeviceList.Document.GetElementById("dev" & devRef.ToString("000000")).OuterHtml)
    End Function

    <Fact>
    Public Sub Job01_StartConnectsAndShowsTheGadget()
        ' By now StartProgram has answered the first-run question with Yes, so the connection and
        ' the retrieved devices are already in place.
        Assert.True(ConnectedToHomeSeer)
        Assert.True(Ui(Function() StartupForm.TrayIcon.Visible AndAlso GadgetForm.Visible AndAlso Not StartupForm.Visible))
        Assert.True(Logged("Homeseer Connection Successful"))
        Assert.Contains("Kitchen Light", GadgetHtml())
    End Sub

    <Fact>
    Public Sub Job03_RetrieveSkipsZWaveAndLaysSavedOptionsOver()
        ' Only five references come back, and the log line checked next shows that a Z-Wave device
        ' was skipped during the retrieve.
        Assert.Equal({1, 2, 3, 4, 6}, Ui(Function() DeviceTable.Keys.ToArray))
        Assert.True(Logged("Z-Wave Device Skipped: Outside Garage Door"))
        ' Options are changed and saved before a fresh retrieve; the asserts below expect the
        ' saved Format1 and EnableAlerts to be laid back over the rebuilt entries, while device
        ' 3's alerts stay on.
        Ui(Sub()
               DeviceTable(3).Format1 = "%N porch"
               DeviceTable(1).EnableAlerts = False
               SaveDeviceOptions()
               StartupForm.RetrieveAllDevicesToolStripMenuItem.PerformClick()
           End Sub)
        Assert.Equal("%N porch", Ui(Function() DeviceTable(3).Format1))
        Assert.False(Ui(Function() DeviceTable(1).EnableAlerts))
        Assert.True(Ui(Function() DeviceTable(3).EnableAlerts))
        ' Saved rows are caret-separated and start with the reference; after the retrieve, row 1
        ' still ends in ^0, matching EnableAlerts set False above.
        Assert.EndsWith("^0", Settings.SavedDeviceTable.Cast(Of String).First(Function(r) r.StartsWith("1^")))
        Assert.Equal(5, Settings.SavedDeviceTable.Count)
        Assert.Equal(4, Settings.SavedEvents.Count)
        ' The connection drops during a retrieve: the saved devices stay and polling goes on.
        Ui(Sub()
               ' Both actions are queued with BeginInvoke, so this Ui call returns at once and the
               ' retrieve and the disconnect run later on the UI thread in the order queued; the
               ' test then waits for the retrieve's failure to be logged.
               StartupForm.BeginInvoke(New Action(Sub() StartupForm.RetrieveAllDevicesToolStripMenuItem.PerformClick()))
               StartupForm.BeginInvoke(New Action(Sub() hsinterface.Disconnect()))
           End Sub)
        WaitFor(Function() Logged("Failed to Retrieve Devices from HomeSeer"))
        Assert.Equal({1, 2, 3, 4, 6}, Ui(Function() DeviceTable.Keys.ToArray))
        Assert.True(Ui(Function() StartupForm.tmrEvents.Enabled))
        ' Reconnects and retrieves again so that later tests start connected and with the full
        ' table.
        Ui(Sub()
               ConnectToHomeseer(False)
               StartupForm.RetrieveAllDevicesToolStripMenuItem.PerformClick()
           End Sub)
    End Sub

    <Fact>
    Public Sub Job04_GadgetListsSelectedDevicesOfShownLocationsInOrder()
        Ui(Sub()
               DeviceTable(2).Selected = False
               Locations("Kitchen") = False
               GadgetForm.DisplayDeviceList()
           End Sub)
        Dim html = GadgetHtml()
        Assert.DoesNotContain("dev000001", html)
        Assert.DoesNotContain("dev000002", html)
        Assert.Contains("dev000004", html)
        Ui(Sub()
               DeviceTable(2).Selected = True
               Locations("Kitchen") = True
               ' A SortPosition of -1 moves device 4 ahead of device 1, which is checked by
               ' comparing where their ids appear; an Alerts entry for device 4 is expected to
               ' give its line colour #990000.
               DeviceTable(4).SortPosition = -1
               Alerts(4) = 5
               GadgetForm.DisplayDeviceList()
           End Sub)
        html = GadgetHtml()
        Assert.True(html.IndexOf("dev000004") < html.IndexOf("dev000001"))
        Assert.Contains("#990000", LineOf(4))
        Assert.Contains("Heat", LineOf(4))
        Ui(Sub() GadgetForm.HtmlEvents(2, Nothing, "000001"))
        Assert.EndsWith("background-color:#000000;overflow:visible;", Ui(Function() GadgetForm.webDeviceList.Document.GetElementById("dev000001").Style))
        Ui(Sub()
               Alerts.Remove(4)
               ' At 60 pixels high the list overflows, and one click on the down arrow is expected
               ' to scroll it from 0 to 10.
               GadgetForm.Height = 60
               GadgetForm.DisplayDeviceList()
               Raise(GadgetForm.picDown, "Click")
           End Sub)
        Assert.Equal(10, Ui(Function() GadgetForm.webDeviceList.Document.Body.ScrollTop))
        ' A held up arrow keeps scrolling, so WaitFor polls until the top is reached; MouseUp
        ' comes before the height is restored, and the scroll timer must be off afterwards.
        Ui(Sub() Raise(GadgetForm.picUp, "MouseDown"))
        WaitFor(Function() GadgetForm.webDeviceList.Document.Body.ScrollTop = 0)
        Ui(Sub()
               Raise(GadgetForm.picUp, "MouseUp")
               GadgetForm.Height = 360
           End Sub)
        Assert.False(Ui(Function() GadgetForm.tmrGadgetScroll.Enabled))
        ' A name or location holding an apostrophe or markup is shown as text.
        Ui(Sub()
               ' The location is added to Locations first so the line is shown at all; the line
               ' must then contain neither the raw <i> tag nor the literal text Bob's, so both are
               ' encoded.
               Locations("Bob's Den") = True
               DeviceTable(2).Location = "Bob's Den"
               DeviceTable(2).Name = "Bob's <i>Lamp</i>"
               GadgetForm.DisplayDeviceList()
           End Sub)
        Assert.DoesNotContain("<i>", LineOf(2))
        Assert.DoesNotContain("Bob's", LineOf(2))
        ' Restores device 2's name and location and removes the added location, so later tests see
        ' the original house.
        Ui(Sub()
               DeviceTable(2).Location = "Living Room"
               DeviceTable(2).Name = "Floor Lamp"
               Locations.Remove("Bob's Den")
               GadgetForm.DisplayDeviceList()
           End Sub)
    End Sub

    <Fact>
    Public Sub Job05_ServerEventsUpdateTheLineAndTheLogs()
        ' Runs on the test thread rather than through Ui; the wait covers both device 3's status
        ' reaching 2 and its line being listed.
        hs.ExecX10("A3", "ON", 0, 0, False)
        WaitFor(Function() DeviceTable(3).Status = 2 AndAlso GadgetHtml().Contains("dev000003"))
        Assert.Contains("#990000", LineOf(3))
        WaitFor(Function() Not LineOf(3).Contains("#990000"), 15)
        hs.WriteLog("Test", "hello from the server")
        WaitFor(Function() ServerLogged("hello from the server"))
        ' HSEvent is called directly on the test thread with type and first parameter 999; the own
        ' log is expected to record p0=999 with no wait.
        StartupForm.HSEvent(999, New Object() {999, "x"})
        Assert.True(Logged("HsEvent: p0=999"))
    End Sub

    <Fact>
    Public Sub Job06_DevicePanelShowsAndRunsActions()
        Ui(Sub() GadgetForm.HtmlEvents(4, LeftButton, "000002"))
        Assert.True(Ui(Function() DeviceClickForm.Visible))
        Assert.Equal("Floor Lamp", Ui(Function() DeviceClickForm.lblDeviceName.Text))
        Assert.Equal({"On", "Off", "Dim 25%", "Dim 75%"}, Ui(Function() DeviceClickForm.lstActions.Items.Cast(Of Object).Select(Function(a) a.ToString).ToArray))
        Ui(Sub()
               DeviceClickForm.lstActions.SelectedIndex = 3
               Raise(DeviceClickForm.lstActions, "DoubleClick")
           End Sub)
        WaitFor(Function() DeviceTable(2).Value = 75)
        ' Edit is expected to open Options on page 3, with device 2's TaggedString, whose Tag
        ' holds the reference, chosen in the device box.
        Ui(Sub() DeviceClickForm.btnEdit.PerformClick())
        Assert.Equal(3, Ui(Function() OptionsForm.tabOptions.SelectedIndex))
        Assert.Equal(2, Ui(Function() CType(OptionsForm.cboDisplayDevice.SelectedItem, TaggedString).Tag))
        ' A second left-button event on the same line is expected to hide the panel again.
        Ui(Sub()
               OptionsForm.Hide()
               GadgetForm.HtmlEvents(4, LeftButton, "000002")
           End Sub)
        Assert.False(Ui(Function() DeviceClickForm.Visible))
    End Sub

    <Fact>
    Public Sub Job07_RightClickSwitchesTheDeviceOff()
        ' The server status is checked right away, but device 1's table entry is only awaited,
        ' because it changes later.
        Ui(Sub() GadgetForm.HtmlEvents(4, RightButton, "000001"))
        Assert.Equal(3, hs.DeviceStatus("A1"))
        WaitFor(Function() DeviceTable(1).Status = 3)
    End Sub

    <Fact>
    Public Sub Job08_DevicesWindowRunsAnAction()
        ' The Devices window lists three locations; the second device of Living Room and its third
        ' action are chosen and double-clicked, after which device 4's value is expected to become
        ' 2.
        Ui(Sub() Raise(GadgetForm.picDevices, "Click"))
        Assert.Equal({"Kitchen", "Living Room", "Outside"}, Ui(Function() DevicesForm.lstLocations.Items.Cast(Of String).ToArray))
        Ui(Sub()
               DevicesForm.lstLocations.SelectedItem = "Living Room"
               DevicesForm.lstDevices.SelectedIndex = 1
               DevicesForm.lstActions.SelectedIndex = 2
               Raise(DevicesForm.lstActions, "DoubleClick")
           End Sub)
        WaitFor(Function() DeviceTable(4).Value = 2)
        Ui(Sub()
               DevicesForm.lstDevices.SelectedIndex = -1
               DevicesForm.lstLocations.SelectedIndex = -1
           End Sub)
        ' Hiding Outside while Show Only Selected is checked is expected to drop it from the list,
        ' and moving the window is expected to save its top, 123, at once as the first number of
        ' DevicesWindow.
        Ui(Sub()
               Locations("Outside") = False
               DevicesForm.chkShowOnlySelected.Checked = True
               DevicesForm.Top = 123
           End Sub)
        Assert.Equal({"Kitchen", "Living Room"}, Ui(Function() DevicesForm.lstLocations.Items.Cast(Of String).ToArray))
        Assert.StartsWith("123,", Settings.DevicesWindow)
        Ui(Sub()
               Locations("Outside") = True
               DevicesForm.chkShowOnlySelected.Checked = False
               DevicesForm.Hide()
           End Sub)
    End Sub

    <Fact>
    Public Sub Job09_EventsWindowTriggersAnEvent()
        ' Good Night is marked and the list refreshed before the picEvents click opens the window;
        ' the status label must show right after the double-click and is then awaited to hide
        ' again.
        Ui(Sub()
               EventTable("Good Night") = True
               EventsForm.DisplayEventList()
               Raise(GadgetForm.picEvents, "Click")
               EventsForm.lstEvents.SelectedIndex = 0
               Raise(EventsForm.lstEvents, "DoubleClick")
           End Sub)
        Assert.True(Ui(Function() EventsForm.Visible AndAlso EventsForm.lblStatus.Visible))
        WaitFor(Function() ServerLogged("Event Trigger Good Night"))
        WaitFor(Function() Not EventsForm.lblStatus.Visible)
        Ui(Sub() EventsForm.Hide())
    End Sub

    <Fact>
    Public Sub Job09to11_ToolWindowsHideForTheUserAndCloseOtherwise()
        ' For each tool window, a close by the user is expected to be cancelled, with the window
        ' hidden instead, while a close for application exit is allowed to go through.
        For Each f As Form In {EventsForm, HsLogForm, MyLogForm}
            Ui(Sub() f.Show())
            Assert.True(Ui(Function() CloseCancelled(f, CloseReason.UserClosing) AndAlso Not f.Visible))
            Assert.False(Ui(Function() CloseCancelled(f, CloseReason.ApplicationExitCall)))
        Next
    End Sub

    ''' <summary>
    ''' Calls the form's protected OnFormClosing through reflection with fresh args whose Cancel
    ''' starts False, and returns what the handlers left in Cancel; the form itself is neither
    ''' closed nor disposed.
    ''' </summary>
    Private Shared Function CloseCancelled(ByVal f As Form, ByVal reason As CloseReason) As Boolean
        Dim args As New FormClosingEventArgs(reason, False)
        f.GetType.GetMethod("OnFormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {args})
        Return args.Cancel
    End Function

    <Fact>
    Public Sub Job10_ServerLogFlagsMatchesAndFreezes()
        ' The term garage is expected to match the server line Garage door opened despite the
        ' capital, reopen the hidden log window and set NewLogAlert.
        Settings.LogSearch1(0) = "garage"
        Settings.ShowLogMatch = True
        Ui(Sub() HsLogForm.Hide())
        hs.WriteLog("Test", "Garage door opened")
        WaitFor(Function() HsLogForm.Visible AndAlso NewLogAlert)
        Ui(Sub()
               ' While the log is frozen a new line still arrives, but the selection must stay on
               ' index 0.
               HsLogForm.btnFreezeLog.PerformClick()
               HsLogForm.lstHomeseerLog.SelectedIndex = 0
           End Sub)
        hs.WriteLog("Test", "while frozen")
        WaitFor(Function() ServerLogged("while frozen"))
        Assert.Equal(0, Ui(Function() HsLogForm.lstHomeseerLog.SelectedIndex))
        ' Clears the term, unfreezes the log and resets NewLogAlert, so later log lines do not
        ' reopen the window.
        Settings.LogSearch1(0) = ""
        Ui(Sub()
               HsLogForm.btnFreezeLog.PerformClick()
               HsLogForm.Hide()
               NewLogAlert = False
           End Sub)
    End Sub

    <Fact>
    Public Sub Job11_OwnLogWindowShowsAndHides()
        ' Reads the starting state from settings, so the test holds whichever way the window was
        ' left; two clicks bring it back.
        Dim shown = Settings.ShowMyLog
        Ui(Sub() StartupForm.mnuShowMyLog.PerformClick())
        Assert.Equal(Not shown, Ui(Function() MyLogForm.Visible AndAlso StartupForm.mnuShowMyLog.Checked))
        Assert.Equal(Not shown, Settings.ShowMyLog)
        Ui(Sub() StartupForm.mnuShowMyLog.PerformClick())
        Assert.Equal(shown, Ui(Function() MyLogForm.Visible))
    End Sub

    <Fact>
    Public Sub Job12_LinksOpenRelativeToTheServerUrl()
        ' xdg-open hands each URL to $BROWSER, here a script that records it.
        Dim browser = IO.Path.Combine(DataDir, "browser.sh"), opened = IO.Path.Combine(DataDir, "opened.txt")
        ' The script appends its first argument to opened.txt, and chmod makes it executable so
        ' the browser can be run.
        IO.File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        Process.Start(New ProcessStartInfo("chmod", "+x " & browser) With {.UseShellExecute = False}).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", browser)
        Settings.HsUrl = "http://localhost/"
        Settings.LinkDisplays.AddRange({"Status", "Site", "Secure"})
        Settings.LinkLinks.AddRange({"/stat", "http://localhost:81/x", "https://localhost/y"})
        For i = 0 To 2
            ' n is a per-iteration copy for the closure; the MouseUp on the gadget's server icon
            ' comes before link n is chosen and double-clicked.
            Dim n = i
            Ui(Sub()
                   Raise(GadgetForm.picHS, "MouseUp")
                   GadgetForm.lstLinks.SelectedIndex = n
                   Raise(GadgetForm.lstLinks, "DoubleClick")
               End Sub)
        Next
        Assert.True(Logged("Linking to: http://localhost/stat"))
        Assert.True(Logged("Linking to: http://localhost:81/x"))
        ' The script runs outside the program, so the test waits for three lines and sorts them,
        ' because the openings may finish in any order.
        WaitFor(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllLines(opened).Length = 3)
        Assert.Equal({"http://localhost/stat", "http://localhost:81/x", "https://localhost/y"}, IO.File.ReadAllLines(opened).OrderBy(Function(l) l, StringComparer.Ordinal).ToArray)
        Assert.False(Logged("Link Failed"))
        ' Puts back the value that the profile test later expects to find written to the INI.
        Settings.HsUrl = "http://localhost"
    End Sub

    <Fact>
    Public Sub Job13_GadgetWindowToggles()
        ' The start value is read from settings, so the toggle is checked against whatever state
        ' the window began in.
        Dim onTop = Settings.OnTop
        Ui(Sub() Raise(GadgetForm.picOnTop, "Click"))
        Assert.Equal(Not onTop, Ui(Function() GadgetForm.TopMost))
        Ui(Sub() Raise(GadgetForm.picBorder, "Click"))
        Assert.Equal(FormBorderStyle.None, Ui(Function() GadgetForm.FormBorderStyle))
        Assert.False(Settings.ShowBorder)
        Ui(Sub()
               Raise(GadgetForm.picBorder, "Click")
               GadgetForm.Top = 77
               ' A click on the tray icon: Mono's NotifyIcon raises Click and MouseClick from its mouse-up.
               Raise(StartupForm.TrayIcon, "MouseUp")
           End Sub)
        ' The move is expected to store 77 as the first number of DeviceListWindow, and the
        ' left-button tray click to leave the gadget on top with OnTop saved.
        Assert.StartsWith("77,", Settings.DeviceListWindow)
        Assert.True(Ui(Function() GadgetForm.TopMost) AndAlso Settings.OnTop)
        ' A right-button MouseUp on either the tray icon or the gadget's server icon is expected
        ' to show the tray menu, which is hidden again after each.
        For Each icon As Object In {StartupForm.TrayIcon, GadgetForm.picHS}
            Ui(Sub() Raise(icon, "MouseUp", MouseButtons.Right))
            Assert.True(Ui(Function() StartupForm.mnuTrayIconMenu.Visible))
            Ui(Sub() StartupForm.mnuTrayIconMenu.Hide())
        Next
    End Sub

    <Fact>
    Public Sub Job21_ScreenSaverTriggersTheChosenEvents()
        Settings.SsEnabled = True
        Settings.SsStartEvent = "Screen Saver On"
        Settings.SsStopEvent = "Screen Saver Off"
        ' The first check after activation is expected to trigger the stop event before any start
        ' event; the start event follows within 10 seconds.
        Ui(Sub() FirstSsCheck = True)
        XSet("s activate")
        WaitFor(Function() Not FirstSsCheck, 10)
        WaitFor(Function() ServerLogged("Event Trigger Screen Saver Off"))
        Assert.False(ServerLogged("Event Trigger Screen Saver On"))
        WaitFor(Function() ServerLogged("Event Trigger Screen Saver On"), 10)
        ' Lines already present are counted so that only a new Off trigger after the reset is
        ' accepted.
        Dim count = Ui(Function() HsLogForm.lstHomeseerLog.Items.Count)
        XSet("s reset")
        WaitFor(Function() HsLogForm.lstHomeseerLog.Items.Cast(Of Object).Skip(count).Any(Function(l) l.ToString.Contains("Event Trigger Screen Saver Off")), 10)
        ' Without a connection the saver's start triggers nothing.
        Ui(Sub()
               hsinterface.Disconnect()
               HsConnectionDropped("Not Receiving HS Events")
               SaverStarted()
               ' Reconnects so that later tests run connected.
               ConnectToHomeseer(False)
           End Sub)
        Settings.SsEnabled = False
    End Sub

    Private Shared Sub XSet(ByVal args As String)
        ' Waits for xset to exit, so the saver's state has changed before the test starts waiting
        ' on the program.
        Process.Start(New ProcessStartInfo("xset", args) With {.UseShellExecute = False}).WaitForExit()
    End Sub

    <Fact>
    Public Sub Job22_ConnectionWatchSetsTheHeartbeatAndReconnects()
        Settings.MonitorConnection = True
        Settings.MonitorConnectionDevice = "Z99"
        ' At 300 ms the watch timer is expected to write a time such as 01:02:03 PM into Kitchen
        ' Heartbeat quickly.
        Ui(Sub() StartupForm.tmrMonitorConnection.Interval = 300)
        WaitFor(Function() hs.DeviceStringByName("Kitchen Heartbeat") Like "##:##:## [AP]M")
        Ui(Sub() StartupForm.tmrMonitorConnection.Stop())
        ' The timer is stopped and a tick already in flight is allowed to finish before the last
        ' event time is pushed 121 seconds back, which the test expects the watch to treat as no
        ' events received.
        Threading.Thread.Sleep(500)
        Ui(Sub()
               LastEventReceivedTime = Now.AddSeconds(-121)
               StartupForm.tmrMonitorConnection.Start()
           End Sub)
        WaitFor(Function() Logged("Not Receiving HS Events"))
        WaitFor(Function() ConnectedToHomeSeer AndAlso Logged("Reconnecting to HS"))
        ' An unknown device is expected to log a failed connection; once the watch is off the
        ' connection is awaited, and the interval is set back to 15000.
        Settings.MonitorConnectionDevice = "X77"
        WaitFor(Function() Logged("HomeSeer Connection Failed for Device: X77"))
        Settings.MonitorConnection = False
        WaitFor(Function() ConnectedToHomeSeer)
        Ui(Sub() StartupForm.tmrMonitorConnection.Interval = 15000)
    End Sub

    <Fact>
    Public Sub Y_Job23_ExitSavesTheDeviceOptions()
        Ui(Sub()
               DeviceTable(1).Format2 = "saved on exit"
               StartupForm.ExitToolStripMenuItem.PerformClick()
           End Sub)
        WaitFor(Function() StartupForm.IsDisposed)
        Assert.Contains(Settings.SavedDeviceTable.Cast(Of String), Function(r) r.StartsWith("1^") AndAlso r.Contains("^saved on exit^"))
    End Sub

    <Fact>
    Public Sub Z_Job02_FailedConnectionOpensTheConnectionDialog()
        Settings.HsPassword = "wrong"
        Run()
        WaitFor(Function() ConnectionForm IsNot Nothing AndAlso ConnectionForm.Visible)
        Assert.True(Logged("Connection Failed"))
        Assert.Contains("No Connection to HomeSeer", GadgetHtml())
        Ui(Sub()
               ConnectionForm.txtHsComputer.Text = "localhost:"
               ConnectionForm.txtHsPassword.Text = "default"
           End Sub)
        Assert.Equal("localhost", Ui(Function() ConnectionForm.txtHsComputer.Text))
        Dim closing = StartupForm
        Ui(Sub() ConnectionForm.Button2.PerformClick())
        WaitFor(Function() closing.IsDisposed)
        Assert.Equal("default", Settings.HsPassword)
    End Sub
End Class
