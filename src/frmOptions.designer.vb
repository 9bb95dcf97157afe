Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Friend WithEvents tabOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabSelectDevices As System.Windows.Forms.TabPage
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents chklstLocations As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboLocations As System.Windows.Forms.ComboBox
    Friend WithEvents chklstDevices As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tabSelectEvents As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkListEvents As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabCriteria As System.Windows.Forms.TabPage
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboDisplayDevice As System.Windows.Forms.ComboBox
    Friend WithEvents cboDisplayLocation As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtStatusText As System.Windows.Forms.TextBox
    Friend WithEvents txtStatusNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation2 As System.Windows.Forms.TextBox
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents txtValueText As System.Windows.Forms.TextBox
    Friend WithEvents txtValueNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtDeviceString As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabDeviceCriteria As System.Windows.Forms.TabPage
    Friend WithEvents tabDeviceDisplay As System.Windows.Forms.TabPage
    Friend WithEvents radValue As System.Windows.Forms.RadioButton
    Friend WithEvents radStatus As System.Windows.Forms.RadioButton
    Friend WithEvents lblFormat1 As System.Windows.Forms.Label
    Friend WithEvents txtCriteria3 As System.Windows.Forms.TextBox
    Friend WithEvents lblFormat3 As System.Windows.Forms.Label
    Friend WithEvents txtCriteria2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFormat2 As System.Windows.Forms.Label
    Friend WithEvents txtCriteria1 As System.Windows.Forms.TextBox
    Friend WithEvents lstStatusValue As System.Windows.Forms.ListBox
    Friend WithEvents txtDisplay3 As System.Windows.Forms.TextBox
    Friend WithEvents lbl2Format3 As System.Windows.Forms.Label
    Friend WithEvents txtDisplay2 As System.Windows.Forms.TextBox
    Friend WithEvents lbl2Format2 As System.Windows.Forms.Label
    Friend WithEvents txtDisplay1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl2Format1 As System.Windows.Forms.Label
    Friend WithEvents webDisplayLine As System.Windows.Forms.WebBrowser
    Friend WithEvents lblDisplayLine As System.Windows.Forms.Label
    Friend WithEvents txtHsStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnReconnect As System.Windows.Forms.Button
    Friend WithEvents txtHsPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtHsUserid As System.Windows.Forms.TextBox
    Friend WithEvents txtHsComputer As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtHsURL As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tabOptions = New TabControl()
        Me.tabGeneral = New TabPage()
        Me.tabSelectDevices = New TabPage()
        Me.tabSelectEvents = New TabPage()
        Me.TabCriteria = New TabPage()
        Me.tabSort = New TabPage()
        Me.TabLinks = New TabPage()
        Me.TabLog = New TabPage()
        Me.TabProfiles = New TabPage()
        Me.tabUtilities = New TabPage()
        Me.Label6 = New Label()
        Me.txtHsComputer = New TextBox()
        Me.Label7 = New Label()
        Me.txtHsUserid = New TextBox()
        Me.Label8 = New Label()
        Me.txtHsPassword = New TextBox()
        Me.btnReconnect = New Button()
        Me.Label20 = New Label()
        Me.txtHsURL = New TextBox()
        Me.btnSaveURL = New Button()
        Me.chkMonitorConnection = New CheckBox()
        Me.lblMonitorConnection = New Label()
        Me.txtMonitorConnection = New TextBox()
        Me.btnSaveMonitorConnection = New Button()
        Me.chkAlertOnTop = New CheckBox()
        Me.chkDisplay16x16 = New CheckBox()
        Me.chkSs = New CheckBox()
        Me.pnlSs = New Panel()
        Me.Label25 = New Label()
        Me.cboSsStart = New ComboBox()
        Me.Label26 = New Label()
        Me.cboSsStop = New ComboBox()
        Me.Label1 = New Label()
        Me.chklstLocations = New CheckedListBox()
        Me.Label2 = New Label()
        Me.cboLocations = New ComboBox()
        Me.Label3 = New Label()
        Me.chklstDevices = New CheckedListBox()
        Me.btnRefreshDeviceList = New Button()
        Me.Label4 = New Label()
        Me.chkListEvents = New CheckedListBox()
        Me.Label10 = New Label()
        Me.cboDisplayLocation = New ComboBox()
        Me.Label11 = New Label()
        Me.cboDisplayDevice = New ComboBox()
        Me.TabControl1 = New TabControl()
        Me.tabDeviceCriteria = New TabPage()
        Me.tabDeviceDisplay = New TabPage()
        Me.Label12 = New Label()
        Me.txtLocation = New TextBox()
        Me.Label13 = New Label()
        Me.txtLocation2 = New TextBox()
        Me.Label14 = New Label()
        Me.txtName = New TextBox()
        Me.Label15 = New Label()
        Me.txtStatusNumber = New TextBox()
        Me.Label16 = New Label()
        Me.txtStatusText = New TextBox()
        Me.Label17 = New Label()
        Me.txtValueNumber = New TextBox()
        Me.Label28 = New Label()
        Me.txtValueNumber00 = New TextBox()
        Me.Label18 = New Label()
        Me.txtValueText = New TextBox()
        Me.Label19 = New Label()
        Me.txtDeviceString = New TextBox()
        Me.Label21 = New Label()
        Me.txtText = New TextBox()
        Me.Label22 = New Label()
        Me.txtHsStatus = New TextBox()
        Me.Label23 = New Label()
        Me.webI0 = New WebBrowser()
        Me.webI1 = New WebBrowser()
        Me.webI2 = New WebBrowser()
        Me.webI3 = New WebBrowser()
        Me.webI4 = New WebBrowser()
        Me.webI5 = New WebBrowser()
        Me.webI6 = New WebBrowser()
        Me.webI7 = New WebBrowser()
        Me.webI8 = New WebBrowser()
        Me.webI9 = New WebBrowser()
        Me.radStatus = New RadioButton()
        Me.radValue = New RadioButton()
        Me.lblFormat1 = New Label()
        Me.txtCriteria1 = New TextBox()
        Me.lblFormat2 = New Label()
        Me.txtCriteria2 = New TextBox()
        Me.lblFormat3 = New Label()
        Me.txtCriteria3 = New TextBox()
        Me.Label9 = New Label()
        Me.lstStatusValue = New ListBox()
        Me.lbl2Format1 = New Label()
        Me.txtDisplay1 = New TextBox()
        Me.btnShow1 = New Button()
        Me.lbl2Format2 = New Label()
        Me.txtDisplay2 = New TextBox()
        Me.btnShow2 = New Button()
        Me.lbl2Format3 = New Label()
        Me.txtDisplay3 = New TextBox()
        Me.btnShow3 = New Button()
        Me.lblDisplayLine = New Label()
        Me.webDisplayLine = New WebBrowser()
        Me.chkUseSmallImages = New CheckBox()
        Me.chkAlerts = New CheckBox()
        Me.btnReplicate = New Button()
        Me.Label27 = New Label()
        Me.lstSortDevices = New ListBox()
        Me.picUp = New PictureBox()
        Me.picDown = New PictureBox()
        Me.Label29 = New Label()
        Me.Label30 = New Label()
        Me.txtLinkDisplay1 = New TextBox()
        Me.txtLinkLink1 = New TextBox()
        Me.txtLinkDisplay2 = New TextBox()
        Me.txtLinkLink2 = New TextBox()
        Me.txtLinkDisplay3 = New TextBox()
        Me.txtLinkLink3 = New TextBox()
        Me.txtLinkDisplay4 = New TextBox()
        Me.txtLinkLink4 = New TextBox()
        Me.txtLinkdisplay5 = New TextBox()
        Me.txtLinkLink5 = New TextBox()
        Me.txtLinkDisplay6 = New TextBox()
        Me.txtLinkLink6 = New TextBox()
        Me.txtLinkDisplay7 = New TextBox()
        Me.txtLinkLink7 = New TextBox()
        Me.txtLinkDisplay8 = New TextBox()
        Me.txtLinkLink8 = New TextBox()
        Me.txtLinkDisplay9 = New TextBox()
        Me.txtLinkLink9 = New TextBox()
        Me.txtLinkDisplay10 = New TextBox()
        Me.txtLinkLink10 = New TextBox()
        Me.btnSaveLinks = New Button()
        Me.Label32 = New Label()
        Me.Label43 = New Label()
        Me.txtLog11 = New TextBox()
        Me.txtLog12 = New TextBox()
        Me.txtLog13 = New TextBox()
        Me.txtLog14 = New TextBox()
        Me.Label44 = New Label()
        Me.txtLog21 = New TextBox()
        Me.txtLog22 = New TextBox()
        Me.txtLog23 = New TextBox()
        Me.txtLog24 = New TextBox()
        Me.Label45 = New Label()
        Me.txtLog31 = New TextBox()
        Me.txtLog32 = New TextBox()
        Me.txtLog33 = New TextBox()
        Me.txtLog34 = New TextBox()
        Me.Label46 = New Label()
        Me.txtLog41 = New TextBox()
        Me.txtLog42 = New TextBox()
        Me.txtLog43 = New TextBox()
        Me.txtLog44 = New TextBox()
        Me.chkShowLog = New CheckBox()
        Me.btnSaveLogSelection = New Button()
        Me.Label85 = New Label()
        Me.lstProfiles = New ListBox()
        Me.Label86 = New Label()
        Me.txtProfileName = New TextBox()
        Me.btnSaveProfile = New Button()
        Me.btnRestoreProfile = New Button()
        Me.lblSaving = New Label()
        Me.Label88 = New Label()
        Me.cboDestination = New ComboBox()
        Me.Label89 = New Label()
        Me.txtNewText = New TextBox()
        Me.radCriteriaStatus = New RadioButton()
        Me.radCriteriaValue = New RadioButton()
        Me.btnChangeAllDevices = New Button()
        Me.tmrSort = New Timer(Me.components)
        Me.tabOptions.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabSelectDevices.SuspendLayout()
        Me.tabSelectEvents.SuspendLayout()
        Me.TabCriteria.SuspendLayout()
        Me.tabSort.SuspendLayout()
        Me.TabLinks.SuspendLayout()
        Me.TabLog.SuspendLayout()
        Me.TabProfiles.SuspendLayout()
        Me.tabUtilities.SuspendLayout()
        Me.pnlSs.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabDeviceCriteria.SuspendLayout()
        Me.tabDeviceDisplay.SuspendLayout()
        CType(Me.picUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'tabOptions
        Me.tabOptions.Controls.AddRange(New Control() {Me.tabGeneral, Me.tabSelectDevices, Me.tabSelectEvents, Me.TabCriteria, Me.tabSort, Me.TabLinks, Me.TabLog, Me.TabProfiles, Me.tabUtilities})
        Me.tabOptions.Location = New Point(4, 4)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Size = New Size(512, 412)
        'tabGeneral
        Me.tabGeneral.Controls.AddRange(New Control() {Me.Label6, Me.txtHsComputer, Me.Label7, Me.txtHsUserid, Me.Label8, Me.txtHsPassword, Me.btnReconnect, Me.Label20, Me.txtHsURL, Me.btnSaveURL, Me.chkMonitorConnection, Me.lblMonitorConnection, Me.txtMonitorConnection, Me.btnSaveMonitorConnection, Me.chkAlertOnTop, Me.chkDisplay16x16, Me.chkSs, Me.pnlSs})
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Text = "General"
        'tabSelectDevices
        Me.tabSelectDevices.Controls.AddRange(New Control() {Me.Label1, Me.chklstLocations, Me.Label2, Me.cboLocations, Me.Label3, Me.chklstDevices, Me.btnRefreshDeviceList})
        Me.tabSelectDevices.Name = "tabSelectDevices"
        Me.tabSelectDevices.Text = "Select Devices"
        'tabSelectEvents
        Me.tabSelectEvents.Controls.AddRange(New Control() {Me.Label4, Me.chkListEvents})
        Me.tabSelectEvents.Name = "tabSelectEvents"
        Me.tabSelectEvents.Text = "Select Events"
        'TabCriteria
        Me.TabCriteria.Controls.AddRange(New Control() {Me.Label10, Me.cboDisplayLocation, Me.Label11, Me.cboDisplayDevice, Me.TabControl1})
        Me.TabCriteria.Name = "TabCriteria"
        Me.TabCriteria.Text = "Devices"
        'tabSort
        Me.tabSort.Controls.AddRange(New Control() {Me.Label27, Me.lstSortDevices, Me.picUp, Me.picDown})
        Me.tabSort.Name = "tabSort"
        Me.tabSort.Text = "Sort"
        'TabLinks
        Me.TabLinks.Controls.AddRange(New Control() {Me.Label29, Me.Label30, Me.txtLinkDisplay1, Me.txtLinkLink1, Me.txtLinkDisplay2, Me.txtLinkLink2, Me.txtLinkDisplay3, Me.txtLinkLink3, Me.txtLinkDisplay4, Me.txtLinkLink4, Me.txtLinkdisplay5, Me.txtLinkLink5, Me.txtLinkDisplay6, Me.txtLinkLink6, Me.txtLinkDisplay7, Me.txtLinkLink7, Me.txtLinkDisplay8, Me.txtLinkLink8, Me.txtLinkDisplay9, Me.txtLinkLink9, Me.txtLinkDisplay10, Me.txtLinkLink10, Me.btnSaveLinks})
        Me.TabLinks.Name = "TabLinks"
        Me.TabLinks.Text = "Links"
        'TabLog
        Me.TabLog.Controls.AddRange(New Control() {Me.Label32, Me.Label43, Me.txtLog11, Me.txtLog12, Me.txtLog13, Me.txtLog14, Me.Label44, Me.txtLog21, Me.txtLog22, Me.txtLog23, Me.txtLog24, Me.Label45, Me.txtLog31, Me.txtLog32, Me.txtLog33, Me.txtLog34, Me.Label46, Me.txtLog41, Me.txtLog42, Me.txtLog43, Me.txtLog44, Me.chkShowLog, Me.btnSaveLogSelection})
        Me.TabLog.Name = "TabLog"
        Me.TabLog.Text = "Log"
        'TabProfiles
        Me.TabProfiles.Controls.AddRange(New Control() {Me.Label85, Me.lstProfiles, Me.Label86, Me.txtProfileName, Me.btnSaveProfile, Me.btnRestoreProfile, Me.lblSaving})
        Me.TabProfiles.Name = "TabProfiles"
        Me.TabProfiles.Text = "Profiles"
        'tabUtilities
        Me.tabUtilities.Controls.AddRange(New Control() {Me.Label88, Me.cboDestination, Me.Label89, Me.txtNewText, Me.radCriteriaStatus, Me.radCriteriaValue, Me.btnChangeAllDevices})
        Me.tabUtilities.Name = "tabUtilities"
        Me.tabUtilities.Text = "Utilities"
        'Label6
        Me.Label6.AutoSize = True
        Me.Label6.Location = New Point(8, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "HS Computer"
        'txtHsComputer
        Me.txtHsComputer.Location = New Point(110, 8)
        Me.txtHsComputer.Name = "txtHsComputer"
        Me.txtHsComputer.Size = New Size(180, 20)
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New Point(8, 37)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "User"
        'txtHsUserid
        Me.txtHsUserid.Location = New Point(110, 34)
        Me.txtHsUserid.Name = "txtHsUserid"
        Me.txtHsUserid.Size = New Size(180, 20)
        'Label8
        Me.Label8.AutoSize = True
        Me.Label8.Location = New Point(8, 63)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Password"
        'txtHsPassword
        Me.txtHsPassword.Location = New Point(110, 60)
        Me.txtHsPassword.Name = "txtHsPassword"
        Me.txtHsPassword.Size = New Size(180, 20)
        Me.txtHsPassword.PasswordChar = "*"c
        'btnReconnect
        Me.btnReconnect.Location = New Point(300, 58)
        Me.btnReconnect.Name = "btnReconnect"
        Me.btnReconnect.Size = New Size(90, 23)
        Me.btnReconnect.Text = "Reconnect"
        'Label20
        Me.Label20.AutoSize = True
        Me.Label20.Location = New Point(8, 97)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "HS URL"
        'txtHsURL
        Me.txtHsURL.Location = New Point(110, 94)
        Me.txtHsURL.Name = "txtHsURL"
        Me.txtHsURL.Size = New Size(280, 20)
        'btnSaveURL
        Me.btnSaveURL.Location = New Point(400, 92)
        Me.btnSaveURL.Name = "btnSaveURL"
        Me.btnSaveURL.Size = New Size(90, 23)
        Me.btnSaveURL.Text = "Save URL"
        'chkMonitorConnection
        Me.chkMonitorConnection.AutoSize = True
        Me.chkMonitorConnection.Location = New Point(8, 128)
        Me.chkMonitorConnection.Name = "chkMonitorConnection"
        Me.chkMonitorConnection.Text = "Monitor connection"
        'lblMonitorConnection
        Me.lblMonitorConnection.AutoSize = True
        Me.lblMonitorConnection.Location = New Point(160, 129)
        Me.lblMonitorConnection.Name = "lblMonitorConnection"
        Me.lblMonitorConnection.Text = "Device code"
        'txtMonitorConnection
        Me.txtMonitorConnection.Location = New Point(240, 126)
        Me.txtMonitorConnection.Name = "txtMonitorConnection"
        Me.txtMonitorConnection.Size = New Size(60, 20)
        'btnSaveMonitorConnection
        Me.btnSaveMonitorConnection.Location = New Point(310, 124)
        Me.btnSaveMonitorConnection.Name = "btnSaveMonitorConnection"
        Me.btnSaveMonitorConnection.Size = New Size(80, 23)
        Me.btnSaveMonitorConnection.Text = "Save"
        'chkAlertOnTop
        Me.chkAlertOnTop.AutoSize = True
        Me.chkAlertOnTop.Location = New Point(8, 160)
        Me.chkAlertOnTop.Name = "chkAlertOnTop"
        Me.chkAlertOnTop.Text = "Bring the gadget on top when an alert shows"
        'chkDisplay16x16
        Me.chkDisplay16x16.AutoSize = True
        Me.chkDisplay16x16.Location = New Point(8, 185)
        Me.chkDisplay16x16.Name = "chkDisplay16x16"
        Me.chkDisplay16x16.Text = "Display images at 16x16"
        'chkSs
        Me.chkSs.AutoSize = True
        Me.chkSs.Location = New Point(8, 215)
        Me.chkSs.Name = "chkSs"
        Me.chkSs.Text = "Trigger events when the screen saver starts and stops"
        'pnlSs
        Me.pnlSs.Controls.AddRange(New Control() {Me.Label25, Me.cboSsStart, Me.Label26, Me.cboSsStop})
        Me.pnlSs.Location = New Point(8, 238)
        Me.pnlSs.Name = "pnlSs"
        Me.pnlSs.Size = New Size(480, 60)
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New Point(0, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "Start event"
        'cboSsStart
        Me.cboSsStart.Location = New Point(90, 3)
        Me.cboSsStart.Name = "cboSsStart"
        Me.cboSsStart.Size = New Size(300, 21)
        Me.cboSsStart.DropDownStyle = ComboBoxStyle.DropDownList
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Location = New Point(0, 33)
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "Stop event"
        'cboSsStop
        Me.cboSsStop.Location = New Point(90, 30)
        Me.cboSsStop.Name = "cboSsStop"
        Me.cboSsStop.Size = New Size(300, 21)
        Me.cboSsStop.DropDownStyle = ComboBoxStyle.DropDownList
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Locations shown"
        'chklstLocations
        Me.chklstLocations.Location = New Point(8, 24)
        Me.chklstLocations.Name = "chklstLocations"
        Me.chklstLocations.Size = New Size(200, 319)
        Me.chklstLocations.CheckOnClick = True
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New Point(220, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Location"
        'cboLocations
        Me.cboLocations.Location = New Point(220, 24)
        Me.cboLocations.Name = "cboLocations"
        Me.cboLocations.Size = New Size(270, 21)
        Me.cboLocations.DropDownStyle = ComboBoxStyle.DropDownList
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New Point(220, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Devices shown"
        'chklstDevices
        Me.chklstDevices.Location = New Point(220, 68)
        Me.chklstDevices.Name = "chklstDevices"
        Me.chklstDevices.Size = New Size(270, 274)
        Me.chklstDevices.CheckOnClick = True
        'btnRefreshDeviceList
        Me.btnRefreshDeviceList.Location = New Point(8, 352)
        Me.btnRefreshDeviceList.Name = "btnRefreshDeviceList"
        Me.btnRefreshDeviceList.Size = New Size(200, 23)
        Me.btnRefreshDeviceList.Text = "Retrieve HS Devices/Events"
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New Point(8, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Events listed in the Events window"
        'chkListEvents
        Me.chkListEvents.Location = New Point(8, 24)
        Me.chkListEvents.Name = "chkListEvents"
        Me.chkListEvents.Size = New Size(486, 349)
        Me.chkListEvents.CheckOnClick = True
        'Label10
        Me.Label10.AutoSize = True
        Me.Label10.Location = New Point(6, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Location"
        'cboDisplayLocation
        Me.cboDisplayLocation.Location = New Point(60, 6)
        Me.cboDisplayLocation.Name = "cboDisplayLocation"
        Me.cboDisplayLocation.Size = New Size(170, 21)
        Me.cboDisplayLocation.DropDownStyle = ComboBoxStyle.DropDownList
        'Label11
        Me.Label11.AutoSize = True
        Me.Label11.Location = New Point(240, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Device"
        'cboDisplayDevice
        Me.cboDisplayDevice.Location = New Point(290, 6)
        Me.cboDisplayDevice.Name = "cboDisplayDevice"
        Me.cboDisplayDevice.Size = New Size(205, 21)
        Me.cboDisplayDevice.DropDownStyle = ComboBoxStyle.DropDownList
        'TabControl1
        Me.TabControl1.Controls.AddRange(New Control() {Me.tabDeviceCriteria, Me.tabDeviceDisplay})
        Me.TabControl1.Location = New Point(4, 33)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New Size(496, 348)
        'tabDeviceCriteria
        Me.tabDeviceCriteria.Controls.AddRange(New Control() {Me.Label12, Me.txtLocation, Me.Label13, Me.txtLocation2, Me.Label14, Me.txtName, Me.Label15, Me.txtStatusNumber, Me.Label16, Me.txtStatusText, Me.Label17, Me.txtValueNumber, Me.Label28, Me.txtValueNumber00, Me.Label18, Me.txtValueText, Me.Label19, Me.txtDeviceString, Me.Label21, Me.txtText, Me.Label22, Me.txtHsStatus, Me.Label23, Me.webI0, Me.webI1, Me.webI2, Me.webI3, Me.webI4, Me.webI5, Me.webI6, Me.webI7, Me.webI8, Me.webI9, Me.radStatus, Me.radValue, Me.lblFormat1, Me.txtCriteria1, Me.lblFormat2, Me.txtCriteria2, Me.lblFormat3, Me.txtCriteria3, Me.Label9, Me.lstStatusValue})
        Me.tabDeviceCriteria.Name = "tabDeviceCriteria"
        Me.tabDeviceCriteria.Text = "Criteria and Status"
        'tabDeviceDisplay
        Me.tabDeviceDisplay.Controls.AddRange(New Control() {Me.lbl2Format1, Me.txtDisplay1, Me.btnShow1, Me.lbl2Format2, Me.txtDisplay2, Me.btnShow2, Me.lbl2Format3, Me.txtDisplay3, Me.btnShow3, Me.lblDisplayLine, Me.webDisplayLine, Me.chkUseSmallImages, Me.chkAlerts, Me.btnReplicate})
        Me.tabDeviceDisplay.Name = "tabDeviceDisplay"
        Me.tabDeviceDisplay.Text = "Display"
        'Label12
        Me.Label12.AutoSize = True
        Me.Label12.Location = New Point(6, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Location"
        'txtLocation
        Me.txtLocation.Location = New Point(90, 6)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New Size(145, 20)
        Me.txtLocation.ReadOnly = True
        'Label13
        Me.Label13.AutoSize = True
        Me.Label13.Location = New Point(6, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Location 2"
        'txtLocation2
        Me.txtLocation2.Location = New Point(90, 30)
        Me.txtLocation2.Name = "txtLocation2"
        Me.txtLocation2.Size = New Size(145, 20)
        Me.txtLocation2.ReadOnly = True
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.Location = New Point(6, 57)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Name"
        'txtName
        Me.txtName.Location = New Point(90, 54)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New Size(145, 20)
        Me.txtName.ReadOnly = True
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Location = New Point(6, 81)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Status"
        'txtStatusNumber
        Me.txtStatusNumber.Location = New Point(90, 78)
        Me.txtStatusNumber.Name = "txtStatusNumber"
        Me.txtStatusNumber.Size = New Size(145, 20)
        Me.txtStatusNumber.ReadOnly = True
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New Point(6, 105)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Status word"
        'txtStatusText
        Me.txtStatusText.Location = New Point(90, 102)
        Me.txtStatusText.Name = "txtStatusText"
        Me.txtStatusText.Size = New Size(145, 20)
        Me.txtStatusText.ReadOnly = True
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New Point(6, 129)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Value"
        'txtValueNumber
        Me.txtValueNumber.Location = New Point(90, 126)
        Me.txtValueNumber.Name = "txtValueNumber"
        Me.txtValueNumber.Size = New Size(145, 20)
        Me.txtValueNumber.ReadOnly = True
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New Point(6, 153)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Value / 100"
        'txtValueNumber00
        Me.txtValueNumber00.Location = New Point(90, 150)
        Me.txtValueNumber00.Name = "txtValueNumber00"
        Me.txtValueNumber00.Size = New Size(145, 20)
        Me.txtValueNumber00.ReadOnly = True
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Location = New Point(6, 177)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Value label"
        'txtValueText
        Me.txtValueText.Location = New Point(90, 174)
        Me.txtValueText.Name = "txtValueText"
        Me.txtValueText.Size = New Size(145, 20)
        Me.txtValueText.ReadOnly = True
        'Label19
        Me.Label19.AutoSize = True
        Me.Label19.Location = New Point(6, 201)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "Device string"
        'txtDeviceString
        Me.txtDeviceString.Location = New Point(90, 198)
        Me.txtDeviceString.Name = "txtDeviceString"
        Me.txtDeviceString.Size = New Size(145, 20)
        Me.txtDeviceString.ReadOnly = True
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New Point(6, 225)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "String text"
        'txtText
        Me.txtText.Location = New Point(90, 222)
        Me.txtText.Name = "txtText"
        Me.txtText.Size = New Size(145, 20)
        Me.txtText.ReadOnly = True
        'Label22
        Me.Label22.AutoSize = True
        Me.Label22.Location = New Point(6, 249)
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "CAPI status"
        'txtHsStatus
        Me.txtHsStatus.Location = New Point(90, 246)
        Me.txtHsStatus.Name = "txtHsStatus"
        Me.txtHsStatus.Size = New Size(145, 20)
        Me.txtHsStatus.ReadOnly = True
        'Label23
        Me.Label23.AutoSize = True
        Me.Label23.Location = New Point(6, 274)
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "Images"
        'webI0
        Me.webI0.Location = New Point(90, 270)
        Me.webI0.Name = "webI0"
        Me.webI0.Size = New Size(24, 24)
        Me.webI0.ScrollBarsEnabled = False
        'webI1
        Me.webI1.Location = New Point(116, 270)
        Me.webI1.Name = "webI1"
        Me.webI1.Size = New Size(24, 24)
        Me.webI1.ScrollBarsEnabled = False
        'webI2
        Me.webI2.Location = New Point(142, 270)
        Me.webI2.Name = "webI2"
        Me.webI2.Size = New Size(24, 24)
        Me.webI2.ScrollBarsEnabled = False
        'webI3
        Me.webI3.Location = New Point(168, 270)
        Me.webI3.Name = "webI3"
        Me.webI3.Size = New Size(24, 24)
        Me.webI3.ScrollBarsEnabled = False
        'webI4
        Me.webI4.Location = New Point(194, 270)
        Me.webI4.Name = "webI4"
        Me.webI4.Size = New Size(24, 24)
        Me.webI4.ScrollBarsEnabled = False
        'webI5
        Me.webI5.Location = New Point(220, 270)
        Me.webI5.Name = "webI5"
        Me.webI5.Size = New Size(24, 24)
        Me.webI5.ScrollBarsEnabled = False
        'webI6
        Me.webI6.Location = New Point(246, 270)
        Me.webI6.Name = "webI6"
        Me.webI6.Size = New Size(24, 24)
        Me.webI6.ScrollBarsEnabled = False
        'webI7
        Me.webI7.Location = New Point(272, 270)
        Me.webI7.Name = "webI7"
        Me.webI7.Size = New Size(24, 24)
        Me.webI7.ScrollBarsEnabled = False
        'webI8
        Me.webI8.Location = New Point(298, 270)
        Me.webI8.Name = "webI8"
        Me.webI8.Size = New Size(24, 24)
        Me.webI8.ScrollBarsEnabled = False
        'webI9
        Me.webI9.Location = New Point(324, 270)
        Me.webI9.Name = "webI9"
        Me.webI9.Size = New Size(24, 24)
        Me.webI9.ScrollBarsEnabled = False
        'radStatus
        Me.radStatus.AutoSize = True
        Me.radStatus.Location = New Point(245, 6)
        Me.radStatus.Name = "radStatus"
        Me.radStatus.Text = "Criteria on status"
        'radValue
        Me.radValue.AutoSize = True
        Me.radValue.Location = New Point(365, 6)
        Me.radValue.Name = "radValue"
        Me.radValue.Text = "Criteria on value"
        'lblFormat1
        Me.lblFormat1.AutoSize = True
        Me.lblFormat1.Location = New Point(245, 33)
        Me.lblFormat1.Name = "lblFormat1"
        Me.lblFormat1.Text = "Format 1 if"
        'txtCriteria1
        Me.txtCriteria1.Location = New Point(320, 30)
        Me.txtCriteria1.Name = "txtCriteria1"
        Me.txtCriteria1.Size = New Size(160, 20)
        'lblFormat2
        Me.lblFormat2.AutoSize = True
        Me.lblFormat2.Location = New Point(245, 57)
        Me.lblFormat2.Name = "lblFormat2"
        Me.lblFormat2.Text = "Format 2 if"
        'txtCriteria2
        Me.txtCriteria2.Location = New Point(320, 54)
        Me.txtCriteria2.Name = "txtCriteria2"
        Me.txtCriteria2.Size = New Size(160, 20)
        'lblFormat3
        Me.lblFormat3.AutoSize = True
        Me.lblFormat3.Location = New Point(245, 81)
        Me.lblFormat3.Name = "lblFormat3"
        Me.lblFormat3.Text = "Format 3 if"
        'txtCriteria3
        Me.txtCriteria3.Location = New Point(320, 78)
        Me.txtCriteria3.Name = "txtCriteria3"
        Me.txtCriteria3.Size = New Size(160, 20)
        'Label9
        Me.Label9.AutoSize = True
        Me.Label9.Location = New Point(245, 108)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Value labels"
        'lstStatusValue
        Me.lstStatusValue.Location = New Point(245, 124)
        Me.lstStatusValue.Name = "lstStatusValue"
        Me.lstStatusValue.Size = New Size(235, 134)
        'lbl2Format1
        Me.lbl2Format1.AutoSize = True
        Me.lbl2Format1.Location = New Point(6, 9)
        Me.lbl2Format1.Name = "lbl2Format1"
        Me.lbl2Format1.Text = "Format 1"
        'txtDisplay1
        Me.txtDisplay1.Location = New Point(70, 6)
        Me.txtDisplay1.Name = "txtDisplay1"
        Me.txtDisplay1.Size = New Size(330, 20)
        'btnShow1
        Me.btnShow1.Location = New Point(408, 4)
        Me.btnShow1.Name = "btnShow1"
        Me.btnShow1.Size = New Size(70, 23)
        Me.btnShow1.Text = "Show 1"
        'lbl2Format2
        Me.lbl2Format2.AutoSize = True
        Me.lbl2Format2.Location = New Point(6, 39)
        Me.lbl2Format2.Name = "lbl2Format2"
        Me.lbl2Format2.Text = "Format 2"
        'txtDisplay2
        Me.txtDisplay2.Location = New Point(70, 36)
        Me.txtDisplay2.Name = "txtDisplay2"
        Me.txtDisplay2.Size = New Size(330, 20)
        'btnShow2
        Me.btnShow2.Location = New Point(408, 34)
        Me.btnShow2.Name = "btnShow2"
        Me.btnShow2.Size = New Size(70, 23)
        Me.btnShow2.Text = "Show 2"
        'lbl2Format3
        Me.lbl2Format3.AutoSize = True
        Me.lbl2Format3.Location = New Point(6, 69)
        Me.lbl2Format3.Name = "lbl2Format3"
        Me.lbl2Format3.Text = "Format 3"
        'txtDisplay3
        Me.txtDisplay3.Location = New Point(70, 66)
        Me.txtDisplay3.Name = "txtDisplay3"
        Me.txtDisplay3.Size = New Size(330, 20)
        'btnShow3
        Me.btnShow3.Location = New Point(408, 64)
        Me.btnShow3.Name = "btnShow3"
        Me.btnShow3.Size = New Size(70, 23)
        Me.btnShow3.Text = "Show 3"
        'lblDisplayLine
        Me.lblDisplayLine.AutoSize = True
        Me.lblDisplayLine.Location = New Point(6, 100)
        Me.lblDisplayLine.Name = "lblDisplayLine"
        Me.lblDisplayLine.Text = "Preview"
        'webDisplayLine
        Me.webDisplayLine.Location = New Point(6, 116)
        Me.webDisplayLine.Name = "webDisplayLine"
        Me.webDisplayLine.Size = New Size(476, 40)
        Me.webDisplayLine.ScrollBarsEnabled = False
        Me.webDisplayLine.ScriptErrorsSuppressed = True
        'chkUseSmallImages
        Me.chkUseSmallImages.AutoSize = True
        Me.chkUseSmallImages.Location = New Point(6, 170)
        Me.chkUseSmallImages.Name = "chkUseSmallImages"
        Me.chkUseSmallImages.Text = "Small images"
        'chkAlerts
        Me.chkAlerts.AutoSize = True
        Me.chkAlerts.Location = New Point(150, 170)
        Me.chkAlerts.Name = "chkAlerts"
        Me.chkAlerts.Text = "Alerts"
        'btnReplicate
        Me.btnReplicate.Location = New Point(6, 200)
        Me.btnReplicate.Name = "btnReplicate"
        Me.btnReplicate.Size = New Size(220, 23)
        Me.btnReplicate.Text = "Copy these settings to all devices"
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Location = New Point(8, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Select a device, then press or hold the upper box to move it up, the lower to move it down"
        'lstSortDevices
        Me.lstSortDevices.Location = New Point(8, 24)
        Me.lstSortDevices.Name = "lstSortDevices"
        Me.lstSortDevices.Size = New Size(440, 342)
        'picUp
        Me.picUp.Location = New Point(460, 120)
        Me.picUp.Name = "picUp"
        Me.picUp.Size = New Size(24, 24)
        Me.picUp.BorderStyle = BorderStyle.FixedSingle
        'picDown
        Me.picDown.Location = New Point(460, 160)
        Me.picDown.Name = "picDown"
        Me.picDown.Size = New Size(24, 24)
        Me.picDown.BorderStyle = BorderStyle.FixedSingle
        'Label29
        Me.Label29.AutoSize = True
        Me.Label29.Location = New Point(8, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Text = "Display text"
        'Label30
        Me.Label30.AutoSize = True
        Me.Label30.Location = New Point(170, 8)
        Me.Label30.Name = "Label30"
        Me.Label30.Text = "Link (relative to the HS URL, or http://...)"
        'txtLinkDisplay1
        Me.txtLinkDisplay1.Location = New Point(8, 24)
        Me.txtLinkDisplay1.Name = "txtLinkDisplay1"
        Me.txtLinkDisplay1.Size = New Size(150, 20)
        'txtLinkLink1
        Me.txtLinkLink1.Location = New Point(170, 24)
        Me.txtLinkLink1.Name = "txtLinkLink1"
        Me.txtLinkLink1.Size = New Size(320, 20)
        'txtLinkDisplay2
        Me.txtLinkDisplay2.Location = New Point(8, 52)
        Me.txtLinkDisplay2.Name = "txtLinkDisplay2"
        Me.txtLinkDisplay2.Size = New Size(150, 20)
        'txtLinkLink2
        Me.txtLinkLink2.Location = New Point(170, 52)
        Me.txtLinkLink2.Name = "txtLinkLink2"
        Me.txtLinkLink2.Size = New Size(320, 20)
        'txtLinkDisplay3
        Me.txtLinkDisplay3.Location = New Point(8, 80)
        Me.txtLinkDisplay3.Name = "txtLinkDisplay3"
        Me.txtLinkDisplay3.Size = New Size(150, 20)
        'txtLinkLink3
        Me.txtLinkLink3.Location = New Point(170, 80)
        Me.txtLinkLink3.Name = "txtLinkLink3"
        Me.txtLinkLink3.Size = New Size(320, 20)
        'txtLinkDisplay4
        Me.txtLinkDisplay4.Location = New Point(8, 108)
        Me.txtLinkDisplay4.Name = "txtLinkDisplay4"
        Me.txtLinkDisplay4.Size = New Size(150, 20)
        'txtLinkLink4
        Me.txtLinkLink4.Location = New Point(170, 108)
        Me.txtLinkLink4.Name = "txtLinkLink4"
        Me.txtLinkLink4.Size = New Size(320, 20)
        'txtLinkdisplay5
        Me.txtLinkdisplay5.Location = New Point(8, 136)
        Me.txtLinkdisplay5.Name = "txtLinkdisplay5"
        Me.txtLinkdisplay5.Size = New Size(150, 20)
        'txtLinkLink5
        Me.txtLinkLink5.Location = New Point(170, 136)
        Me.txtLinkLink5.Name = "txtLinkLink5"
        Me.txtLinkLink5.Size = New Size(320, 20)
        'txtLinkDisplay6
        Me.txtLinkDisplay6.Location = New Point(8, 164)
        Me.txtLinkDisplay6.Name = "txtLinkDisplay6"
        Me.txtLinkDisplay6.Size = New Size(150, 20)
        'txtLinkLink6
        Me.txtLinkLink6.Location = New Point(170, 164)
        Me.txtLinkLink6.Name = "txtLinkLink6"
        Me.txtLinkLink6.Size = New Size(320, 20)
        'txtLinkDisplay7
        Me.txtLinkDisplay7.Location = New Point(8, 192)
        Me.txtLinkDisplay7.Name = "txtLinkDisplay7"
        Me.txtLinkDisplay7.Size = New Size(150, 20)
        'txtLinkLink7
        Me.txtLinkLink7.Location = New Point(170, 192)
        Me.txtLinkLink7.Name = "txtLinkLink7"
        Me.txtLinkLink7.Size = New Size(320, 20)
        'txtLinkDisplay8
        Me.txtLinkDisplay8.Location = New Point(8, 220)
        Me.txtLinkDisplay8.Name = "txtLinkDisplay8"
        Me.txtLinkDisplay8.Size = New Size(150, 20)
        'txtLinkLink8
        Me.txtLinkLink8.Location = New Point(170, 220)
        Me.txtLinkLink8.Name = "txtLinkLink8"
        Me.txtLinkLink8.Size = New Size(320, 20)
        'txtLinkDisplay9
        Me.txtLinkDisplay9.Location = New Point(8, 248)
        Me.txtLinkDisplay9.Name = "txtLinkDisplay9"
        Me.txtLinkDisplay9.Size = New Size(150, 20)
        'txtLinkLink9
        Me.txtLinkLink9.Location = New Point(170, 248)
        Me.txtLinkLink9.Name = "txtLinkLink9"
        Me.txtLinkLink9.Size = New Size(320, 20)
        'txtLinkDisplay10
        Me.txtLinkDisplay10.Location = New Point(8, 276)
        Me.txtLinkDisplay10.Name = "txtLinkDisplay10"
        Me.txtLinkDisplay10.Size = New Size(150, 20)
        'txtLinkLink10
        Me.txtLinkLink10.Location = New Point(170, 276)
        Me.txtLinkLink10.Name = "txtLinkLink10"
        Me.txtLinkLink10.Size = New Size(320, 20)
        'btnSaveLinks
        Me.btnSaveLinks.Location = New Point(8, 310)
        Me.btnSaveLinks.Name = "btnSaveLinks"
        Me.btnSaveLinks.Size = New Size(100, 23)
        Me.btnSaveLinks.Text = "Save Links"
        'Label32
        Me.Label32.AutoSize = True
        Me.Label32.Location = New Point(8, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Text = "A log line matches a set when it contains all of the set's terms"
        'Label43
        Me.Label43.AutoSize = True
        Me.Label43.Location = New Point(8, 37)
        Me.Label43.Name = "Label43"
        Me.Label43.Text = "Set 1"
        'txtLog11
        Me.txtLog11.Location = New Point(60, 34)
        Me.txtLog11.Name = "txtLog11"
        Me.txtLog11.Size = New Size(100, 20)
        'txtLog12
        Me.txtLog12.Location = New Point(168, 34)
        Me.txtLog12.Name = "txtLog12"
        Me.txtLog12.Size = New Size(100, 20)
        'txtLog13
        Me.txtLog13.Location = New Point(276, 34)
        Me.txtLog13.Name = "txtLog13"
        Me.txtLog13.Size = New Size(100, 20)
        'txtLog14
        Me.txtLog14.Location = New Point(384, 34)
        Me.txtLog14.Name = "txtLog14"
        Me.txtLog14.Size = New Size(100, 20)
        'Label44
        Me.Label44.AutoSize = True
        Me.Label44.Location = New Point(8, 67)
        Me.Label44.Name = "Label44"
        Me.Label44.Text = "Set 2"
        'txtLog21
        Me.txtLog21.Location = New Point(60, 64)
        Me.txtLog21.Name = "txtLog21"
        Me.txtLog21.Size = New Size(100, 20)
        'txtLog22
        Me.txtLog22.Location = New Point(168, 64)
        Me.txtLog22.Name = "txtLog22"
        Me.txtLog22.Size = New Size(100, 20)
        'txtLog23
        Me.txtLog23.Location = New Point(276, 64)
        Me.txtLog23.Name = "txtLog23"
        Me.txtLog23.Size = New Size(100, 20)
        'txtLog24
        Me.txtLog24.Location = New Point(384, 64)
        Me.txtLog24.Name = "txtLog24"
        Me.txtLog24.Size = New Size(100, 20)
        'Label45
        Me.Label45.AutoSize = True
        Me.Label45.Location = New Point(8, 97)
        Me.Label45.Name = "Label45"
        Me.Label45.Text = "Set 3"
        'txtLog31
        Me.txtLog31.Location = New Point(60, 94)
        Me.txtLog31.Name = "txtLog31"
        Me.txtLog31.Size = New Size(100, 20)
        'txtLog32
        Me.txtLog32.Location = New Point(168, 94)
        Me.txtLog32.Name = "txtLog32"
        Me.txtLog32.Size = New Size(100, 20)
        'txtLog33
        Me.txtLog33.Location = New Point(276, 94)
        Me.txtLog33.Name = "txtLog33"
        Me.txtLog33.Size = New Size(100, 20)
        'txtLog34
        Me.txtLog34.Location = New Point(384, 94)
        Me.txtLog34.Name = "txtLog34"
        Me.txtLog34.Size = New Size(100, 20)
        'Label46
        Me.Label46.AutoSize = True
        Me.Label46.Location = New Point(8, 127)
        Me.Label46.Name = "Label46"
        Me.Label46.Text = "Set 4"
        'txtLog41
        Me.txtLog41.Location = New Point(60, 124)
        Me.txtLog41.Name = "txtLog41"
        Me.txtLog41.Size = New Size(100, 20)
        'txtLog42
        Me.txtLog42.Location = New Point(168, 124)
        Me.txtLog42.Name = "txtLog42"
        Me.txtLog42.Size = New Size(100, 20)
        'txtLog43
        Me.txtLog43.Location = New Point(276, 124)
        Me.txtLog43.Name = "txtLog43"
        Me.txtLog43.Size = New Size(100, 20)
        'txtLog44
        Me.txtLog44.Location = New Point(384, 124)
        Me.txtLog44.Name = "txtLog44"
        Me.txtLog44.Size = New Size(100, 20)
        'chkShowLog
        Me.chkShowLog.AutoSize = True
        Me.chkShowLog.Location = New Point(8, 160)
        Me.chkShowLog.Name = "chkShowLog"
        Me.chkShowLog.Text = "Show the log window on a match"
        'btnSaveLogSelection
        Me.btnSaveLogSelection.Location = New Point(8, 190)
        Me.btnSaveLogSelection.Name = "btnSaveLogSelection"
        Me.btnSaveLogSelection.Size = New Size(100, 23)
        Me.btnSaveLogSelection.Text = "Save"
        'Label85
        Me.Label85.AutoSize = True
        Me.Label85.Location = New Point(8, 8)
        Me.Label85.Name = "Label85"
        Me.Label85.Text = "Profiles"
        'lstProfiles
        Me.lstProfiles.Location = New Point(8, 24)
        Me.lstProfiles.Name = "lstProfiles"
        Me.lstProfiles.Size = New Size(250, 160)
        'Label86
        Me.Label86.AutoSize = True
        Me.Label86.Location = New Point(8, 195)
        Me.Label86.Name = "Label86"
        Me.Label86.Text = "Profile name"
        'txtProfileName
        Me.txtProfileName.Location = New Point(8, 211)
        Me.txtProfileName.Name = "txtProfileName"
        Me.txtProfileName.Size = New Size(250, 20)
        'btnSaveProfile
        Me.btnSaveProfile.Location = New Point(8, 240)
        Me.btnSaveProfile.Name = "btnSaveProfile"
        Me.btnSaveProfile.Size = New Size(150, 23)
        Me.btnSaveProfile.Text = "Save Current Options"
        'btnRestoreProfile
        Me.btnRestoreProfile.Location = New Point(168, 240)
        Me.btnRestoreProfile.Name = "btnRestoreProfile"
        Me.btnRestoreProfile.Size = New Size(90, 23)
        Me.btnRestoreProfile.Text = "Restore"
        'lblSaving
        Me.lblSaving.AutoSize = True
        Me.lblSaving.Location = New Point(8, 245)
        Me.lblSaving.Name = "lblSaving"
        Me.lblSaving.Text = "Saving ..."
        Me.lblSaving.Visible = False
        'Label88
        Me.Label88.AutoSize = True
        Me.Label88.Location = New Point(8, 8)
        Me.Label88.Name = "Label88"
        Me.Label88.Text = "Field to set on every device"
        'cboDestination
        Me.cboDestination.Location = New Point(8, 24)
        Me.cboDestination.Name = "cboDestination"
        Me.cboDestination.Size = New Size(250, 21)
        Me.cboDestination.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboDestination.Items.AddRange(New Object() {"Criteria 1", "Criteria 2", "Criteria 3", "Format 1", "Format 2", "Format 3", "Criteria based on"})
        'Label89
        Me.Label89.AutoSize = True
        Me.Label89.Location = New Point(8, 56)
        Me.Label89.Name = "Label89"
        Me.Label89.Text = "New value"
        'txtNewText
        Me.txtNewText.Location = New Point(8, 72)
        Me.txtNewText.Name = "txtNewText"
        Me.txtNewText.Size = New Size(400, 20)
        'radCriteriaStatus
        Me.radCriteriaStatus.AutoSize = True
        Me.radCriteriaStatus.Location = New Point(8, 72)
        Me.radCriteriaStatus.Name = "radCriteriaStatus"
        Me.radCriteriaStatus.Text = "Status"
        Me.radCriteriaStatus.Checked = True
        Me.radCriteriaStatus.Visible = False
        'radCriteriaValue
        Me.radCriteriaValue.AutoSize = True
        Me.radCriteriaValue.Location = New Point(100, 72)
        Me.radCriteriaValue.Name = "radCriteriaValue"
        Me.radCriteriaValue.Text = "Value"
        Me.radCriteriaValue.Visible = False
        'btnChangeAllDevices
        Me.btnChangeAllDevices.Location = New Point(8, 104)
        Me.btnChangeAllDevices.Name = "btnChangeAllDevices"
        Me.btnChangeAllDevices.Size = New Size(150, 23)
        Me.btnChangeAllDevices.Text = "Change All Devices"
        'tmrSort
        Me.tmrSort.Interval = 200
        'frmOptions
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(520, 420)
        Me.Controls.Add(Me.tabOptions)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Name = "frmOptions"
        Me.StartPosition = FormStartPosition.Manual
        Me.Text = "privaBex Options"
        Me.tabDeviceDisplay.ResumeLayout(False)
        Me.tabDeviceCriteria.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.pnlSs.ResumeLayout(False)
        Me.tabUtilities.ResumeLayout(False)
        Me.TabProfiles.ResumeLayout(False)
        Me.TabLog.ResumeLayout(False)
        Me.TabLinks.ResumeLayout(False)
        Me.tabSort.ResumeLayout(False)
        Me.TabCriteria.ResumeLayout(False)
        Me.tabSelectEvents.ResumeLayout(False)
        Me.tabSelectDevices.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabOptions.ResumeLayout(False)
        CType(Me.picUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
