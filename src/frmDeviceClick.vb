' Shows a popup with one device's name, location, status and value beside GadgetForm and, when
' connected, lists the device's control actions fetched through hs.CAPIGetControl.
' BuildFormControls fills the form and stores SelectedDevice, which the Edit button and the action
' double-click then rely on, so it must run before either of them. Double-clicking an action sends
' it through hs, Edit opens OptionsForm with this device preselected, and Close hides the form and
' restores the events form.
Imports Scheduler

Public Class frmDeviceClick
    ''' <summary>
    ''' Reference number of the displayed device, set by BuildFormControls.
    ''' </summary>
    Friend SelectedDevice As Integer
    Private Sub frmDeviceClick_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = ColorTranslator.FromHtml("#003399")
        Me.ForeColor = ColorTranslator.FromHtml("#ffff00")
        lstActions.BackColor = Me.BackColor
        lstActions.ForeColor = ColorTranslator.FromHtml("#ffffff")
    End Sub
    Private Sub btnClose_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        CloseForm()
    End Sub
    Private Sub CloseForm()
        ' The form is only hidden, not disposed, and the events form gets back the visibility
        ' saved in glbEventsFormWasVisible.
        Me.Hide()
        EventsForm.Visible = glbEventsFormWasVisible
    End Sub
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        OptionsForm.Show()
        OptionsForm.tabOptions.SelectedIndex = 3 ' Devices tab
        ' Figure out which Location to select in the Location combo, and select that Location.
        Dim LocLoaded As String = DeviceTable(SelectedDevice).Location
        For i As Integer = 0 To OptionsForm.cboDisplayLocation.Items.Count - 1
            If OptionsForm.cboDisplayLocation.Items(i) = LocLoaded Then
                OptionsForm.cboDisplayLocation.SelectedIndex = i
                Exit For
            End If
        Next
        ' Lets events raised by the location selection be processed before the device combo is
        ' searched.
        Application.DoEvents()
        ' Select the Device in the subsequent Device combo.
        For i As Integer = 0 To OptionsForm.cboDisplayDevice.Items.Count - 1
            ' Items are matched by their TaggedString Tag against the reference number, not by
            ' display text, and if nothing matches the selection is left as it was.
            If CType(OptionsForm.cboDisplayDevice.Items(i), TaggedString).Tag = SelectedDevice Then
                OptionsForm.cboDisplayDevice.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    Friend Sub BuildFormControls(ByVal dev As DeviceOptions)
        ' Edit stays hidden unless the action query below succeeds, so it does not appear when not
        ' connected or when the call fails.
        btnEdit.Hide()
        lblDeviceName.Text = dev.Name
        lblDeviceLocation.Text = dev.Location & " " & dev.Location2
        ' The form goes to the left of GadgetForm, or to its right if that would give a negative
        ' Left; for example, a gadget Left of 100 with a form width of 300 gives -200, so it moves
        ' right.
        Me.Left = GadgetForm.Left - Me.Width
        If Me.Left < 0 Then Me.Left = GadgetForm.Left + GadgetForm.Width
        Me.Refresh()
        Dim st As String
        ' Only statuses 0 to 17 index PossibleStatus, and any other status shows as, for example,
        ' "20 (?)".
        If (dev.Status >= 0) And (dev.Status <= 17) Then
            st = PossibleStatus(dev.Status)
        Else
            st = "?"
        End If
        lblDeviceStatus.Text = dev.Status.ToString & " (" & st & ")"
        lblDeviceValue.Text = dev.Value.ToString
        SelectedDevice = dev.Referencenumber
        Me.Top = GadgetForm.Top + 20
        If Not ConnectedToHomeSeer Then Exit Sub
        Dim cc As Collection
        Try
            cc = hs.CAPIGetControl(dev.Referencenumber)
        Catch ex As Exception
            MyLog("BuildFormControls: Exception=" & ex.Message, False)
            ' A failed control query is treated as a dropped connection.
            HsConnectionDropped(ex.Message)
            Exit Sub
        End Try
        lstActions.Items.Clear()
        ' The label and list stay hidden unless at least one control is returned.
        lblActions.Visible = False
        lstActions.Visible = False
        For Each childCtrl As CAPIControl In cc
            Dim ca As New Capi(childCtrl)
            lstActions.Items.Add(ca)
            lblActions.Visible = True
            lstActions.Visible = True
        Next childCtrl
        btnEdit.Show()
        Me.Left = GadgetForm.Left - Me.Width
        If Me.Left < 0 Then Me.Left = GadgetForm.Left + GadgetForm.Width
        Me.Refresh()
    End Sub
    Private Sub lstActions_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstActions.DoubleClick
        ' A double-click with no item selected does nothing.
        If lstActions.SelectedIndex < 0 Then Exit Sub
        Dim ca As Capi = lstActions.Items(lstActions.SelectedIndex)
        ' For RunStatusApi, Data is passed only when the value is "DIMBF" and 0 otherwise, while
        ' DeviceValue addresses the device by concatenating hc and dc.
        Select Case CInt(ca.Type)
            Case Classes.DeviceClass.eSetType.RunStatusApi
                If ca.Value.ToString = "DIMBF" Then
                    hs.CAPIHandleStatus(SelectedDevice, ca.Value, ca.Data)
                Else
                    hs.CAPIHandleStatus(SelectedDevice, ca.Value, 0)
                End If
            Case Classes.DeviceClass.eSetType.DeviceValue
                Dim d As Scheduler.Classes.DeviceClass = hs.GetDeviceByRef(SelectedDevice)
                hs.SetDeviceValue((d.hc & d.dc), ca.Value)

            Case Else
                MyLog("DeviceClickForm.lstActions.DoubleClick: Invalid CapiControl Type: " & ca.Type, True)
        End Select
    End Sub
End Class
