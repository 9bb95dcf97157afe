''' <summary>
''' Stand-in for the kernel32/user32 functions the program declares (profile INI, window placement,
''' screen saver, monitor power), used because Windows' DLLs cannot be had under Mono on Linux.
''' </summary>
Public Module NativeMethods

    Private Function IniPath(ByVal f As String) As String
        If Path.DirectorySeparatorChar <> "\"c Then f = f.Replace("\"c, Path.DirectorySeparatorChar)
        Return f
    End Function

    Private Function ReadIni(ByVal f As String) As List(Of String)
        If File.Exists(f) Then Return New List(Of String)(File.ReadAllLines(f))
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' Index of the key's line, or -1; e is where a new key of the section goes (-1: no section).
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef e As Integer) As Integer
        Dim inSec = False
        e = -1
        For i = 0 To lines.Count - 1
            Dim t = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                inSec = String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSec Then e = i + 1
            ElseIf inSec AndAlso t.Length > 0 Then
                e = i + 1
                Dim p = t.IndexOf("="c)
                If p > 0 AndAlso String.Equals(t.Substring(0, p).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' A Nothing section or key returns the default here, where Windows lists the section or key
    ''' names instead; quotes around a value are also kept here, where Windows drops them.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim lines = ReadIni(IniPath(lpFileName)), s = If(lpDefault, "")
        Dim k = FindKey(lines, lpApplicationName, lpKeyName, 0)
        If k >= 0 Then s = lines(k).Substring(lines(k).IndexOf("="c) + 1).Trim()
        If s.Length > nSize - 1 Then s = s.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString = s.PadRight(nSize, ChrW(0))
        Return s.Length
    End Function

    ''' <summary>
    ''' Replaces the key or adds it (and its section); a Nothing value deletes the key.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        ' A Nothing key changes nothing here, where Windows deletes the whole section; a file name
        ' without a directory resolves against the current directory rather than the Windows
        ' directory, and write failures throw instead of returning 0.
        Dim f = IniPath(lpFileName), lines = ReadIni(f), e As Integer
        Dim k = FindKey(lines, lpApplicationName, lpKeyName, e)
        If k >= 0 AndAlso lpString Is Nothing Then
            lines.RemoveAt(k)
        ElseIf k >= 0 Then
            lines(k) = lpKeyName & "=" & lpString
        ElseIf lpString IsNot Nothing Then
            If e < 0 Then lines.Add("[" & lpApplicationName & "]") : e = lines.Count
            lines.Insert(e, lpKeyName & "=" & lpString)
        End If
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(f)))
        File.WriteAllLines(f, lines)
        Return 1
    End Function

    Private Sub Display(ByVal c As Control, ByVal activate As Boolean)
        c.Visible = True
        If activate Then c.FindForm()?.Activate()
    End Sub

    ''' <summary>
    ''' 0 hides; 4 (SW_SHOWNOACTIVATE) and 8 (SW_SHOWNA) show without activating; others show and activate.
    ''' </summary>
    Public Function ShowWindow(ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
        Dim c = Control.FromHandle(hwnd)
        If c Is Nothing Then Return False
        ShowWindow = c.Visible
        ' Minimize and maximize commands such as 6 and 3 only show the window here, unlike
        ' Windows.
        If nCmdShow = 0 Then c.Visible = False Else Display(c, nCmdShow <> 4 AndAlso nCmdShow <> 8)
    End Function

    ''' <summary>
    ''' hWndInsertAfter -1/-2 sets/clears TopMost; flags SWP_NOSIZE 1, SWP_NOMOVE 2, SWP_NOACTIVATE &amp;H10, SWP_SHOWWINDOW &amp;H40.
    ''' </summary>
    Public Function SetWindowPos(ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As Integer) As Boolean
        Dim c = Control.FromHandle(hWnd), f = TryCast(c, Form)
        If c Is Nothing Then Return False
        ' Any other hWndInsertAfter leaves the z-order as it is, where Windows places the window
        ' behind that one.
        If f IsNot Nothing AndAlso (hWndInsertAfter = New IntPtr(-1) OrElse hWndInsertAfter = New IntPtr(-2)) Then f.TopMost = (hWndInsertAfter = New IntPtr(-1))
        If (uFlags And 2) = 0 Then c.Location = New Drawing.Point(X, Y)
        If (uFlags And 1) = 0 Then c.Size = New Drawing.Size(cx, cy)
        If (uFlags And &H40) <> 0 Then Display(c, (uFlags And &H10) = 0) Else If (uFlags And &H10) = 0 Then c.FindForm()?.Activate()
        Return True
    End Function

    <DllImport("libX11.so.6")> Private Function XOpenDisplay(ByVal name As String) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XDefaultRootWindow(ByVal dpy As IntPtr) As IntPtr
    End Function
    <DllImport("libXss.so.1")> Private Function XScreenSaverAllocInfo() As IntPtr
    End Function
    <DllImport("libXss.so.1")> Private Function XScreenSaverQueryInfo(ByVal dpy As IntPtr, ByVal drawable As IntPtr, ByVal info As IntPtr) As Integer
    End Function

    Private Dpy, SsInfo As IntPtr

    Private Function XDisplay() As IntPtr
        If Dpy = IntPtr.Zero Then Dpy = XOpenDisplay(Nothing)
        Return Dpy
    End Function

    ''' <summary>
    ''' Only SPI_GETSCREENSAVERRUNNING (&amp;H72): the X server's MIT-SCREEN-SAVER state, on = 1.
    ''' </summary>
    Public Function SystemParametersInfo(ByVal uiAction As Integer, ByVal uiParam As Integer, ByRef pvParam As Boolean, ByVal fWinIni As Integer) As Boolean
        ' Any other action returns False here, where Windows supports many.
        If uiAction <> &H72 OrElse XDisplay() = IntPtr.Zero Then Return False
        If SsInfo = IntPtr.Zero Then SsInfo = XScreenSaverAllocInfo()
        If XScreenSaverQueryInfo(Dpy, XDefaultRootWindow(Dpy), SsInfo) = 0 Then Return False
        pvParam = (Marshal.ReadInt32(SsInfo, IntPtr.Size) = 1)
        Return True
    End Function

    Private ReadOnly GUID_MONITOR_POWER_ON As New Guid("02731015-4510-4526-99e6-e5a17ebd1aea")
    Private Registrations As Integer

    ''' <summary>
    ''' Sends the window WM_POWERBROADCAST/PBT_POWERSETTINGCHANGE with the monitor on (this X server has no DPMS).
    ''' </summary>
    Public Function RegisterPowerSettingNotification(ByVal hRecipient As IntPtr, ByRef PowerSettingGuid As Guid, ByVal Flags As Integer) As IntPtr
        If PowerSettingGuid <> GUID_MONITOR_POWER_ON OrElse Control.FromHandle(hRecipient) Is Nothing Then Return IntPtr.Zero
        Dim p = Marshal.AllocHGlobal(24)
        Marshal.StructureToPtr(PowerSettingGuid, p, False)
        Marshal.WriteInt32(p, 16, 4)
        Marshal.WriteInt32(p, 20, 1)
        Try
            Dim x = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI"), m = x.Assembly.GetType("System.Windows.Forms.Msg")
            x.GetMethod("SendMessage", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic, Nothing, {GetType(IntPtr), m, GetType(IntPtr), GetType(IntPtr)}, Nothing) _
             .Invoke(Nothing, {hRecipient, [Enum].ToObject(m, &H218), New IntPtr(&H8013), p})
        Finally
            Marshal.FreeHGlobal(p)
        End Try
        Registrations += 1
        Return New IntPtr(Registrations)
    End Function

End Module
