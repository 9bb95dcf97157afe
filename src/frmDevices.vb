' Lets the user browse devices by location and run their control actions. Choosing a location
' fills the device list from DeviceTable. Choosing a device asks hs for that device's actions, and
' double-clicking an action sends it back to the device kept in SelectedDevice. The window
' position is restored on load and saved on move, but only after PopulateControls has run.
Imports Scheduler
Imports Scheduler.Classes.DeviceClass
Imports System.Windows.Forms


Public Class frmDevices

    ''' <summary>
    ''' Reference number of the last device whose actions were requested; lstActions_DoubleClick
    ''' sends the chosen action to this device.
    ''' </summary>
    Private SelectedDevice As Integer
    ''' <summary>
    ''' Until PopulateControls runs, frmDevices_Move does not write position changes to settings.
    ''' </summary>
    Private FormIsLoaded As Boolean = False

    Friend Sub PopulateControls()
        chkShowOnlySelected.Checked = My.Settings.ShowOnlySelectedDevices
        lstLocations.Items.Clear()
        ' With the setting on, only locations flagged True are listed; otherwise every key is
        ' listed. The device and action lists are cleared because no location is selected after
        ' the refill.
        For Each kvp As KeyValuePair(Of String, Boolean) In Locations
            If My.Settings.ShowOnlySelectedDevices Then
                If kvp.Value = True Then lstLocations.Items.Add(kvp.Key)
            Else
                lstLocations.Items.Add(kvp.Key)
            End If
        Next
        lstDevices.Items.Clear()
        lstActions.Items.Clear()
        FormIsLoaded = True
    End Sub

    Private Sub chkShowOnlySelected_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowOnlySelected.CheckedChanged
        My.Settings.ShowOnlySelectedDevices = chkShowOnlySelected.Checked
        My.Settings.Save()
        PopulateControls()
    End Sub

    Private Sub lstLocations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLocations.SelectedIndexChanged
        lstDevices.Items.Clear()
        If lstLocations.SelectedIndex < 0 Then Exit Sub
        ' Each matching device is wrapped in a TaggedString carrying its DeviceTable key, which
        ' lstDevices_SelectedIndexChanged uses to look it up again.
        For Each kvp As KeyValuePair(Of Integer, DeviceOptions) In DeviceTable
            If kvp.Value.Location = lstLocations.Items(lstLocations.SelectedIndex) Then
                If My.Settings.ShowOnlySelectedDevices Then
                    If kvp.Value.Selected = True Then lstDevices.Items.Add(New TaggedString(kvp.Value.Name, kvp.Key))
                Else
                    lstDevices.Items.Add(New TaggedString(kvp.Value.Name, kvp.Key))
                End If
            End If
        Next
    End Sub

    Private Sub lstDevices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDevices.SelectedIndexChanged
        If Not ConnectedToHomeSeer Then Exit Sub
        If lstDevices.SelectedIndex < 0 Then Exit Sub
        Dim d As DeviceOptions = DeviceTable(CType(lstDevices.Items(lstDevices.SelectedIndex), TaggedString).Tag)
        SelectedDevice = d.Referencenumber
        Dim cc As Collection
        ' A failed call is treated as a lost connection: it is logged, HsConnectionDropped is
        ' told, and lstActions is left unchanged.
        Try
            cc = hs.CAPIGetControl(d.Referencenumber)
        Catch ex As Exception
            MyLog("DeviceControl: Exception=" & ex.Message, False)
            HsConnectionDropped(ex.Message)
            Exit Sub
        End Try
        lstActions.Items.Clear()
        For Each cci As Scheduler.CAPIControl In cc
            Dim CapiControl As New Capi(cci)
            lstActions.Items.Add(CapiControl)
        Next
        If lstActions.Items.Count > 0 Then
            lstActions.Show()
            lblActions.Show()
        Else
            lstActions.Hide()
            lblActions.Hide()
        End If
    End Sub

    Private Sub frmDevices_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the user only hides the form, so its lists survive until it is shown again;
        ' other close reasons let it close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    Private Sub lstActions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstActions.DoubleClick
        If lstActions.SelectedIndex < 0 Then Exit Sub
        Dim selectedAction As Capi = lstActions.Items(lstActions.SelectedIndex)
        Dim hcd As Scheduler.Classes.DeviceClass
        ' Status-API actions pass Data only when the value is DIMBF and pass 0 otherwise.
        ' Device-value actions address the device by joining its hc and dc. Any other type is only
        ' logged.
        Select Case CInt(selectedAction.Type)
            Case eSetType.RunStatusApi
                If selectedAction.Value.ToString = "DIMBF" Then
                    hs.CAPIHandleStatus(SelectedDevice, CStr(selectedAction.Value), CInt(selectedAction.Data))
                Else
                    hs.CAPIHandleStatus(SelectedDevice, CStr(selectedAction.Value), 0)
                End If
            Case eSetType.DeviceValue
                hcd = hs.GetDeviceByRef(SelectedDevice)
                hs.SetDeviceValue(hcd.hc & hcd.dc, CInt(selectedAction.Value))
            Case Else
                MyLog("DeviceForm.lstActions.DoubleClick: Invalid CapiControl Type: " & selectedAction.Type, True)
                Exit Sub
        End Select
    End Sub

    Private Sub frmDevices_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If Not FormIsLoaded Then Exit Sub
        ' Saved as "Top,Left"; for example, Top 120 and Left 340 become "120,340", the format
        ' frmDevices_Load splits.
        My.Settings.DevicesWindow = Top.ToString & "," & Left.ToString
        My.Settings.Save()
    End Sub

    Private Sub frmDevices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim xa() As String
        ' Element 0 is Top and element 1 is Left; fewer than two parts, or a non-numeric part,
        ' throws here.
        xa = My.Settings.DevicesWindow.Split(","c)
        Top = CInt(xa(0))
        Left = CInt(xa(1))
    End Sub
End Class
