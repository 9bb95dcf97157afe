Public Class frmStartup

    Private Sub frmStartup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close path, including Exit, runs TerminateProgram through this handler.
        TerminateProgram()
    End Sub

    Private Sub frmStartup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmrStartup.Start()
    End Sub


    Private Sub tmrStartup_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrStartup.Tick
        ' This event is called once form is loaded and ready.   
        ' We need to put everything here and not in the main sub
        ' so will be called by timer.   If everything is in the 
        ' main sub, the form will take forever first become visible.
        Dim Prompt As String
        Dim Ans As MsgBoxResult
        Dim MyDataPath As String
        Dim ProfilePath As String

        ' Stopping first makes this handler run once, as a deferred startup step after the form is
        ' visible.
        tmrStartup.Stop()

        ' Other procedures, including TerminateProgram, reach the timers through StartupForm, so
        ' it is assigned before anything else.
        StartupForm = Me

        ' Show starting message 
        lblConnected.Text = "Starting ..."
        ' This forces the label to paint before the long blocking startup work below.
        Me.Refresh()

        'create the Log File 
        MyLogForm = New frmMyLog
        MyLogForm.Visible = My.Settings.ShowMyLog
        mnuShowMyLog.Checked = My.Settings.ShowMyLog
        MyLog("privaBex " & Version() & " Starting", False)

        ' connect to HomeSeer API
        hsinterface = New HomeSeer2.application
        TrayIcon.ContextMenuStrip = mnuTrayIconMenu
        TrayIcon.Visible = True
        TrayIcon.Text = "privaBex"

        ' Update Settings 
        If My.Settings.NeedToUpdateSettings = True Then
            My.Settings.Upgrade()
            ' Clearing the flag keeps the settings upgrade from repeating on later starts.
            My.Settings.NeedToUpdateSettings = False
            MyLog("Settings copied from prior version", False)
        End If

        ' Update Pairs
        GetDeviceOptions(True)
        GetSavedEvents()
        PopulateLocations()

        ' create the options form
        OptionsForm = New frmOptions

        ' connect to Homeseer
        ConnectToHomeseer(True)

        ' load values for all devices selected for monitoring in the gadget form
        If ConnectedToHomeSeer = True Then GetAllSelectedDeviceStatus()

        ' Startup is complete
        IsStartingUp = False

        ' all forms must be created before this point

        ' hide the splash screen 
        Me.Hide()

        ' show devices and allow user clicks
        GadgetForm = New frmGadget
        ' The gadget is shown before the connection check below, so it appears even when HomeSeer
        ' is unreachable.
        GadgetForm.Show()

        ' update display with current HS status
        If ConnectedToHomeSeer = True Then
            GadgetForm.picHS.Image = My.Resources.HSConnectedInactive
            StartupForm.TrayIcon.Icon = My.Resources.HSConnectedInactiveIcon
        Else
            GadgetForm.picHS.Image = My.Resources.HDNotConnected
            StartupForm.TrayIcon.Icon = My.Resources.HSNotConnectedIcon
        End If
        GadgetForm.DisplayDeviceList()

        ' On this path DeviceClickForm, HsLogForm, EventsForm and DevicesForm stay Nothing, and
        ' tmrEvents, tmrSsCheck, tmrAlerts and tmrMonitorConnection are never started.
        ' mnuShowLog_Click checks for this.
        If ConnectedToHomeSeer = False Then
            Exit Sub
        End If

        ' create device click form
        DeviceClickForm = New frmDeviceClick
        DeviceClickForm.Hide()


        'show the log form 
        HsLogForm = New frmHsLog
        HsLogForm.Visible = My.Settings.ShowLog
        mnuShowLog.Checked = My.Settings.ShowLog

        ' This seeds the no-events clock before polling starts, so the 120-second check in
        ' tmrMonitorConnection_Tick does not fire at once.
        LastEventReceivedTime = Now
        ' turn on the event poll timer
        tmrEvents.Start()

        'create events form, but don't show it
        EventsForm = New frmEvents
        EventsForm.Hide()
        EventsForm.DisplayEventList()

        ' start monitoring the screen saver
        SSS = New ScreenSaverStatus(Me)
        SavedRunningStatus = IsSaverRunning()
        tmrSsCheck.Interval = 5000
        tmrSsCheck.Start()
        MyLog("Screensaver Monitoring Started", False)

        ' show the options screen briefly, then hide it again 
        ' Windows appear to require a initial form open to maximize speed of subsequent opens
        '-----------------------
        OptionsForm.Opacity = 0
        ' Opacity 0 keeps this first Show and Hide from being seen.
        OptionsForm.Show()
        OptionsForm.Hide()
        OptionsForm.Opacity = 1

        ' update HS Event Log
        If ConnectedToHomeSeer = True Then hs.WriteLog("privaBex", "Initialization Complete")

        ' read ini file from user profile 
        MyDataPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        ProfilePath = MyDataPath & "\"
        Ini = New tenSettings(ProfilePath & "privaBex.ini")
        MyLog("Profiles Located at: " & ProfilePath & "privaBex.ini", False)

        tmrAlerts.Start()
        tmrFlashLogIcon.Start()

        ' retrieve devices if none were found in ini file 
        If ConnectedToHomeSeer = True And DeviceTable.Count < 1 Then
            Prompt = "No HS Devices Found." & vbCrLf & vbCrLf _
                     & "Do You Want to Retrieve Devices from HomeSeer?"
            Ans = MsgBox(Prompt, MsgBoxStyle.YesNo, "privaBex")
            Select Case Ans
                Case MsgBoxResult.Yes
                    RetrieveDevicesAndEvents()
                Case MsgBoxResult.No
            End Select
        End If

        ' start connection monitor 
        tmrMonitorConnection.Start()

        ' set attributes for devices form
        DevicesForm = New frmDevices
        DevicesForm.Visible = False
        DevicesForm.PopulateControls()
    End Sub

    Sub HSEvent(ByVal evtype As Integer, ByVal parms As Object)
        ' this is the callback procedure that other programs call altert of events 
        ' first chck to ensure we are not starting up or shutting down 
        If IsStartingUp = True Or IsTerminating = True Then Exit Sub

        ' queue a delegate command to homeseer to update devices
        '   this is the preferred means of handling API communication between programs           
        Me.Invoke(New UpdateDevicesDelegate(AddressOf UpdateDevices), parms)
    End Sub

    Friend Sub TerminateProgram()
        ' saves all devices, electric meters, etc and makes program exit cleanly

        ' set this so we do not overlap termination with events polling 
        IsTerminating = True

        ' turn off event polling
        StartupForm.tmrEvents.Stop()

        ' turn off screensaver monitoring 
        tmrSsCheck.Stop()

        ' hide tray icon.   
        TrayIcon.Visible = False

        ' save device options
        SaveDeviceOptions()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close raises FormClosing, which runs TerminateProgram.
        Me.Close()
    End Sub


    Private Sub RetrieveAllDevicesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetrieveAllDevicesToolStripMenuItem.Click

        RetrieveDevicesAndEvents()

    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        If ConnectedToHomeSeer = False Then
            MyLog("Option Dialog Disabled, No Connection to HomeSeer", True)
            Beep()
            Exit Sub
        End If
        OptionsForm.Opacity = 1
        OptionsForm.Show()
        OptionsForm.UpdateDeviceStatusFields()

    End Sub

    Private Sub TrayIcon_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseClick
        ' single click on tray icon brings gadget to front 

        ' do not handle right clicks, so mnuTrayIconMenu menu will be shown
        If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub

        GadgetForm.TopMost = True
        GadgetForm.picOnTop.Image = My.Resources.OnTopYes
        GadgetForm.Refresh()
        My.Settings.OnTop = True
        ' OnTop is saved so the screensaver check keeps the gadget on top from now on.
        My.Settings.Save()
    End Sub

    Private Sub mnuShowLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowLog.Click

        If HsLogForm Is Nothing Then
            MyLog("Cannot Show HS Log, privaBex not fully initialized", True)
        Else
            ' All three lines derive from the old ShowLog value, so the setting has to be flipped
            ' last. Flipping it first would invert the menu check and the visibility.
            mnuShowLog.Checked = Not My.Settings.ShowLog
            HsLogForm.Visible = Not My.Settings.ShowLog
            My.Settings.ShowLog = Not My.Settings.ShowLog
            My.Settings.Save()
        End If
    End Sub

    Private Sub tmrEvents_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrEvents.Tick
        ' get any updates from our interface program then process them
        '   objects must persist out side of this routine because value will be called by delegate 
        Dim DeviceDict As New SortedList(Of String, String)
        Dim ChangedDevices() As String
        Dim Dkey As String

        ' Polling is paused while the batch is processed, so a tick cannot re-enter, and it is
        ' restarted at the end.
        tmrEvents.Stop()

        ' remove duplicates from ChangeQ
        ChangedDevices = ChangeQ.ToArray
        ChangeQ.Clear()

        ' The SortedList collapses repeats and orders keys. For example, A1, B2, A1 becomes A1,
        ' B2, and each device is updated once.
        For Each ChgDevice As String In ChangedDevices
            If DeviceDict.ContainsKey(ChgDevice) = False Then
                DeviceDict.Add(ChgDevice, ChgDevice)
            End If
        Next

        For Each Dkey In DeviceDict.Keys

            UpdateDeviceByHouseUnitCode(Dkey)

            ' is this device the one selected in the options form?
            If OptionsForm IsNot Nothing Then
                If OptionsForm.IsDisposed = False Then
                    If OptionsForm.FormIsLoading = False Then
                        ' If editing this device's options, update displayed status
                        If hs.GetDeviceRef(Dkey) = OptionsForm.SelectedDisplayDeviceRef Then
                            OptionsForm.UpdateDeviceStatusFields()
                        End If
                    End If
                End If
            End If

            ' now do device click form
            If DeviceClickForm IsNot Nothing Then
                If DeviceClickForm.Visible = True Then
                    ' is this device being viewed and does it change 
                    ' while device click form is displayed?
                    If hs.GetDeviceRef(Dkey) = DeviceClickForm.SelectedDevice Then
                        ' update device click form if it is open 
                        DeviceClickForm.BuildFormControls(DeviceTable.Item(DeviceClickForm.SelectedDevice))
                    End If
                End If
            End If
        Next

        ' The gadget list is redrawn only when at least one device changed.
        If DeviceDict.Count > 0 Then GadgetForm.DisplayDeviceList()

        ' turn event polling timer back on.
        tmrEvents.Start()

    End Sub

    Private Sub mnuShowMyLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowMyLog.Click
        ' Same ordering as mnuShowLog_Click: the setting is flipped last.
        mnuShowMyLog.Checked = Not My.Settings.ShowMyLog
        MyLogForm.Visible = Not My.Settings.ShowMyLog
        My.Settings.ShowMyLog = Not My.Settings.ShowMyLog
        My.Settings.Save()
    End Sub

    Private Sub tmrSsCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSsCheck.Tick
        ' check for screensaver acton 
        ' when it starts running or stops running, update event log
        '  and make gadget form go top
        '
        ' also reset out saved running status to skip first check after screen saver program stopped, 
        '   but before privaBex started. 
        ' disable this timer
        tmrSsCheck.Stop()

        ' TopMost is re-asserted every 5 seconds while OnTop is set, except when the options form
        ' is open, so the gadget does not cover it.
        If My.Settings.OnTop = True Then
            If OptionsForm.Visible = False Then
                GadgetForm.TopMost = True
            End If
        End If

        ' The first tick forces the stopped state whatever the screensaver is doing, and real
        ' detection begins on the next tick.
        If FirstSsCheck = True Then
            ' use this to turn off all screen saver processing until first check
            '   generaly gives screensaver process time to itself stop after last screensaver exit
            SaverStopped()  ' sets all saverunning status flags to false
            FirstSsCheck = False
            SavedRunningStatus = False
        Else
            ' get current running status then update event log 
            '  if does not match saved status
            Select Case IsSaverRunning()
                Case False
                    If SavedRunningStatus = True Then
                        SaverStopped()
                        SavedRunningStatus = False
                    End If
                Case True
                    If SavedRunningStatus = False Then
                        SaverStarted()
                        SavedRunningStatus = True
                    End If
            End Select
        End If

        tmrSsCheck.Start()

    End Sub

    Private Sub tmrAlerts_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAlerts.Tick
        ' update and count down alerts.   
        ' decrement alert values in dictionary by one until they reach zero 
        ' then remove them from the alert dictionary 
        Dim AlertList(1000, 2) As Integer
        Dim RowCount As Integer
        Dim DisplayChanged As Boolean

        RowCount = 0
        DisplayChanged = False

        tmrAlerts.Stop()

        ' move alerts from dictionary to array to avoid updating collection during enumeration
        For Each Alert As KeyValuePair(Of Integer, Integer) In Alerts
            AlertList(RowCount, 1) = Alert.Key
            ' The value is stored already decremented. An alert set to 5 is written back as 4, and
            ' one at 1 becomes 0 and is removed, so an alert of N lasts N one-second ticks.
            AlertList(RowCount, 2) = Alert.Value - 1
            RowCount += 1
        Next

        ' now update dictionary and count-down display
        For J = 0 To RowCount - 1
            ' remove or update count in dictionary
            If AlertList(J, 2) < 1 Then
                Alerts.Remove(AlertList(J, 1))
                ' A redraw is needed only when the expired alert's device is actually displayed.
                If GetDisplayType(DeviceTable.Item(AlertList(J, 1))) <> tenDisplayType.dtnone Then DisplayChanged = True

                If OptionsForm.Visible = True Then
                    ' remove alert from options screen if needed 
                    If OptionsForm.tabOptions.SelectedIndex = 3 Then
                        If AlertList(J, 1) = OptionsForm.SelectedDisplayDeviceRef Then OptionsForm.DisplaySampleLine()
                    End If
                End If
            Else
                ' Write-back happens only after enumeration has finished, because changing Alerts
                ' inside the For Each would throw.
                Alerts.Item(AlertList(J, 1)) = AlertList(J, 2)
            End If
        Next

        If DisplayChanged = True Then GadgetForm.DisplayDeviceList()
        tmrAlerts.Start()
    End Sub

    Private Sub tmrFlashLogIcon_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrFlashLogIcon.Tick
        ' toggle visibility of newLogAlert

        If NewLogAlert = True Then
            ' Toggling every 500 ms gives a one-second blink cycle.
            GadgetForm.picLog.Visible = Not GadgetForm.picLog.Visible
        Else
            ' When no alert is pending, the icon is forced visible so it cannot stay hidden
            ' mid-blink.
            GadgetForm.picLog.Show()
        End If
    End Sub

    Private Sub tmrMonitorConnection_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrMonitorConnection.Tick
        ' every X seconds, set a HS device to the time
        ' this will deterimine if the connections is broken
        ' when connection is broken, HSCOM will throw a "Value cannot be null" type exception
        ' this should be handled by the catch and reconnect along with updating the device list
        '--------------------

        tmrMonitorConnection.Stop()

        If ConnectedToHomeSeer = True Then
            If My.Settings.MonitorConnection = True Then
                ' The check is a strict greater-than, so 121 seconds without an event counts as
                ' dropped and 120 does not.
                If DateDiff(DateInterval.Second, LastEventReceivedTime, Now) > 120 Then
                    ' when monitoring, if no events have been recieved for two minutes 
                    ' assume connection is dropped and attempt to reconnect
                    HsConnectionDropped("Not Receiving HS Events")
                Else
                    'HomeSeer does not provide a connection status callback.  In fact, it is buggy returning
                    'connected status as true when we are not connected.   This procedure sets the current time 
                    'to a device created by the user to check connection status.   We are also too homeseer as
                    'our EventPoll procedure.   If connection is broken, this call should throw an exception
                    Try
                        ' This writes 12-hour time with seconds, for example "03:07:09 PM".
                        hs.SetDeviceString(My.Settings.MonitorConnectionDevice, Now.ToString("hh:mm:ss tt"), False)
                    Catch ex As Exception
                        'MyLog and reconnect to HS
                        MyLog("HomeSeer Connection Failed for Device: " & My.Settings.MonitorConnectionDevice, True)
                        MyLog("  " & ex.Message, True)
                        HsConnectionDropped("SetDeviceString Failed for Device: " & My.Settings.MonitorConnectionDevice)
                    End Try
                End If
            End If
        Else
            ' if not connected, try to reconnect
            ReconnectToHomeSeer("Detected Previous HS Command Failure")
            ' load values for all devices selected for monitoring in the gadget form
            If ConnectedToHomeSeer = True Then GetAllSelectedDeviceStatus()
        End If

        tmrMonitorConnection.Start()
    End Sub

    Private Sub ReconnectToHomeSeer(ByVal m As String)
        ' reconnects to homeseer and updates ide
        '----------------

        MyLog("Reconnecting to HS.  Reason= " & m, True)
        ConnectToHomeseer(False)
        GadgetForm.DisplayDeviceList()
    End Sub

End Class
