' Stand-in for the HomeSeer 2 server objects (Scheduler, Scheduler.Classes), used because the home-automation server cannot be had here.
' The house is read from house.txt (format at its top) or from the file named by HS_HOUSE_FILE.
Namespace Scheduler
    Public Class hsapplication
        Private ReadOnly app As HomeSeer2.application
        Private ReadOnly devices As New List(Of DeviceClass)
        Private ReadOnly events As New List(Of EventClass)
        Friend User As String, Password As String

        Friend Sub New(ByVal owner As HomeSeer2.application, ByVal houseFile As String)
            app = owner
            For Each ln In File.ReadAllLines(houseFile)
                If ln.Trim = "" OrElse ln.StartsWith("'") Then Continue For
                Dim f = ln.Split({"|"c}, 14)
                Select Case f(0)
                    Case "user"
                        User = f(1) : Password = f(2)
                    Case "device"
                        Dim d As New DeviceClass With {.ref = CInt(f(1)), .hc = f(2), .dc = f(3), .location = f(4), .location2 = f(5), .Name = f(6),
                            .Status = CInt(f(7)), .Value = CInt(f(8)), .values = f(9).Replace("=", Chr(2)).Replace(";", Chr(1)), .Image = f(10), .misc = CInt(f(11)), .Text = f(13)}
                        For Each a In f(12).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                            Dim p = a.Split("="c), v = p(1).Split(":"c)
                            Dim c As New CAPIControl With {.Label = p(0), .ControlType = CInt(v(0)), .ControlValue = v(1), .ControlData = 0}
                            If c.ControlType = DeviceClass.eSetType.DeviceValue Then c.ControlValue = CInt(v(1))
                            If v.Length > 2 Then c.ControlData = CInt(v(2))
                            d.Actions.Add(c)
                        Next
                        devices.Add(d)
                    Case "event"
                        events.Add(New EventClass With {.Name = f(1), .Commands = f(2).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)})
                    Case Else
                        Throw New InvalidDataException("Unknown record in " & houseFile & ": " & ln)
                End Select
            Next
        End Sub

        Private Sub Check()
            If Not app.IsConnected Then Throw New InvalidOperationException("Not connected to HomeSeer")
        End Sub

        Private Function ByCode(ByVal code As String) As DeviceClass
            Check()
            Return devices.Find(Function(d) String.Equals(d.hc & d.dc, code, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function NeedCode(ByVal code As String) As DeviceClass
            Dim d = ByCode(code)
            If d Is Nothing Then Throw New ArgumentException("HomeSeer has no device with code '" & code & "'")
            Return d
        End Function

        Private Function NeedRef(ByVal ref As Integer) As DeviceClass
            Dim d = GetDeviceByRef(ref)
            If d Is Nothing Then Throw New ArgumentException("HomeSeer has no device with reference " & ref)
            Return d
        End Function

        Private Function ByName(ByVal name As String) As DeviceClass
            Check()
            Return devices.Find(Function(d) String.Equals(d.location & " " & d.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetDeviceEnumerator() As clsDeviceEnumeration
            Check()
            Return New clsDeviceEnumeration(devices)
        End Function

        Public Function GetEventEnumerator() As clsEventEnumeration
            Check()
            Return New clsEventEnumeration(events)
        End Function

        Public Function GetDeviceRef(ByVal code As String) As Integer
            Dim d = ByCode(code)
            Return If(d Is Nothing, -1, d.ref)
        End Function

        Public Function GetDeviceByRef(ByVal ref As Integer) As DeviceClass
            Check()
            Return devices.Find(Function(d) d.ref = ref)
        End Function

        Public Function DeviceStatus(ByVal code As String) As Integer
            Dim d = ByCode(code)
            Return If(d Is Nothing, 0, d.Status)
        End Function

        Public Function DeviceValueByName(ByVal name As String) As Integer
            Dim d = ByName(name)
            Return If(d Is Nothing, 0, d.Value)
        End Function

        Public Function DeviceStringByName(ByVal name As String) As String
            Dim d = ByName(name)
            Return If(d Is Nothing, "", d.Text)
        End Function

        Public Function CAPIGetStatus(ByVal ref As Integer) As CAPIStatus
            Dim d = NeedRef(ref)
            Return New CAPIStatus With {.Status = d.StatusText(), .ImageFile = d.Image.Replace("%s", d.StatusWord().ToLowerInvariant)}
        End Function

        Public Function CAPIGetControl(ByVal ref As Integer) As Collection
            Dim c As New Collection
            For Each a In NeedRef(ref).Actions
                c.Add(a)
            Next
            Return c
        End Function

        Public Sub CAPIHandleStatus(ByVal ref As Integer, ByVal status As String, ByVal data As Integer)
            Dim d = NeedRef(ref)
            SetStatus(d, status, data)
            app.Raise({4, d.dc, d.hc})
        End Sub

        ''' <summary>
        ''' Only the stored status and value change, and the change event is raised; the data and
        ''' wait arguments are ignored. HomeSeer, by contrast, sends the command out through its X10
        ''' interface.
        ''' </summary>
        Public Sub ExecX10(ByVal code As String, ByVal command As String, ByVal dimLevel As Integer, ByVal data As Integer, ByVal wait As Boolean)
            Dim d = NeedCode(code)
            SetStatus(d, command, dimLevel)
            app.Raise({1, d.dc, d.hc})
        End Sub

        Private Shared Sub SetStatus(ByVal d As DeviceClass, ByVal command As String, ByVal level As Integer)
            Select Case command.ToUpperInvariant
                Case "ON" : d.Status = 2
                Case "OFF" : d.Status = 3
                Case "DIM", "DIMBF" : d.Status = 4 : d.Value = level
                Case Else : Throw New ArgumentException("Unknown command '" & command & "' for device " & d.hc & d.dc)
            End Select
        End Sub

        Public Sub SetDeviceValue(ByVal code As String, ByVal value As Integer)
            Dim d = NeedCode(code)
            d.Value = value
            app.Raise({1024, d.dc, d.hc})
        End Sub

        Public Sub SetDeviceString(ByVal code As String, ByVal text As String, ByVal flag As Boolean)
            Dim d = NeedCode(code)
            d.Text = text
            app.Raise({2048, d.dc, d.hc})
        End Sub

        Public Sub WriteLog(ByVal source As String, ByVal text As String)
            Check()
            app.Raise({2, Now, source, text})
        End Sub

        ''' <summary>Logs the trigger, then runs the event's commands ("A1 ON", "A2 DIM 40").</summary>
        Public Sub TriggerEvent(ByVal name As String)
            Check()
            WriteLog("Event", "Event Trigger " & name)
            Dim ev = events.Find(Function(e) String.Equals(e.Name, name, StringComparison.OrdinalIgnoreCase))
            If ev Is Nothing Then WriteLog("Error", "Event not found: " & name) : Return
            ' Each stored command runs as "code command [level]" through ExecX10, so only ON, OFF,
            ' DIM and DIMBF are accepted and any other word throws in SetStatus. A HomeSeer event
            ' can carry many other kinds of action.
            For Each c In ev.Commands
                Dim p = c.Trim.Split(" "c)
                ExecX10(p(0), p(1), If(p.Length > 2, CInt(p(2)), 0), 0, False)
            Next
        End Sub
    End Class

    ''' <summary>Walks a list; CountChanged tells that the list grew or shrank since the walk began.</summary>
    Public Class Enumeration(Of T)
        Private ReadOnly list As List(Of T), count As Integer
        Private i As Integer

        Friend Sub New(ByVal items As List(Of T))
            list = items : count = items.Count
        End Sub

        Public ReadOnly Property Finished As Boolean
            Get
                Return i >= list.Count
            End Get
        End Property

        Public ReadOnly Property CountChanged As Boolean
            Get
                Return list.Count <> count
            End Get
        End Property

        Public Function GetNext() As T
            i += 1
            Return list(i - 1)
        End Function
    End Class

    Public Class clsDeviceEnumeration
        Inherits Enumeration(Of DeviceClass)
        Friend Sub New(ByVal devices As List(Of DeviceClass))
            MyBase.New(devices)
        End Sub
    End Class

    Public Class clsEventEnumeration
        Inherits Enumeration(Of EventClass)
        Friend Sub New(ByVal events As List(Of EventClass))
            MyBase.New(events)
        End Sub
    End Class

    Public Class CAPIControl
        Public Label As String
        Public ControlType As DeviceClass.eSetType
        ''' <summary>The status word (On, Off, DIMBF) for RunStatusApi, the number for DeviceValue.</summary>
        Public ControlValue As Object
        Public ControlData As Object
    End Class

    Public Class CAPIStatus
        Public Status As String
        Public ImageFile As String
    End Class
End Namespace

Namespace Scheduler.Classes
    Public Class DeviceClass
        Public Enum eSetType
            RunStatusApi = 1
            DeviceValue = 2
        End Enum

        Public ref As Integer
        Public Name As String, location As String, location2 As String, hc As String, dc As String
        Public misc As Integer
        ''' <summary>Value labels: label, Chr(2), number; entries joined by Chr(1).</summary>
        Public values As String
        Friend Status As Integer, Value As Integer, Text As String, Image As String
        Friend ReadOnly Actions As New List(Of Scheduler.CAPIControl)

        Friend Function StatusWord() As String
            Select Case Status
                Case 2 : Return "On"
                Case 3 : Return "Off"
                Case 4 : Return "Dim"
                Case Else : Return "Unknown"
            End Select
        End Function

        Friend Function StatusText() As String
            For Each e In values.Split(Chr(1))
                Dim p = e.Split(Chr(2))
                If p.Length = 2 AndAlso p(1) = CStr(Value) Then Return p(0)
            Next
            Return If(Status = 4, "Dim " & Value & "%", StatusWord())
        End Function
    End Class

    Public Class EventClass
        Public Name As String
        Friend Commands() As String
    End Class
End Namespace
