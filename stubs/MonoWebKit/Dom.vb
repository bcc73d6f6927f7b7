' Stand-in for the DOM objects (Mono.WebBrowser.DOM.IDocument, IElement, INode) that a browser
' engine hands to Mono's WebBrowser, HtmlDocument and HtmlElement. There is no tree: the document
' and its two elements, the page (<html>) and its body, read and write the engine's page text.
' Members that this program does not reach throw NotImplementedException.
Imports Mono.WebBrowser.DOM

Namespace Mono.WebKit

    Public MustInherit Class Node
        Implements INode

        ''' <summary>
        ''' Equals and GetHashCode come from Object, so two Node instances are equal only when they
        ''' are the same object.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean Implements INode.Equals
            Return MyBase.Equals(obj)
        End Function
        Public Overrides Function GetHashCode() As Integer Implements INode.GetHashCode
            Return MyBase.GetHashCode()
        End Function

        ''' <summary>
        ''' One event stands for all thirteen, and nothing in this stub raises it, so handlers never
        ''' run; a browser raises each one on the matching user action or focus change.
        ''' </summary>
        Public Event NodeEvent As NodeEventHandler Implements INode.Click, INode.DoubleClick, INode.KeyDown, INode.KeyPress,
            INode.KeyUp, INode.MouseDown, INode.MouseEnter, INode.MouseLeave, INode.MouseMove, INode.MouseOver, INode.MouseUp,
            INode.OnFocus, INode.OnBlur

        Private ReadOnly Property Attributes As IAttributeCollection Implements INode.Attributes
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property ChildNodes As INodeList Implements INode.ChildNodes
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>
        ''' FirstChild, LastChild, Next, Parent and Previous all throw here, since there is no tree;
        ''' a DOM node gives its relative, or null when there is none.
        ''' </summary>
        Private ReadOnly Property Relative As INode Implements INode.FirstChild, INode.LastChild, INode.Next, INode.Parent, INode.Previous
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property LocalName As String Implements INode.LocalName
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property Owner As IDocument Implements INode.Owner
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property Type As NodeType Implements INode.Type
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private Property Value As String Implements INode.Value
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Private ReadOnly Property AccessibleObject As IntPtr Implements INode.AccessibleObject
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private Function ChangeChild(ByVal newChild As INode, ByVal oldChild As INode) As INode Implements INode.InsertBefore, INode.ReplaceChild
            Throw New NotImplementedException()
        End Function
        Private Function ChangeChild(ByVal child As INode) As INode Implements INode.RemoveChild, INode.AppendChild
            Throw New NotImplementedException()
        End Function
        Private Sub FireEvent(ByVal eventName As String) Implements INode.FireEvent
            Throw New NotImplementedException()
        End Sub
        Private Sub Handler(ByVal eventName As String, ByVal handler As EventHandler) Implements INode.AttachEventHandler, INode.DetachEventHandler
            Throw New NotImplementedException()
        End Sub
        Private Sub Handler(ByVal eventName As String, ByVal handler As [Delegate]) Implements INode.AttachEventHandler, INode.DetachEventHandler
            Throw New NotImplementedException()
        End Sub
    End Class

    Public Class Document
        Inherits Node
        Implements IDocument

        Private ReadOnly m_Engine As WebBrowser
        Private ReadOnly m_Page As Element
        Private ReadOnly m_Body As Element

        Friend Sub New(ByVal engine As WebBrowser)
            m_Engine = engine
            m_Page = New Element(engine, "HTML")
            m_Body = New Element(engine, "BODY")
        End Sub

        Public ReadOnly Property DocumentElement As IElement Implements IDocument.DocumentElement
            Get
                Return m_Page
            End Get
        End Property
        Public ReadOnly Property Body As IElement Implements IDocument.Body
            Get
                Return m_Body
            End Get
        End Property
        Public Property Title As String Implements IDocument.Title
            Get
                Return m_Engine.Title
            End Get
            Set(ByVal value As String)
                m_Engine.Title = value
            End Set
        End Property
        Public ReadOnly Property Url As String Implements IDocument.Url
            Get
                Return m_Engine.Url
            End Get
        End Property
        Public Sub Write(ByVal text As String) Implements IDocument.Write
            m_Engine.Write(text)
        End Sub
        Public Overrides Function GetHashCode() As Integer Implements IDocument.GetHashCode
            Return MyBase.GetHashCode()
        End Function

        ''' <summary>
        ''' This event is never raised here, unlike in a browser, which raises it when a page
        ''' finishes loading.
        ''' </summary>
        Public Event LoadStopped As EventHandler Implements IDocument.LoadStopped

        Private ReadOnly Property Active As IElement Implements IDocument.Active
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private Property Setting As String Implements IDocument.ActiveLinkColor, IDocument.Background, IDocument.BackColor,
            IDocument.Charset, IDocument.Cookie, IDocument.ForeColor, IDocument.LinkColor, IDocument.VisitedLinkColor
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Private ReadOnly Property Collection As IElementCollection Implements IDocument.Anchors, IDocument.Applets,
            IDocument.Forms, IDocument.Images, IDocument.Links
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property DocType As IDocumentType Implements IDocument.DocType
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property Domain As String Implements IDocument.Domain
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property Implementation As IDOMImplementation Implements IDocument.Implementation
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property Stylesheets As IStylesheetList Implements IDocument.Stylesheets
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property Window As IWindow Implements IDocument.Window
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private Function CreateAttribute(ByVal name As String) As IAttribute Implements IDocument.CreateAttribute
            Throw New NotImplementedException()
        End Function
        ''' <summary>
        ''' CreateElement and GetElementById both throw here; a DOM document makes a new element, or
        ''' gives null for an id it lacks.
        ''' </summary>
        Private Function FindElement(ByVal name As String) As IElement Implements IDocument.CreateElement, IDocument.GetElementById
            Throw New NotImplementedException()
        End Function
        Private Function GetElement(ByVal x As Integer, ByVal y As Integer) As IElement Implements IDocument.GetElement
            Throw New NotImplementedException()
        End Function
        Private Function GetElementsByTagName(ByVal name As String) As IElementCollection Implements IDocument.GetElementsByTagName
            Throw New NotImplementedException()
        End Function
        Private Function InvokeScript(ByVal script As String) As String Implements IDocument.InvokeScript
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>The page (HTML), whose outer HTML is the whole text, or its body (BODY).</summary>
    Public Class Element
        Inherits Node
        Implements IElement

        Private ReadOnly m_Engine As WebBrowser
        Private ReadOnly m_Tag As String

        Friend Sub New(ByVal engine As WebBrowser, ByVal tag As String)
            m_Engine = engine
            m_Tag = tag
        End Sub

        Public ReadOnly Property TagName As String Implements IElement.TagName
            Get
                Return m_Tag
            End Get
        End Property
        Public Property InnerHTML As String Implements IElement.InnerHTML
            Get
                ' Only the body gives inner HTML here, and the page element throws; in a DOM,
                ' every element has inner HTML.
                If m_Tag = "BODY" Then Return m_Engine.BodyHtml
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                If m_Tag <> "BODY" Then Throw New NotImplementedException()
                m_Engine.BodyHtml = value
            End Set
        End Property
        Public Property OuterHTML As String Implements IElement.OuterHTML
            Get
                ' Only the page gives outer HTML here, and the body throws, though a DOM gives
                ' outer HTML for any element.
                If m_Tag = "HTML" Then Return m_Engine.Html
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                If m_Tag <> "HTML" Then Throw New NotImplementedException()
                m_Engine.Html = value
            End Set
        End Property
        Public Overrides Function GetHashCode() As Integer Implements IElement.GetHashCode
            Return MyBase.GetHashCode()
        End Function

        Private ReadOnly Property Collection As IElementCollection Implements IElement.All, IElement.Children
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property Measure As Integer Implements IElement.ClientWidth, IElement.ClientHeight, IElement.ScrollHeight,
            IElement.ScrollWidth, IElement.OffsetHeight, IElement.OffsetWidth, IElement.OffsetLeft, IElement.OffsetTop
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private Property Setting As Integer Implements IElement.ScrollLeft, IElement.ScrollTop, IElement.TabIndex
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As Integer)
                Throw New NotImplementedException()
            End Set
        End Property
        Private ReadOnly Property OffsetParent As IElement Implements IElement.OffsetParent
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        ''' <summary>
        ''' InnerText, OuterText and Style all throw here, where a DOM element reads and sets them.
        ''' </summary>
        Private Property Text As String Implements IElement.InnerText, IElement.OuterText, IElement.Style
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Private Property Disabled As Boolean Implements IElement.Disabled
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As Boolean)
                Throw New NotImplementedException()
            End Set
        End Property
        Private ReadOnly Property ContentStream As IO.Stream Implements IElement.ContentStream
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private Function AppendChild(ByVal child As IElement) As IElement Implements IElement.AppendChild
            Throw New NotImplementedException()
        End Function
        Private Sub NoFocus() Implements IElement.Blur, IElement.Focus
            Throw New NotImplementedException()
        End Sub
        Private Function HasAttribute(ByVal name As String) As Boolean Implements IElement.HasAttribute
            Throw New NotImplementedException()
        End Function
        Private Function GetAttribute(ByVal name As String) As String Implements IElement.GetAttribute
            Throw New NotImplementedException()
        End Function
        Private Function GetElementsByTagName(ByVal name As String) As IElementCollection Implements IElement.GetElementsByTagName
            Throw New NotImplementedException()
        End Function
        Private Sub ScrollIntoView(ByVal alignWithTop As Boolean) Implements IElement.ScrollIntoView
            Throw New NotImplementedException()
        End Sub
        Private Sub SetAttribute(ByVal name As String, ByVal value As String) Implements IElement.SetAttribute
            Throw New NotImplementedException()
        End Sub
    End Class

End Namespace
