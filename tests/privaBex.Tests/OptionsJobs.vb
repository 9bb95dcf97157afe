Imports privaBex

''' <summary>
''' The Options dialog's jobs, opened from the tray menu as the user opens it.
''' </summary>
Partial Public Class Jobs
    ''' <summary>
    ''' Opens Options from the tray menu and selects a page by tab index; the dialog stays open
    ''' across Ui calls until a test hides it.
    ''' </summary>
    Private Shared Sub OpenOptions(ByVal page As Integer)
        Ui(Sub()
               StartupForm.OptionsToolStripMenuItem.PerformClick()
               OptionsForm.tabOptions.SelectedIndex = page
           End Sub)
    End Sub

    <Fact>
    Public Sub Job14_SelectionPagesChooseLocationsDevicesAndEvents()
        ' Unchecking Living Room is expected to take device 4 off the gadget and save Living
        ' Room^0 at once, without any save button.
        OpenOptions(1)
        Ui(Sub() OptionsForm.chklstLocations.SetItemChecked(OptionsForm.chklstLocations.Items.IndexOf("Living Room"), False))
        Assert.DoesNotContain("dev000004", GadgetHtml())
        Assert.Contains("Living Room^0", Settings.SavedLocations.Cast(Of String))
        Ui(Sub()
               OptionsForm.chklstLocations.SetItemChecked(OptionsForm.chklstLocations.Items.IndexOf("Living Room"), True)
               ' Choosing Living Room fills the device checklist in the shown order, and
               ' unchecking index 1, Thermostat, is expected to clear device 4's Selected.
               OptionsForm.cboLocations.SelectedItem = "Living Room"
           End Sub)
        Assert.Equal({"Floor Lamp", "Thermostat"}, Ui(Function() OptionsForm.chklstDevices.Items.Cast(Of Object).Select(Function(d) d.ToString).ToArray))
        Ui(Sub() OptionsForm.chklstDevices.SetItemChecked(1, False))
        Assert.False(Ui(Function() DeviceTable(4).Selected))
        Assert.DoesNotContain("dev000004", GadgetHtml())
        Ui(Sub()
               OptionsForm.chklstDevices.SetItemChecked(1, True)
               ' Page 2 holds events; checking Movie Time is expected to add it to the events
               ' window and save Movie Time^1.
               OptionsForm.tabOptions.SelectedIndex = 2
               OptionsForm.chkListEvents.SetItemChecked(OptionsForm.chkListEvents.Items.IndexOf("Movie Time"), True)
           End Sub)
        Assert.Contains("dev000004", GadgetHtml())
        Assert.Contains("Movie Time", Ui(Function() EventsForm.lstEvents.Items.Cast(Of String).ToArray))
        Assert.Contains("Movie Time^1", Settings.SavedEvents.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Job15_DevicesPageEditsCriteriaAndFormats()
        ' The second device of Living Room is Thermostat; the value text comes from Values, keyed
        ' by the value written as a string.
        OpenOptions(3)
        Ui(Sub()
               OptionsForm.cboDisplayLocation.SelectedItem = "Living Room"
               OptionsForm.cboDisplayDevice.SelectedIndex = 1
           End Sub)
        Assert.Equal("Thermostat", Ui(Function() OptionsForm.txtName.Text))
        Assert.Equal(DeviceTable(4).Value.ToString, Ui(Function() OptionsForm.txtValueNumber.Text))
        Assert.Equal(DeviceTable(4).Values(DeviceTable(4).Value.ToString), Ui(Function() OptionsForm.txtValueText.Text))
        Ui(Sub()
               OptionsForm.TabControl1.SelectedTab = OptionsForm.tabDeviceDisplay
               ' The preview and the gadget line are both expected to show the three fields joined
               ' by &nbsp;.
               OptionsForm.txtDisplay1.Text = "%L %N %S"
               OptionsForm.btnShow1.PerformClick()
           End Sub)
        Assert.Contains("Living Room&nbsp;Thermostat&nbsp;On", Ui(Function() OptionsForm.webDisplayLine.Document.GetElementById("MainDiv").InnerHtml))
        Assert.Contains("Living Room&nbsp;Thermostat&nbsp;On", LineOf(4))
        Ui(Sub()
               ' Criteria and mode apply as soon as they are typed, with no save click, giving
               ' colour #ffffff here and #ffff00 after the status settings below.
               OptionsForm.txtCriteria1.Text = "10:20"
               OptionsForm.txtCriteria2.Text = "0:5"
               OptionsForm.radValue.Checked = True
           End Sub)
        Assert.Contains("color:#ffffff", LineOf(4))
        Ui(Sub()
               OptionsForm.txtCriteria1.Text = "2"
               OptionsForm.txtCriteria2.Text = ""
               OptionsForm.txtDisplay1.Text = "%N: %i0%t"
               OptionsForm.radStatus.Checked = True
               OptionsForm.Hide()
           End Sub)
        Assert.Contains("color:#ffff00", LineOf(4))
    End Sub

    <Fact>
    Public Sub Job16_SortPageMovesDevicesAndTheGadgetFollows()
        OpenOptions(4)
        ' order reads the Tag of each TaggedString, which gives the references in the list's shown
        ' order.
        Dim order = Function() Ui(Function() OptionsForm.lstSortDevices.Items.Cast(Of TaggedString).Select(Function(t) t.Tag).ToArray)
        Dim before = order()
        Ui(Sub()
               ' Pressing up and then down on the first item is expected to end with the first two
               ' swapped, and the gadget lines are expected to follow the new order.
               OptionsForm.lstSortDevices.SelectedIndex = 0
               Raise(OptionsForm.picUp, "MouseDown")
               Raise(OptionsForm.picUp, "MouseUp")
               Raise(OptionsForm.picDown, "MouseDown")
               Raise(OptionsForm.picDown, "MouseUp")
           End Sub)
        Dim after = order()
        Assert.Equal({before(1), before(0)}, after.Take(2).ToArray)
        Dim html = GadgetHtml()
        Assert.True(html.IndexOf("dev" & after(0).ToString("000000")) < html.IndexOf("dev" & after(1).ToString("000000")))
        Ui(Sub()
               ' Moving index 1 up is expected to restore the starting order.
               OptionsForm.lstSortDevices.SelectedIndex = 1
               Raise(OptionsForm.picUp, "MouseDown")
               Raise(OptionsForm.picUp, "MouseUp")
           End Sub)
        Assert.Equal(before, order())
        ' Holding down keeps moving the first item until it is last; it is left there.
        Ui(Sub() Raise(OptionsForm.picDown, "MouseDown"))
        WaitFor(Function() OptionsForm.lstSortDevices.SelectedIndex = OptionsForm.lstSortDevices.Items.Count - 1)
        Ui(Sub()
               Raise(OptionsForm.picDown, "MouseUp")
               OptionsForm.Hide()
           End Sub)
        Assert.Equal(before(0), order().Last)
    End Sub

    <Fact>
    Public Sub Job17_GeneralPageReconnectsAndStoresTheScreenSaverEvents()
        OpenOptions(0)
        Ui(Sub()
               ' An unreachable computer is expected to leave the program disconnected;
               ' reconnecting to localhost is expected to be complete by the time the click
               ' returns.
               OptionsForm.txtHsComputer.Text = "elsewhere"
               OptionsForm.btnReconnect.PerformClick()
           End Sub)
        Assert.False(ConnectedToHomeSeer)
        Assert.Contains("No Connection to HomeSeer", GadgetHtml())
        OpenOptions(0)
        Ui(Sub()
               OptionsForm.txtHsComputer.Text = "localhost"
               OptionsForm.btnReconnect.PerformClick()
               ' Checking the screen saver box shows its panel, and the chosen start and stop
               ' events are expected to be saved by the time the dialog is hidden.
               OptionsForm.chkSs.Checked = True
               OptionsForm.cboSsStart.SelectedItem = "Movie Time"
               OptionsForm.cboSsStop.SelectedItem = "Good Night"
           End Sub)
        Assert.True(ConnectedToHomeSeer)
        Assert.Equal("localhost", Settings.HsComputer)
        Assert.True(Settings.SsEnabled AndAlso Ui(Function() OptionsForm.pnlSs.Visible))
        Ui(Sub() OptionsForm.Hide())
        Assert.Equal("Movie Time", Settings.SsStartEvent)
        Assert.Equal("Good Night", Settings.SsStopEvent)
        Ui(Sub() OptionsForm.chkSs.Checked = False)
    End Sub

    <Fact>
    Public Sub Job18_LinksAndLogTermsAreSaved()
        OpenOptions(5)
        Ui(Sub()
               ' Saving links is expected to store ten slots with Home first; the log term is
               ' expected to be stored trimmed in the third slot of LogSearch2.
               OptionsForm.txtLinkDisplay1.Text = "Home"
               OptionsForm.txtLinkLink1.Text = "/home"
               OptionsForm.btnSaveLinks.PerformClick()
               OptionsForm.tabOptions.SelectedIndex = 6
               OptionsForm.txtLog23.Text = " alarm "
               OptionsForm.chkShowLog.Checked = False
               OptionsForm.btnSaveLogSelection.PerformClick()
               OptionsForm.Hide()
           End Sub)
        Assert.Equal(10, Settings.LinkLinks.Count)
        Assert.Equal("Home", Settings.LinkDisplays(0))
        Assert.Equal("/home", Settings.LinkLinks(0))
        Assert.Equal("alarm", Settings.LogSearch2(2))
        Assert.False(Settings.ShowLogMatch)
        ' Clears the term so that later server lines do not match it.
        Settings.LogSearch2(2) = ""
    End Sub

    <Fact>
    Public Sub Job19_ProfilesSaveAndRestore()
        OpenOptions(7)
        Assert.Equal(10, Ui(Function() OptionsForm.lstProfiles.Items.Count))
        ' WithMsgBox queues the click, so the modal box does not block the Ui call; saving without
        ' a chosen slot is refused.
        Assert.Contains("You must select a Profile", WithMsgBox(Sub() OptionsForm.btnSaveProfile.PerformClick()))
        Ui(Sub()
               OptionsForm.lstProfiles.SelectedIndex = 1
               OptionsForm.txtProfileName.Text = "Evening"
           End Sub)
        ' Slot index 1 is reported as Profile 02, and the save is expected to write the current
        ' HsUrl to the INI in DataDir.
        Assert.Equal("Profile 02 Saved as Evening", WithMsgBox(Sub() OptionsForm.btnSaveProfile.PerformClick()))
        Assert.Contains("HsUrl=http://localhost", IO.File.ReadAllText(IO.Path.Combine(DataDir, "privaBex.ini")))
        Assert.Equal("Evening", Ui(Function() OptionsForm.lstProfiles.Items(1)))
        Settings.HsUrl = "http://localhost:8080"
        Ui(Sub() OptionsForm.lstProfiles.SelectedIndex = 1)
        Assert.Equal("Restored Profile: Evening", WithMsgBox(Sub() OptionsForm.btnRestoreProfile.PerformClick()))
        Assert.Equal("http://localhost", Settings.HsUrl)
        OpenOptions(7)
        Ui(Sub() OptionsForm.lstProfiles.SelectedIndex = 2)
        ' Slot 3 was never saved, so restoring it is expected to be refused.
        Assert.Equal("Profile 03 does not exist", WithMsgBox(Sub() OptionsForm.btnRestoreProfile.PerformClick()))
        Ui(Sub() OptionsForm.Hide())
    End Sub

    <Fact>
    Public Sub Job20_UtilitiesSetOneFieldOnEveryDevice()
        OpenOptions(8)
        ' Without a chosen destination the change is refused; destination index 4 is expected to
        ' set Format2 on every device.
        Assert.Contains("You must specify what to change", WithMsgBox(Sub() OptionsForm.btnChangeAllDevices.PerformClick()))
        Ui(Sub()
               OptionsForm.cboDestination.SelectedIndex = 4
               OptionsForm.txtNewText.Text = "%N two"
           End Sub)
        Assert.Equal("All Devices Updated", WithMsgBox(Sub() OptionsForm.btnChangeAllDevices.PerformClick()))
        Assert.All(Ui(Function() DeviceTable.Values.ToArray), Sub(d) Assert.Equal("%N two", d.Format2))
        ' Destination index 6 is expected to swap the text box for the status criteria option.
        Ui(Sub() OptionsForm.cboDestination.SelectedIndex = 6)
        Assert.True(Ui(Function() OptionsForm.radCriteriaStatus.Visible AndAlso Not OptionsForm.txtNewText.Visible))
        Ui(Sub() OptionsForm.Hide())
    End Sub
End Class
