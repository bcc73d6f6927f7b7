' Stand-in for the browser engine Mono.WebKit.WebBrowser (assembly mono-webkit), which Mono's
' System.Windows.Forms.WebBrowser loads through Mono.WebBrowser.Manager when
' MONO_BROWSER_ENGINE=webkit. It renders nothing: it keeps the page's HTML as text, shows the
' page's text in a read-only box inside the WebBrowser control, and turns a click on a link into
' the control's Navigating event. Members that the WebBrowser, HtmlDocument and HtmlElement calls
' of this program do not reach throw NotImplementedException.
Imports System.Net
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Mono.WebBrowser
Imports Mono.WebBrowser.DOM
Imports SWF = System.Windows.Forms

Namespace Mono.WebKit

    Public Class WebBrowser
        Implements IWebBrowser, INavigation

        Private Const Blank As String = "about:blank"
        Private Const Ci As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline
        Private Shared ReadOnly TitleTag As New Regex("<title\b[^>]*>(.*?)</title\s*>", Ci)
        Private Shared ReadOnly BodyTag As New Regex("<body\b[^>]*>", Ci)

        Private m_Html As String = ""
        Private m_Url As String = Blank
        Private m_Loaded As Boolean
        Private m_ShowPending As Boolean
        Private m_Host As SWF.Control
        Private m_View As SWF.RichTextBox
        Private m_Links As New List(Of HtmlText.Link)
        Private ReadOnly m_Document As Document

        Public Sub New()
            m_Document = New Document(Me)
        End Sub

#Region "The page"

        ''' <summary>The whole page, as WebBrowser.DocumentText reads and sets it.</summary>
        Friend Property Html As String
            Get
                Return m_Html
            End Get
            Set(ByVal value As String)
                If Navigating(Blank) Then
                    m_Html = If(value, "")
                    m_Url = Blank
                    Finished()
                End If
            End Set
        End Property

        Friend ReadOnly Property Url As String
            Get
                Return m_Url
            End Get
        End Property

        ''' <summary>Appends to the page, as the open document of a browser does.</summary>
        Friend Sub Write(ByVal text As String)
            m_Html &= text
            ShowLater()
        End Sub

        Friend Property Title As String
            Get
                Dim m = TitleTag.Match(m_Html)
                Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value).Trim(), "")
            End Get
            Set(ByVal value As String)
                Dim tag = "<title>" & WebUtility.HtmlEncode(value) & "</title>"
                Dim m = TitleTag.Match(m_Html)
                If m.Success Then
                    m_Html = m_Html.Remove(m.Index, m.Length).Insert(m.Index, tag)
                    Return
                End If
                Dim head = Regex.Match(m_Html, "<head\b[^>]*>", Ci)
                If head.Success Then
                    m_Html = m_Html.Insert(head.Index + head.Length, tag)
                Else
                    m_Html = "<head>" & tag & "</head>" & m_Html
                End If
            End Set
        End Property

        ''' <summary>What lies between the body's tags, as Document.Body.InnerHtml reads and sets it.</summary>
        Friend Property BodyHtml As String
            Get
                Dim first, last As Integer
                FindBody(first, last)
                Return m_Html.Substring(first, last - first)
            End Get
            Set(ByVal value As String)
                Dim first, last As Integer
                FindBody(first, last)
                m_Html = m_Html.Substring(0, first) & value & m_Html.Substring(last)
                ShowLater()
            End Set
        End Property

        ' A page without a body tag gets one after its head, as a browser's DOM has one.
        Private Sub FindBody(ByRef first As Integer, ByRef last As Integer)
            Dim m = BodyTag.Match(m_Html)
            If Not m.Success Then
                Dim at = 0
                Dim head = Regex.Match(m_Html, "</head\s*>", Ci)
                If Not head.Success Then head = Regex.Match(m_Html, "<html\b[^>]*>", Ci)
                If head.Success Then at = head.Index + head.Length
                Dim close = m_Html.LastIndexOf("</html", StringComparison.OrdinalIgnoreCase)
                If close < at Then close = m_Html.Length
                m_Html = m_Html.Substring(0, at) & "<body>" & m_Html.Substring(at, close - at) & "</body>" & m_Html.Substring(close)
                m = BodyTag.Match(m_Html)
            End If
            first = m.Index + m.Length
            last = m_Html.LastIndexOf("</body", StringComparison.OrdinalIgnoreCase)
            If last < first Then last = m_Html.Length
        End Sub

#End Region

#Region "Navigation"

        ' Mono's WebBrowser turns LoadStarted into Navigating, but it first lets go of its document
        ' (WebBrowser.Document is Nothing inside the handler) and never hands the handler's Cancel
        ' back. So the control's own OnNavigating is called, and its Cancel is read.
        Private Function Navigating(ByVal url As String) As Boolean
            Dim e As New SWF.WebBrowserNavigatingEventArgs(New Uri(url), "")
            Dim raise = GetType(SWF.WebBrowser).GetMethod("OnNavigating", BindingFlags.Instance Or BindingFlags.NonPublic)
            CType([Delegate].CreateDelegate(GetType(Action(Of SWF.WebBrowserNavigatingEventArgs)), m_Host, raise), Action(Of SWF.WebBrowserNavigatingEventArgs))(e)
            Return Not e.Cancel
        End Function

        ' Tells Mono's WebBrowser that the page is there: it then hands out Document again and
        ' raises Navigated and DocumentCompleted.
        Private Sub Finished()
            m_Loaded = True
            RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(m_Url))
            RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(m_Url))
            ShowLater()
        End Sub

        ' Goes to an address unless Navigating cancels. Only about:blank can be loaded here: this
        ' stand-in fetches nothing, so another address keeps the page that is shown.
        Private Function Open(ByVal url As String) As Boolean
            If Not Navigating(url) Then Return False
            If url = Blank Then
                m_Html = ""
                m_Url = Blank
            End If
            Finished()
            Return True
        End Function

        ' A link's address: "1001" on about:blank becomes about:blank1001, as the program expects.
        Private Function Resolve(ByVal href As String) As String
            Dim u As Uri = Nothing
            If Uri.TryCreate(href, UriKind.Absolute, u) OrElse
               (m_Url = Blank AndAlso Uri.TryCreate(Blank & href, UriKind.Absolute, u)) OrElse
               Uri.TryCreate(New Uri(m_Url), href, u) Then Return u.AbsoluteUri
            Return Nothing
        End Function

        Private Sub Go(ByVal url As String) Implements INavigation.Go
            ' Mono's WebBrowser has let go of its document already: a cancelled Navigate gets it back.
            If Not Open(url) Then Finished()
        End Sub

        Private Sub Go(ByVal url As String, ByVal flags As LoadFlags) Implements INavigation.Go
            Go(url)
        End Sub

        Private Sub Reload() Implements INavigation.Reload
            Navigating(m_Url)
            Finished()
        End Sub

        Private Sub Reload(ByVal opt As ReloadOption) Implements INavigation.Reload
            Reload()
        End Sub

#End Region

#Region "The view"

        Public Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean Implements IWebBrowser.Load
            m_Host = SWF.Control.FromHandle(handle)
            m_View = New SWF.RichTextBox With {.ReadOnly = True, .DetectUrls = False, .BorderStyle = SWF.BorderStyle.None,
                                               .BackColor = SystemColors.Window, .Size = New Size(width, height), .Dock = SWF.DockStyle.Fill}
            AddHandler m_View.MouseClick, AddressOf View_MouseClick
            m_Host.Controls.Add(m_View)
            ' Like an engine, start on an empty page once messages run, unless a page came first.
            m_Host.BeginInvoke(New Action(Sub() If Not m_Loaded Then Open(Blank)))
            Return True
        End Function

        ' Showing waits for the message loop, so a run of changes is laid out once.
        Private Sub ShowLater()
            If m_ShowPending OrElse m_Host Is Nothing OrElse m_Host.IsDisposed Then Return
            m_ShowPending = True
            m_Host.BeginInvoke(New Action(AddressOf ShowNow))
        End Sub

        Private Sub ShowNow()
            m_ShowPending = False
            If m_View.IsDisposed Then Return
            m_Links.Clear()
            m_View.Text = HtmlText.ToText(m_Html, m_Links)
            For Each l In m_Links
                m_View.Select(l.Start, l.Length)
                m_View.SelectionColor = Color.Blue
            Next
            m_View.Select(0, 0)
        End Sub

        Private Sub View_MouseClick(ByVal sender As Object, ByVal e As SWF.MouseEventArgs)
            ' The box gives the nearest character, so a click must also fall on that character's line.
            Dim at = m_View.GetCharIndexFromPosition(e.Location)
            Dim p = m_View.GetPositionFromCharIndex(at)
            Dim h = m_View.Font.Height
            If e.Y < p.Y OrElse e.Y >= p.Y + h OrElse Math.Abs(e.X - p.X) > h Then Return
            For Each l In m_Links
                If at >= l.Start AndAlso at < l.Start + l.Length Then
                    Dim url = Resolve(l.Href)
                    If url IsNot Nothing Then Open(url)
                    Return
                End If
            Next
        End Sub

#End Region

#Region "IWebBrowser"

        Public ReadOnly Property Document As IDocument Implements IWebBrowser.Document
            Get
                Return m_Document
            End Get
        End Property

        Public ReadOnly Property Navigation As INavigation Implements IWebBrowser.Navigation
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Initialized As Boolean Implements IWebBrowser.Initialized
            Get
                Return m_Host IsNot Nothing
            End Get
        End Property

        Public Property Offline As Boolean Implements IWebBrowser.Offline

        ' The view is docked in the control and follows its size; focus and activation need nothing.
        Public Sub Resize(ByVal width As Integer, ByVal height As Integer) Implements IWebBrowser.Resize
        End Sub
        Public Sub FocusIn(ByVal focus As FocusOption) Implements IWebBrowser.FocusIn
        End Sub
        Public Sub NoAction() Implements IWebBrowser.Shutdown, IWebBrowser.FocusOut, IWebBrowser.Activate, IWebBrowser.Deactivate
        End Sub

        Public Sub Render(ByVal data As Byte()) Implements IWebBrowser.Render
            Throw New NotImplementedException()
        End Sub
        Public Sub Render(ByVal text As String) Implements IWebBrowser.Render, IWebBrowser.ExecuteScript
            Throw New NotImplementedException()
        End Sub
        Public Sub Render(ByVal html As String, ByVal uri As String, ByVal contentType As String) Implements IWebBrowser.Render
            Throw New NotImplementedException()
        End Sub
        Public ReadOnly Property Window As IWindow Implements IWebBrowser.Window
            Get
                Throw New NotImplementedException()
            End Get
        End Property

        ' Mono's WebBrowser subscribes to these; this stand-in raises only LoadCommited and LoadFinished.
        Public Event NodeEvent As NodeEventHandler Implements IWebBrowser.KeyDown, IWebBrowser.KeyPress, IWebBrowser.KeyUp,
            IWebBrowser.MouseClick, IWebBrowser.MouseDoubleClick, IWebBrowser.MouseDown, IWebBrowser.MouseEnter,
            IWebBrowser.MouseLeave, IWebBrowser.MouseMove, IWebBrowser.MouseUp
        Public Event Focus As EventHandler Implements IWebBrowser.Focus
        Public Event Alert As AlertEventHandler Implements IWebBrowser.Alert
        Public Event LoadStarted As LoadStartedEventHandler Implements IWebBrowser.LoadStarted
        Public Event LoadCommited As LoadCommitedEventHandler Implements IWebBrowser.LoadCommited
        Public Event ProgressChanged As ProgressChangedEventHandler Implements IWebBrowser.ProgressChanged
        Public Event LoadFinished As LoadFinishedEventHandler Implements IWebBrowser.LoadFinished
        Public Event StatusChanged As StatusChangedEventHandler Implements IWebBrowser.StatusChanged
        Public Event SecurityChanged As SecurityChangedEventHandler Implements IWebBrowser.SecurityChanged
        Public Event ContextMenuShown As ContextMenuEventHandler Implements IWebBrowser.ContextMenuShown
        Public Event NavigationRequested As NavigationRequestedEventHandler Implements IWebBrowser.NavigationRequested
        Public Event CreateNewWindow(ByVal sender As Object, ByVal e As CreateNewWindowEventArgs) Implements IWebBrowser.CreateNewWindow

#End Region

#Region "INavigation members this program does not reach"

        Private ReadOnly Property NoFlag As Boolean Implements INavigation.CanGoBack, INavigation.CanGoForward
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private Function NoStep() As Boolean Implements INavigation.Back, INavigation.Forward
            Throw New NotImplementedException()
        End Function
        Private Sub NoMove() Implements INavigation.Home, INavigation.Stop
            Throw New NotImplementedException()
        End Sub
        Private Sub Go(ByVal index As Integer) Implements INavigation.Go
            Throw New NotImplementedException()
        End Sub
        Private Sub Go(ByVal index As Integer, ByVal relative As Boolean) Implements INavigation.Go
            Throw New NotImplementedException()
        End Sub

#End Region

    End Class

End Namespace
