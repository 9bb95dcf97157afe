''' <summary>
''' Screen saver and monitor power state for IsSaverRunning. The monitor state comes from power
''' broadcasts caught on the startup form's window.
''' </summary>
Friend Class ScreenSaverStatus
    Private Const SPI_GETSCREENSAVERRUNNING As Integer = &H72
    Private Const DEVICE_NOTIFY_WINDOW_HANDLE As Integer = 0
    Private GUID_MONITOR_POWER_ON As New Guid("02731015-4510-4526-99e6-e5a17ebd1aea")
    Private Catcher As CatchWindowMessages

    Friend Sub New(ByVal frm As Form)
        Catcher = New CatchWindowMessages(frm.Handle)
        RegisterPowerSettingNotification(frm.Handle, GUID_MONITOR_POWER_ON, DEVICE_NOTIFY_WINDOW_HANDLE)
    End Sub

    Friend ReadOnly Property ScreenSaverRunning() As Boolean
        Get
            Dim Running As Boolean
            SystemParametersInfo(SPI_GETSCREENSAVERRUNNING, 0, Running, 0)
            Return Running
        End Get
    End Property

    Friend ReadOnly Property MonitorPowerOn() As Boolean
        Get
            Return Catcher.MonitorPowerOn
        End Get
    End Property
End Class
