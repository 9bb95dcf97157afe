' Options window handlers that move edits from the tab pages into My.Settings and the shared
' DeviceTable, Locations and EventTable. After each edit they persist the change
' (My.Settings.Save, SaveDeviceOptions, SaveLocations or SaveEvents) and usually redraw the gadget
' through GadgetForm.DisplayDeviceList. Profiles copy a fixed set of settings into an INI section
' "ProfileNN", mark the slot as used in a "TOC" section, and on restore read the values back and
' rebuild the tables and windows. Loading flags such as IsLoadingDisplayDevice are raised while
' code refills a list, so the change handlers ignore those refills. The device order is changed by
' swapping the SortPosition of two neighbouring devices, and a held arrow button repeats the move
' through tmrSort.
Option Explicit On

Imports System.Net, System.Drawing, System.Threading
Imports Scheduler

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'for sorting devices and setting device options
#Region " Sort Devices "

    ''' <summary>
    ''' Swaps the selected device with the one below it, then relists the devices and selects the
    ''' lower row. For example, with 5 rows and row 2 selected, the devices in rows 2 and 3 trade
    ''' SortPosition and row 3 ends up selected.
    ''' </summary>
    Private Sub MoveDown()
        Dim Item As TaggedString
        Dim NewItem As TaggedString
        Dim SaveIndex As Integer
        Dim OldPosition As Integer

        ' Beeps when no row is selected (-1) or the last row is selected. With 5 rows, index 4
        ' gives 4 >= 4, because there is no row below it to swap with.
        If (lstSortDevices.SelectedIndex < 0 Or lstSortDevices.SelectedIndex >= lstSortDevices.Items.Count - 1) Then Beep() : Exit Sub
        Item = lstSortDevices.Items(lstSortDevices.SelectedIndex)
        NewItem = lstSortDevices.Items(lstSortDevices.SelectedIndex + 1)

        ' Tag holds the device reference number (see PopulateSortedDevicesList), so the swap is
        ' made in DeviceTable, not in the list. OldPosition is the temporary that lets the two
        ' positions trade places.
        OldPosition = DeviceTable(NewItem.Tag).SortPosition
        DeviceTable(NewItem.Tag).SortPosition = DeviceTable(Item.Tag).SortPosition
        DeviceTable(Item.Tag).SortPosition = OldPosition

        ' The index is saved first because PopulateSortedDevicesList clears the list, which drops
        ' the selection.
        SaveIndex = lstSortDevices.SelectedIndex
        Application.DoEvents()
        PopulateSortedDevicesList()
        Application.DoEvents()
        ' Reselects one row lower, where the moved device lands once the list follows the swapped
        ' positions.
        lstSortDevices.SelectedIndex = SaveIndex + 1

        'Redraw the devices on the gadget
        GadgetForm.DisplayDeviceList()
        Application.DoEvents()
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Moving a device up is moving the one above it down; the selection then follows the device.
    ''' </summary>
    Private Sub MoveUp()
        Dim SaveIndex As Integer = lstSortDevices.SelectedIndex
        ' Index 0 has no row above it, and -1 means nothing is selected.
        If SaveIndex < 1 Then Beep() : Exit Sub
        ' Selecting the row above makes MoveDown swap that device with the one that was selected.
        lstSortDevices.SelectedIndex = SaveIndex - 1
        MoveDown()
        ' MoveDown leaves row SaveIndex selected, which now holds the device that moved down.
        ' Setting SaveIndex - 1 puts the selection back on the device that moved up. Example:
        ' selected 3, MoveDown runs on 2 and selects 3, then this line selects 2.
        lstSortDevices.SelectedIndex = SaveIndex - 1
    End Sub

    ''' <summary>
    ''' Lists the devices the gadget shows, in its order. Writing the resolved positions back keeps
    ''' that order and parts tied devices, so a swap always moves them.
    ''' </summary>
    Private Sub PopulateSortedDevicesList()
        Dim dev As DeviceOptions
        lstSortDevices.Items.Clear()
        ' Each pair maps a sort position (Key) to a device reference number (Value).
        For Each kvp As KeyValuePair(Of Integer, Integer) In frmGadget.SortedDeviceRefs()
            dev = DeviceTable(kvp.Value)
            ' SortPosition is written back for every device, including devices that are not listed
            ' below.
            dev.SortPosition = kvp.Key
            ' Only devices that are selected and sit in a checked location are listed. The text is
            ' "Location Name" and the Tag is the reference number that the swap uses.
            If dev.Selected And Locations(dev.Location) Then lstSortDevices.Items.Add(New TaggedString(dev.Location & " " & dev.Name, dev.Referencenumber))
        Next
    End Sub

    ''' <summary>
    ''' One move happens at once on press. The timer then keeps repeating the move for as long as
    ''' UpButtonActive stays True.
    ''' </summary>
    Private Sub picUp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picUp.MouseDown
        'Used to start the timer running for moving devices up in the list for when a button is held down
        UpButtonActive = True
        MoveUp()
        tmrSort.Start()
    End Sub

    Private Sub picUp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picUp.MouseUp
        'Used to stop the timer when the button is releases
        UpButtonActive = False
    End Sub

    ''' <summary>
    ''' Stopping first means a move that runs longer than the interval cannot stack up ticks. The
    ''' timer restarts only while a flag is still set, so releasing the button ends the repeat. If
    ''' both flags were set, up would win.
    ''' </summary>
    Private Sub tmrSort_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSort.Tick
        'Triggers until the button is released, moving the device up/down if the buttons are pressed
        tmrSort.Stop()
        If UpButtonActive = True Then
            MoveUp()
            tmrSort.Start()
        ElseIf DownButtonActive = True Then
            MoveDown()
            tmrSort.Start()
        End If
    End Sub

    ''' <summary>
    ''' Same as picUp_MouseDown, but through DownButtonActive and MoveDown.
    ''' </summary>
    Private Sub picDown_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDown.MouseDown
        'Used to start the timer running for moving devices down in the list for when a button is held down
        DownButtonActive = True
        MoveDown()
        tmrSort.Start()
    End Sub
    Private Sub picDown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDown.MouseUp
        'Used to stop the timer when the button is releases
        DownButtonActive = False
    End Sub

#End Region

#Region " Setup Additional Links "

    Private Sub txtLinkDisplay1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLinkDisplay1.TextChanged
    End Sub

    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click

    End Sub

    ''' <summary>
    ''' Both collections are rebuilt in box order, so entry i-1 of LinkDisplays pairs with entry i-1
    ''' of LinkLinks. PopulateOptionsControls reads them back by that same index.
    ''' </summary>
    Private Sub btnSaveLinks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveLinks.Click
        'Save the settings
        My.Settings.LinkDisplays.Clear()
        My.Settings.LinkLinks.Clear()
        My.Settings.LinkDisplays.Add(txtLinkDisplay1.Text)
        My.Settings.LinkDisplays.Add(txtLinkDisplay2.Text)
        My.Settings.LinkDisplays.Add(txtLinkDisplay3.Text)
        My.Settings.LinkDisplays.Add(txtLinkDisplay4.Text)
        My.Settings.LinkDisplays.Add(txtLinkdisplay5.Text)
        My.Settings.LinkDisplays.Add(txtLinkDisplay6.Text)
        My.Settings.LinkDisplays.Add(txtLinkDisplay7.Text)
        My.Settings.LinkDisplays.Add(txtLinkDisplay8.Text)
        My.Settings.LinkDisplays.Add(txtLinkDisplay9.Text)
        My.Settings.LinkDisplays.Add(txtLinkDisplay10.Text)
        My.Settings.LinkLinks.Add(txtLinkLink1.Text)
        My.Settings.LinkLinks.Add(txtLinkLink2.Text)
        My.Settings.LinkLinks.Add(txtLinkLink3.Text)
        My.Settings.LinkLinks.Add(txtLinkLink4.Text)
        My.Settings.LinkLinks.Add(txtLinkLink5.Text)
        My.Settings.LinkLinks.Add(txtLinkLink6.Text)
        My.Settings.LinkLinks.Add(txtLinkLink7.Text)
        My.Settings.LinkLinks.Add(txtLinkLink8.Text)
        My.Settings.LinkLinks.Add(txtLinkLink9.Text)
        My.Settings.LinkLinks.Add(txtLinkLink10.Text)
    End Sub
#End Region

#Region " Log Options "
    ''' <summary>
    ''' Writes four search terms for each of four groups by index. Each LogSearch collection must
    ''' already hold at least four entries, because StringCollection's indexer does not grow the
    ''' collection.
    ''' </summary>
    Private Sub btnSaveLogSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveLogSelection.Click
        'Save the log options
        My.Settings.ShowLogMatch = chkShowLog.Checked
        My.Settings.LogSearch1(0) = txtLog11.Text.Trim
        My.Settings.LogSearch1(1) = txtLog12.Text.Trim
        My.Settings.LogSearch1(2) = txtLog13.Text.Trim
        My.Settings.LogSearch1(3) = txtLog14.Text.Trim
        My.Settings.LogSearch2(0) = txtLog21.Text.Trim
        My.Settings.LogSearch2(1) = txtLog22.Text.Trim
        My.Settings.LogSearch2(2) = txtLog23.Text.Trim
        My.Settings.LogSearch2(3) = txtLog24.Text.Trim
        My.Settings.LogSearch3(0) = txtLog31.Text.Trim
        My.Settings.LogSearch3(1) = txtLog32.Text.Trim
        My.Settings.LogSearch3(2) = txtLog33.Text.Trim
        My.Settings.LogSearch3(3) = txtLog34.Text.Trim
        My.Settings.LogSearch4(0) = txtLog41.Text.Trim
        My.Settings.LogSearch4(1) = txtLog42.Text.Trim
        My.Settings.LogSearch4(2) = txtLog43.Text.Trim
        My.Settings.LogSearch4(3) = txtLog44.Text.Trim
        ' Persists the settings before the log window is refreshed.
        My.Settings.Save()
        HsLogForm.Refresh()
    End Sub

#End Region

#Region " Profiles "

    ''' <summary>
    ''' Profile slots are numbered 1 to 10 from the list index plus one. Every value is written
    ''' under section "ProfileNN", with the key named after the setting.
    ''' </summary>
    Private Sub btnSaveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveProfile.Click
        'Save Current Options to designated Profile Number
        Dim ProfileSelection As Integer
        Dim Title As String = "privaBex"

        If lstProfiles.SelectedIndex < 0 Then MsgBox("You must select a Profile before you can save the current Options", MsgBoxStyle.OkOnly, Title) : Exit Sub

        ProfileSelection = lstProfiles.SelectedIndex + 1
        If txtProfileName.Text.Length < 1 Then MsgBox("You must enter a name for the Profile you want to replace with the current Options", MsgBoxStyle.OkOnly, Title) : Exit Sub

        ' The buttons are hidden and "saving" is shown during the run of writes. Refresh paints
        ' that state before the work starts, since the work runs on the UI thread.
        btnSaveProfile.Hide()
        btnRestoreProfile.Hide()
        lblSaving.Show()
        Me.Refresh()

        SaveString(ProfileSelection, "HsComputer", My.Settings.HsComputer)
        SaveString(ProfileSelection, "HsPort", My.Settings.HsPort)
        SaveString(ProfileSelection, "HsUsername", My.Settings.HsUsername)
        SaveString(ProfileSelection, "HsPassword", My.Settings.HsPassword)
        SaveBinary(ProfileSelection, "DebugLoggingEnabled", My.Settings.DebugLoggingEnabled)

        ' Collections go through SaveTable as a count key followed by numbered item keys.
        SaveTable(ProfileSelection, "SavedDeviceTable", My.Settings.SavedDeviceTable)

        SaveTable(ProfileSelection, "SavedLocations", My.Settings.SavedLocations)

        SaveString(ProfileSelection, "DeviceListWindow", My.Settings.DeviceListWindow)
        SaveBinary(ProfileSelection, "OnTop", My.Settings.OnTop)
        SaveBinary(ProfileSelection, "ShowBorder", My.Settings.ShowBorder)
        SaveBinary(ProfileSelection, "ShowLog", My.Settings.ShowLog)
        SaveString(ProfileSelection, "HsLogWindow", My.Settings.HsLogWindow)
        SaveString(ProfileSelection, "EventListWindow", My.Settings.EventListWindow)

        SaveTable(ProfileSelection, "SavedEvents", My.Settings.SavedEvents)
        SaveString(ProfileSelection, "OptionsWindow", My.Settings.OptionsWindow)
        SaveString(ProfileSelection, "HsUrl", My.Settings.HsUrl)

        SaveBinary(ProfileSelection, "SmallImages", My.Settings.SmallImages)
        SaveBinary(ProfileSelection, "ShowMyLog", My.Settings.ShowMyLog)
        SaveString(ProfileSelection, "MyLogWindow", My.Settings.MyLogWindow)

        SaveBinary(ProfileSelection, "SsEnabled", My.Settings.SsEnabled)
        SaveString(ProfileSelection, "SsStartEvent", My.Settings.SsStartEvent)
        SaveString(ProfileSelection, "SsStopEvent", My.Settings.SsStopEvent)
        SaveTable(ProfileSelection, "LinkDisplays", My.Settings.LinkDisplays)
        SaveTable(ProfileSelection, "LinkLinks", My.Settings.LinkLinks)
        SaveTable(ProfileSelection, "LogSearch1", My.Settings.LogSearch1)
        SaveTable(ProfileSelection, "LogSearch2", My.Settings.LogSearch2)
        SaveTable(ProfileSelection, "LogSearch3", My.Settings.LogSearch3)
        SaveTable(ProfileSelection, "LogSearch4", My.Settings.LogSearch4)
        SaveBinary(ProfileSelection, "ShowLogMatch", My.Settings.ShowLogMatch)
        SaveBinary(ProfileSelection, "MonitorConnection", My.Settings.MonitorConnection)
        SaveString(ProfileSelection, "MonitorConnectionDevice", My.Settings.MonitorConnectionDevice)
        SaveBinary(ProfileSelection, "AlertOnTop", My.Settings.AlertOnTop)
        SaveBinary(ProfileSelection, "ShowOnlySelectedDevices", My.Settings.ShowOnlySelectedDevices)
        SaveString(ProfileSelection, "DevicesWindow", My.Settings.DevicesWindow)

        ' The TOC marker is what ListProfiles and the restore check to treat a slot as used.
        Ini.SaveSetting("TOC", "Profile" & Format(ProfileSelection, "00"), "1")

        SaveString(ProfileSelection, "Name", txtProfileName.Text)

        ' Relists the slots so the new name appears in place of "Not Saved" or the old name.
        ListProfiles()

        btnSaveProfile.Show()
        btnRestoreProfile.Show()
        lblSaving.Hide()

        MsgBox("Profile " & ProfileSelection.ToString("00") & " Saved as " & txtProfileName.Text, MsgBoxStyle.OkOnly, Title)
    End Sub

    Private Sub SaveString(ByVal ProfileNumber As Integer, ByVal Key As String, ByVal Setting As String)
        ' The section name pads the slot number to two digits; for example, slot 3 gives
        ' "Profile03".
        Ini.SaveSetting("Profile" & Format(ProfileNumber, "00"), Key, Setting)
    End Sub

    Private Sub SaveBinary(ByVal ProfileNumber As Integer, ByVal Key As String, ByVal Setting As Boolean)
        Dim Temp As String
        ' Booleans are stored as "1" or "0". RestoreBinary treats only "1" as True.
        If Setting = True Then Temp = "1" Else Temp = "0"
        Ini.SaveSetting("Profile" & Format(ProfileNumber, "00"), Key, Temp)
    End Sub

    Private Sub SaveTable(ByVal ProfileNumber As Integer, ByVal Key As String, ByVal Setting As System.Collections.Specialized.StringCollection)
        ' The count is stored as four digits under Key & "Count". Items follow under Key0001,
        ' Key0002, and so on. For example, ten LinkLinks give LinkLinksCount = "0010" and keys
        ' LinkLinks0001 to LinkLinks0010.
        Ini.SaveSetting("Profile" & Format(ProfileNumber, "00"), Key & "Count", Format(Setting.Count, "0000"))
        For i = 0 To Setting.Count - 1
            Ini.SaveSetting("Profile" & Format(ProfileNumber, "00"), Key & Format(i + 1, "0000"), Setting.Item(i))
        Next
    End Sub

    ''' <summary>
    ''' Reads back the same keys that btnSaveProfile_Click writes. It then saves the settings,
    ''' rebuilds the shared tables and re-applies the gadget's window state.
    ''' </summary>
    Private Sub btnRestoreProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreProfile.Click
        'Restore Saved Options from designated Profile Number
        Dim ProfileSelection As Integer
        Dim Title As String = "privaBex"
        Dim WindowCoords() As String

        If lstProfiles.SelectedIndex < 0 Then MsgBox("You must select a Profile to Restore", MsgBoxStyle.OkOnly, Title) : Exit Sub

        ProfileSelection = lstProfiles.SelectedIndex + 1
        ' A slot without the TOC marker "1" was never saved, so the restore stops before any
        ' setting changes.
        If Ini.GetSetting("TOC", "Profile" & ProfileSelection.ToString("00")) <> "1" Then MsgBox("Profile " & ProfileSelection.ToString("00") & " does not exist", MsgBoxStyle.OkOnly, Title) : Exit Sub

        btnSaveProfile.Hide()
        btnRestoreProfile.Hide()
        ' These windows are hidden while their settings are replaced.
        OptionsForm.Hide()
        EventsForm.Hide()
        DeviceClickForm.Hide()

        My.Settings.HsComputer = RestoreString(ProfileSelection, "HsComputer")
        My.Settings.HsPort = RestoreString(ProfileSelection, "HsPort")
        My.Settings.HsUsername = RestoreString(ProfileSelection, "HsUsername")
        My.Settings.HsPassword = RestoreString(ProfileSelection, "HsPassword")
        My.Settings.DebugLoggingEnabled = RestoreBinary(ProfileSelection, "DebugLoggingEnabled")

        My.Settings.SavedDeviceTable = RestoreTable(ProfileSelection, "SavedDeviceTable")

        My.Settings.SavedLocations = RestoreTable(ProfileSelection, "SavedLocations")

        My.Settings.DeviceListWindow = RestoreString(ProfileSelection, "DeviceListWindow")
        My.Settings.OnTop = RestoreBinary(ProfileSelection, "OnTop")
        My.Settings.ShowBorder = RestoreBinary(ProfileSelection, "ShowBorder")
        My.Settings.ShowLog = RestoreBinary(ProfileSelection, "ShowLog")
        My.Settings.HsLogWindow = RestoreString(ProfileSelection, "HsLogWindow")
        My.Settings.EventListWindow = RestoreString(ProfileSelection, "EventListWindow")
        My.Settings.SavedEvents = RestoreTable(ProfileSelection, "SavedEvents")
        My.Settings.OptionsWindow = RestoreString(ProfileSelection, "OptionsWindow")
        My.Settings.HsUrl = RestoreString(ProfileSelection, "HsUrl")

        My.Settings.SmallImages = RestoreBinary(ProfileSelection, "SmallImages")
        My.Settings.ShowMyLog = RestoreBinary(ProfileSelection, "ShowMyLog")
        My.Settings.MyLogWindow = RestoreString(ProfileSelection, "MyLogWindow")
        My.Settings.SsEnabled = RestoreBinary(ProfileSelection, "SsEnabled")
        My.Settings.SsStartEvent = RestoreString(ProfileSelection, "SsStartEvent")
        My.Settings.SsStopEvent = RestoreString(ProfileSelection, "SsStopEvent")

        My.Settings.LinkDisplays = RestoreTable(ProfileSelection, "LinkDisplays")
        My.Settings.LinkLinks = RestoreTable(ProfileSelection, "LinkLinks")
        My.Settings.LogSearch1 = RestoreTable(ProfileSelection, "LogSearch1")
        My.Settings.LogSearch2 = RestoreTable(ProfileSelection, "LogSearch2")
        My.Settings.LogSearch3 = RestoreTable(ProfileSelection, "LogSearch3")
        My.Settings.LogSearch4 = RestoreTable(ProfileSelection, "LogSearch4")
        My.Settings.ShowLogMatch = RestoreBinary(ProfileSelection, "ShowLogMatch")
        My.Settings.MonitorConnection = RestoreBinary(ProfileSelection, "MonitorConnection")
        My.Settings.MonitorConnectionDevice = RestoreString(ProfileSelection, "MonitorConnectionDevice")
        My.Settings.AlertOnTop = RestoreBinary(ProfileSelection, "AlertOnTop")
        My.Settings.ShowOnlySelectedDevices = RestoreBinary(ProfileSelection, "ShowOnlySelectedDevices")
        My.Settings.DevicesWindow = RestoreString(ProfileSelection, "DevicesWindow")

        ' Settings are persisted before the tables and forms below are rebuilt.
        My.Settings.Save()

        ' Rebuild order: device options, events, locations, then live device status, then the
        ' option controls, the event list and the gadget's device list.
        GetDeviceOptions(True)
        GetSavedEvents()
        PopulateLocations()
        GetAllSelectedDeviceStatus()
        OptionsForm.PopulateOptionsControls()
        EventsForm.DisplayEventList()
        GadgetForm.DisplayDeviceList()
        btnSaveProfile.Show()
        btnRestoreProfile.Show()
        ' The on-top and border settings are applied directly to the gadget, together with their
        ' toggle images.
        GadgetForm.TopMost = My.Settings.OnTop
        If GadgetForm.TopMost = True Then GadgetForm.picOnTop.Image = My.Resources.OnTopYes Else GadgetForm.picOnTop.Image = My.Resources.OnTopNo
        If My.Settings.ShowBorder = True Then GadgetForm.FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow : GadgetForm.picBorder.Image = My.Resources.BoarderYes Else GadgetForm.FormBorderStyle = Windows.Forms.FormBorderStyle.None : GadgetForm.picBorder.Image = My.Resources.BoarderNo
        ' DeviceListWindow holds "top,left,height,width". Each part is converted implicitly as it
        ' is assigned to the gadget, so a value without four numeric parts would throw here.
        WindowCoords = My.Settings.DeviceListWindow.Split(","c)
        GadgetForm.Top = WindowCoords(0)
        GadgetForm.Left = WindowCoords(1)
        GadgetForm.Height = WindowCoords(2)
        GadgetForm.Width = WindowCoords(3)
        ' PlaceControls runs after the new size is set.
        GadgetForm.PlaceControls()
        MsgBox("Restored Profile: " & Ini.GetSetting("Profile" & ProfileSelection.ToString("00"), "Name"), MsgBoxStyle.OkOnly, Title)
    End Sub

    Private Function RestoreString(ByVal Profile As Integer, ByVal Key As String) As String
        Return Ini.GetSetting("Profile" & Profile.ToString("00"), Key)
    End Function

    Private Function RestoreBinary(ByVal Profile As Integer, ByVal Key As String) As Boolean
        Return Ini.GetSetting("Profile" & Profile.ToString("00"), Key) = "1"
    End Function

    ''' <summary>
    ''' Rebuilds a collection written by SaveTable. For example, a count of "0010" becomes 10, and
    ''' keys Key0001 to Key0010 are read in order. A count of 0 returns an empty collection.
    ''' </summary>
    Private Function RestoreTable(ByVal Profile As Integer, ByVal Key As String) As System.Collections.Specialized.StringCollection
        Dim TempTable As New System.Collections.Specialized.StringCollection
        Dim TotalEntries As Integer
        TotalEntries = CInt(Ini.GetSetting("Profile" & Profile.ToString("00"), Key & "Count"))
        For i = 1 To TotalEntries
            TempTable.Add(Ini.GetSetting("Profile" & Profile.ToString("00"), Key & i.ToString("0000")))
        Next
        Return TempTable
    End Function

#End Region

#Region " Monitor Connection "

    Private Sub btnSaveMonitorConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveMonitorConnection.Click
        ' The monitoring timer is only started here, and only when monitoring is turned on.
        My.Settings.MonitorConnection = chkMonitorConnection.Checked
        My.Settings.MonitorConnectionDevice = txtMonitorConnection.Text
        My.Settings.Save()
        If My.Settings.MonitorConnection = True Then StartupForm.tmrMonitorConnection.Start()
    End Sub

    Private Sub chkAlerts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlerts.CheckedChanged
        ' A value of -1 means no device is chosen on the display page.
        If SelectedDisplayDeviceRef < 0 Then Exit Sub

        ' This handler is not gated by IsLoadingDisplayDevice. When
        ' cboDisplayDevice_SelectedIndexChanged sets this box, the device's own value is written
        ' back and saved.
        If chkAlerts.Checked = True Then DeviceTable(SelectedDisplayDeviceRef).EnableAlerts = True Else DeviceTable(SelectedDisplayDeviceRef).EnableAlerts = False
        SaveDeviceOptions()
    End Sub

    Private Sub chkAlertOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlertOnTop.CheckedChanged
        My.Settings.AlertOnTop = chkAlertOnTop.Checked
        My.Settings.Save()
    End Sub
#End Region

#Region " Change HS URL "

    Private Sub btnSaveURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveURL.Click
        Dim NewString As String

        NewString = txtHsURL.Text.Replace("\", "/")
        ' The length check stops the loop once the text is empty, so an input of only slashes ends
        ' as "".
        While NewString.Length > 0 AndAlso NewString.Substring(NewString.Length - 1, 1) = "/"
            NewString = NewString.Substring(0, NewString.Length - 1)
        End While
        My.Settings.HsUrl = NewString
        txtHsURL.Text = NewString
        My.Settings.Save()
    End Sub

#End Region

#Region " Change Multiple Devices "

    Private Sub cboDestination_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDestination.SelectedIndexChanged
        ' Items 0 to 5 take free text; item 6 instead takes the choice between status and value.
        Select Case cboDestination.SelectedIndex
            Case 0, 1, 2, 3, 4, 5
                txtNewText.Show()
                radCriteriaStatus.Hide()
                radCriteriaValue.Hide()
            Case 6
                txtNewText.Hide()
                radCriteriaStatus.Show()
                radCriteriaValue.Show()
        End Select

    End Sub

    ''' <summary>
    ''' Writes the one chosen field to every device in DeviceTable, whether selected or not. Items
    ''' 0-2 map to Criteria1-3, 3-5 to Format1-3, and 6 to CriteriaBasedOnStatus. The changes made
    ''' through dev.Value reach the table because DeviceOptions is a reference type.
    ''' </summary>
    Private Sub btnChangeAllDevices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeAllDevices.Click
        If cboDestination.SelectedIndex < 0 Then MsgBox("You must specify what to change in the drop-down list", MsgBoxStyle.OkOnly, "privaBex") : Exit Sub
        Dim CurrentOption As Integer
        CurrentOption = cboDestination.SelectedIndex
        For Each dev As KeyValuePair(Of Integer, DeviceOptions) In DeviceTable
            Select Case CurrentOption
                Case 0
                    dev.Value.Criteria1 = txtNewText.Text
                Case 1
                    dev.Value.Criteria2 = txtNewText.Text
                Case 2
                    dev.Value.Criteria3 = txtNewText.Text
                Case 3
                    dev.Value.Format1 = txtNewText.Text
                Case 4
                    dev.Value.Format2 = txtNewText.Text
                Case 5
                    dev.Value.Format3 = txtNewText.Text
                Case 6
                    dev.Value.CriteriaBasedOnStatus = radCriteriaStatus.Checked
            End Select
        Next
        SaveDeviceOptions()
        MsgBox("All Devices Updated", MsgBoxStyle.OkOnly, "privaBex")
    End Sub

#End Region

#Region " Form "

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' OptionsWindow holds "top,left,height,width"; only the position is used, the size is fixed.
        Dim xa() As String = My.Settings.OptionsWindow.Split(","c)
        Top = CInt(xa(0))
        Left = CInt(xa(1))
        ' Remembers whether the events panel was showing, so FormClosing can show it again.
        If EventsForm IsNot Nothing Then EventsPanelWasVisible = EventsForm.Visible : EventsForm.Hide()
        ' webI0 shows the CAPI image (%i0), webI1 to webI9 the device string's images (%i1 to %i9).
        webPics = New WebBrowser() {webI1, webI2, webI3, webI4, webI5, webI6, webI7, webI8, webI9}
        ' FormIsLoading is cleared only after the position and controls are set. This is needed
        ' because setting Top and Left raises Move, which would otherwise save during the load.
        PopulateOptionsControls()
        FormIsLoading = False
    End Sub

    Private Sub frmOptions_Move(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Move
        If FormIsLoading Then Exit Sub
        ' Saves all four values on every Move event, although Load restores only the position.
        My.Settings.OptionsWindow = Top & "," & Left & "," & Height & "," & Width
        My.Settings.Save()
    End Sub

    Private Sub frmOptions_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is turned into a hide. Any other close reason goes ahead.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        ' Cancelling keeps this form instance alive, so it can be shown again with its controls
        ' intact.
        e.Cancel = True
        Hide()
        If EventsPanelWasVisible Then EventsForm.Show() : EventsPanelWasVisible = False
    End Sub

    ''' <summary>
    ''' The page indexes are fixed by page order: 3 redraws the preview, 4 relists the sort order, 7
    ''' relists the profiles. Reordering the tabs changes which refresh runs.
    ''' </summary>
    Private Sub tabOptions_Selected(ByVal sender As Object, ByVal e As TabControlEventArgs) Handles tabOptions.Selected
        If e.TabPageIndex = 3 Then DisplaySampleLine()
        If e.TabPageIndex = 4 Then PopulateSortedDevicesList()
        If e.TabPageIndex = 7 Then ListProfiles()
    End Sub

    ''' <summary>
    ''' Fills every page from the settings and tables; the loading flags keep the list handlers quiet.
    ''' </summary>
    Friend Sub PopulateOptionsControls()
        txtHsComputer.Text = My.Settings.HsComputer
        txtHsUserid.Text = My.Settings.HsUsername
        txtHsPassword.Text = My.Settings.HsPassword
        txtHsURL.Text = My.Settings.HsUrl
        chkMonitorConnection.Checked = My.Settings.MonitorConnection
        txtMonitorConnection.Text = My.Settings.MonitorConnectionDevice
        chkAlertOnTop.Checked = My.Settings.AlertOnTop
        chkSs.Checked = My.Settings.SsEnabled
        pnlSs.Visible = chkSs.Checked
        ' FillEventCombo selects the saved event, or nothing when that name is no longer in
        ' EventTable.
        FillEventCombo(cboSsStart, My.Settings.SsStartEvent)
        FillEventCombo(cboSsStop, My.Settings.SsStopEvent)
        chkDisplay16x16.Checked = My.Settings.SmallImages

        IsLoadingchklstLocations = True
        chklstLocations.Items.Clear()
        For Each kvp As KeyValuePair(Of String, Boolean) In Locations
            chklstLocations.Items.Add(kvp.Key, kvp.Value)
        Next
        IsLoadingchklstLocations = False

        IsLoadingcboLocation = True
        cboLocations.Items.Clear()
        cboLocations.Items.AddRange(Locations.Keys.ToArray)
        ' The device checklist is left empty until a location is picked in cboLocations.
        chklstDevices.Items.Clear()
        IsLoadingcboLocation = False

        LoadingEventCheckList = True
        chkListEvents.Items.Clear()
        For Each kvp As KeyValuePair(Of String, Boolean) In EventTable
            chkListEvents.Items.Add(kvp.Key, kvp.Value)
        Next
        LoadingEventCheckList = False

        ' The tables may be new, so no device stays chosen.
        IsLoadingDisplayDevice = True
        SelectedDisplayDeviceRef = -1
        cboDisplayDevice.Items.Clear()
        cboDisplayLocation.Items.Clear()
        cboDisplayLocation.Items.AddRange(Locations.Keys.ToArray)
        IsLoadingDisplayDevice = False

        ' The sort list and the profile list are rebuilt along with the rest, so a restored
        ' profile shows its own order and names.
        PopulateSortedDevicesList()

        ' The link and log boxes are found by name (txtLinkDisplay1, txtLinkLink1, txtLog11 ...).
        For i = 1 To 10
            ' If() evaluates only the chosen branch, so the collection is read only within its
            ' Count. For example, with 7 stored links, boxes 8 to 10 are blanked.
            TabLinks.Controls("txtLinkDisplay" & i).Text = If(i > My.Settings.LinkDisplays.Count, "", My.Settings.LinkDisplays(i - 1))
            TabLinks.Controls("txtLinkLink" & i).Text = If(i > My.Settings.LinkLinks.Count, "", My.Settings.LinkLinks(i - 1))
        Next
        For i = 1 To 4
            For j = 1 To 4
                ' Looks up each LogSearch collection through the settings indexer by name, then
                ' reads entries 0 to 3 with no Count check.
                TabLog.Controls("txtLog" & i & j).Text = My.Settings("LogSearch" & i)(j - 1)
            Next
        Next
        chkShowLog.Checked = My.Settings.ShowLogMatch

        ListProfiles()
    End Sub

    ''' <summary>
    ''' Lists the ten profile slots by name, "Not Saved" for an unused one, once the INI exists.
    ''' </summary>
    Private Sub ListProfiles()
        If Ini Is Nothing Then Exit Sub
        lstProfiles.Items.Clear()
        For i = 1 To 10
            ' Slot i goes at list index i-1. Save and restore rely on this when they add one to
            ' SelectedIndex.
            If Ini.GetSetting("TOC", "Profile" & Format(i, "00")) <> "1" Then lstProfiles.Items.Add("Not Saved") Else lstProfiles.Items.Add(Ini.GetSetting("Profile" & Format(i, "00"), "Name"))
        Next
    End Sub

#End Region

#Region " General "

    ''' <summary>
    ''' Only the computer name is trimmed. The settings are saved before connecting. Device status
    ''' is fetched only after a successful connection, but the gadget is redrawn either way.
    ''' </summary>
    Private Sub btnReconnect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReconnect.Click
        My.Settings.HsComputer = txtHsComputer.Text.Trim
        My.Settings.HsUsername = txtHsUserid.Text
        My.Settings.HsPassword = txtHsPassword.Text
        My.Settings.Save()
        ConnectToHomeseer(False)
        If ConnectedToHomeSeer Then GetAllSelectedDeviceStatus()
        GadgetForm.DisplayDeviceList()
    End Sub

    Private Sub chkSs_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSs.CheckedChanged
        My.Settings.SsEnabled = chkSs.Checked
        My.Settings.Save()
        pnlSs.Visible = chkSs.Checked
    End Sub

    ''' <summary>
    ''' The empty first item means no event; with nothing selected (while refilled) nothing is stored.
    ''' </summary>
    Private Sub cboSs_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboSsStart.SelectedIndexChanged, cboSsStop.SelectedIndexChanged
        ' Serves both combos. The sender decides whether the start or the stop event is stored.
        Dim cbo As ComboBox = sender
        If cbo.SelectedIndex < 0 Then Exit Sub
        ' The empty first item stores "", which stands for no event.
        If cbo Is cboSsStart Then My.Settings.SsStartEvent = CStr(cbo.SelectedItem) Else My.Settings.SsStopEvent = CStr(cbo.SelectedItem)
        My.Settings.Save()
    End Sub

    Private Sub FillEventCombo(ByVal cbo As ComboBox, ByVal Saved As String)
        cbo.Items.Clear()
        cbo.Items.Add("")
        cbo.Items.AddRange(EventTable.Keys.ToArray)
        ' IndexOf returns -1 for a name no longer in EventTable, which leaves nothing selected.
        ' For example, a saved "" selects the blank item at index 0.
        cbo.SelectedIndex = cbo.Items.IndexOf(Saved)
    End Sub

    Private Sub chkDisplay16x16_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDisplay16x16.CheckedChanged
        My.Settings.SmallImages = chkDisplay16x16.Checked
        My.Settings.Save()
        GadgetForm.DisplayDeviceList()
    End Sub

#End Region

#Region " Select Locations, Devices and Events "

    ''' <summary>
    ''' ItemCheck comes before the check changes, so the new state is e.NewValue.
    ''' </summary>
    Private Sub chklstLocations_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles chklstLocations.ItemCheck
        ' Ignores the checks that PopulateOptionsControls makes while it fills the list.
        If IsLoadingchklstLocations Then Exit Sub
        ' Locations is keyed by the item's text, which is the location name.
        Locations(chklstLocations.Items(e.Index).ToString) = (e.NewValue = CheckState.Checked)
        SaveLocations()
        GadgetForm.DisplayDeviceList()
    End Sub

    Private Sub cboLocations_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboLocations.SelectedIndexChanged
        ' The loading flag or an empty selection skips the refill.
        If IsLoadingcboLocation Or cboLocations.SelectedIndex < 0 Then Exit Sub
        IsLoadingchklstDevices = True
        chklstDevices.Items.Clear()
        For Each dev As DeviceOptions In DeviceTable.Values
            ' Devices are matched on the exact location name. Each starts checked according to its
            ' Selected flag, and its Tag carries the reference number used in ItemCheck.
            If dev.Location = CStr(cboLocations.SelectedItem) Then chklstDevices.Items.Add(New TaggedString(dev.Name, dev.Referencenumber), dev.Selected)
        Next
        IsLoadingchklstDevices = False
    End Sub

    Private Sub chklstDevices_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles chklstDevices.ItemCheck
        If IsLoadingchklstDevices Then Exit Sub
        ' The Tag finds the device in DeviceTable. The new state comes from e.NewValue, as for
        ' locations.
        DeviceTable(CType(chklstDevices.Items(e.Index), TaggedString).Tag).Selected = (e.NewValue = CheckState.Checked)
        SaveDeviceOptions()
        GadgetForm.DisplayDeviceList()
    End Sub

    Private Sub chkListEvents_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles chkListEvents.ItemCheck
        If LoadingEventCheckList Then Exit Sub
        ' Same pattern as locations, with the event name as the key into EventTable.
        EventTable(chkListEvents.Items(e.Index).ToString) = (e.NewValue = CheckState.Checked)
        SaveEvents()
        If EventsForm IsNot Nothing Then EventsForm.DisplayEventList()
    End Sub

    Private Sub btnRefreshDeviceList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefreshDeviceList.Click
        RetrieveDevicesAndEvents()
    End Sub

#End Region

#Region " Device Display Options "

    ''' <summary>
    ''' The device combo is refilled under IsLoadingDisplayDevice, so clearing it does not load or
    ''' save any device.
    ''' </summary>
    Private Sub cboDisplayLocation_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDisplayLocation.SelectedIndexChanged
        If cboDisplayLocation.SelectedIndex < 0 Then Exit Sub
        IsLoadingDisplayDevice = True
        cboDisplayDevice.Items.Clear()
        For Each dev As DeviceOptions In DeviceTable.Values
            If dev.Location = CStr(cboDisplayLocation.SelectedItem) Then cboDisplayDevice.Items.Add(New TaggedString(dev.Name, dev.Referencenumber))
        Next
        IsLoadingDisplayDevice = False
        ' The first device is chosen, so the fields never show a device of another location.
        If cboDisplayDevice.Items.Count > 0 Then cboDisplayDevice.SelectedIndex = 0
    End Sub

    Private Sub cboDisplayDevice_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDisplayDevice.SelectedIndexChanged
        If IsLoadingDisplayDevice Or cboDisplayDevice.SelectedIndex < 0 Then Exit Sub
        ' The flag stays raised while the radio buttons, boxes and check boxes are set. This keeps
        ' DeviceOption_Changed from saving fields that are only partly loaded.
        IsLoadingDisplayDevice = True
        SelectedDisplayDeviceRef = CType(cboDisplayDevice.SelectedItem, TaggedString).Tag
        Dim dev As DeviceOptions = DeviceTable(SelectedDisplayDeviceRef)
        radStatus.Checked = dev.CriteriaBasedOnStatus
        radValue.Checked = Not dev.CriteriaBasedOnStatus
        txtCriteria1.Text = dev.Criteria1
        txtCriteria2.Text = dev.Criteria2
        txtCriteria3.Text = dev.Criteria3
        txtDisplay1.Text = dev.Format1
        txtDisplay2.Text = dev.Format2
        txtDisplay3.Text = dev.Format3
        chkUseSmallImages.Checked = dev.SmallImages
        chkAlerts.Checked = dev.EnableAlerts
        IsLoadingDisplayDevice = False
        ' The live-status panel and the preview follow once the editable fields hold the new
        ' device.
        UpdateDeviceStatusFields()
    End Sub

    ''' <summary>
    ''' Shows the chosen device's live data, its images and its preview line in the gadget's page frame.
    ''' </summary>
    Friend Sub UpdateDeviceStatusFields()
        ' Covers -1 and any reference that the table no longer holds.
        If Not DeviceTable.ContainsKey(SelectedDisplayDeviceRef) Then Exit Sub
        Dim dev As DeviceOptions = DeviceTable(SelectedDisplayDeviceRef)
        Dim Imgs() As String = ExtractImagesFromDeviceString(dev.DeviceString)
        ' Pads or trims the array to exactly nine elements (0 to 8) to match webPics. Unused slots
        ' become Nothing, and images past the ninth are dropped.
        ReDim Preserve Imgs(8)
        txtLocation.Text = dev.Location
        txtLocation2.Text = dev.Location2
        txtName.Text = dev.Name
        txtStatusNumber.Text = dev.Status.ToString
        ' PossibleStatus is read only for codes 0 to 17; any other code shows "????".
        If dev.Status >= 0 And dev.Status <= 17 Then txtStatusText.Text = PossibleStatus(dev.Status) Else txtStatusText.Text = "????"
        txtValueNumber.Text = dev.Value.ToString
        ' For example, a Value of 1234 shows 12.34.
        txtValueNumber00.Text = (dev.Value / 100.0).ToString
        ' Values is keyed by the value's text, so the lookup converts Value to a string first.
        If dev.Values.ContainsKey(dev.Value.ToString) Then txtValueText.Text = dev.Values(dev.Value.ToString) Else txtValueText.Text = ""
        lstStatusValue.Items.Clear()
        For Each kvp As KeyValuePair(Of String, String) In dev.Values
            lstStatusValue.Items.Add(kvp.Key & " = " & kvp.Value)
        Next
        txtDeviceString.Text = dev.DeviceString
        txtText.Text = ExtractTextFromDeviceString(dev.DeviceString)
        txtHsStatus.Text = dev.CapiStatus
        webI0.DocumentText = frmGadget.PageFrame("<img alt='' src='" & My.Settings.HsUrl & dev.CapiImage & "'>")
        For i = 0 To 8
            ' Imgs(i) goes to webPics(i), which is webI(i+1), as Load sets it up.
            webPics(i).DocumentText = frmGadget.PageFrame(Imgs(i))
        Next
        DisplaySampleLine()
    End Sub

    Friend Sub DisplaySampleLine()
        If Not DeviceTable.ContainsKey(SelectedDisplayDeviceRef) Then Exit Sub
        ' DisplayedFormat is the format chosen by the last Show button, 1 to 3.
        webDisplayLine.DocumentText = frmGadget.PageFrame(BuildDisplayLine(SelectedDisplayDeviceRef, DisplayedFormat))
    End Sub

    ''' <summary>
    ''' Show 1 to 3 also pick the previewed format. Of the two radio buttons only the one being
    ''' checked acts, so a switch saves once.
    ''' </summary>
    Private Sub DeviceOption_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles btnShow1.Click, btnShow2.Click, btnShow3.Click, radStatus.CheckedChanged, radValue.CheckedChanged, chkUseSmallImages.CheckedChanged
        If IsLoadingDisplayDevice Or SelectedDisplayDeviceRef < 0 Then Exit Sub
        ' Unchecking the other radio button also raises CheckedChanged. Skipping it leaves one
        ' save per switch.
        If TypeOf sender Is RadioButton AndAlso Not sender.Checked Then Exit Sub
        ' IndexOf returns 0 to 2, so the format becomes 1 to 3. For example, btnShow2 gives 1 + 1
        ' = 2.
        If TypeOf sender Is Button Then DisplayedFormat = Array.IndexOf(New Button() {btnShow1, btnShow2, btnShow3}, sender) + 1
        ' All eight fields are copied back from the controls, not only the one that changed.
        TakeDeviceFields(DeviceTable(SelectedDisplayDeviceRef))
        SaveAndRedraw()
    End Sub

    ''' <summary>
    ''' Copies the eight display fields shown on the page onto every device in DeviceTable,
    ''' overwriting their own values. A device must be chosen, so that the fields hold a device's
    ''' settings.
    ''' </summary>
    Private Sub btnReplicate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReplicate.Click
        If SelectedDisplayDeviceRef < 0 Then Beep() : Exit Sub
        For Each dev As DeviceOptions In DeviceTable.Values
            TakeDeviceFields(dev)
        Next
        SaveAndRedraw()
    End Sub

    ''' <summary>
    ''' Copies the page's eight controls into one device. DeviceOption_Changed and
    ''' btnReplicate_Click share this mapping, which is the reverse of the one in
    ''' cboDisplayDevice_SelectedIndexChanged.
    ''' </summary>
    Private Sub TakeDeviceFields(ByVal dev As DeviceOptions)
        dev.CriteriaBasedOnStatus = radStatus.Checked
        dev.Criteria1 = txtCriteria1.Text
        dev.Criteria2 = txtCriteria2.Text
        dev.Criteria3 = txtCriteria3.Text
        dev.Format1 = txtDisplay1.Text
        dev.Format2 = txtDisplay2.Text
        dev.Format3 = txtDisplay3.Text
        dev.SmallImages = chkUseSmallImages.Checked
    End Sub

    Private Sub SaveAndRedraw()
        ' Saves first, then redraws the preview and the gadget from the stored options.
        SaveDeviceOptions()
        DisplaySampleLine()
        GadgetForm.DisplayDeviceList()
    End Sub

#End Region
End Class
