' A stand-in for the browser engine (Internet Explorer on Windows) behind the WinForms
' WebBrowser pane under Mono, loaded by Mono.WebBrowser.Manager when MONO_BROWSER_ENGINE=webkit.
' It renders nothing: it fetches pages, keeps their DOM (HtmlAgilityPack) and runs scripts (Jint).
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Contexts
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Runtime.Remoting.Services
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports HtmlAgilityPack
Imports Jint
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    ' Mono casts this class to IWebBrowser, whose CreateNewWindow event has a delegate that returns a
    ' value, which VB cannot implement; so a proxy answers for it and forwards each call to a Browser.
    <BrowserProxy>
    Public Class WebBrowser
        Inherits ContextBoundObject
    End Class

    Friend Class BrowserProxyAttribute
        Inherits ProxyAttribute
        Public Overrides Function CreateInstance(t As Type) As MarshalByRefObject
            Return DirectCast(New BrowserProxy(t).GetTransparentProxy(), MarshalByRefObject)
        End Function
    End Class

    Friend Class BrowserProxy
        Inherits RealProxy
        Implements IRemotingTypeInfo

        Private ReadOnly Target As New Browser()
        Sub New(t As Type)
            MyBase.New(t)
            ' Mono calls a context-bound proxy's methods directly (and fails) on a thread whose context
            ' equals the proxy's; a context of its own keeps the finalizer thread's null one from matching.
            GetType(RealProxy).GetField("_targetContext", BindingFlags.NonPublic Or BindingFlags.Instance)?.SetValue(Me, New Context())
        End Sub
        Public Property TypeName As String Implements IRemotingTypeInfo.TypeName
        Public Function CanCastTo(t As Type, o As Object) As Boolean Implements IRemotingTypeInfo.CanCastTo
            Return t Is GetType(IWebBrowser) OrElse t.IsAssignableFrom(GetType(WebBrowser))
        End Function
        ' Members the Browser lacks do nothing and return a default value.
        Public Overrides Function Invoke(msg As IMessage) As IMessage
            Dim ctor = TryCast(msg, IConstructionCallMessage)
            If ctor IsNot Nothing Then Return EnterpriseServicesHelper.CreateConstructionReturnMessage(ctor, GetTransparentProxy())
            Dim c = DirectCast(msg, IMethodCallMessage), m = GetType(Browser).GetMethod(c.MethodName, DirectCast(c.MethodSignature, Type()))
            Dim rt = DirectCast(c.MethodBase, MethodInfo).ReturnType
            Try
                Dim r = If(m IsNot Nothing, m.Invoke(Target, c.Args), If(rt.IsValueType AndAlso rt IsNot GetType(Void), Activator.CreateInstance(rt), Nothing))
                Return New ReturnMessage(r, Nothing, 0, c.LogicalCallContext, c)
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, c)
            End Try
        End Function
    End Class

    Friend Class Browser
        Implements INavigation

        Private Cur As Page

        Public ReadOnly Property Document As IDocument
            Get
                Return Cur?.Doc
            End Get
        End Property
        Public ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property

        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler

        Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            Return True
        End Function
        Public Sub Home() Implements INavigation.Home, INavigation.Stop
        End Sub
        Public Sub Render(data As Byte())
        End Sub

        Public ReadOnly Property CanGo As Boolean Implements INavigation.CanGoBack, INavigation.CanGoForward
        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
        Public Function Back() As Boolean Implements INavigation.Back, INavigation.Forward
            Return False
        End Function
        Public Sub Reload() Implements INavigation.Reload
        End Sub
        Public Sub Reload(opt As ReloadOption) Implements INavigation.Reload
        End Sub
        Public Sub Go(index As Integer) Implements INavigation.Go
        End Sub
        Public Sub Go(index As Integer, relative As Boolean) Implements INavigation.Go
        End Sub
        Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
            Go(url)
        End Sub
        Public Sub Go(url As String) Implements INavigation.Go
            Navigate(url, Nothing)
        End Sub

        ' Loading finishes later on the UI thread, as with a real engine: the caller returns first.
        Friend Sub Navigate(url As String, body As String)
            Post(Function() Fetch(url, body))
        End Sub

        Private Sub Post(load As Func(Of Page))
            Dim ctx = TryCast(SynchronizationContext.Current, System.Windows.Forms.WindowsFormsSynchronizationContext)
            If ctx Is Nothing Then ctx = New System.Windows.Forms.WindowsFormsSynchronizationContext()
            ctx.Post(Sub(state)
                         Cur = load()
                         RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(Cur.Url, ""))
                         RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(Cur.Url))
                         RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(Cur.Url))
                     End Sub, Nothing)
        End Sub

        Private Function Fetch(url As String, body As String) As Page
            If url.StartsWith("about:") Then Return New Page(Me, "", url)
            Try
                Dim rq = WebRequest.Create(url)
                If body IsNot Nothing Then
                    rq.Method = "POST"
                    rq.ContentType = "application/x-www-form-urlencoded"
                    Dim b = Encoding.ASCII.GetBytes(body)
                    Using s = rq.GetRequestStream()
                        s.Write(b, 0, b.Length)
                    End Using
                End If
                Using rs = rq.GetResponse(), ms As New MemoryStream()
                    rs.GetResponseStream().CopyTo(ms)
                    Return New Page(Me, Decode(ms.ToArray(), rs.ContentType), rs.ResponseUri.AbsoluteUri)
                End Using
            Catch
                Return New Page(Me, "<html><head><title>Sayfa görüntülenemiyor</title></head>" &
                    "<body><h1>Sayfa görüntülenemiyor</h1><p>This page cannot be displayed.</p></body></html>", url)
            End Try
        End Function

        Private Shared Function Decode(b As Byte(), contentType As String) As String
            Dim m = Regex.Match(If(contentType, ""), "charset=[""']?([\w-]+)", RegexOptions.IgnoreCase)
            Dim enc = Encoding.UTF8
            If m.Success Then
                Try
                    enc = Encoding.GetEncoding(m.Groups(1).Value)
                Catch
                End Try
            End If
            Return enc.GetString(b).TrimStart(ChrW(&HFEFF))
        End Function
    End Class

    ' One loaded page: its DOM and its script context.
    Friend Class Page
        Public ReadOnly B As Browser, D As New HtmlDocument(), Url As String, Js As New Engine(), Doc As Node

        Sub New(browser As Browser, html As String, pageUrl As String)
            B = browser
            Url = pageUrl
            D.LoadHtml(html)
            Doc = New Node(Me, D.DocumentNode)
            Js.SetValue("document", New JsNode(Doc))
        End Sub

        Function Wrap(n As HtmlNode) As Node
            Return If(n Is Nothing, Nothing, New Node(Me, n))
        End Function

        Function Run(code As String) As String
            Try
                Dim r = Js.Evaluate(code)
                Return If(r.IsUndefined() OrElse r.IsNull(), Nothing, r.ToString())
            Catch
                Return Nothing
            End Try
        End Function

        Function ById(id As String) As Node
            Dim els = D.DocumentNode.Descendants().Where(Function(x) x.NodeType = HtmlNodeType.Element)
            Return Wrap(If(els.FirstOrDefault(Function(x) Attr(x, "id") = id), els.FirstOrDefault(Function(x) Attr(x, "name") = id)))
        End Function

        Shared Function Attr(n As HtmlNode, name As String) As String
            Return HtmlEntity.DeEntitize(n.GetAttributeValue(name, ""))
        End Function

        Shared Function Enc(s As String) As String
            Return If(s, "").Replace("&", "&amp;").Replace("<", "&lt;").Replace("""", "&quot;").Replace("'", "&#39;")
        End Function

        Shared Function Text(n As HtmlNode) As String
            If n.NodeType = HtmlNodeType.Text Then Return Regex.Replace(HtmlEntity.DeEntitize(n.InnerText), "[ \t\r\n]+", " ")
            If n.NodeType <> HtmlNodeType.Element AndAlso n.NodeType <> HtmlNodeType.Document Then Return ""
            Select Case n.Name
                Case "br" : Return vbCrLf
                Case "script", "style" : Return ""
                Case "textarea", "pre" : Return HtmlEntity.DeEntitize(n.InnerText)
            End Select
            Return String.Concat(n.ChildNodes.Select(AddressOf Text))
        End Function

        Shared Function OptionValue(o As HtmlNode) As String
            Return If(o.Attributes("value") IsNot Nothing, Attr(o, "value"), Text(o).Trim())
        End Function

        ' The current value of a form control (Nothing for a select without options).
        Shared Function Value(n As HtmlNode) As String
            Select Case n.Name
                Case "textarea" : Return Text(n)
                Case "select"
                    Dim opts = n.Descendants("option").ToList()
                    Dim o = If(opts.FirstOrDefault(Function(x) x.Attributes("selected") IsNot Nothing), opts.FirstOrDefault())
                    Return If(o Is Nothing, Nothing, OptionValue(o))
            End Select
            Return Attr(n, "value")
        End Function

        Sub Click(n As HtmlNode)
            Dim t = Attr(n, "type").ToLowerInvariant()
            If (n.Name = "button" AndAlso (t = "" OrElse t = "submit")) OrElse (n.Name = "input" AndAlso (t = "submit" OrElse t = "image")) Then
                Submit(n.Ancestors("form").FirstOrDefault(), n)
            End If
        End Sub

        Sub Submit(form As HtmlNode, clicked As HtmlNode)
            If form Is Nothing Then Return
            Dim fields As New List(Of String)
            For Each c In form.Descendants().Where(Function(x) x.NodeType = HtmlNodeType.Element)
                Dim name = Attr(c, "name"), t = Attr(c, "type").ToLowerInvariant(), v As String = Nothing
                If name = "" OrElse c.Attributes("disabled") IsNot Nothing Then Continue For
                Select Case c.Name
                    Case "input"
                        If {"submit", "image", "button", "reset"}.Contains(t) Then
                            If c Is clicked Then v = Value(c)
                        Else
                            v = Value(c)
                        End If
                    Case "select", "textarea" : v = Value(c)
                    Case "button"
                        If c Is clicked Then v = If(c.Attributes("value") IsNot Nothing, Value(c), Text(c).Trim())
                End Select
                If v IsNot Nothing Then fields.Add(WebUtility.UrlEncode(name) & "=" & WebUtility.UrlEncode(v))
            Next
            Dim data = String.Join("&", fields)
            Dim target = New Uri(New Uri(Url), Attr(form, "action"))
            If Attr(form, "method").ToLowerInvariant() = "post" Then
                B.Navigate(target.AbsoluteUri, data)
            Else
                B.Navigate(New UriBuilder(target) With {.Query = data}.Uri.AbsoluteUri, Nothing)
            End If
        End Sub
    End Class

    ' The JavaScript view of the document and its elements.
    Public Class JsNode
        Private ReadOnly El As Node
        Friend Sub New(node As Node)
            El = node
        End Sub
        Public Function getElementById(id As String) As JsNode
            Dim n = El.P.ById(id)
            Return If(n Is Nothing, Nothing, New JsNode(n))
        End Function
        Public Property value As String
            Get
                Return El.GetAttribute("value")
            End Get
            Set(v As String)
                El.SetAttribute("value", v)
            End Set
        End Property
        Public Property innerText As String
            Get
                Return El.InnerText
            End Get
            Set(v As String)
                El.InnerText = v
            End Set
        End Property
        Public Sub click()
            El.P.Click(El.N)
        End Sub
        Public Sub submit()
            El.P.Submit(El.N, Nothing)
        End Sub
    End Class

    ' A node of a page: the document itself, an element or a text node.
    Friend Class Node
        Implements IDocument, IElement

        Public ReadOnly P As Page, N As HtmlNode

        Sub New(page As Page, node As HtmlNode)
            P = page
            N = node
        End Sub

        Private Function List(nodes As IEnumerable(Of HtmlNode)) As Coll
            Return New Coll(nodes.Select(AddressOf P.Wrap))
        End Function
        Private Function ByTag(tag As String) As Coll
            Return List(N.Descendants().Where(Function(x) x.NodeType = HtmlNodeType.Element AndAlso (tag = "*" OrElse String.Equals(x.Name, tag, StringComparison.OrdinalIgnoreCase))))
        End Function
        Private Function Adopt(child As INode) As Node
            Dim c = DirectCast(child, Node)
            If c.N.Name = "script" Then P.Run(c.N.InnerHtml)
            Return c
        End Function

        Public Overrides Function Equals(o As Object) As Boolean Implements INode.Equals
            Return TypeOf o Is Node AndAlso DirectCast(o, Node).N Is N
        End Function
        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode, IElement.GetHashCode, IDocument.GetHashCode
            Return N.GetHashCode()
        End Function

        ' INode
        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
            Get
                Return P.Wrap(N.FirstChild)
            End Get
        End Property
        Public ReadOnly Property [Next] As INode Implements INode.Next
            Get
                Return P.Wrap(N.NextSibling)
            End Get
        End Property
        Public ReadOnly Property Previous As INode Implements INode.Previous, INode.LastChild
        Public ReadOnly Property Parent As INode Implements INode.Parent
            Get
                Return P.Wrap(N.ParentNode)
            End Get
        End Property
        Public ReadOnly Property LocalName As String Implements INode.LocalName
        Public ReadOnly Property Owner As IDocument Implements INode.Owner
            Get
                Return P.Doc
            End Get
        End Property
        Public ReadOnly Property Type As NodeType = NodeType.Element Implements INode.Type
        Public Property Value As String Implements INode.Value
        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        Public Event NodeEvent As NodeEventHandler Implements INode.Click, INode.DoubleClick, INode.KeyDown, INode.KeyPress,
            INode.KeyUp, INode.MouseDown, INode.MouseEnter, INode.MouseLeave, INode.MouseMove, INode.MouseOver, INode.MouseUp,
            INode.OnFocus, INode.OnBlur
        Public Function InsertBefore(newChild As INode, refChild As INode) As INode Implements INode.InsertBefore
            N.InsertBefore(DirectCast(newChild, Node).N, TryCast(refChild, Node)?.N)
            Return Adopt(newChild)
        End Function
        Public Function ReplaceChild(newChild As INode, oldChild As INode) As INode Implements INode.ReplaceChild
            Return Nothing
        End Function
        Public Function RemoveChild(child As INode) As INode Implements INode.RemoveChild
            N.RemoveChild(DirectCast(child, Node).N)
            Return child
        End Function
        Public Function AppendChild(child As INode) As INode Implements INode.AppendChild
            Return InsertBefore(child, Nothing)
        End Function
        Public Function AppendChild(child As IElement) As IElement Implements IElement.AppendChild
            Return InsertBefore(child, Nothing)
        End Function
        Public Sub FireEvent(name As String) Implements INode.FireEvent
        End Sub
        Public Sub AttachEventHandler(name As String, h As EventHandler) Implements INode.AttachEventHandler, INode.DetachEventHandler
        End Sub
        Public Sub AttachEventHandler(name As String, h As [Delegate]) Implements INode.AttachEventHandler, INode.DetachEventHandler
        End Sub

        ' IElement
        Public ReadOnly Property All As IElementCollection Implements IElement.All
            Get
                Return ByTag("*")
            End Get
        End Property
        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
            Get
                Return List(N.ChildNodes.Where(Function(x) x.NodeType = HtmlNodeType.Element))
            End Get
        End Property
        Public ReadOnly Property Size As Integer Implements IElement.ClientWidth, IElement.ClientHeight, IElement.ScrollHeight,
            IElement.ScrollWidth, IElement.OffsetHeight, IElement.OffsetWidth, IElement.OffsetLeft, IElement.OffsetTop
        Public Property Scroll As Integer Implements IElement.ScrollLeft, IElement.ScrollTop, IElement.TabIndex
        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        Public Property Style As String Implements IElement.Style
        Public Property Disabled As Boolean Implements IElement.Disabled
        Public ReadOnly Property ContentStream As Stream Implements IElement.ContentStream
        Public Property InnerText As String Implements IElement.InnerText, IElement.OuterText
            Get
                Return If(N.Name = "textarea", Page.Text(N), Page.Text(N).Trim(" "c))
            End Get
            Set(v As String)
                N.RemoveAllChildren()
                N.AppendChild(P.D.CreateTextNode(Page.Enc(v)))
            End Set
        End Property
        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                Return N.InnerHtml
            End Get
            Set(v As String)
                N.InnerHtml = v
            End Set
        End Property
        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                Return N.OuterHtml
            End Get
            Set(v As String)
            End Set
        End Property
        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                Return N.Name.ToUpperInvariant()
            End Get
        End Property
        Public Sub Blur() Implements IElement.Blur, IElement.Focus
        End Sub
        Public Sub ScrollIntoView(alignWithTop As Boolean) Implements IElement.ScrollIntoView
        End Sub
        Public Function HasAttribute(name As String) As Boolean Implements IElement.HasAttribute
            Return N.Attributes(name) IsNot Nothing
        End Function
        Public Function GetAttribute(name As String) As String Implements IElement.GetAttribute
            name = name.ToLowerInvariant()
            If name = "value" Then Return If(Page.Value(N), "")
            If name = "text" AndAlso N.Name = "script" Then Return N.InnerHtml
            Return Page.Attr(N, name)
        End Function
        Public Sub SetAttribute(name As String, v As String) Implements IElement.SetAttribute
            name = name.ToLowerInvariant()
            If name = "value" AndAlso N.Name = "select" Then
                Dim opts = N.Descendants("option").ToList()
                opts.ForEach(Sub(o) o.Attributes.Remove("selected"))
                opts.FirstOrDefault(Function(o) Page.OptionValue(o) = v)?.SetAttributeValue("selected", "selected")
            ElseIf name = "value" AndAlso N.Name = "textarea" Then
                InnerText = v
            ElseIf name = "text" AndAlso N.Name = "script" Then
                N.RemoveAllChildren()
                N.AppendChild(P.D.CreateTextNode(v))
            Else
                N.SetAttributeValue(name, Page.Enc(v))
            End If
        End Sub
        Public Function GetElementsByTagName(tag As String) As IElementCollection Implements IElement.GetElementsByTagName, IDocument.GetElementsByTagName
            Return ByTag(tag)
        End Function

        ' IDocument
        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return P.Wrap(If(P.D.DocumentNode.Element("html"), P.D.DocumentNode))
            End Get
        End Property
        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                Return If(P.Wrap(P.D.DocumentNode.Descendants("body").FirstOrDefault()), DocumentElement)
            End Get
        End Property
        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return P.Url
            End Get
        End Property
        Public Property Title As String Implements IDocument.Title
        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors, IDocument.Applets, IDocument.Forms, IDocument.Images, IDocument.Links
        Public Property Colors As String Implements IDocument.ActiveLinkColor, IDocument.Background, IDocument.BackColor,
            IDocument.ForeColor, IDocument.LinkColor, IDocument.VisitedLinkColor, IDocument.Charset, IDocument.Cookie
        Public ReadOnly Property Domain As String = "" Implements IDocument.Domain
        Public ReadOnly Property Active As IElement Implements IDocument.Active
        Public ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
        Public ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
        Public ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
        Public ReadOnly Property Window As IWindow Implements IDocument.Window
        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped
        Public Function CreateAttribute(name As String) As IAttribute Implements IDocument.CreateAttribute
            Return Nothing
        End Function
        Public Function CreateElement(tag As String) As IElement Implements IDocument.CreateElement
            Return P.Wrap(P.D.CreateElement(tag.ToLowerInvariant()))
        End Function
        Public Function GetElementById(id As String) As IElement Implements IDocument.GetElementById
            Return P.ById(id)
        End Function
        Public Function GetElement(x As Integer, y As Integer) As IElement Implements IDocument.GetElement
            Return Nothing
        End Function
        Public Sub Write(text As String) Implements IDocument.Write
        End Sub
        Public Function InvokeScript(script As String) As String Implements IDocument.InvokeScript
            Return P.Run(script)
        End Function
    End Class

    Friend Class Coll
        Inherits ArrayList
        Implements IElementCollection

        Sub New(items As IEnumerable(Of Node))
            MyBase.New(items.ToList())
        End Sub
        Default Public Shadows Property Item(i As Integer) As IElement Implements IElementCollection.Item
            Get
                Return DirectCast(MyBase.Item(i), IElement)
            End Get
            Set(v As IElement)
                MyBase.Item(i) = v
            End Set
        End Property
        Private Property NodeItem(i As Integer) As INode Implements INodeList.Item
            Get
                Return Item(i)
            End Get
            Set(v As INode)
                MyBase.Item(i) = v
            End Set
        End Property
        Public Overrides Function GetHashCode() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
            Return MyBase.GetHashCode()
        End Function
    End Class

End Namespace
