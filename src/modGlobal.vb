' Shared state and helpers for a desktop client of a HomeSeer server. The module connects to the
' server and registers for change callbacks, copies the server's devices and events into
' DeviceTable and EventTable, and merges per-device options, location switches and event flags
' with My.Settings, where they are stored as caret-separated strings. Callbacks arrive in
' UpdateDevices, which restarts the connection watchdog and either writes log lines or queues
' device codes on ChangeQ. UpdateDeviceByHouseUnitCode and UpdateDeviceByRef refresh single
' entries and mark them in Alerts. BuildDisplayLine uses a format number from GetDisplayType's
' criteria to render each device as an HTML span. Retrieval and screen-saver routines check
' ConnectedToHomeSeer first, and HsConnectionDropped clears it when a server call throws.
Option Explicit On
Imports System.Runtime.InteropServices
Imports Scheduler
Imports Scheduler.Classes
Imports HomeSeer2


Module modGlobal

#Region "Declarations"

    Friend SavedRunningStatus As Boolean = False
    Friend FirstSsCheck As Boolean = True
    ''' <summary>
    ''' Set True only after ConnectToHomeseer has connected, fetched the server reference and
    ''' registered for callbacks. It is cleared at the start of every connect attempt and by
    ''' HsConnectionDropped. GetAllDevices, GetAllEvents, RetrieveDevicesAndEvents and the
    ''' screen-saver hooks do nothing but log while it is False.
    ''' </summary>
    Friend ConnectedToHomeSeer As Boolean = False
    Friend IsStartingUp As Boolean = True
    Friend IsLoadingchklstLocations As Boolean = True
    Friend IsLoadingcboLocation As Boolean = True
    Friend IsLoadingchklstDevices As Boolean = True
    Friend IsWebPageLoaded As Boolean = False
    Friend ScrollUpInProgress As Boolean = False
    Friend ScrollDownInProgress As Boolean = False
    Friend glbEventsFormWasVisible As Boolean = False
    Friend IsTerminating As Boolean = False
    ''' <summary>
    ''' Raised by UpdateDevices when a server log line matches one of the LogRecordMatches search
    ''' sets; nothing in this module clears it.
    ''' </summary>
    Friend NewLogAlert As Boolean = False

    ''' <summary>
    ''' Set True by BuildDisplayLine whenever it renders a device that has alerts enabled and an
    ''' entry in Alerts; this module never resets it.
    ''' </summary>
    Friend DisplayContainsAnAlert = False

    ''' <summary>
    ''' GetDisplayType's answer when no criterion matched.
    ''' </summary>
    Friend Enum tenDisplayType
        dtnone = 0
    End Enum

    ''' <summary>
    ''' Connection object: ConnectToHomeseer sets its host, reconnects through it, and gets both hs
    ''' and the callback registration from it.
    ''' </summary>
    Public hsinterface As HomeSeer2.application
    ''' <summary>
    ''' Server reference assigned by ConnectToHomeseer; every device, event, log and trigger call in
    ''' this module goes through it, so it is only usable after a successful connect.
    ''' </summary>
    Public hs As Scheduler.hsapplication

    ''' <summary>
    ''' SetWindowPos flags that keep the window's current size and position.
    ''' </summary>
    Public Const SWP_NOSIZE = 1
    Public Const SWP_NOMOVE = 2
    ''' <summary>
    ''' SetWindowPos insert-after values (topmost, not topmost) and flags (show window, do not activate).
    ''' </summary>
    Public Const HWND_TOPMOST = -1
    Public Const HWND_NOTOPMOST = -2
    Public Const SWP_SHOWWINDOW = &H40
    Public Const SWP_NOACTIVATE = &H10

    ' Forms
    Friend SSS As ScreenSaverStatus
    ''' <summary>
    ''' Progress window shared by GetAllDevices and GetAllEvents; each creates a fresh instance,
    ''' writes every item into its lblDeviceName label and disposes it on both the success and
    ''' failure paths.
    ''' </summary>
    Friend frmRetrieveAllDevices As System.Windows.Forms.Form
    Friend OptionsForm As frmOptions
    Friend GadgetForm As frmGadget
    Friend GetDeviceStatusForm As frmGetAllStatus
    Friend DeviceClickForm As frmDeviceClick
    Friend HsLogForm As frmHsLog
    Friend StartupForm As frmStartup
    Friend EventsForm As frmEvents
    Friend ConnectionForm As frmConnection
    Friend MyLogForm As frmMyLog
    Friend DevicesForm As frmDevices

    ' Settings file
    Friend Ini As tenSettings

    ' HomeSeer tables
    Friend DeviceTable As New SortedList(Of Integer, DeviceOptions)
    ''' <summary>
    ''' Maps event name to an on/off flag; GetAllEvents fills it from the server with every flag
    ''' False, then restores saved flags for names that still exist.
    ''' </summary>
    Friend EventTable As New SortedList(Of String, Boolean)

    ' HS Change events
    Friend LastEventReceivedTime As DateTime
    ''' <summary>
    ''' Strings queued by UpdateDevices for later handling: parms(1) alone for type 64, otherwise
    ''' parms(2) followed by a code taken from parms(1).
    ''' </summary>
    Friend ChangeQ As New Queue(Of String)

    ' Locations on/off
    Friend Locations As New SortedList(Of String, Boolean)

    ' Alerts
    Friend Alerts As New SortedList(Of Integer, Integer)

    ''' <summary>
    ''' Indexed by device status 0 to 17 to expand the %S token; BuildDisplayLine shows ???? for any
    ''' status outside that range.
    ''' </summary>
    Friend PossibleStatus() As String = {"0", "1", "On", "Off", "Dim", "Dim", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "Unknown"}

#End Region

#Region "Get/Update Devices"

    ''' <summary>
    ''' Rebuilds DeviceTable from the server's device enumerator, then overlays the saved per-device
    ''' options and writes the merged table back to settings. The events timer is stopped for the
    ''' whole run and restarted on both the success path and in the Catch. DoEvents keeps the
    ''' progress window responsive. Any exception during enumeration is treated as a dropped
    ''' connection: the saved table is reloaded instead and the progress window is closed.
    ''' </summary>
    Friend Sub GetAllDevices()
        Dim curStatus As CAPIStatus
        Dim DevEnum As clsDeviceEnumeration = Nothing
        Dim Dev As DeviceClass
        Dim DO_temp As DeviceOptions
        Dim DO_dev As DeviceOptions
        Dim TempValue() As String
        Dim TempValue2() As String

        Dim lbl As Windows.Forms.Label

        Dim tStr As String
        Dim IntVal As Integer
        Dim arrs() As String

        Dim sdo As System.Collections.Specialized.StringEnumerator

        If ConnectedToHomeSeer = False Then
            MyLog("Cannot Retrieve HomeSeer Devices, no connection to HomeSeer", True)
            Beep()
            Exit Sub
        End If

        StartupForm.tmrEvents.Stop()

        frmRetrieveAllDevices = New RetrieveAllDevices
        frmRetrieveAllDevices.Text = "privaBex:  Retrieving HS Devices"
        frmRetrieveAllDevices.Show()

        ' The label is found by name, so RetrieveAllDevices must contain a Label named
        ' lblDeviceName; otherwise lbl is Nothing and the first update inside the Try lands in the
        ' Catch.
        lbl = CType(frmRetrieveAllDevices.Controls("lblDeviceName"), System.Windows.Forms.Label)

        Try
            Do
                DevEnum = CType(hs.GetDeviceEnumerator, Scheduler.clsDeviceEnumeration)
                ' Every restart clears the table and resets the sort counter, so devices read
                ' before a count change are discarded rather than duplicated.
                DeviceTable.Clear()
                ' Sort positions count down from 32000 in enumeration order (32000, 31999, ...);
                ' saved positions applied below replace them for devices already known.
                IntVal = 32000

                Do Until DevEnum.Finished
                    My.Application.DoEvents()

                    ' A count change mid-enumeration abandons this pass; the outer Loop Until then
                    ' sees CountChanged still True and enumerates again from the start.
                    If DevEnum.CountChanged = True Then
                        hs.WriteLog("privaBex", "HS Devices Changed, Restarting Enumeration")
                        Exit Do
                    End If

                    Dev = DevEnum.GetNext()

                    ' Devices with bit &H1000 set in misc are logged and left out of DeviceTable
                    ' entirely.
                    If (Dev.misc And &H1000) Then
                        MyLog("Z-Wave Device Skipped: " & Dev.location & " " & Dev.Name, True)
                    Else
                        lbl.Text = Dev.location & " " & Dev.location2 & " " & Dev.Name
                        lbl.Refresh()

                        DO_temp = New DeviceOptions
                        DO_temp.Referencenumber = Dev.ref
                        DO_temp.Name = Dev.Name
                        DO_temp.Location = Dev.location
                        DO_temp.Location2 = Dev.location2
                        ' Status is read using Dev.hc and Dev.dc joined together, while value and
                        ' device string are read by location and name joined with a space.
                        DO_temp.Status = CType(hs.DeviceStatus(Dev.hc + Dev.dc), Integer)
                        DO_temp.Value = CType(hs.DeviceValueByName(Dev.location + " " + Dev.Name), Integer)

                        ' Dev.values holds entries separated by Chr(1), each a label and a key
                        ' separated by Chr(2). The key is added first into Values because
                        ' BuildDisplayLine looks it up with the numeric value. For example, "On" &
                        ' Chr(2) & "100" stores Values("100") = "On". Entries without exactly one
                        ' Chr(2) are ignored.
                        TempValue = Dev.values.Split(Chr(1))
                        For Each tStr In TempValue
                            TempValue2 = tStr.Split(Chr(2))
                            If TempValue2.Length = 2 Then
                                DO_temp.Values.Add(TempValue2(1), TempValue2(0))
                            End If
                        Next

                        DO_temp.DeviceString = CType(hs.DeviceStringByName(Dev.location + " " + Dev.Name), String)

                        curStatus = hs.CAPIGetStatus(Dev.ref)
                        DO_temp.CapiStatus = curStatus.Status
                        DO_temp.CapiImage = curStatus.ImageFile

                        DO_temp.SortPosition = IntVal
                        IntVal = IntVal - 1

                        ' New devices start with alerts enabled; the saved options merged below
                        ' can turn this off.
                        DO_temp.EnableAlerts = True

                        DO_temp.Updated = True

                        ' Keyed by reference number; a reference seen twice in one pass makes Add
                        ' throw, and the retrieval then goes through the Catch.
                        DeviceTable.Add(DO_temp.Referencenumber, DO_temp)
                    End If

                Loop

            Loop Until DevEnum.CountChanged = False
        Catch ex As Exception
            MyLog("Failed to Retrieve Devices from HomeSeer, connection dropped", True)
            ' The half-filled table gives way to the saved one, and polling resumes.
            GetDeviceOptions(True)
            StartupForm.tmrEvents.Start()
            HsConnectionDropped(ex.Message)
            frmRetrieveAllDevices.Close()
            frmRetrieveAllDevices.Dispose()
            Exit Sub
        End Try

        lbl.Text = "All Devices Retrieved"
        lbl.Refresh()

        ' Saved lines are padded by BuildOptionsArray and used only when they have more than five
        ' fields and name a device the server still reports. Saved options for devices that no
        ' longer exist are therefore dropped when SaveDeviceOptions rewrites the list. Location
        ' and name always come from the server, not from the saved line.
        sdo = My.Settings.SavedDeviceTable.GetEnumerator

        While sdo.MoveNext
            tStr = sdo.Current
            arrs = BuildOptionsArray(tStr)
            If arrs.Length > 5 Then
                DO_temp = New DeviceOptions
                DO_temp.Referencenumber = arrs(0)
                If arrs(1) = "1" Then
                    DO_temp.Selected = True
                Else
                    DO_temp.Selected = False
                End If
                If arrs(5) = "1" Then
                    DO_temp.CriteriaBasedOnStatus = True
                Else
                    DO_temp.CriteriaBasedOnStatus = False
                End If
                If arrs(12) = "1" Then
                    DO_temp.SmallImages = True
                Else
                    DO_temp.SmallImages = False
                End If
                If arrs(14) = "1" Then
                    DO_temp.EnableAlerts = True
                Else
                    DO_temp.EnableAlerts = False
                End If
                If DeviceTable.Keys.Contains(DO_temp.Referencenumber) = True Then
                    DO_dev = DeviceTable(DO_temp.Referencenumber)
                    DO_dev.Selected = DO_temp.Selected
                    DO_dev.CriteriaBasedOnStatus = DO_temp.CriteriaBasedOnStatus
                    DO_dev.Criteria1 = arrs(6)
                    DO_dev.Criteria2 = arrs(7)
                    DO_dev.Criteria3 = arrs(8)
                    DO_dev.Format1 = arrs(9)
                    DO_dev.Format2 = arrs(10)
                    DO_dev.Format3 = arrs(11)
                    DO_dev.SmallImages = DO_temp.SmallImages
                    ' The saved position replaces the countdown value, so user ordering survives a
                    ' refresh; new devices keep values from the 32000 countdown, well above the
                    ' 1-based positions that SaveDeviceOptions writes.
                    DO_dev.SortPosition = arrs(13)
                    DO_dev.EnableAlerts = DO_temp.EnableAlerts
                End If
            End If
        End While

        ' Saving right away renumbers the sort positions from 1 and adds lines for newly found
        ' devices.
        SaveDeviceOptions()

        StartupForm.tmrEvents.Start()

        frmRetrieveAllDevices.Close()
        frmRetrieveAllDevices.Dispose()

    End Sub

    ''' <summary>
    ''' Splits a saved device line on ^ and pads a short line up to the 15 fields SaveDeviceOptions
    ''' writes: 0 reference, 1 selected, 2 location, 3 location2, 4 name, 5 criteria-on-status, 6 to
    ''' 8 criteria, 9 to 11 formats, 12 small images, 13 sort position, 14 alerts enabled. Lines
    ''' with fewer than five fields come back unpadded, and callers reject them with their
    ''' more-than-five check. A five-field line gains status criteria "2", "" and "4,5", three "%N:
    ''' %i0%t" formats, small images off, position 30000 and alerts on.
    ''' </summary>
    Friend Function BuildOptionsArray(ByVal aLine As String) As String()
        Dim arrs() As String = aLine.Split("^")

        If arrs.Length < 5 Then
            Return arrs
        End If

        ' Each step appends exactly one default, so a line of any length from 5 to 14 fields is
        ' filled from its first missing field onward.
        If arrs.Length < 6 Then
            ReDim Preserve arrs(5)
            arrs(5) = "1"
        End If

        If arrs.Length < 7 Then
            ReDim Preserve arrs(6)
            arrs(6) = "2"
        End If

        If arrs.Length < 8 Then
            ReDim Preserve arrs(7)
            arrs(7) = ""
        End If

        If arrs.Length < 9 Then
            ReDim Preserve arrs(8)
            arrs(8) = "4,5"
        End If

        If arrs.Length < 10 Then
            ReDim Preserve arrs(9)
            arrs(9) = "%N: %i0%t"
        End If

        If arrs.Length < 11 Then
            ReDim Preserve arrs(10)
            arrs(10) = "%N: %i0%t"
        End If

        If arrs.Length < 12 Then
            ReDim Preserve arrs(11)
            arrs(11) = "%N: %i0%t"
        End If

        If arrs.Length < 13 Then
            ReDim Preserve arrs(12)
            arrs(12) = "0"
        End If

        If arrs.Length < 14 Then
            ReDim Preserve arrs(13)
            arrs(13) = "30000"
        End If

        If arrs.Length < 15 Then
            ReDim Preserve arrs(14)
            arrs(14) = "1"
        End If

        Return arrs
    End Function


    ''' <summary>
    ''' Rebuilds EventTable from the server's event enumerator, restarting whenever the event count
    ''' changes during the pass, then restores the saved on/off flag for each name that still
    ''' exists. Names are unique keys, so a second event with the same name is only written to the
    ''' server log. On any exception the saved events are loaded instead and the connection is
    ''' marked dropped. Unlike GetAllDevices, this does not pause the events timer and does not save
    ''' its result.
    ''' </summary>
    Friend Sub GetAllEvents()
        Dim EvntEnum As clsEventEnumeration = Nothing
        Dim Evnt As EventClass
        Dim EvntON As Boolean
        Dim lbl As Windows.Forms.Label

        Dim arr() As String
        Dim sdo As System.Collections.Specialized.StringEnumerator
        Dim tStr As String

        If ConnectedToHomeSeer = False Then
            MyLog("Cannot Retrieve HS Events, not connected to HomeSeer", True)
            Exit Sub
        End If

        frmRetrieveAllDevices = New RetrieveAllDevices
        frmRetrieveAllDevices.Text = "privaBex:  Retrieving HS Events"
        frmRetrieveAllDevices.Show()

        lbl = CType(frmRetrieveAllDevices.Controls("lblDeviceName"), System.Windows.Forms.Label)

        Try
            Do
                EvntEnum = CType(hs.GetEventEnumerator, Scheduler.clsEventEnumeration)
                EventTable.Clear()

                Do Until EvntEnum.Finished
                    My.Application.DoEvents()

                    If EvntEnum.CountChanged = True Then
                        hs.WriteLog("privaBex", "HS Events Changed, Restarting Enumeration")
                        Exit Do
                    End If

                    Evnt = EvntEnum.GetNext()

                    lbl.Text = Evnt.Name
                    lbl.Refresh()

                    If EventTable.ContainsKey(Evnt.Name) = False Then
                        EventTable.Add(Evnt.Name, False)
                    Else
                        hs.WriteLog("privaBex", "Duplicate HS Event: " & Evnt.Name)
                    End If
                Loop

            Loop Until EvntEnum.CountChanged = False
        Catch ex As Exception
            MyLog("Failed to retrieve HS Events, connection dropped", True)
            GetSavedEvents()
            HsConnectionDropped(ex.Message)
            frmRetrieveAllDevices.Close()
            frmRetrieveAllDevices.Dispose()
            Exit Sub
        End Try

        lbl.Text = "All Events Retrieved"
        lbl.Refresh()

        ' Saved entries have the form name^flag; lines with any other field count, and names no
        ' longer on the server, are skipped.
        sdo = My.Settings.SavedEvents.GetEnumerator
        While sdo.MoveNext
            tStr = sdo.Current
            arr = tStr.Split("^")
            If arr.Length = 2 Then
                If arr(1) = "1" Then
                    EvntON = True
                Else
                    EvntON = False
                End If
                If EventTable.Keys.Contains(arr(0)) = True Then
                    ' Remove followed by Add replaces the flag of an existing key.
                    EventTable.Remove(arr(0))
                    EventTable.Add(arr(0), EvntON)
                End If
            End If
        End While

        frmRetrieveAllDevices.Close()
        frmRetrieveAllDevices.Dispose()

    End Sub

    ''' <summary>
    ''' Shows frmGetAllStatus modally, so this returns only after that form closes, and then
    ''' releases it.
    ''' </summary>
    Friend Sub GetAllSelectedDeviceStatus()
        GetDeviceStatusForm = New frmGetAllStatus
        GetDeviceStatusForm.ShowDialog()
        GetDeviceStatusForm.Dispose()
    End Sub

    ''' <summary>
    ''' Handles one server callback, where parms(0) is the callback type and the other slots depend
    ''' on that type. Every call records LastEventReceivedTime and restarts the connection monitor
    ''' timer, so that timer only elapses after a quiet interval. While connected, the icons switch
    ''' to the active images and tmrHsIcon is restarted in the same way. Device changes only become
    ''' strings on ChangeQ here, while log lines go straight to the log form.
    ''' </summary>
    Public Sub UpdateDevices(ByVal parms As Object)
        Dim dtime As DateTime
        Dim msg As String

        Dim args(6) As Object

        Dim Evnt As Integer

        Dim arrs() As String
        Dim tStr As String

        LastEventReceivedTime = Now

        StartupForm.tmrMonitorConnection.Stop()
        StartupForm.tmrMonitorConnection.Start()
        If ConnectedToHomeSeer = True Then
            GadgetForm.picHS.Image = My.Resources.HSConnectedActive
            StartupForm.TrayIcon.Icon = My.Resources.HSConnectedActiveIcon
            GadgetForm.tmrHsIcon.Stop()
            GadgetForm.tmrHsIcon.Start()
        End If

        Evnt = CType(parms(0), Integer)

        Select Case Evnt
            ' Log callback: parms(1) is the time, shown on a 12-hour clock, and parms(2) and
            ' parms(3) are the two text fields. The list scrolls to the new line unless the form
            ' is frozen. The two fields joined are checked against the log search sets to raise
            ' NewLogAlert and, if the setting allows, to bring the log form to the front.
            Case 2
                dtime = parms(1)
                msg = parms(2).ToString
                HsLogForm.lstHomeseerLog.Items.Add(Format(dtime, "hh:mm:ss") & " | " & msg & " | " & parms(3).ToString)
                If HsLogForm.FreezeLog = False Then
                    HsLogForm.lstHomeseerLog.SelectedIndex = HsLogForm.lstHomeseerLog.Items.Count - 1
                End If
                HsLogForm.lstHomeseerLog.Refresh()
                If LogRecordMatches(parms(2).ToString & parms(3).ToString) = True Then
                    NewLogAlert = True
                    If My.Settings.ShowLogMatch = True Then
                        HsLogForm.TopMost = True
                        HsLogForm.Show()
                    End If
                End If
            ' Type 64 queues parms(1) unchanged.
            Case 64
                ChangeQ.Enqueue(CType(parms(1), String))
            Case 512
                MyLog("HsEvent: Received Z-Wave Event for Device " & CType(parms(1), Integer).ToString, True)
                MyLog("  Please contact the author at:  support@helpdesk.example", True)
            ' These types queue parms(2) followed by parms(1); for example, parms(2) "A" and
            ' parms(1) "5" queue "A5".
            Case 4, 1024, 2048
                ChangeQ.Enqueue(parms(2) & parms(1))
            ' Here parms(1) may list several codes joined by +, and each is queued with the
            ' parms(2) prefix, so "1+2" with prefix "B" queues "B1" and then "B2".
            Case 1, 16
                tStr = CType(parms(1), String)
                arrs = tStr.Split("+")
                For Each tStr In arrs
                    ChangeQ.Enqueue(parms(2) & tStr)
                Next
            ' Types 128, 8 and 32 are ignored; the timer and icon updates above have already run
            ' for them.
            Case 128
                Exit Sub
            Case 8
                Exit Sub
            Case 32
                Exit Sub
            ' Unrecognised types are only logged, without showing the log form. The array is
            ' padded to seven slots and every Nothing becomes an empty string, so the ToString
            ' calls never meet a null.
            Case Else
                args = parms
                ReDim Preserve args(6)
                If args(0) Is Nothing Then args(0) = ""
                If args(1) Is Nothing Then args(1) = ""
                If args(2) Is Nothing Then args(2) = ""
                If args(3) Is Nothing Then args(3) = ""
                If args(4) Is Nothing Then args(4) = ""
                If args(5) Is Nothing Then args(5) = ""
                If args(6) Is Nothing Then args(6) = ""
                MyLog(" HsEvent: p0=" & args(0) & "     p1=" & args(1).ToString & "     p2=" & args(2).ToString & "     p3=" & args(3).ToString & "     p4=" & args(4).ToString & "     p5=" & args(5).ToString & "     p6=" & args(6).ToString, False)
        End Select

    End Sub

#End Region

#Region "Device Options"

    ''' <summary>
    ''' Loads device options from the saved settings lines without contacting the server. With
    ''' ClearDeviceTable True, the table is emptied and rebuilt entirely from settings, including
    ''' location, name, sort position and alert flag; GetAllDevices uses this when the server cannot
    ''' be read. With False, nothing is added: entries already in the table take only the saved
    ''' selection, criteria, formats and small-image flag.
    ''' </summary>
    Friend Sub GetDeviceOptions(ByVal ClearDeviceTable As Boolean)
        Dim DO_temp As DeviceOptions

        Dim DO_dev As DeviceOptions

        Dim arrs() As String
        Dim tStr As String

        Dim sdo As System.Collections.Specialized.StringEnumerator

        Dim IsFirst As Boolean = True

        If ClearDeviceTable = True Then
            DeviceTable.Clear()
        End If

        ' When SavedDeviceTable is Nothing the table stays as it is, which is empty if
        ' ClearDeviceTable was True.
        If Not My.Settings.SavedDeviceTable Is Nothing Then
            sdo = My.Settings.SavedDeviceTable.GetEnumerator

            While sdo.MoveNext
                tStr = sdo.Current
                arrs = BuildOptionsArray(tStr)

                If arrs.Length > 5 Then
                    DO_temp = New DeviceOptions

                    ' Reference and sort position are converted to Integer, so a non-numeric field
                    ' throws out of this method.
                    DO_temp.Referencenumber = CType(arrs(0), Integer)
                    If arrs(1) = "1" Then
                        DO_temp.Selected = True
                    Else
                        DO_temp.Selected = False
                    End If
                    DO_temp.Location = arrs(2)
                    DO_temp.Location2 = arrs(3)
                    DO_temp.Name = arrs(4)
                    ' Any value other than "0" counts as status-based, so the padded default "1"
                    ' selects status.
                    If arrs(5) = "0" Then
                        DO_temp.CriteriaBasedOnStatus = False
                    Else
                        DO_temp.CriteriaBasedOnStatus = True
                    End If
                    DO_temp.Criteria1 = arrs(6)
                    DO_temp.Criteria2 = arrs(7)
                    DO_temp.Criteria3 = arrs(8)
                    DO_temp.Format1 = arrs(9)
                    DO_temp.Format2 = arrs(10)
                    DO_temp.Format3 = arrs(11)
                    If arrs(12) = "1" Then
                        DO_temp.SmallImages = True
                    Else
                        DO_temp.SmallImages = False
                    End If
                    DO_temp.SortPosition = CType(arrs(13), Integer)
                    If arrs(14) = "1" Then
                        DO_temp.EnableAlerts = True
                    Else
                        DO_temp.EnableAlerts = False
                    End If

                    If ClearDeviceTable = False Then
                        If DeviceTable.Keys.Contains(DO_temp.Referencenumber) Then
                            DO_dev = DeviceTable(DO_temp.Referencenumber)
                            DO_dev.Selected = DO_temp.Selected
                            DO_dev.CriteriaBasedOnStatus = DO_temp.CriteriaBasedOnStatus
                            DO_dev.Criteria1 = DO_temp.Criteria1
                            DO_dev.Criteria2 = DO_temp.Criteria2
                            DO_dev.Criteria3 = DO_temp.Criteria3
                            DO_dev.Format1 = DO_temp.Format1
                            DO_dev.Format2 = DO_temp.Format2
                            DO_dev.Format3 = DO_temp.Format3
                            DO_dev.SmallImages = DO_temp.SmallImages
                        End If
                    Else
                        If IsFirst = True Then
                            ' Keyed by reference; a reference that appears twice in the saved
                            ' lines makes Add throw.
                            DeviceTable.Add(DO_temp.Referencenumber, DO_temp)
                        End If
                    End If
                End If
            End While
        End If
    End Sub

#End Region

#Region "Event Table"

    ''' <summary>
    ''' Replaces EventTable with the name^flag pairs stored in settings, without contacting the
    ''' server; GetAllEvents uses this when enumeration fails. Lines that do not split into exactly
    ''' two fields are skipped. A flag of "1" means on and anything else means off, and a name
    ''' stored twice makes Add throw.
    ''' </summary>
    Friend Sub GetSavedEvents()
        Dim EvntON As Boolean
        Dim arr() As String
        Dim sdo As System.Collections.Specialized.StringEnumerator
        Dim tStr As String

        ' Clearing first means that a missing settings collection leaves the table empty rather
        ' than stale.
        EventTable.Clear()

        If Not My.Settings.SavedEvents Is Nothing Then

            sdo = My.Settings.SavedEvents.GetEnumerator

            While sdo.MoveNext
                tStr = sdo.Current
                arr = tStr.Split("^")
                If arr.Length = 2 Then
                    If arr(1) = "1" Then
                        EvntON = True
                    Else
                        EvntON = False
                    End If

                    EventTable.Add(arr(0), EvntON)

                End If
            End While
        End If
    End Sub

#End Region

#Region "Save"

    ''' <summary>
    ''' Rewrites SavedDeviceTable as one ^-separated line per entry of frmGadget.SortedDeviceRefs,
    ''' in the 15-field order BuildOptionsArray expects, and then saves settings. The list's values
    ''' are used as DeviceTable keys. The stored sort position is a fresh counter, so three devices
    ''' saved in that order get positions 1, 2 and 3 whatever their previous values.
    ''' </summary>
    Friend Sub SaveDeviceOptions()
        Dim StrArr As String
        Dim DO_dev As DeviceOptions
        Dim cnt As Integer
        Dim Tsl As SortedList(Of Integer, Integer)
        Dim kvp As KeyValuePair(Of Integer, Integer)
        Dim tInt As Integer

        Tsl = frmGadget.SortedDeviceRefs()

        'going into tsl has all devices... no missing
        'however, if values were duplicated in sort order
        'this sort process will have fixed that...
        'so rewriting back to devices will fix duplicates


        If Not My.Settings.SavedDeviceTable Is Nothing Then
            My.Settings.SavedDeviceTable.Clear()
        End If
        ' The counter is written as field 13; the in-memory SortPosition of each device is not
        ' changed here.
        cnt = 1
        For Each kvp In Tsl
            ' Create settings entry
            DO_dev = DeviceTable.Item(kvp.Value)
            tInt = DO_dev.Referencenumber
            StrArr = tInt.ToString & "^"
            If DO_dev.Selected = True Then
                StrArr = StrArr & "1"
            Else
                StrArr = StrArr & "0"
            End If
            StrArr = StrArr & "^" & DO_dev.Location & "^" & DO_dev.Location2 & "^" & DO_dev.Name & "^"
            If DO_dev.CriteriaBasedOnStatus = True Then
                StrArr = StrArr & "1"
            Else
                StrArr = StrArr & "0"
            End If
            StrArr = StrArr & "^" & DO_dev.Criteria1 & "^" & DO_dev.Criteria2 & "^" & DO_dev.Criteria3 & "^" & DO_dev.Format1 & "^" & DO_dev.Format2 & "^" & DO_dev.Format3 & "^"
            If DO_dev.SmallImages = True Then
                StrArr = StrArr & "1"
            Else
                StrArr = StrArr & "0"
            End If

            StrArr = StrArr & "^" & cnt.ToString & "^"
            cnt = cnt + 1
            If DO_dev.EnableAlerts = True Then
                StrArr = StrArr & "1"
            Else
                StrArr = StrArr & "0"
            End If

            My.Settings.SavedDeviceTable.Add(StrArr)
        Next
        ' Settings are saved once, after every line has been added.
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Writes each EventTable entry as name^1 or name^0 in sorted key order, replacing the stored
    ''' list, and saves settings.
    ''' </summary>
    Friend Sub SaveEvents()
        Dim StrArr As String
        Dim KVP As KeyValuePair(Of String, Boolean)

        If Not My.Settings.SavedEvents Is Nothing Then
            My.Settings.SavedEvents.Clear()
        End If

        For Each KVP In EventTable
            StrArr = KVP.Key & "^"
            If KVP.Value = True Then
                StrArr = StrArr & "1"
            Else
                StrArr = StrArr & "0"
            End If
            My.Settings.SavedEvents.Add(StrArr)
        Next
        My.Settings.Save()
    End Sub

#End Region

#Region "Locations"

    ''' <summary>
    ''' Rebuilds Locations from the distinct Location values in DeviceTable, each switched on by
    ''' default, then applies the saved switch for locations that still exist. Saved locations that
    ''' no device uses are ignored and disappear on the next SaveLocations. Call it after
    ''' DeviceTable is filled, because UpdateDeviceByHouseUnitCode reads Locations for every
    ''' selected device.
    ''' </summary>
    Friend Sub PopulateLocations()
        Dim DO_dev As DeviceOptions

        Dim arr() As String
        Dim tStr As String
        Dim sdo As System.Collections.Specialized.StringEnumerator

        Dim tval As Boolean

        Locations.Clear()

        For Each DO_dev In DeviceTable.Values
            If Locations.ContainsKey(DO_dev.Location) = False Then
                Locations.Add(DO_dev.Location, True)
            End If
        Next

        sdo = My.Settings.SavedLocations.GetEnumerator
        While sdo.MoveNext
            tStr = sdo.Current
            arr = tStr.Split("^")
            If Locations.ContainsKey(arr(0)) = True Then
                ' Only name^flag lines change a switch: "1" means on and anything else means off.
                If arr.Length = 2 Then
                    If arr(1) = "1" Then
                        tval = True
                    Else
                        tval = False
                    End If
                    Locations.Item(arr(0)) = tval
                End If
            End If
        End While
    End Sub

    ''' <summary>
    ''' Stores every location switch as name^1 or name^0, replacing the previous list, and saves
    ''' settings.
    ''' </summary>
    Friend Sub SaveLocations()
        My.Settings.SavedLocations.Clear()
        Dim KVP As KeyValuePair(Of String, Boolean)
        Dim Locs As String
        For Each KVP In Locations
            If KVP.Value = True Then
                Locs = "1"
            Else
                Locs = "0"
            End If
            My.Settings.SavedLocations.Add(KVP.Key & "^" & Locs)
        Next
        My.Settings.Save()
    End Sub

#End Region

#Region "Change Event Handlers"

    ''' <summary>
    ''' Asks the server for the device reference of the code string HouseUnitCode, and refreshes
    ''' that device only if it is selected and its location is switched on. Codes for devices not in
    ''' DeviceTable, including devices skipped during retrieval, are only written to the server log.
    ''' The device's Location must be a key of Locations, as PopulateLocations ensures for every
    ''' device it saw; otherwise the lookup throws.
    ''' </summary>
    Friend Sub UpdateDeviceByHouseUnitCode(ByVal HouseUnitCode As String)
        Dim DevRef As Integer

        DevRef = hs.GetDeviceRef(HouseUnitCode)

        If DeviceTable.ContainsKey(DevRef) = True Then

            If (DeviceTable(DevRef).Selected = True) And (Locations.Item(DeviceTable(DevRef).Location) = True) Then
                UpdateDeviceByRef(DevRef)
            End If
        Else
            hs.WriteLog("privaBex", "Change Event for Device Not in Table: " & HouseUnitCode)
        End If

    End Sub

    ''' <summary>
    ''' Re-reads one device from the server into its existing DeviceOptions entry: value, status,
    ''' value labels, device string, and CAPI status and image. The reference must already be in
    ''' DeviceTable, because the entry is read before the server is asked. A device the server no
    ''' longer has is logged and left unchanged. On success the entry is flagged Updated and its
    ''' Alerts count is set to 10, whether or not an entry already existed.
    ''' </summary>
    Friend Sub UpdateDeviceByRef(ByVal DeviceRef As Integer)
        Dim tStr As String

        Dim NewDevice As DeviceClass
        Dim DeviceOption As DeviceOptions
        Dim KeyValuePair() As String
        Dim ValuePair() As String
        Dim curStatus As CAPIStatus

        DeviceOption = DeviceTable(DeviceRef)

        NewDevice = hs.GetDeviceByRef(DeviceRef)

        If NewDevice Is Nothing Then
            MyLog("Defined Device No Longer Exists in HomeSeer", True)
            MyLog("  Device: #" & DeviceRef.ToString & "  " & DeviceOption.Location & " " & DeviceOption.Name, True)
            Exit Sub
        End If

        ' Value and device string are looked up by the stored location and name, while status is
        ' read using the server device's hc and dc joined together.
        DeviceOption.Value = CType(hs.DeviceValueByName(DeviceOption.Location + " " + DeviceOption.Name), Integer)
        DeviceOption.Status = CType(hs.DeviceStatus(NewDevice.hc + NewDevice.dc), Integer)

        ValuePair = NewDevice.values.Split(Chr(1))
        ' A fresh SortedList drops labels the server no longer reports; a key that appears twice
        ' in values makes Add throw out of this method.
        DeviceOption.Values = New SortedList(Of String, String)
        For Each tStr In ValuePair
            KeyValuePair = tStr.Split(Chr(2))
            If KeyValuePair.Length = 2 Then
                DeviceOption.Values.Add(KeyValuePair(1), KeyValuePair(0))
            End If
        Next

        DeviceOption.DeviceString = CType(hs.DeviceStringByName(DeviceOption.Location & " " & DeviceOption.Name), String)

        curStatus = hs.CAPIGetStatus(DeviceRef)
        DeviceOption.CapiStatus = curStatus.Status
        DeviceOption.CapiImage = curStatus.ImageFile

        DeviceOption.Updated = True
        If Alerts.ContainsKey(DeviceRef) = True Then
            Alerts.Item(DeviceRef) = 10
        Else
            Alerts.Add(DeviceRef, 10)
        End If

    End Sub

#End Region

#Region "Connect to Homeseer"

    ''' <summary>
    ''' Connects in four steps, each of which must succeed before the next. First it sets the host
    ''' from settings and disconnects any earlier session. Then it calls Connect with the stored
    ''' credentials, where an empty return means success and anything else is the error text. Next
    ''' it fetches the server reference into hs, and finally it registers StartupForm for callbacks,
    ''' where an empty return again means success. ShowResults decides whether the startup form is
    ''' shown during the attempt and whether frmConnection opens on failure; failures are always
    ''' logged.
    ''' </summary>
    Friend Sub ConnectToHomeseer(ByVal ShowResults As Boolean)
        Dim HsComputer As String
        Dim ConnectionString As String
        Dim RegInterface As String

        ' Cleared first so that every exit before full success leaves the client marked as
        ' disconnected, with the not-connected images.
        ConnectedToHomeSeer = False

        ' The images are only changed once GadgetForm has been created.
        If Not GadgetForm Is Nothing Then
            GadgetForm.picHS.Image = My.Resources.HDNotConnected
            StartupForm.TrayIcon.Icon = My.Resources.HSNotConnectedIcon
        End If

        If ShowResults = True Then
            StartupForm.Show()
        End If
        StartupForm.lblConnected.Text = "Connecting to HomeSeer"
        StartupForm.Refresh()

        HsComputer = My.Settings.HsComputer

        hsinterface.SetHost(HsComputer)

        Try
            ' A failure here is logged without showing the log form and is then ignored, so
            ' Connect still runs.
            hsinterface.Disconnect()
        Catch ex As Exception
            MyLog("Disconnect Ex: " & ex.Message, False)
        End Try
        Try
            ConnectionString = hsinterface.Connect(My.Settings.HsUsername, My.Settings.HsPassword)
        Catch ex As Exception
            MyLog("Exception trying to connect to HomeSeer", True)
            MyLog("  " & ex.Message, True)
            If ShowResults = True Then
                StartupForm.Hide()
                ConnectionForm = New frmConnection
                ConnectionForm.Show()
            End If
            Exit Sub
        End Try
        If ConnectionString = "" Then
            Try
                hs = hsinterface.GetHSRef
            Catch ex As Exception
                MyLog("Exception trying to connect to HomeSeer", True)
                MyLog("  " & ex.Message, True)
                If ShowResults = True Then
                    StartupForm.Hide()
                    ConnectionForm = New frmConnection
                    ConnectionForm.Show()
                End If
                Exit Sub
            End Try

            MyLog("Homeseer Connection Successful", False)
            StartupForm.lblConnected.Text = "Connected"
            StartupForm.Refresh()
            StartupForm.TrayIcon.BalloonTipText = "Connected to HomeSeer"
            StartupForm.TrayIcon.ShowBalloonTip(2000)

            Try
                RegInterface = CType(hsinterface.RegisterEventCB(1671 + 2000, StartupForm), String)
            Catch ex As Exception
                MyLog("Exception trying to register HS Events", True)
                MyLog("  " & ex.Message, True)
                If ShowResults = True Then
                    StartupForm.Hide()
                    ConnectionForm = New frmConnection
                    ConnectionForm.Show()
                End If
                Exit Sub
            End Try
            If RegInterface <> "" Then
                MyLog("Could not register for HS Events:", True)
                MyLog("  " & RegInterface, True)
                If ShowResults = True Then
                    StartupForm.Hide()
                    ConnectionForm = New frmConnection
                    ConnectionForm.Show()
                End If
            Else
                hs.WriteLog("privaBex", "Connection Successful")
                ConnectedToHomeSeer = True
                If Not GadgetForm Is Nothing Then
                    GadgetForm.picHS.Image = My.Resources.HSConnectedInactive
                    StartupForm.TrayIcon.Icon = My.Resources.HSConnectedInactiveIcon
                End If
                StartupForm.Hide()
            End If
        Else
            ' A non-empty Connect result is the server's error text and is logged below. The tray
            ' balloon stays up for 10 seconds here, against 2 seconds on success.
            StartupForm.lblConnected.Text = "Connection Failed"
            StartupForm.Refresh()
            StartupForm.TrayIcon.BalloonTipText = "Connection Failed !!!"
            StartupForm.TrayIcon.ShowBalloonTip(10000)
            StartupForm.Refresh()
            StartupForm.Hide()
            MyLog("Connection Failed: ", True)
            MyLog("  " & ConnectionString, True)
            If ShowResults = True Then
                ConnectionForm = New frmConnection
                ConnectionForm.Show()
            End If
        End If
    End Sub

#End Region

#Region "Parse HTML"

    ''' <summary>
    ''' Returns the text of a device string with every tag removed, dropping everything from &lt;
    ''' through the next &gt;, so "&lt;b&gt;On&lt;/b&gt; 50%" yields "On 50%". Entities such as
    ''' &amp;amp; are kept as written, and a Nothing input returns "?????".
    ''' </summary>
    Friend Function ExtractTextFromDeviceString(ByVal html As String) As String
        Dim c As String
        Dim InTag As Boolean
        Dim Result As String = ""
        InTag = False
        Dim i As Integer

        If html Is Nothing Then
            Return "?????"
        End If

        For i = 0 To html.Length - 1
            c = html.Substring(i, 1)
            Select Case c
                Case "<"
                    InTag = True
                Case ">"
                    InTag = False
                Case Else
                    If InTag = False Then
                        Result = Result & c
                    End If
            End Select
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Collects each &lt;img ...&gt; tag of a device string in order, with its src rewritten
    ''' against My.Settings.HsUrl by ReplaceTagToBase. The search is case-sensitive and each tag
    ''' runs to the next &gt;. The result always has at least one slot; with no images that slot is
    ''' Nothing, which BuildDisplayLine's Replace treats as removing the token.
    ''' </summary>
    Public Function ExtractImagesFromDeviceString(ByVal html As String) As String()
        Dim InImg As String
        Dim imgCount As Integer
        Dim SearchPos As Integer
        Dim TagStart As Integer
        Dim TagEnd As Integer
        Dim Imagelist(0) As String
        Dim Temp As String
        Dim NewTag As String

        If html Is Nothing Then
            ' Nothing is replaced by a space so that IndexOf has a string to search, and it finds
            ' no tag.
            InImg = " "
        Else
            InImg = html
        End If

        SearchPos = 0
        imgCount = 0
        Do
            TagStart = InImg.IndexOf("<img", SearchPos)
            If TagStart < 0 Then
                Exit Do
            End If
            TagEnd = InImg.IndexOf(">", TagStart + 1)
            ' The leading space keeps the tag off index 0, because ReplaceTagToBase stops
            ' searching when a match is at position 0 or below.
            Temp = " " & InImg.Substring(TagStart, TagEnd - TagStart + 1)
            NewTag = ReplaceTagToBase(Temp, "img", "src", My.Settings.HsUrl)

            ReDim Preserve Imagelist(imgCount)
            Imagelist(imgCount) = NewTag

            ' The search resumes after this tag's >, so the next <img is found rather than the
            ' same one.
            SearchPos = TagEnd + 1
            imgCount = imgCount + 1
        Loop

        Return Imagelist
    End Function

    ''' <summary>
    ''' Takes the text from each &lt;TagName occurrence up to, but not including, the next &gt; and
    ''' passes it to ReplaceParamToBase, then splices the result back in. When the tag grows or
    ''' shrinks, en is shifted by the length difference so the next search starts after the
    ''' rewritten tag. The loop ends when no further match exists; a match at index 0 also ends it.
    ''' </summary>
    Public Function ReplaceTagToBase(ByVal HtmlIn As String, ByVal TagName As String, ByVal ValueName As String, ByVal BaseURL As String) As String
        ' Search through HTML for TAGs with ValueName and replace links with
        'internet links
        Dim Html As String = HtmlIn
        Dim Part1 As String
        Dim Part2 As String
        Dim st, en As Integer
        Dim oldLink, newLink As String
        Dim SearchTag As String = "<" & TagName
        st = Html.IndexOf(SearchTag)
        Do Until st <= 0
            en = Html.IndexOf(">", st + TagName.Length)
            If (en > -1) Then
                oldLink = Html.Substring(st, en - st)
                newLink = ReplaceParamToBase(oldLink, ValueName, BaseURL)
                If newLink <> oldLink Then
                    Part1 = Html.Substring(0, st)
                    Part2 = Html.Substring(en, Html.Length - en)
                    en = en + newLink.Length - oldLink.Length
                    Html = Part1 & newLink & Part2
                End If
            End If
            ' With no closing >, en is -1, so st becomes 0 and the loop stops.
            If en > 0 Then st = Html.IndexOf("<" & TagName, en + 1) Else st = 0
        Loop
        Return Html
    End Function


    ''' <summary>
    ''' Rewrites the first ValueName= value in InTag to BaseURL plus the value, handling
    ''' double-quoted, single-quoted and unquoted values, and keeps the quotes around the new value.
    ''' Values containing :// or mailto: come back unchanged, as does a tag without ValueName=. A
    ''' slash is appended to a BaseURL lacking a trailing / or \, and one leading / or \ is dropped
    ''' from the value, so base "h" with src='/img/a.gif' becomes src='h/img/a.gif'.
    ''' </summary>
    Public Function ReplaceParamToBase(ByVal InTag As String, ByVal ValueName As String, ByVal BaseURL As String) As String
        ' Will check if InTag has a 'ParamName` parameter and will convert it to the
        ' internet site if it does
        Dim Src As String = InTag
        Dim tlen As Integer = ValueName.Length
        Dim st As Integer = Src.IndexOf(ValueName & "=")
        Dim spchar As String
        Dim en As Integer
        Dim ss As String
        Dim ee As String
        Dim Value As String
        If st > -1 Then
            ' Skip past all the spaces, ' or "
            spchar = Src.Substring(st + tlen + 1, 1)
            If spchar = """" Then
                ' Quoted case: st moves onto the opening quote, so ss keeps that quote and ee
                ' starts at the closing one.
                st = st + tlen + 1
                en = Src.IndexOf("""", st + 1)
            Else
                If spchar = "'" Then
                    st = st + tlen + 1
                    en = Src.IndexOf("'", st + 1)
                Else
                    ' Unquoted case: st points at the =, so ss ends with = and the value runs to
                    ' the next space or the end of the tag; for example, src=a.gif gives the value
                    ' a.gif.
                    st = st + tlen
                    en = Src.IndexOf(" ", st)
                    If en = -1 Then en = Src.Length
                End If
            End If
            ' Pull apart the string
            ss = Src.Substring(0, st + 1)
            ee = Src.Substring(en, Src.Length - en)
            ' Value lies strictly between st and en, so the delimiters never become part of it.
            Value = Src.Substring(st + 1, en - st - 1)
            ' If it contains 'http://' then don't change
            If (Value.IndexOf("://") = -1 And _
                     Value.IndexOf("mailto:") = -1) Then
                ' Still here, so change it to the website
                If BaseURL.Substring(BaseURL.Length - 1, 1) <> _
                         "/" And BaseURL.Substring(BaseURL.Length - 1, 1) <> "\" Then BaseURL = BaseURL + "/"
                If Value.Substring(0, 1) = "/" Or Value.Substring(0, 1) = "\" Then
                    ' Drop the slash as well, as the BaseURL will have this
                    Value = Value.Substring(1)
                End If
                Value = BaseURL & Value
                Src = ss & Value & ee
            End If
        End If
        Return Src
    End Function

    ''' <summary>
    ''' Returns one entry per input tag, holding the src value between its delimiters in the tag's
    ''' original case. The entry is "" for a Nothing tag or for one whose src= is not found after
    ''' index 0. The search uses a lowercased copy, so SRC= is found too, and the character right
    ''' after src= is taken as the closing delimiter; for example, " &lt;img src='a.gif'" gives
    ''' "a.gif". The output keeps at least one slot even for an empty input.
    ''' </summary>
    Friend Function ExtractUrlFromImageHtml(ByVal Images() As String) As String()
        Dim Em As String
        Dim tpos As Integer
        Dim s As String
        Dim ss As String
        Dim ee As Integer
        Dim URLs(0) As String
        Dim cnt As Integer = 0

        For Each Em In Images
            ReDim Preserve URLs(cnt)
            URLs(cnt) = ""
            If Not Em Is Nothing Then
                s = Em.ToLower
                s.Replace(" ", "")
                tpos = s.IndexOf("src=")
                If tpos > 0 Then
                    ss = s.Substring(tpos + 4, 1)
                    tpos = tpos + 5
                    ' ee is the index of the last URL character (the closing delimiter's position
                    ' minus one), so the length taken is ee - tpos + 1.
                    ee = s.IndexOf(ss, tpos) - 1
                    If ee > 0 Then
                        URLs(cnt) = Em.Substring(tpos, ee - (tpos - 1))
                    End If
                End If
            End If

            cnt = cnt + 1
        Next

        Return URLs
    End Function


#End Region

#Region "Handle Display Line"

    ''' <summary>
    ''' Renders one DeviceTable entry, which DevRef must name, as an HTML SPAN for the device list.
    ''' Fmt 1, 2 or 3 picks Format1, Format2 or Format3 with yellow, white or silver text; any other
    ''' value renders an error text in white. The span id is dev plus the reference padded to six
    ''' digits (42 gives dev000042). Mouse over, out and up call window.external.HtmlEvents with 2,
    ''' 3 or 4 and that padded reference, and the context menu is suppressed.
    ''' </summary>
    Friend Function BuildDisplayLine(ByVal DevRef As Integer, ByVal Fmt As Integer) As String
        Dim BorderColor As String
        Dim tStr As String

        Dim DO_dev As DeviceOptions
        Dim ImgArr() As String

        Dim FrontColor As String
        Dim FormatString As String

        Dim WorkString As String
        Dim WorkStatus As String
        Dim smallimg As String
        Dim v As Double
        Dim i As Integer

        ReDim ImgArr(8)
        DO_dev = DeviceTable.Item(DevRef)

        Select Case Fmt
            Case 1
                FormatString = DO_dev.Format1
                FrontColor = "#ffff00"  ' yellow
            Case 2
                FormatString = DO_dev.Format2
                FrontColor = "#ffffff"  ' white
            Case 3
                FormatString = DO_dev.Format3
                FrontColor = "#c0c0c0"  ' silver
            Case Else
                FormatString = "Error, Fmt=" & Fmt.ToString
                FrontColor = "#ffffff"  ' white
        End Select

        ' Spaces are replaced before substitution, so only the format's own spaces become &nbsp;
        ' and names keep plain spaces.
        FormatString = FormatString.Replace(" ", "&nbsp;")    ' Replace spaces
        FormatString = FormatString.Replace("%N", System.Net.WebUtility.HtmlEncode(DO_dev.Name))     'Name
        ' %L2 is replaced before %L; in the other order, "%L2" would become the location followed
        ' by a literal 2.
        FormatString = FormatString.Replace("%L2", System.Net.WebUtility.HtmlEncode(DO_dev.Location2))  'Location2
        FormatString = FormatString.Replace("%L", System.Net.WebUtility.HtmlEncode(DO_dev.Location))  'Location
        ' %s is the raw status number and %S is its text from PossibleStatus.
        FormatString = FormatString.Replace("%s", DO_dev.Status.ToString)        'Device Status
        If (DO_dev.Status < 0) Or (DO_dev.Status > 17) Then
            WorkStatus = "????"
        Else
            WorkStatus = PossibleStatus(DO_dev.Status)
        End If

        FormatString = FormatString.Replace("%S", WorkStatus) ' Status value
        ' %v00 shows the value divided by 100 and must be replaced before %v, or "%v00" would
        ' become the raw value followed by 00. A Value of 2150 gives 21.5 in the current culture's
        ' number format.
        v = DO_dev.Value / 100.0
        FormatString = FormatString.Replace("%v00", v.ToString)  ' Device Value, dec point
        FormatString = FormatString.Replace("%v", DO_dev.Value.ToString)  ' Device Value
        ' %V is the label Values holds for the current value's string, such as Values("100") when
        ' Value is 100, or empty when there is none.
        If DO_dev.Values.ContainsKey(DO_dev.Value.ToString) Then
            WorkStatus = DO_dev.Values(DO_dev.Value.ToString)
        Else
            WorkStatus = ""
        End If
        FormatString = FormatString.Replace("%V", WorkStatus) ' Value option string

        ' %t and %T are inserted without HTML encoding, so any markup they contain is kept; %T has
        ' already had its tags stripped.
        FormatString = FormatString.Replace("%t", DO_dev.CapiStatus)      ' CAPI Status
        FormatString = FormatString.Replace("%T", ExtractTextFromDeviceString(DO_dev.DeviceString))      ' String from Devices Button

        ImgArr = ExtractImagesFromDeviceString(DO_dev.DeviceString)

        ' Padding to nine slots lets %i1 to %i9 index safely. Slots beyond the tags found stay
        ' Nothing, and Replace with Nothing removes the token, so an unused %i5 simply disappears.
        ReDim Preserve ImgArr(8)

        ' Make sure image string array contains at least 9 elements
        For i = ImgArr.Length To 8
            ImgArr(i) = ""
        Next

        ' Line height is 16px when the format uses any %i token and small images are on,
        ' unconstrained when it uses %i without small images, and 12px when it has no image token.
        ' This test runs before the tokens are replaced.
        If FormatString.IndexOf("%i") >= 0 Then
            If My.Settings.SmallImages = True Then
                tStr = "height:16px;"
            Else
                tStr = ""
            End If
        Else
            tStr = "height:12px;"
        End If

        ' Insert images from html
        FormatString = FormatString.Replace("%i1", ImgArr(0))
        FormatString = FormatString.Replace("%i2", ImgArr(1))
        FormatString = FormatString.Replace("%i3", ImgArr(2))
        FormatString = FormatString.Replace("%i4", ImgArr(3))
        FormatString = FormatString.Replace("%i5", ImgArr(4))
        FormatString = FormatString.Replace("%i6", ImgArr(5))
        FormatString = FormatString.Replace("%i7", ImgArr(6))
        FormatString = FormatString.Replace("%i8", ImgArr(7))
        FormatString = FormatString.Replace("%i9", ImgArr(8))

        ' Generate html with image from capi
        WorkString = My.Settings.HsUrl & DO_dev.CapiImage
        ' %i0 is built from the CAPI image path appended to HsUrl, with a 16-pixel height
        ' attribute when small images are on.
        If My.Settings.SmallImages = True Then
            smallimg = " height='16' "
        Else
            smallimg = ""
        End If

        WorkString = "<img alt=''" & smallimg & " src='" & WorkString & "'>"
        FormatString = FormatString.Replace("%i0", WorkString)  'Generated image 0

        ' Presence in Alerts, not the stored count, decides the red background; the blue one is
        ' used otherwise.
        If DO_dev.EnableAlerts = True And Alerts.ContainsKey(DevRef) Then
            BorderColor = " background-color:#990000; "
            DisplayContainsAnAlert = True
        Else
            BorderColor = " background-color:#003399; "
        End If

        ' Finally, return the html
        Return "<SPAN id='dev" & Format(DO_dev.Referencenumber, "000000") & "' class='devlist' " & _
    "style='color:" & FrontColor & ";" & _
    BorderColor & _
    tStr & _
    "overflow:hidden' " & _
    "title='" & System.Net.WebUtility.HtmlEncode(DO_dev.Location) & "' " & _
    "onmouseover='window.external.HtmlEvents(2,event,""" & Format(DO_dev.Referencenumber, "000000") & """)' " & _
     "onmouseout='window.external.HtmlEvents(3,event,""" & Format(DO_dev.Referencenumber, "000000") & """)' " & _
    "oncontextmenu='return false;' " & _
    "onmouseup='window.external.HtmlEvents(4,event,""" & Format(DO_dev.Referencenumber, "000000") & """)' " & _
    ">" & FormatString & "</SPAN><br />"
    End Function

    ''' <summary>
    ''' Tests the device's status, or its value when CriteriaBasedOnStatus is False, against
    ''' Criteria1, Criteria2 and Criteria3 in turn. It returns the number of the first criterion
    ''' that matches, or 0 (tenDisplayType.dtnone), so earlier criteria win on overlap. With the
    ''' padded defaults (status-based, "2", "", "4,5"), a status of 2 gives 1, a status of 4 or 5
    ''' gives 3, and anything else gives 0.
    ''' </summary>
    Public Function GetDisplayType(ByVal dev As DeviceOptions) As Integer
        Dim CriteriaTestValue As Integer
        If dev.CriteriaBasedOnStatus = True Then
            CriteriaTestValue = dev.Status
        Else
            CriteriaTestValue = dev.Value
        End If
        If Matched(CriteriaTestValue, dev.Criteria1, dev) = True Then
            Return 1
        End If
        If Matched(CriteriaTestValue, dev.Criteria2, dev) = True Then
            Return 2
        End If
        If Matched(CriteriaTestValue, dev.Criteria3, dev) = True Then
            Return 3
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns True when v fits any comma-separated term of s. A single number must equal v, and a
    ''' lo:hi range includes both ends, so "4,10:20" matches 4 and 10 through 20, while "20:10"
    ''' matches nothing. An empty s never matches. A term with more than one colon ends the test
    ''' with False, even if later terms would match. A term that fails Integer conversion is logged
    ''' with the device's name and counts as a match.
    ''' </summary>
    Public Function Matched(ByVal v As Integer, ByVal s As String, ByVal dev As DeviceOptions) As Boolean
        Dim a() As String
        Dim b() As String
        Dim i As Integer
        Try
            If s.Length < 1 Then
                Matched = False
                Exit Function
            End If
            a = s.Split(","c)
            For i = 0 To a.Length - 1
                If a(i).IndexOf(":") >= 0 Then
                    b = a(i).Split(":"c)
                    If b.Length <> 2 Then
                        Matched = False
                        Exit Function
                    End If
                    If v >= CType(b(0), Integer) And v <= CType(b(1), Integer) Then
                        Matched = True
                        Exit Function
                    End If
                Else
                    If CType(a(i), Integer) = v Then
                        Matched = True
                        Exit Function
                    End If
                End If
            Next
        Catch ex As Exception
            MyLog("Invalid Expression for Criteria: " & s, True)
            MyLog("  Device: " & dev.Location & " " & dev.Location2 & " " & dev.Name, True)
            Matched = True
            Exit Function
        End Try
        Matched = False
    End Function

#End Region

#Region "ScreenSaver"

    ''' <summary>
    ''' True while the screen saver is running or the monitor is powered off.
    ''' </summary>
    Friend Function IsSaverRunning() As Boolean
        IsSaverRunning = SSS.ScreenSaverRunning Or Not SSS.MonitorPowerOn
    End Function

    ''' <summary>
    ''' When connected and screen-saver handling is enabled, this logs the start and triggers the
    ''' configured server event by name; an empty name only logs.
    ''' </summary>
    Friend Sub SaverStarted()
        If ConnectedToHomeSeer = False Then Exit Sub
        If My.Settings.SsEnabled = True Then
            MyLog("Screen Saver Started", False)
            If My.Settings.SsStartEvent.Length > 0 Then
                hs.TriggerEvent(My.Settings.SsStartEvent)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SaverStarted, using the stop event setting.
    ''' </summary>
    Friend Sub SaverStopped()
        If ConnectedToHomeSeer = False Then Exit Sub
        If My.Settings.SsEnabled = True Then
            MyLog("Screen Saver Stopped", False)
            If My.Settings.SsStopEvent.Length > 0 Then
                hs.TriggerEvent(My.Settings.SsStopEvent)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares the upper-cased, trimmed record with four settings collections of four search terms
    ''' each. A set matches when every one of its terms, upper-cased, occurs in the record, and the
    ''' first matching set returns True. Empty terms match anything, so a set with only two terms
    ''' filled needs just those two. Each collection needs at least four items, because VB's And
    ''' evaluates every operand.
    ''' </summary>
    Friend Function LogRecordMatches(ByVal LogRecord As String) As Boolean
        Dim SearchStr As String
        SearchStr = LogRecord.ToUpper.Trim
        With My.Settings
            If (IsValidLogSet(.LogSearch1) = True) And _
            SearchStr.Contains(.LogSearch1.Item(0).ToUpper) And _
            SearchStr.Contains(.LogSearch1.Item(1).ToUpper) And _
            SearchStr.Contains(.LogSearch1.Item(2).ToUpper) And _
            SearchStr.Contains(.LogSearch1.Item(3).ToUpper) Then
                Return True
            End If
            If (IsValidLogSet(.LogSearch2) = True) And _
            SearchStr.Contains(.LogSearch2.Item(0).ToUpper) And _
            SearchStr.Contains(.LogSearch2.Item(1).ToUpper) And _
            SearchStr.Contains(.LogSearch2.Item(2).ToUpper) And _
            SearchStr.Contains(.LogSearch2.Item(3).ToUpper) Then
                Return True
            End If
            If (IsValidLogSet(.LogSearch3) = True) And _
            SearchStr.Contains(.LogSearch3.Item(0).ToUpper) And _
            SearchStr.Contains(.LogSearch3.Item(1).ToUpper) And _
            SearchStr.Contains(.LogSearch3.Item(2).ToUpper) And _
            SearchStr.Contains(.LogSearch3.Item(3).ToUpper) Then
                Return True
            End If
            If (IsValidLogSet(.LogSearch4) = True) And _
            SearchStr.Contains(.LogSearch4.Item(0).ToUpper) And _
            SearchStr.Contains(.LogSearch4.Item(1).ToUpper) And _
            SearchStr.Contains(.LogSearch4.Item(2).ToUpper) And _
            SearchStr.Contains(.LogSearch4.Item(3).ToUpper) Then
                Return True
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' A set counts only if its first four terms have a combined length above zero; an all-empty
    ''' set would otherwise match every record, since every string contains the empty string.
    ''' </summary>
    Private Function IsValidLogSet(ByVal a As System.Collections.Specialized.StringCollection) As Boolean
        Dim cnt As Integer = 0
        Dim i As Integer
        For i = 0 To 3
            cnt = cnt + a.Item(i).Length
        Next
        If cnt > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Runs a full refresh in dependency order. It hides the options, events and device-click
    ''' forms, fetches and saves devices, and rebuilds Locations from the new table. It then redraws
    ''' the gadget list, fetches and saves events, and refills the options controls. If a fetch
    ''' fails, GetAllDevices or GetAllEvents loads saved data and returns normally, so the later
    ''' steps still run.
    ''' </summary>
    Friend Sub RetrieveDevicesAndEvents()
        If ConnectedToHomeSeer = False Then
            MyLog("Cannot Retrieve Devices/Events, No Connection to HomeSeer", True)
            Beep()
            Exit Sub
        End If
        OptionsForm.Hide()
        EventsForm.Hide()
        DeviceClickForm.Hide()
        GetAllDevices()
        PopulateLocations()
        GadgetForm.DisplayDeviceList()
        GetAllEvents()
        SaveEvents()
        OptionsForm.PopulateOptionsControls()

    End Sub

#End Region

#Region "Misc"

    ''' <summary>
    ''' Marks the connection as lost: it clears ConnectedToHomeSeer, switches the gadget and tray to
    ''' the not-connected images, and forces the gadget on top. It also shows the log form with the
    ''' message, beeps, hides the options form and redraws the device list. It does not reconnect;
    ''' only ConnectToHomeseer restores the connection.
    ''' </summary>
    Friend Sub HsConnectionDropped(ByVal Message As String)
        ConnectedToHomeSeer = False
        GadgetForm.picHS.Image = My.Resources.HDNotConnected
        StartupForm.TrayIcon.Icon = My.Resources.HSNotConnectedIcon
        StartupForm.TrayIcon.Icon = My.Resources.HSNotConnectedIcon
        GadgetForm.TopMost = True
        GadgetForm.picOnTop.Image = My.Resources.OnTopYes
        MyLog("Connection to HomeSeer Failed", False)
        MyLog("  " & Message, True)
        Beep()
        OptionsForm.Hide()
        GadgetForm.DisplayDeviceList()
    End Sub

#End Region

#Region "Display Log Form"

    ''' <summary>
    ''' Appends a line stamped MM/dd/yy HH:mm:ss to the log form's list and selects it, so the list
    ''' scrolls to the newest entry; ShowLog also shows the form. MyLogForm must exist before the
    ''' first call.
    ''' </summary>
    Friend Sub MyLog(ByVal t As String, ByVal ShowLog As Boolean)
        If ShowLog = True Then
            MyLogForm.Show()
        End If
        MyLogForm.lstLog.Items.Add(Format(Now, "MM/dd/yy HH:mm:ss") & " " & t)
        MyLogForm.lstLog.SelectedIndex = MyLogForm.lstLog.Items.Count - 1
        MyLogForm.lstLog.Refresh()
    End Sub

#End Region

#Region "Version Number"

    ''' <summary>
    ''' Returns the executing assembly's file version as major.minor.build.private.
    ''' </summary>
    Public Function Version() As String
        Dim ver As System.Diagnostics.FileVersionInfo
        ver = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)

        Return ver.FileMajorPart & "." & ver.FileMinorPart & "." & ver.FileBuildPart & "." & ver.FilePrivatePart
    End Function

#End Region

End Module
