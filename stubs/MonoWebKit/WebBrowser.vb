' Stand-in for a web engine behind Mono's WebBrowser, used because no browser engine (gluezilla, WebKit) can be had here.
' Mono.WebBrowser.Manager loads it with MONO_BROWSER_ENGINE=webkit. A renderer is not rebuilt: the page is parsed by
' HtmlAgilityPack, its text lines are drawn plainly, and mouse over/out/up run the window.external calls in the attributes.
Namespace Mono.WebKit

    ' Manager creates this type and casts it to IWebBrowser. VB cannot declare IWebBrowser's CreateNewWindow event (its delegate
    ' returns a value), so the type is a context-bound shell whose proxy forwards IWebBrowser's members by name to an Engine.
    <EngineProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    <AttributeUsage(AttributeTargets.Class)>
    Public Class EngineProxyAttribute
        Inherits ProxyAttribute
        Public Overrides Function CreateInstance(serverType As Type) As MarshalByRefObject
            Return CType(New EngineProxy(serverType).GetTransparentProxy, MarshalByRefObject)
        End Function
    End Class

    Friend Class EngineProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo
        Private ReadOnly E As New Engine

        Friend Sub New(t As Type)
            MyBase.New(t)
        End Sub

        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName
        Public Function CanCastTo(t As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return t.IsAssignableFrom(GetType(WebBrowser)) OrElse t Is GetType(IWebBrowser)
        End Function

        ' Members Engine lacks (CreateNewWindow's add and remove) do nothing.
        Public Overrides Function Invoke(msg As IMessage) As IMessage
            If TypeOf msg Is IConstructionCallMessage Then Return EnterpriseServicesHelper.CreateConstructionReturnMessage(CType(msg, IConstructionCallMessage), CType(GetTransparentProxy, MarshalByRefObject))
            Dim c = CType(msg, IMethodCallMessage)
            Try
                Dim m = GetType(Engine).GetMethod(c.MethodName, CType(c.MethodSignature, Type()))
                Return New ReturnMessage(m?.Invoke(E, c.Args), Nothing, 0, c.LogicalCallContext, c)
            Catch ex As Reflection.TargetInvocationException
                Return New ReturnMessage(ex.InnerException, c)
            End Try
        End Function
    End Class

    ''' <summary>The engine behind the shell: IWebBrowser's members (but CreateNewWindow) under their own names.</summary>
    Public Class Engine
        Friend Doc As Doc
        Friend View As PageView

        Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            Doc = New Doc(Me)
            Doc.Open("<html><head></head><body></body></html>")
            View = New PageView(Me) With {.Dock = DockStyle.Fill}
            Control.FromHandle(handle).Controls.Add(View)
            ' An undisposed WebBrowser is finalized at exit, and its Shutdown call through the proxy
            ' then fails in the runtime; there is nothing here that needs finalizing.
            GC.SuppressFinalize(Control.FromHandle(handle))
            Return True
        End Function

        ' Every way a page arrives (DocumentText, Write, DocumentStream) loads it whole and raises LoadFinished,
        ' on which Mono's WebBrowser makes Document available and fires DocumentCompleted.
        Friend Sub Show(html As String)
            Doc.Open(html)
            Finished()
        End Sub

        ' Mono's WebBrowser.Refresh drops its Document until the next LoadFinished.
        Friend Sub Finished()
            RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs("about:blank"))
        End Sub

        Friend Sub RunScript(code As String, button As Integer)
            Dim ext = CType(View.Parent, System.Windows.Forms.WebBrowser).ObjectForScripting
            For Each m As Match In Regex.Matches(code, "window\.external\.(\w+)\s*\(([^)]*)\)")
                Dim args = Regex.Matches(m.Groups(2).Value, "\s*(""[^""]*""|'[^']*'|[^,]+?)\s*(,|$)").Cast(Of Match).Select(Function(a) Arg(a.Groups(1).Value, button)).ToArray
                Try
                    If ext IsNot Nothing Then CallByName(ext, m.Groups(1).Value, CallType.Method, args)
                Catch ex As System.Exception
                    Console.Error.WriteLine("mono-webkit script error: " & ex.ToString)
                End Try
            Next
        End Sub

        Private Shared Function Arg(s As String, button As Integer) As Object
            Dim i As Integer
            If s = "event" Then Return New ScriptEvent With {.button = button}
            If s.StartsWith("""") OrElse s.StartsWith("'") Then Return s.Substring(1, s.Length - 2)
            If Integer.TryParse(s, i) Then Return i
            Return s
        End Function

        Public Sub Render(data As Byte())
            Show(Text.Encoding.UTF8.GetString(data))
        End Sub
        Public Sub Render(html As String)
            Show(html)
        End Sub
        Public Sub Render(html As String, uri As String, contentType As String)
            Show(html)
        End Sub
        Public ReadOnly Property Document As IDocument
            Get
                Return Doc
            End Get
        End Property
        Public ReadOnly Property Initialized As Boolean
            Get
                Return Doc IsNot Nothing
            End Get
        End Property

        Public Sub Shutdown() : End Sub
        Public Sub FocusIn(focus As FocusOption) : End Sub
        Public Sub FocusOut() : End Sub
        Public Sub Activate() : End Sub
        Public Sub Deactivate() : End Sub
        Public Sub Resize(width As Integer, height As Integer) : End Sub
        Public Sub ExecuteScript(script As String) : End Sub
        Public ReadOnly Property Window As IWindow
        Public Property Offline As Boolean
        Public ReadOnly Property Navigation As INavigation = New Navigation(Me)
        Public Event KeyDown As NodeEventHandler
        Public Event KeyPress As NodeEventHandler
        Public Event KeyUp As NodeEventHandler
        Public Event MouseClick As NodeEventHandler
        Public Event MouseDoubleClick As NodeEventHandler
        Public Event MouseDown As NodeEventHandler
        Public Event MouseEnter As NodeEventHandler
        Public Event MouseLeave As NodeEventHandler
        Public Event MouseMove As NodeEventHandler
        Public Event MouseUp As NodeEventHandler
        Public Event Focus As EventHandler
        Public Event Alert As AlertEventHandler
        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event ProgressChanged As ProgressChangedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler
        Public Event StatusChanged As StatusChangedEventHandler
        Public Event SecurityChanged As SecurityChangedEventHandler
        Public Event ContextMenuShown As ContextMenuEventHandler
        Public Event NavigationRequested As NavigationRequestedEventHandler
    End Class

    ''' <summary>The script's event object; button as a browser reports it: 1 left, 2 right, 4 middle.</summary>
    ''' <summary>A page set as text has no history: Reload keeps it, the rest does nothing.</summary>
    Friend Class Navigation
        Implements INavigation
        Private ReadOnly E As Engine
        Friend Sub New(e As Engine)
            Me.E = e
        End Sub
        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
        Public Function Back() As Boolean Implements INavigation.Back
        End Function
        Public Function Forward() As Boolean Implements INavigation.Forward
        End Function
        Public Sub Home() Implements INavigation.Home : End Sub
        Public Sub Reload() Implements INavigation.Reload
            E.Finished()
        End Sub
        Public Sub Reload(o As ReloadOption) Implements INavigation.Reload
            E.Finished()
        End Sub
        Public Sub [Stop]() Implements INavigation.Stop : End Sub
        Public Sub Go(i As Integer) Implements INavigation.Go : End Sub
        Public Sub Go(i As Integer, r As Boolean) Implements INavigation.Go : End Sub
        Public Sub Go(u As String) Implements INavigation.Go : End Sub
        Public Sub Go(u As String, f As LoadFlags) Implements INavigation.Go : End Sub
    End Class

    Public Class ScriptEvent
        Public Property button As Integer
    End Class

    Friend Class Run
        Friend Text As String, Img As Boolean, Fore As Color, Back As Color, El As HtmlNode, X As Single, W As Single
    End Class

    ''' <summary>Draws the body's lines (each ended by a br or a block) and turns mouse moves and ups into the page's handlers.</summary>
    Friend Class PageView
        Inherits Control
        Friend Const LH As Integer = 16
        Private Shared ReadOnly F As New Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Pixel)
        Private Shared ReadOnly Fmt As StringFormat = MakeFormat()
        Private ReadOnly B As Engine
        Private Lines As List(Of List(Of Run))
        Private Hover As HtmlNode

        Friend Sub New(owner As Engine)
            B = owner
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Private Shared Function MakeFormat() As StringFormat
            Dim f = CType(StringFormat.GenericTypographic.Clone, StringFormat)
            f.FormatFlags = f.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces Or StringFormatFlags.NoWrap
            Return f
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics, d = B.Doc
            Lines = d.Layout()
            d.Scroll = Math.Max(0, Math.Min(d.Scroll, Lines.Count * LH - ClientSize.Height))
            g.Clear(d.PageColor)
            Dim y = -d.Scroll
            For Each l In Lines
                Dim x As Single = 0
                For Each r In l
                    Dim t = r.Text.Replace(ChrW(160), " ")
                    r.X = x
                    r.W = If(r.Img AndAlso t = "", 16, g.MeasureString(t, F, PointF.Empty, Fmt).Width)
                    If r.Back <> Color.Empty Then
                        Using br As New SolidBrush(r.Back) : g.FillRectangle(br, x, y, r.W, LH) : End Using
                    End If
                    If r.Img AndAlso t = "" Then
                        Using p As New Pen(r.Fore) : g.DrawRectangle(p, x, y, 15, 15) : End Using
                    Else
                        Using br As New SolidBrush(r.Fore) : g.DrawString(t, F, br, x, y + (LH - F.Height) \ 2, Fmt) : End Using
                    End If
                    x += r.W
                Next
                y += LH
            Next
        End Sub

        ' The line under the mouse; within it the run under x, or its last run past the end of the text.
        Private Function Hit(p As Point) As HtmlNode
            If Lines Is Nothing OrElse p.Y < 0 Then Return Nothing
            Dim i = (p.Y + B.Doc.Scroll) \ LH
            If i >= Lines.Count OrElse Lines(i).Count = 0 Then Return Nothing
            Return If(Lines(i).LastOrDefault(Function(r) r.X <= p.X), Lines(i)(0)).El
        End Function

        Private Shared Function Up(n As HtmlNode, ParamArray attrs() As String) As HtmlNode
            Do While n IsNot Nothing AndAlso Not attrs.Any(Function(a) n.Attributes.Contains(a))
                n = n.ParentNode
            Loop
            Return n
        End Function

        Private Sub Fire(n As HtmlNode, attr As String, button As Integer)
            n = Up(n, attr)
            If n IsNot Nothing AndAlso B.Doc.Contains(n) Then B.RunScript(HtmlEntity.DeEntitize(n.GetAttributeValue(attr, "")), button)
        End Sub

        Private Sub SetHover(n As HtmlNode)
            n = Up(n, "onmouseover", "onmouseout")
            If n Is Hover Then Return
            Dim old = Hover
            Hover = n
            Fire(old, "onmouseout", 0)
            Fire(n, "onmouseover", 0)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            SetHover(Hit(e.Location))
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            SetHover(Nothing)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Fire(Hit(e.Location), "onmouseup", If(e.Button = MouseButtons.Right, 2, If(e.Button = MouseButtons.Middle, 4, 1)))
        End Sub
    End Class

End Namespace
