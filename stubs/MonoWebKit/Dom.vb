' Part of the browser-engine stand-in (see Browser.vb): the DOM of a loaded page, built by a small
' HTML parse of its own. Members that nothing here calls are auto-properties or throw
' NotSupportedException.
Namespace Mono.WebKit
    Public MustInherit Class Node
        Implements INode

        ''' <summary>
        ''' AppendChild, InsertBefore, RemoveChild and ReplaceChild throw here, where a DOM would
        ''' change the tree; the parsed tree stays fixed.
        ''' </summary>
        Public Function AppendChild(ByVal child As INode) As INode Implements INode.AppendChild
            Throw New NotSupportedException()
        End Function
        Public Sub AttachEventHandler(ByVal eventName As String, ByVal handler As [Delegate]) Implements INode.AttachEventHandler
            Throw New NotSupportedException()
        End Sub
        Public Sub AttachEventHandler(ByVal eventName As String, ByVal handler As EventHandler) Implements INode.AttachEventHandler
            Throw New NotSupportedException()
        End Sub
        Public Sub DetachEventHandler(ByVal eventName As String, ByVal handler As [Delegate]) Implements INode.DetachEventHandler
            Throw New NotSupportedException()
        End Sub
        Public Sub DetachEventHandler(ByVal eventName As String, ByVal handler As EventHandler) Implements INode.DetachEventHandler
            Throw New NotSupportedException()
        End Sub
        Public Overrides Function Equals(ByVal obj As Object) As Boolean Implements INode.Equals
            Return MyBase.Equals(obj)
        End Function
        Public Sub FireEvent(ByVal eventName As String) Implements INode.FireEvent
            Throw New NotSupportedException()
        End Sub
        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
            Return MyBase.GetHashCode()
        End Function
        Public Function InsertBefore(ByVal newChild As INode, ByVal refChild As INode) As INode Implements INode.InsertBefore
            Throw New NotSupportedException()
        End Function
        Public Function RemoveChild(ByVal child As INode) As INode Implements INode.RemoveChild
            Throw New NotSupportedException()
        End Function
        Public Function ReplaceChild(ByVal newChild As INode, ByVal oldChild As INode) As INode Implements INode.ReplaceChild
            Throw New NotSupportedException()
        End Function

        ''' <summary>
        ''' These read-only auto-properties are never assigned, so Parent, ChildNodes, FirstChild,
        ''' Next and the rest are always Nothing or zero here, unlike a DOM, where they follow the
        ''' tree; the tree can be walked only through Element.Up, Kids and All.
        ''' </summary>
        Public ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
        Public ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
        Public ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
        Public ReadOnly Property FirstChild As INode Implements INode.FirstChild
        Public ReadOnly Property LastChild As INode Implements INode.LastChild
        Public ReadOnly Property LocalName As String Implements INode.LocalName
        Public ReadOnly Property [Next] As INode Implements INode.Next
        Public MustOverride ReadOnly Property Owner As IDocument Implements INode.Owner
        Public ReadOnly Property Parent As INode Implements INode.Parent
        Public ReadOnly Property Previous As INode Implements INode.Previous
        Public ReadOnly Property Type As NodeType Implements INode.Type
        Public Property Value As String Implements INode.Value

        Private Event NodeClick As NodeEventHandler Implements INode.Click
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
        Public Event OnBlur As NodeEventHandler Implements INode.OnBlur
        Public Event OnFocus As NodeEventHandler Implements INode.OnFocus
    End Class

    ' A loaded page. Element.Owner hands out a copy whose Target is that element, so that
    ' InvokeScript("eval ('click()');") knows what to click.
    Public Class Document
        Inherits Node
        Implements IDocument

        Public Browser As Browser
        Public Target As Element
        Public ReadOnly Root As Element
        Private Shared ReadOnly Void As String() = {"AREA", "BASE", "BR", "COL", "EMBED", "HR", "IMG", "INPUT", "LINK", "META", "PARAM", "SOURCE"}

        ' Parses source into elements; the root element stands for the whole text, so that its
        ' OuterHTML is the page as the server sent it.
        Public Sub New(ByVal browser As Browser, ByVal url As String, ByVal source As String)
            Me.Browser = browser
            Me.Url = url
            ' Root is always a made-up HTML element that spans the whole text, so a page's own
            ' html tag becomes its child and DocumentElement is not the page's html element as it
            ' would be in a browser; GetElementsByTagName("HTML") finds only the page's own one.
            Root = New Element(Me, Nothing, "HTML", "", source, 0, 0)
            Dim open As Element = Root
            ' Comments are skipped and text makes no nodes; unlike an HTML parser, this one parses
            ' tags inside script or style text as elements and never closes an element implicitly,
            ' so a second p does not end the first.
            For Each m As Match In Regex.Matches(source, "<!--.*?-->|<(/?)([A-Za-z][A-Za-z0-9]*)([^>]*)>", RegexOptions.Singleline)
                If m.Groups(2).Value = "" Then Continue For
                Dim tag As String = m.Groups(2).Value.ToUpperInvariant()
                If m.Groups(1).Value = "" Then
                    Dim el As New Element(Me, open, tag, m.Groups(3).Value, source, m.Index, m.Index + m.Length)
                    open.Kids.Add(el)
                    ' A trailing slash closes any element here, while HTML ignores it on elements
                    ' that are not void.
                    If Array.IndexOf(Void, tag) >= 0 OrElse m.Groups(3).Value.EndsWith("/") Then
                        el.Finish(el.InnerStart, el.InnerStart)
                    Else
                        open = el
                    End If
                Else
                    ' A closing tag closes the nearest open element of its name, and all open inside it.
                    Dim el As Element = open
                    Do Until el Is Root OrElse el.TagName = tag
                        el = el.Up
                    Loop
                    If el IsNot Root Then
                        Do Until open Is el
                            open.Finish(m.Index, m.Index)
                            open = open.Up
                        Loop
                        el.Finish(m.Index, m.Index + m.Length)
                        open = el.Up
                    End If
                End If
            Next
            Do Until open Is Root
                open.Finish(source.Length, source.Length)
                open = open.Up
            Loop
            Root.Finish(source.Length, source.Length)
        End Sub

        Public Function GetElementsByTagName(ByVal name As String) As IElementCollection Implements IDocument.GetElementsByTagName
            Return Root.GetElementsByTagName(name)
        End Function

        Public Function AimedAt(ByVal el As Element) As Document
            Dim copy As Document = CType(MemberwiseClone(), Document)
            copy.Target = el
            Return copy
        End Function

        Public Function InvokeScript(ByVal script As String) As String Implements IDocument.InvokeScript
            ' No script runs here: only this exact string, on a document got from Element.Owner,
            ' clicks; every other script is ignored and the result is always empty.
            If Target IsNot Nothing AndAlso script = "eval ('click()');" Then Browser.Click(Target)
            Return ""
        End Function

        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                Dim found As IElementCollection = GetElementsByTagName("BODY")
                ' Without a BODY tag this gives Root, where a browser's parser always makes a
                ' body.
                Return If(found.Count > 0, found(0), Root)
            End Get
        End Property

        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return Root
            End Get
        End Property

        Public ReadOnly Property Url As String Implements IDocument.Url

        Public Overrides ReadOnly Property Owner As IDocument
            Get
                Return Nothing
            End Get
        End Property

        Public Function CreateAttribute(ByVal name As String) As IAttribute Implements IDocument.CreateAttribute
            Throw New NotSupportedException()
        End Function
        Public Function CreateElement(ByVal tagName As String) As IElement Implements IDocument.CreateElement
            Throw New NotSupportedException()
        End Function
        Public Function GetElement(ByVal x As Integer, ByVal y As Integer) As IElement Implements IDocument.GetElement
            Throw New NotSupportedException()
        End Function
        Public Function GetElementById(ByVal id As String) As IElement Implements IDocument.GetElementById
            Throw New NotSupportedException()
        End Function
        Public Overrides Function GetHashCode() As Integer Implements IDocument.GetHashCode
            Return MyBase.GetHashCode()
        End Function
        Public Sub Write(ByVal text As String) Implements IDocument.Write
            Throw New NotSupportedException()
        End Sub

        Public ReadOnly Property Active As IElement Implements IDocument.Active
        Public Property ActiveLinkColor As String Implements IDocument.ActiveLinkColor
        Public ReadOnly Property Anchors As IElementCollection Implements IDocument.Anchors
        Public ReadOnly Property Applets As IElementCollection Implements IDocument.Applets
        Public Property BackColor As String Implements IDocument.BackColor
        Public Property Background As String Implements IDocument.Background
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
        Public Property Title As String Implements IDocument.Title
        Public Property VisitedLinkColor As String Implements IDocument.VisitedLinkColor
        Public ReadOnly Property Window As IWindow Implements IDocument.Window
        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped
    End Class

    ' An element: its tag, its attributes, and where its tags and content stand in the page's text.
    Public Class Element
        Inherits Node
        Implements IElement

        Public ReadOnly Doc As Document
        Public ReadOnly Up As Element
        Public ReadOnly Kids As New List(Of Element)
        Public ReadOnly InnerStart As Integer
        Private ReadOnly Source As String, Start As Integer
        Private InnerEnd, EndAt As Integer
        Private ReadOnly Attrs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(ByVal doc As Document, ByVal up As Element, ByVal tag As String, ByVal attributes As String, ByVal source As String, ByVal start As Integer, ByVal innerStart As Integer)
            Me.Doc = doc
            Me.Up = up
            TagName = tag
            Me.Source = source
            Me.Start = start
            Me.InnerStart = innerStart
            For Each m As Match In Regex.Matches(attributes, "([^\s=/""']+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>""']+)))?")
                ' A repeated attribute name keeps its last value here, where HTML keeps the first.
                Attrs(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value)
            Next
        End Sub

        Public Sub Finish(ByVal innerEnd As Integer, ByVal endAt As Integer)
            Me.InnerEnd = innerEnd
            Me.EndAt = endAt
        End Sub

        ' For the Internet Explorer stand-in: a click on this element.
        Public Sub Click()
            Doc.Browser.Click(Me)
        End Sub

        Public Function GetAttribute(ByVal name As String) As String Implements IElement.GetAttribute
            Dim value As String = Nothing
            Return If(Attrs.TryGetValue(name, value), value, "")
        End Function

        Public Function HasAttribute(ByVal name As String) As Boolean Implements IElement.HasAttribute
            Return Attrs.ContainsKey(name)
        End Function

        Public Function GetElementsByTagName(ByVal name As String) As IElementCollection Implements IElement.GetElementsByTagName
            Return CType(All, ElementList).Tags(name)
        End Function

        ' Every element inside this one, in the order of the text.
        Public ReadOnly Property All As IElementCollection Implements IElement.All
            Get
                Dim list As New ElementList()
                For Each kid As Element In Kids
                    list.Add(kid)
                    list.AddRange(CType(kid.All, ElementList))
                Next
                Return list
            End Get
        End Property

        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                ' Inner and outer HTML are slices of the text as it was sent, not a serialisation
                ' of the tree as a browser gives.
                Return Source.Substring(InnerStart, InnerEnd - InnerStart)
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                Return Source.Substring(Start, EndAt - Start)
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public Property InnerText As String Implements IElement.InnerText
            Get
                ' Text inside script and style elements is kept and whitespace is left as it is,
                ' unlike a browser's innerText.
                Return WebUtility.HtmlDecode(Regex.Replace(InnerHTML, "<[^>]*>", ""))
            End Get
            Set(ByVal value As String)
                Throw New NotSupportedException()
            End Set
        End Property

        Public ReadOnly Property TagName As String Implements IElement.TagName

        Public Overrides ReadOnly Property Owner As IDocument
            Get
                ' Each call makes a new Document copy, so two calls on one element give different
                ' objects, unlike a DOM's single owner document.
                Return Doc.AimedAt(Me)
            End Get
        End Property

        Public Overloads Function AppendChild(ByVal child As IElement) As IElement Implements IElement.AppendChild
            Throw New NotSupportedException()
        End Function
        Public Sub Blur() Implements IElement.Blur
            Throw New NotSupportedException()
        End Sub
        Public Sub Focus() Implements IElement.Focus
            Throw New NotSupportedException()
        End Sub
        Public Overrides Function GetHashCode() As Integer Implements IElement.GetHashCode
            Return MyBase.GetHashCode()
        End Function
        Public Sub ScrollIntoView(ByVal alignWithTop As Boolean) Implements IElement.ScrollIntoView
            Throw New NotSupportedException()
        End Sub
        Public Sub SetAttribute(ByVal name As String, ByVal value As String) Implements IElement.SetAttribute
            Throw New NotSupportedException()
        End Sub

        Public ReadOnly Property Children As IElementCollection Implements IElement.Children
        Public ReadOnly Property ClientHeight As Integer Implements IElement.ClientHeight
        Public ReadOnly Property ClientWidth As Integer Implements IElement.ClientWidth
        Public ReadOnly Property ContentStream As IO.Stream Implements IElement.ContentStream
        Public Property Disabled As Boolean Implements IElement.Disabled
        Public ReadOnly Property OffsetHeight As Integer Implements IElement.OffsetHeight
        Public ReadOnly Property OffsetLeft As Integer Implements IElement.OffsetLeft
        Public ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
        Public ReadOnly Property OffsetTop As Integer Implements IElement.OffsetTop
        Public ReadOnly Property OffsetWidth As Integer Implements IElement.OffsetWidth
        Public Property OuterText As String Implements IElement.OuterText
        Public ReadOnly Property ScrollHeight As Integer Implements IElement.ScrollHeight
        Public Property ScrollLeft As Integer Implements IElement.ScrollLeft
        Public Property ScrollTop As Integer Implements IElement.ScrollTop
        Public ReadOnly Property ScrollWidth As Integer Implements IElement.ScrollWidth
        Public Property Style As String Implements IElement.Style
        Public Property TabIndex As Integer Implements IElement.TabIndex
    End Class

    Public Class ElementList
        Inherits ArrayList
        Implements IElementCollection

        ' For the Internet Explorer stand-in, and GetElementsByTagName: the elements of one tag.
        Public Function Tags(ByVal name As String) As ElementList
            Dim list As New ElementList()
            For Each el As Element In Me
                If name = "*" OrElse String.Equals(el.TagName, name, StringComparison.OrdinalIgnoreCase) Then list.Add(el)
            Next
            Return list
        End Function

        Default Public Shadows Property Item(ByVal index As Integer) As IElement Implements IElementCollection.Item
            Get
                Return CType(MyBase.Item(index), IElement)
            End Get
            Set(ByVal value As IElement)
                MyBase.Item(index) = value
            End Set
        End Property

        Private Property NodeItem(ByVal index As Integer) As INode Implements INodeList.Item
            Get
                Return CType(MyBase.Item(index), INode)
            End Get
            Set(ByVal value As INode)
                MyBase.Item(index) = value
            End Set
        End Property

        Public Overrides Function GetHashCode() As Integer Implements IElementCollection.GetHashCode, INodeList.GetHashCode
            Return MyBase.GetHashCode()
        End Function
    End Class
End Namespace
