Imports System.Runtime.InteropServices

''' <summary>
''' Subclasses an existing window so it can watch power broadcast messages and keep the monitor
''' power state.
''' </summary>
Class CatchWindowMessages
    Inherits NativeWindow

    Friend Const WM_POWERBROADCAST As Int32 = &H218

    Dim _MonitorPowerOn As Boolean

    Public Sub New(ByVal hWnd As IntPtr)

        ' assign handle to young native window
        Me.AssignHandle(hWnd)

    End Sub

    Public Sub Dispose()
        ' clear handle
        Me.ReleaseHandle()
    End Sub

    ''' <summary>
    ''' Stays False until the first power broadcast message arrives.
    ''' </summary>
    Friend Property MonitorPowerOn() As Boolean
        Get
            Return _MonitorPowerOn
        End Get
        Set(ByVal Value As Boolean)
            _MonitorPowerOn = Value
        End Set
    End Property

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)


        Dim PBSettings As New PowerBroadcast_Setting

        ' process windows message
        MyBase.WndProc(m)

        ' watch for power settings message
        If m.Msg = WM_POWERBROADCAST Then

            ' get power management event and check to see if it's the monitor state changing
            PBSettings = Marshal.PtrToStructure(m.LParam, GetType(PowerBroadcast_Setting))

            ' Only a first data byte of 1 counts as on; any other value counts as off.
            If PBSettings.Data = 1 Then
                _MonitorPowerOn = True
            Else
                _MonitorPowerOn = False
            End If

        End If

    End Sub

End Class
