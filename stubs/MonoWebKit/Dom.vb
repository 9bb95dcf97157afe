' Stand-in for a web engine's DOM behind Mono's WebBrowser, used because no browser engine can be had here (see WebBrowser.vb):
' Mono's DOM interfaces over an HtmlAgilityPack tree.
Namespace Mono.WebKit

    Public Class Node
        Implements INode
        Friend ReadOnly B As Engine
        Friend N As HtmlNode

        Friend Sub New(browser As Engine, node As HtmlNode)
            B = browser : N = node
        End Sub

        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
            Return N.GetHashCode
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean Implements INode.Equals
            Return TypeOf obj Is Node AndAlso CType(obj, Node).N Is N
        End Function

        ''' <summary>
        ''' None of these properties is ever assigned in this stub, so each reads Nothing, 0 or
        ''' False and no node can be walked to from here; a browser DOM reports the node's real
        ''' attributes, children, parent and siblings.
        ''' </summary>
        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
        Public ReadOnly Property LastChild As INode Implements INode.LastChild
        Public ReadOnly Property LocalName As String Implements INode.LocalName
        Public ReadOnly Property [Next] As INode Implements INode.Next
        Public ReadOnly Property Owner As IDocument Implements INode.Owner
        Public ReadOnly Property Parent As INode Implements INode.Parent
        Public ReadOnly Property Previous As INode Implements INode.Previous
        Public ReadOnly Property Type As NodeType Implements INode.Type
        Public Property Value As String Implements INode.Value
        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        ''' <summary>
        ''' These four change nothing and return Nothing in this stub, whereas DOM insertBefore,
        ''' replaceChild, removeChild and appendChild edit the tree and return a node.
        ''' </summary>
        Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore : End Function
        Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild : End Function
        Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild : End Function
        Public Function AppendChild(child As INode) As INode Implements INode.AppendChild : End Function
        ''' <summary>
        ''' FireEvent and the handler methods do nothing here, and the events below are never
        ''' raised, so clicks and keys on the page reach no handler, unlike a live DOM.
        ''' </summary>
        Public Sub FireEvent(eventName As String) Implements INode.FireEvent : End Sub
        Public Sub AttachEventHandler(eventName As String, handler As EventHandler) Implements INode.AttachEventHandler : End Sub
        Public Sub DetachEventHandler(eventName As String, handler As EventHandler) Implements INode.DetachEventHandler : End Sub
        Public Sub AttachEventHandler(eventName As String, handler As [Delegate]) Implements INode.AttachEventHandler : End Sub
        Public Sub DetachEventHandler(eventName As String, handler As [Delegate]) Implements INode.DetachEventHandler : End Sub
        Public Event Click As NodeEventHandler Implements INode.Click
        Public Event DoubleClick As NodeEventHandler Implements INode.DoubleClick
        Public Event KeyDown As NodeEventHandler Implements INode.KeyDown
        Public Event KeyPress As NodeEventHandler Implements INode.KeyPress
        Public Event KeyUp As NodeEventHandler Implements INode.KeyUp
        Public Event MouseDown As NodeEventHandler Implements INode.MouseDown
        Public Event MouseEnter As NodeEventHandler Implements INode.MouseEnter
        Public Event MouseLeave As NodeEventHandler Implements INode.MouseLeave
        Public Event MouseMove As NodeEventHandler Implements INode.MouseMove
        Public Event MouseOver As NodeEventHandler Implements INode.MouseOver
        Public Event MouseUp As NodeEventHandler Implements INode.MouseUp
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
    End Class

    Public Class Elem
        Inherits Node
        Implements IElement

        Friend Sub New(browser As Engine, node As HtmlNode)
            MyBase.New(browser, node)
        End Sub

        Private ReadOnly Property IsRoot As Boolean
            Get
                Return N Is B.Doc.Root
            End Get
        End Property

        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                Return N.InnerHtml
            End Get
            Set(value As String)
                N.InnerHtml = value
                B.Doc.Changed()
            End Set
        End Property

        ' The root's outer HTML is the page's source as loaded (as DocumentText reads on Windows); setting it loads a new page.
        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                Return If(IsRoot, B.Doc.Source, N.OuterHtml)
            End Get
            Set(value As String)
                If IsRoot Then B.Show(value) : Return
                N.ParentNode.ReplaceChild(HtmlNode.CreateNode(value), N)
                B.Doc.Changed()
            End Set
        End Property

        Public Property Style As String Implements IElement.Style
            Get
                Return N.GetAttributeValue("style", "")
            End Get
            Set(value As String)
                N.SetAttributeValue("style", value)
                B.Doc.Changed()
            End Set
        End Property

        ''' <summary>
        ''' Only the root and the body scroll in this stub: any other element reads 0 and ignores a
        ''' set, while in a browser each scrollable element keeps its own offset.
        ''' </summary>
        Public Property ScrollTop As Integer Implements IElement.ScrollTop
            Get
                Return If(IsRoot OrElse N Is B.Doc.BodyNode, B.Doc.Scroll, 0)
            End Get
            Set(value As Integer)
                If IsRoot OrElse N Is B.Doc.BodyNode Then B.Doc.ScrollTo(value)
            End Set
        End Property

        Public Function Hash() As Integer Implements IElement.GetHashCode
            Return GetHashCode()
        End Function
        Public ReadOnly Property All As IElementCollection Implements IElement.All
        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
        Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
        Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
        Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
        Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
        Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
        Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
        Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
        Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
        Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        ''' <summary>
        ''' InnerText, OuterText and the other settable properties from here on only store what is
        ''' set, without touching the tree or the drawn page, unlike a DOM, where setting them edits
        ''' the element.
        ''' </summary>
        Public Property InnerText As String Implements IElement.InnerText
        Public Property OuterText As String Implements IElement.OuterText
        Public Property TabIndex As Integer Implements IElement.TabIndex
        Public ReadOnly Property TagName As String Implements IElement.TagName
        Public Property Disabled As Boolean Implements IElement.Disabled
        Public ReadOnly Property ContentStream As IO.Stream Implements IElement.ContentStream
        Public Function AppendElement(child As IElement) As IElement Implements IElement.AppendChild : End Function
        Public Sub Blur() Implements IElement.Blur : End Sub
        Public Sub Focus() Implements IElement.Focus : End Sub
        ''' <summary>
        ''' HasAttribute gives False, GetAttribute gives Nothing and SetAttribute is ignored in this
        ''' stub, whatever attributes the element has; a DOM reads and writes them.
        ''' </summary>
        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute : End Function
        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute : End Function
        Public Sub SetAttribute(name As String, value As String) Implements IElement.SetAttribute : End Sub
        ''' <summary>
        ''' Gives Nothing rather than a collection of the matching descendants, as a DOM would.
        ''' </summary>
        Public Function GetElementsByTagName(id As String) As IElementCollection Implements IElement.GetElementsByTagName : End Function
        Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView : End Sub
    End Class

    ''' <summary>One document object for the browser's life (Mono's HtmlDocument keeps it); a new page replaces its tree.</summary>
    Public Class Doc
        Inherits Node
        Implements IDocument
        Friend Scroll As Integer, Source As String

        Friend Sub New(browser As Engine)
            MyBase.New(browser, Nothing)
        End Sub

        Friend Sub Open(html As String)
            Dim h As New HtmlAgilityPack.HtmlDocument
            h.LoadHtml(html)
            N = h.DocumentNode
            Source = html
            Scroll = 0
            Changed()
        End Sub

        Friend Sub Changed()
            B.View?.Invalidate()
        End Sub

        Friend ReadOnly Property Root As HtmlNode
            Get
                Return If(N.Element("html"), N)
            End Get
        End Property

        Friend ReadOnly Property BodyNode As HtmlNode
            Get
                Return If(N.Descendants("body").FirstOrDefault, Root)
            End Get
        End Property

        Friend Function Contains(x As HtmlNode) As Boolean
            Do Until x Is Nothing OrElse x Is N
                x = x.ParentNode
            Loop
            Return x IsNot Nothing
        End Function

        Friend Sub ScrollTo(y As Integer)
            Scroll = Math.Max(0, Math.Min(y, Layout.Count * PageView.LH - B.View.ClientSize.Height))
            Changed()
        End Sub

        Friend ReadOnly Property PageColor As Color
            Get
                Dim c = ToColor(BodyNode.GetAttributeValue("bgcolor", ""), Color.White)
                Return ToColor(Css(BodyNode, "background-color"), c)
            End Get
        End Property

        Private Shared Function ToColor(s As String, dflt As Color) As Color
            If String.IsNullOrEmpty(s) Then Return dflt
            Try
                Return ColorTranslator.FromHtml(s.Trim)
            Catch ex As System.Exception
                Return dflt
            End Try
        End Function

        ' The last declaration of a property in the element's style attribute wins, as appended styles expect.
        Private Shared Function Css(n As HtmlNode, name As String) As String
            Dim r As String = Nothing
            For Each decl In HtmlEntity.DeEntitize(n.GetAttributeValue("style", "")).Split(";"c)
                Dim i = decl.IndexOf(":"c)
                If i > 0 AndAlso decl.Substring(0, i).Trim.ToLower = name Then r = decl.Substring(i + 1)
            Next
            Return r
        End Function

        ''' <summary>The body as lines of runs: text (entities decoded, tags dropped) or images, each in its element's colours.</summary>
        Friend Function Layout() As List(Of List(Of Run))
            Dim ls As New List(Of List(Of Run)) From {New List(Of Run)}
            Walk(BodyNode, Color.Black, Color.Empty, ls)
            If ls.Last.Count = 0 Then ls.RemoveAt(ls.Count - 1)
            Return ls
        End Function

        Private Shared Sub Walk(n As HtmlNode, fore As Color, back As Color, ls As List(Of List(Of Run)))
            For Each c In n.ChildNodes
                If c.NodeType = HtmlNodeType.Text Then
                    Dim t = Regex.Replace(HtmlEntity.DeEntitize(CType(c, HtmlTextNode).Text), "[ \t\r\n]+", " ")
                    If t <> "" AndAlso (t <> " " OrElse ls.Last.Count > 0) Then ls.Last.Add(New Run With {.Text = t, .Fore = fore, .Back = back, .El = n})
                ElseIf c.NodeType = HtmlNodeType.Element Then
                    Select Case c.Name
                        Case "br" : ls.Add(New List(Of Run))
                        Case "img" : ls.Last.Add(New Run With {.Text = c.GetAttributeValue("alt", ""), .Img = True, .Fore = fore, .Back = back, .El = c})
                        Case "head", "script", "style", "title"
                        Case Else
                            Dim block = {"div", "p", "table", "tr", "ul", "ol", "li", "h1", "h2", "h3", "center", "form"}.Contains(c.Name)
                            If block AndAlso ls.Last.Count > 0 Then ls.Add(New List(Of Run))
                            Walk(c, ToColor(Css(c, "color"), fore), ToColor(Css(c, "background-color"), back), ls)
                            If block AndAlso ls.Last.Count > 0 Then ls.Add(New List(Of Run))
                    End Select
                End If
            Next
        End Sub

        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                Return New Elem(B, BodyNode)
            End Get
        End Property
        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return New Elem(B, Root)
            End Get
        End Property
        Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
            Dim e = N.Descendants.FirstOrDefault(Function(x) x.NodeType = HtmlNodeType.Element AndAlso x.Id = id)
            Return If(e Is Nothing, Nothing, New Elem(B, e))
        End Function
        Public Sub Write(text As String) Implements IDocument.Write
            B.Show(text)
        End Sub
        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return "about:blank"
            End Get
        End Property

        Public Function Hash() As Integer Implements IDocument.GetHashCode
            Return GetHashCode()
        End Function
        Public ReadOnly Property Active As IElement Implements IDocument.Active
        Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
        Public Property Background As String Implements IDocument.Background
        Public Property BackColor As String Implements IDocument.BackColor
        Public Property Charset As String Implements IDocument.Charset
        Public Property Cookie As String Implements IDocument.Cookie
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property Domain As String Implements IDocument.Domain
        Public Property ForeColor As String Implements IDocument.ForeColor
        Public ReadOnly Property Forms As IElementCollection Implements IDocument.Forms
        Public ReadOnly Property Images As IElementCollection Implements IDocument.Images
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public Property LinkColor As String Implements IDocument.LinkColor
        Public ReadOnly Property Links As IElementCollection Implements IDocument.Links
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        ''' <summary>
        ''' Title is a plain stored string here, never read from or written to the page's title
        ''' element as it is in a DOM.
        ''' </summary>
        Public Property Title As String Implements IDocument.Title
        Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
        Public ReadOnly Property Window As IWindow Implements IDocument.Window
        ''' <summary>
        ''' CreateAttribute, CreateElement, GetElementsByTagName and InvokeScript return Nothing in
        ''' this stub; a DOM builds the node, lists the matching elements and runs the script.
        ''' </summary>
        Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute : End Function
        Public Function CreateElement(tagName As String) As IElement Implements IDocument.CreateElement : End Function
        Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement : End Function
        Public Function GetElementsByTagName(id As String) As IElementCollection Implements IDocument.GetElementsByTagName : End Function
        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript : End Function
        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped
    End Class

End Namespace
