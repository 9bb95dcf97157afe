''' <summary>
''' Makes one pass over the device table shortly after loading. It refreshes each selected device
''' whose location is enabled and that is not yet marked Updated, and clears Updated on the other
''' devices so a later pass fetches them again. The form closes itself when the pass ends or Button1
''' stops it.
''' </summary>
Public Class frmGetAllStatus
    Dim ClosingForm As Boolean = False

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ClosingForm = True
    End Sub

    Private Sub frmGetAllStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tmrStartup.Start()
    End Sub

    Private Sub tmrStartup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStartup.Tick
        ' Stopping the timer first makes this tick run only once.
        tmrStartup.Stop()
        For Each oDevice As privaBex.DeviceOptions In DeviceTable.Values
            If ClosingForm Then Exit For
            If oDevice.Selected And Locations(oDevice.Location) Then
                If Not oDevice.Updated Then
                    GetDeviceStatusForm.lblDevice.Text = oDevice.Location & " " & oDevice.Location2 & " " & oDevice.Name
                    GetDeviceStatusForm.lblDevice.Refresh()
                    UpdateDeviceByRef(oDevice.Referencenumber)
                    GetDeviceStatusForm.lblDevice.Refresh()
                    ' DoEvents lets a click on Button1 set ClosingForm, which is checked before
                    ' the next device.
                    Application.DoEvents()
                    oDevice.Updated = True
                End If
            Else
                oDevice.Updated = False
            End If
        Next
        Me.Close()
    End Sub

End Class
