' Stand-in for the HomeSeer 2 client (HomeSeer2.application), used because the home-automation server cannot be had here.
Namespace HomeSeer2
    Public Class application
        Private host As String = ""
        Private house As Scheduler.hsapplication
        Private target As Object
        Private q As BlockingCollection(Of Object())
        Friend IsConnected As Boolean

        Public Sub SetHost(ByVal hostName As String)
            host = If(hostName, "").Trim
        End Sub

        Public Sub Disconnect()
            IsConnected = False
            target = Nothing
        End Sub

        ''' <summary>"" when connected, else the reason. The house is read at the first Connect of this instance.</summary>
        Public Function Connect(ByVal user As String, ByVal password As String) As String
            Dim local() As String = {"localhost", "127.0.0.1", "::1", Environment.MachineName}
            ' This stub refuses any host except this machine, whereas the real client reaches a
            ' server over the network.
            If Not local.Contains(host, StringComparer.OrdinalIgnoreCase) Then Return "Cannot connect to HomeSeer on host '" & host & "': only this machine runs it"
            If house Is Nothing Then house = New Scheduler.hsapplication(Me, HouseFile())
            If user <> house.User OrElse password <> house.Password Then Return "Invalid user name or password"
            IsConnected = True
            Return ""
        End Function

        Private Shared Function HouseFile() As String
            Dim f = Environment.GetEnvironmentVariable("HS_HOUSE_FILE")
            If Not String.IsNullOrEmpty(f) Then Return f
            f = Path.Combine(Path.GetDirectoryName(GetType(application).Assembly.Location), "house.txt")
            Return If(File.Exists(f), f, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "house.txt"))
        End Function

        Public Function GetHSRef() As Scheduler.hsapplication
            If Not IsConnected Then Throw New InvalidOperationException("Not connected to HomeSeer")
            Return house
        End Function

        Public Function RegisterEventCB(ByVal id As Integer, ByVal obj As Object) As String
            If Not IsConnected Then Return "Not connected to HomeSeer"
            target = obj
            If q Is Nothing Then
                q = New BlockingCollection(Of Object())
                Dim t As New Thread(AddressOf Pump) With {.IsBackground = True, .Name = "HomeSeer events"}
                t.Start()
            End If
            Return ""
        End Function

        ''' <summary>Queues obj.HSEvent(parms(0), parms) for the event thread, as a remote server's callback.</summary>
        Friend Sub Raise(ByVal parms() As Object)
            If target IsNot Nothing Then q.Add({target, parms})
        End Sub

        Private Sub Pump()
            For Each item In q.GetConsumingEnumerable()
                Dim parms() As Object = item(1)
                Try
                    CallByName(item(0), "HSEvent", CallType.Method, CInt(parms(0)), parms)
                Catch ex As Exception
                    Console.Error.WriteLine("HomeSeer stand-in: HSEvent failed: " & ex.Message)
                End Try
            Next
        End Sub
    End Class
End Namespace
