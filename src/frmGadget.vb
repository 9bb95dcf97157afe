Option Explicit On
<System.Runtime.InteropServices.ComVisible(True), Security.Permissions.PermissionSet(Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public Class frmGadget


    Private Sub frmGadget_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Icons are chained left to right with 1 px gaps. With 16 px icons, picDevices lands at
        ' 18, picLog at 35, picEvents at 52, picOnTop at 69 and picBorder at 86.
        Me.picHS.Left = 1
        Me.picDevices.Left = Me.picHS.Right + 1
        Me.picLog.Left = Me.picDevices.Right + 1
        Me.picEvents.Left = Me.picLog.Right + 1

        Me.picOnTop.Left = Me.picEvents.Right + 1
        Me.picBorder.Left = Me.picOnTop.Right + 1

        ' Saved settings override the designer's TopMost and border style.
        Me.TopMost = My.Settings.OnTop
        If Me.TopMost Then
            Me.picOnTop.Image = My.Resources.OnTopYes
        Else
            Me.picOnTop.Image = My.Resources.OnTopNo
        End If

        If My.Settings.ShowBorder Then
            Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
            Me.picBorder.Image = My.Resources.BoarderYes
        Else
            Me.FormBorderStyle = FormBorderStyle.None
            Me.picBorder.Image = My.Resources.BoarderNo
        End If

        ' DeviceListWindow holds "Top,Left,Height,Width" in that order. Fewer than four parts
        ' throws IndexOutOfRangeException, and a non-numeric part fails the implicit conversion.
        Dim Coordinates() As String = My.Settings.DeviceListWindow.Split(",")
        Me.Top = Coordinates(0)
        Me.Left = Coordinates(1)
        Me.Height = Coordinates(2)
        Me.Width = Coordinates(3)

        Me.BackColor = ColorTranslator.FromHtml("#003399")
        Me.pnlDeviceList.BackColor = System.Drawing.Color.Green
        Me.pnlIcons.BackColor = ColorTranslator.FromHtml("#000000")
        Me.webDeviceList.BackColor = System.Drawing.Color.Orange
        Me.pnlDeviceList.Cursor = Cursors.Hand

        ' Runs after the saved size is applied so the list and icons fit the restored window.
        Me.PlaceControls()

        Dim Buf As String

        Buf = PageFrame("")

        If GadgetForm.webDeviceList.Document Is Nothing Then
            GadgetForm.webDeviceList.DocumentText = Buf
        Else

            GadgetForm.webDeviceList.Document.Write(Buf)

        End If

        ' The loop exits only when DocumentText reads back exactly Buf. DoEvents pumps messages
        ' meanwhile, so Resize, Move and timer handlers can run before Load finishes.
        While (GadgetForm.webDeviceList.DocumentText <> Buf)
            'purpose of this while loop is to wait for Navigation to occur
            'before refreshing device list
            System.Windows.Forms.Application.DoEvents()
        End While

        ' Scripts in the page reach HtmlEvents through window.external. The ComVisible attribute
        ' on this class is what lets the WebBrowser accept the form as ObjectForScripting.
        GadgetForm.webDeviceList.ObjectForScripting = GadgetForm


    End Sub
    Friend Sub PlaceControls()
        'move icons, device list and log text box to appropriate locations
        'called from:
        'Form Load
        'Form Resize
        'TopBorder button processing
        Dim IconHeight As Integer = 18
        Me.pnlIcons.Height = IconHeight
        Me.pnlIcons.Width = Me.ClientRectangle.Width
        Me.pnlDeviceList.Top = 0
        Me.pnlDeviceList.Left = 0
        ' The device list takes all client height above the 18 px icon strip.
        Me.pnlDeviceList.Height = Me.ClientRectangle.Height - Me.pnlIcons.Height
        Me.pnlDeviceList.Width = Me.ClientRectangle.Width
        Me.webDeviceList.Size = Me.pnlDeviceList.Size
        Me.webDeviceList.Top = 0
        Me.webDeviceList.Left = 0
        If Not OptionsForm Is Nothing Then
            OptionsForm.webDisplayLine.Width = Me.webDeviceList.Width
        End If

        Me.pnlIcons.Left = 0
        Me.pnlIcons.Top = Me.pnlDeviceList.Height
        ' The scroll icons stay anchored to the right edge. With a 238 px strip, picUp sits at 202
        ' and picDown at 220.
        Me.picUp.Left = Me.pnlIcons.Width - 36
        Me.picDown.Left = Me.pnlIcons.Width - 18
        'make sure our icons overlay the panel
        Me.picUp.BringToFront()
        Me.picDown.BringToFront()

        'Puts the device click form as close as possible and to the left of the device list
        If Not DeviceClickForm Is Nothing Then
            DeviceClickForm.Top = GadgetForm.Top + 20
            DeviceClickForm.Left = GadgetForm.Left - DeviceClickForm.Width
            ' Any negative Left, including one on a screen left of the primary, puts the form on
            ' the gadget's right side instead.
            If DeviceClickForm.Left < 0 Then
                DeviceClickForm.Left = GadgetForm.Left + GadgetForm.Width
            End If
            DeviceClickForm.Refresh()
        End If

        'Puts the events form as close as possible and to the left of the device list
        If Not EventsForm Is Nothing Then
            EventsForm.Top = Me.Top
            EventsForm.Left = Me.Left - EventsForm.Width
            If EventsForm.Left < 0 Then
                EventsForm.Left = Me.Left + Me.Width
            End If
            EventsForm.Height = Me.Height
            EventsForm.Refresh()
        End If

        Me.lstLinks.Top = 0
        Me.lstLinks.Left = 0
        Me.lstLinks.Width = Me.ClientRectangle.Width
        Me.lstLinks.Height = Me.webDeviceList.Height
        Me.lstLinks.BackColor = ColorTranslator.FromHtml("#003399")
        Me.lstLinks.ForeColor = ColorTranslator.FromHtml("#ffff00")

    End Sub

    Private Sub frmGadget_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.PlaceControls()
    End Sub

    Private Sub webDeviceList_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webDeviceList.DocumentCompleted

        ' Sets the shared IsWebPageLoaded flag whenever a document finishes loading.
        IsWebPageLoaded = True

    End Sub


    ''' <summary>
    ''' With no modifier this Sub is Public, which script access needs. s is a device reference
    ''' number; a value that is not numeric or not a DeviceTable key throws.
    ''' </summary>
    Sub HtmlEvents(ByVal Command As Integer, ByVal e As Object, ByVal s As String)

        'Called from JavaScript via web_page.
        'All javascript events on web page are processed in this module.

        'MainEvent (Command) is Integer value
        ' 2 = MouseOver
        ' 3 = MouseOut
        ' 4 = MouseUp

        'S is parameter describing event
        'in MouseOver, MouseOut events.
        'This is DevRef number such as 24

        Dim Backcolor As String

        Select Case Command
            Case 1

            Case 2 'Mouse over

                ' Appending to the style makes the new background override earlier declarations.
                ' The style string grows with every hover.
                GadgetForm.webDeviceList.Document.GetElementById("dev" & s).Style &= ";background-color:#000000;overflow:visible;"

            Case 3 'mouse out

                ' The alert colour comes back only when the device has alerts enabled and an alert
                ' is recorded for it; otherwise the base list colour is used.
                If DeviceTable(CInt(s)).EnableAlerts And Alerts.ContainsKey(CInt(s)) Then
                    Backcolor = ";background-color:#990000; "
                Else
                    Backcolor = ";background-color:#003399; "
                End If

                GadgetForm.webDeviceList.Document.GetElementById("dev" & s).Style &= Backcolor & "overflow:hidden;"

            Case 4 'Mouse Up, button=1 is left click, 2 is right

                ' e is late bound from script; button 1 is left and 2 is right.
                Select Case e.button

                    Case 1 'left click

                        ' A second left click on the device already shown closes its panel and
                        ' restores the events form visibility saved when the panel was opened.
                        If DeviceClickForm.Visible And (CInt(s) = DeviceClickForm.SelectedDevice) Then
                            'close both device click form and Events form
                            DeviceClickForm.Hide()
                            EventsForm.Visible = glbEventsFormWasVisible
                        Else

                            glbEventsFormWasVisible = EventsForm.Visible
                            EventsForm.Hide()

                            Dim oTempDevice As DeviceOptions = DeviceTable(CInt(s))
                            DeviceClickForm.Show()
                            DeviceClickForm.BuildFormControls(oTempDevice)

                        End If

                        If OptionsForm.Visible And (OptionsForm.tabOptions.SelectedIndex = 4) Then

                            For n As Integer = 0 To OptionsForm.lstSortDevices.Items.Count - 1
                                If (CType(OptionsForm.lstSortDevices.Items(n), TaggedString).Tag = CInt(s)) Then
                                    OptionsForm.lstSortDevices.SelectedIndex = n
                                    Exit For
                                End If
                            Next

                        End If

                        If OptionsForm.Visible And (OptionsForm.tabOptions.SelectedIndex = 3) Then

                            'get Display Site Name and device from OptionsForm.cboDisplayDevice
                            Dim oTempDevice As DeviceOptions = DeviceTable(CInt(s))
                            Dim Loc As String = oTempDevice.Location
                            For n As Integer = 0 To OptionsForm.cboDisplayLocation.Items.Count - 1
                                If OptionsForm.cboDisplayLocation.Items(n) = Loc Then
                                    'This selects the location in Options
                                    OptionsForm.cboDisplayLocation.SelectedIndex = n
                                    Exit For
                                End If
                            Next
                            ' DoEvents lets pending messages from the location change be handled
                            ' before the device combo is searched.
                            System.Windows.Forms.Application.DoEvents()
                            'This selects the device in options
                            For n As Integer = 0 To OptionsForm.cboDisplayDevice.Items.Count - 1
                                If CType(OptionsForm.cboDisplayDevice.Items(n), TaggedString).Tag = CInt(s) Then
                                    OptionsForm.cboDisplayDevice.SelectedIndex = n
                                    Exit For
                                End If
                            Next

                        End If

                    Case 2 'right click

                        Dim oTempDevice As DeviceOptions = DeviceTable(CInt(s))

                        If ConnectedToHomeSeer Then
                            Try
                                ' OFF goes to the X10 address formed from the device's house code
                                ' and device code. Any failure is treated as a dropped connection.
                                Dim myDevice As Scheduler.Classes.DeviceClass = hs.GetDeviceByRef(oTempDevice.Referencenumber)
                                Call hs.ExecX10(myDevice.hc & myDevice.dc, "OFF", 0, 0, False)
                            Catch ex As Exception
                                HsConnectionDropped(ex.Message)
                            End Try
                        Else
                            Beep()
                            MyLog("Cannot Process Right-click, no connection to HomeSeer", True)
                        End If

                    Case Else
                        'Forces error if occurs in future
                        MsgBox("MouseUp Event with Button= " & e.button.ToString, MsgBoxStyle.OkOnly, "privaBex")

                End Select

            Case Else
                MyLog("HtmlEvents: Invalid Command= " & Command.ToString, True)

        End Select

    End Sub

    Private Sub frmGadget_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Only Top and Left are replaced, so the stored size is kept. Settings are saved on every
        ' Move event.
        Dim Coordinates() As String = My.Settings.DeviceListWindow.Split(",")
        Coordinates(0) = Me.Top.ToString
        Coordinates(1) = Me.Left.ToString
        My.Settings.DeviceListWindow = Coordinates(0) & "," & Coordinates(1) & "," & Coordinates(2) & "," & Coordinates(3)
        My.Settings.Save()
        Call Me.PlaceControls()
    End Sub

    Private Sub frmGadget_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' ResizeEnd fires when the user finishes a drag resize, so only height and width are
        ' written here.
        Dim Coordinates() As String = My.Settings.DeviceListWindow.Split(",")
        Coordinates(2) = Me.Height.ToString
        Coordinates(3) = Me.Width.ToString
        My.Settings.DeviceListWindow = Coordinates(0) & "," & Coordinates(1) & "," & Coordinates(2) & "," & Coordinates(3)
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The gadget's page with Body inside MainDiv; the options dialog shows its previews in it.
    ''' </summary>
    Friend Shared Function PageFrame(ByVal Body As String) As String
        Dim SmallImages As String
        If My.Settings.SmallImages Then

            ' With SmallImages set, every image in the list is forced to 16 x 16 pixels.
            SmallImages = "height:16px;width:16px;"

        Else

            SmallImages = ""

        End If

        ' The body colour matches the form and link list colour #003399. oncontextmenu returns
        ' false so a right-click does not open the browser menu.
        Return "<HTML><HEAD><STYLE type=""text/css"">" & _
               "img {overflow:hidden;border:0px;padding:0px;margin:0px;vertical-align:middle;" & SmallImages & "}" & _
               " .devlist {font-family:arial;font-size:10px;font-weight:bold;color:#ffff00;cursor:hand;overflow:hidden;}" & _
               "</STYLE></HEAD>" & _
               "<BODY style='border:0px;padding:0px;margin:0px;' bgcolor='#003399' oncontextmenu='return false;'><DIV id='MainDiv'>" & Body & "</DIV></BODY></HTML>"
    End Function

    ''' <summary>
    ''' Position to device ref in the order DisplayDeviceList shows them.
    ''' </summary>
    Friend Shared Function SortedDeviceRefs() As SortedList(Of Integer, Integer)
        Dim SortTable As New SortedList(Of Integer, Integer)
        Dim intTempPosition As Integer

        For Each oDevice As DeviceOptions In DeviceTable.Values

            intTempPosition = oDevice.SortPosition

            ' A tied SortPosition moves the later device to the next free key. For example,
            ' positions 3, 3, 4 become 3, 4, 5, so among ties the iteration order of
            ' DeviceTable.Values decides who comes first.
            While SortTable.ContainsKey(intTempPosition)
                intTempPosition += 1
            End While

            SortTable.Add(intTempPosition, oDevice.Referencenumber)

        Next
        Return SortTable
    End Function

    Friend Sub DisplayDeviceList()

        'formats JavaScript and HTML needed to display the complete device list
        'in the order based on Sort-Rankings

        'The code below is very complex, section by section:

        'The DeviceTable always maintains the original order in which devices are
        'queried from HomeSeer upon connection.  In uses Name/Value pairs

        'SortTable is used temporarially to arrange SortID values in order.
        'It is a list of Rank,ReferenceNumber Name/Value Pairs.

        '--- Sorting SortTable

        'If two devices have same sort value, the later one is moved
        'to the next free position.  Sort-ties are proactively detected
        'and resolved by the user by selecting sort-criteria in Options form.

        '--- Building HTML Device List ---

        'The DevList is built in order from SortTable
        'and written to the WebBrowser control.

        Dim SortTable As SortedList(Of Integer, Integer)
        Dim DevList As String = ""
        Dim Buffer As String 'Used to gather name, etc device

        Dim MainDiv As HtmlElement

        Dim myDoc As HtmlDocument = GadgetForm.webDeviceList.Document
        MainDiv = myDoc.GetElementById("MainDiv")

        'set up device list as evenly spaced divs

        Dim oTempDevice As DeviceOptions
        Dim DisplayType As Integer

        If ConnectedToHomeSeer Then

            SortTable = SortedDeviceRefs()

            DisplayContainsAnAlert = False

            For Each SortEntry As Generic.KeyValuePair(Of Integer, Integer) In SortTable
                oTempDevice = DeviceTable(SortEntry.Value)
                If oTempDevice.Selected Then
                    'If the device has been clicked (in the options form or otherwise)
                    'then include the text.
                    If Locations.Item(oTempDevice.Location) Then
                        'If the specified location has been checked (selected) in the options page
                        'then include this device:

                        DisplayType = GetDisplayType(oTempDevice)

                        ' Only display types 1 to 3 produce a line; any other value leaves the
                        ' device out of the list.
                        If DisplayType > 0 And DisplayType < 4 Then
                            Buffer = BuildDisplayLine(oTempDevice.Referencenumber, DisplayType)
                            DevList = DevList & Buffer
                        End If
                    End If

                End If

            Next
        Else
            DevList = "<span style='color:#ffffff;'>No Connection to HomeSeer</span>"
        End If

        ' MainDiv comes from the page written in Load, so that page must be loaded before this
        ' runs.
        MainDiv.InnerHtml = DevList

        ' An alert (when AlertOnTop is set) or a lost connection forces the window topmost without
        ' taking focus. tmrResetAlertOnTop drops it again later.
        If (My.Settings.AlertOnTop And DisplayContainsAnAlert) Or Not ConnectedToHomeSeer Then
            'force the gadget to the top and display current window positioning
            SetWindowPos(Me.Handle.ToInt32, HWND_TOPMOST, Me.Left, Me.Top, Me.Width, Me.Height, SWP_SHOWWINDOW Or SWP_NOACTIVATE)
            ShowWindow(Me.Handle, 8)

            'and set timer to release the FormOnTop
            tmrResetAlertOnTop.Stop()
            tmrResetAlertOnTop.Start()
        End If
    End Sub

    Private Sub picUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picUp.Click
        Dim mBody As HtmlElement = GadgetForm.webDeviceList.Document.Body
        mBody.ScrollTop = mBody.ScrollTop - 10
    End Sub

    Private Sub picDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDown.Click
        Dim mBody As HtmlElement = GadgetForm.webDeviceList.Document.Body
        mBody.ScrollTop = mBody.ScrollTop + 10
    End Sub

    Private Sub picDown_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDown.MouseDown
        ' Holding a scroll icon scrolls 20 px every 50 ms tick, which is 400 px per second. The
        ' Click that follows release adds one more 10 px step.
        ScrollDownInProgress = True
        tmrGadgetScroll.Start()
    End Sub

    Private Sub picDown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picDown.MouseUp
        ScrollDownInProgress = False
        tmrGadgetScroll.Stop()
    End Sub

    Private Sub tmrGadgetScroll_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrGadgetScroll.Tick
        Dim mBody As HtmlElement
        ' Only ScrollDownInProgress decides direction; any tick without it scrolls up.
        If ScrollDownInProgress Then
            mBody = GadgetForm.webDeviceList.Document.Body
            mBody.ScrollTop = mBody.ScrollTop + 20
        Else
            mBody = GadgetForm.webDeviceList.Document.Body
            mBody.ScrollTop = mBody.ScrollTop - 20
        End If
    End Sub

    Private Sub picUp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picUp.MouseDown
        ScrollUpInProgress = True
        tmrGadgetScroll.Start()
    End Sub

    Private Sub picUp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picUp.MouseUp
        ScrollUpInProgress = False
        tmrGadgetScroll.Stop()
    End Sub

    Private Sub picOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picOnTop.Click
        If My.Settings.OnTop Then
            Me.picOnTop.Image = My.Resources.OnTopNo
            Me.TopMost = False
            My.Settings.OnTop = False
        Else
            Me.picOnTop.Image = My.Resources.OnTopYes
            Me.TopMost = True
            My.Settings.OnTop = True
        End If
        My.Settings.Save()
    End Sub

    Private Sub picBorder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBorder.Click
        'This code sets the form to Top with Border so we can move it with the mouse
        Dim Coordinates(3) As String

        If My.Settings.ShowBorder Then
            Me.picBorder.Image = My.Resources.BoarderNo
            Me.FormBorderStyle = FormBorderStyle.None
            My.Settings.ShowBorder = False
        Else
            Me.FormBorderStyle = FormBorderStyle.SizableToolWindow
            Me.picBorder.Image = My.Resources.BoarderYes
            My.Settings.ShowBorder = True
        End If

        ' Changing the border style changes the client area, so coordinates are saved afterwards
        ' and PlaceControls reruns.
        Coordinates(0) = Me.Top.ToString
        Coordinates(1) = Me.Left.ToString
        Coordinates(2) = Me.Height.ToString
        Coordinates(3) = Me.Width.ToString
        My.Settings.DeviceListWindow = Coordinates(0) & "," & Coordinates(1) & "," & Coordinates(2) & "," & Coordinates(3)
        My.Settings.Save()

        'This is to make sure changes made to Me.Top, Me.Left are accepted by PlaceControls
        Call Me.PlaceControls()

    End Sub

    Private Sub picEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picEvents.Click

        If DeviceClickForm Is Nothing Then
            MyLog("privaBex not fully initialized, request cancelled", True)
            Beep()
        Else
            DeviceClickForm.Hide() 'because it is modal and will interfere with showing the log form
            Me.PlaceControls() 'both the log form is modeless and modal forms can correctly display
            EventsForm.Visible = Not EventsForm.Visible
        End If

    End Sub

    'this timer is used to wait a little to change the GadgetForms picHs.image each times
    'upon completion of a connection drop on depress of the picHs data loss ind.

    Private Sub tmrHsIcon_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrHsIcon.Tick

        ' Stopping first makes this a one-shot 1000 ms delay.
        tmrHsIcon.Stop()
        If ConnectedToHomeSeer Then
            GadgetForm.picHS.Image = My.Resources.HSConnectedInactive
            StartupForm.TrayIcon.Icon = My.Resources.HSConnectedInactiveIcon
        Else
            GadgetForm.picHS.Image = My.Resources.HDNotConnected
            StartupForm.TrayIcon.Icon = My.Resources.HSNotConnectedIcon
        End If

    End Sub

    Private Sub picLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLog.Click

        If HsLogForm Is Nothing Then
            MyLog("privaBex not fully initialized, request cancelled", True)
            Beep()
        Else
            HsLogForm.Visible = Not HsLogForm.Visible
        End If

    End Sub

    Private Sub picHS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHS.Click

        'obsolete

    End Sub

    Private Sub lstLinks_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstLinks.DoubleClick
        Me.Text = "HS Devices"
        lstLinks.Hide()

        If lstLinks.SelectedIndex >= 0 Then
            'The user has clicked on a link item.
            Dim strBaseUrl As String = My.Settings.HsUrl
            ' LinkLinks is read by the same index as LinkDisplays, which filled lstLinks, so the
            ' two lists must stay parallel.
            Dim strAddLink As String = My.Settings.LinkLinks.Item(lstLinks.SelectedIndex)

            Dim StrCallString As String

            ' The length check keeps Substring(0, 7) in range. The prefix test for http:// and
            ' https:// is case-insensitive.
            If strAddLink.Length > 6 Then
                If strAddLink.ToUpper.Substring(0, 7) = "HTTP://" Or strAddLink.ToUpper.StartsWith("HTTPS://") Then
                    StrCallString = strAddLink
                Else
                    'strip off beginning "/" char if it exists
                    If strAddLink.Substring(0, 1) = "/" Then
                        strAddLink = strAddLink.Substring(1)
                    End If

                    'strip off trailing "/" char from the base url if it exists
                    If strBaseUrl.Substring(strBaseUrl.Length - 1, 1) = "/" Then
                        strBaseUrl = strBaseUrl.Substring(0, strBaseUrl.Length - 1)
                    End If
                    ' Exactly one slash joins the parts. For example, a base ending in "/" plus
                    ' the link "/stat" gives the base without its slash, then "/stat".
                    StrCallString = strBaseUrl & "/" & strAddLink
                End If
            Else
                'strip off beginning "/" char if it exists
                If strAddLink.StartsWith("/") Then
                    strAddLink = strAddLink.Substring(1)
                End If

                'strip off trailing "/" char from the base url if it exists
                If strBaseUrl.Substring(strBaseUrl.Length - 1, 1) = "/" Then
                    strBaseUrl = strBaseUrl.Substring(0, strBaseUrl.Length - 1)
                End If
                StrCallString = strBaseUrl & "/" & strAddLink
            End If

            Try
                MyLog("Linking to: " & StrCallString, False)
                ' Process.Start hands the URL to the shell's default handler, on Unix through
                ' xdg-open (the desktop's browser or $BROWSER). A failure is logged, not raised.
                If Environment.OSVersion.Platform = PlatformID.Unix Then
                    System.Diagnostics.Process.Start("xdg-open", StrCallString)
                Else
                    System.Diagnostics.Process.Start(StrCallString)
                End If
            Catch ex As Exception
                MyLog("Link Failed for: " & StrCallString, True)
            End Try

        End If

    End Sub

    Private Sub picHS_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picHS.MouseUp
        Dim n As Integer
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                lstLinks.Visible = Not lstLinks.Visible
                If lstLinks.Visible Then
                    'populate link items
                    lstLinks.Items.Clear()
                    For n = 0 To My.Settings.LinkDisplays.Count - 1
                        lstLinks.Items.Add(My.Settings.LinkDisplays(n))
                    Next
                    Me.Text = "Links"
                Else
                    Me.Text = "HS Devices"
                End If
            Case Windows.Forms.MouseButtons.Right
                With StartupForm.mnuTrayIconMenu
                    .Show()
                    .Top = Me.Top + Me.Height - .Height
                    .Left = Me.Left - .Width
                    ' If the menu would sit left of 5 px, it goes to the gadget's right side.
                    If .Left < 5 Then
                        .Left = Me.Left + Me.Width
                    End If
                End With
        End Select

    End Sub

    Private Sub tmrResetAlertOnTop_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrResetAlertOnTop.Tick
        ' This is a one-shot timer, started only when an alert or a lost connection forced the
        ' window topmost. A user-chosen OnTop keeps the window topmost regardless.
        tmrResetAlertOnTop.Stop()
        If My.Settings.OnTop Then
            'if the user has set OnTop=true then ignore the alert
        Else
            'reset OnTop (in the windows sense to false)
            'reset window positionning to where the user most recently placed it
            SetWindowPos(Me.Handle.ToInt32, HWND_NOTOPMOST, Me.Left, Me.Top, Me.Width, Me.Height, SWP_SHOWWINDOW Or SWP_NOACTIVATE)
            ShowWindow(Me.Handle, 8)
        End If
    End Sub

    Private Sub picDevices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDevices.Click
        If DevicesForm Is Nothing Then
            MyLog("privaBex not fully initialized, request cancelled", True)
        Else
            If DevicesForm.Visible Then
                DevicesForm.Hide()
            Else
                DevicesForm.Show()
                ' Controls are repopulated each time the form is shown.
                DevicesForm.PopulateControls()
            End If
        End If
    End Sub
End Class
