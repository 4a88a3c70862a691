' Part of the browser-engine stand-in (see Browser.vb): the engine that Mono's WebBrowser control
' creates when MONO_BROWSER_ENGINE=webkit. Pages load at once, inside Go, Back, Forward and Reload,
' and its events tell the control when, so that ReadyState, IsBusy, Document and DocumentCompleted
' follow. It draws nothing.
Namespace Mono.WebKit
    Public Class Engine
        Inherits Browser
        Implements INavigation

        Private ReadOnly History As New List(Of String())
        Private Index As Integer = -1

        ''' <summary>
        ''' The handle and size are ignored, nothing is embedded, and True comes back at once.
        ''' </summary>
        Public Function Load(ByVal handle As IntPtr, ByVal width As Integer, ByVal height As Integer) As Boolean
            Return True
        End Function

        Public ReadOnly Property Document As IDocument
            Get
                Return Page
            End Get
        End Property

        Public ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property

        ' A new page drops the pages that Forward would have gone to.
        Protected Overrides Sub Open(ByVal url As String, ByVal post As String)
            If Not Uri.IsWellFormedUriString(url, UriKind.Absolute) Then url = "http://" & url
            History.RemoveRange(Index + 1, History.Count - Index - 1)
            History.Add(New String() {url, post})
            Show(History.Count - 1)
        End Sub

        Private Sub Show(ByVal at As Integer)
            Index = at
            Dim url As String = History(at)(0)
            RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(url, ""))
            RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(url))
            Fetch(url, History(at)(1))
            RaiseEvent ProgressChanged(Me, New ProgressChangedEventArgs(1, 1))
            RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(url))
        End Sub

        Public Sub Go(ByVal url As String) Implements INavigation.Go
            Open(url, Nothing)
        End Sub

        Public Function Back() As Boolean Implements INavigation.Back
            If Not CanGoBack Then Return False
            Show(Index - 1)
            Return True
        End Function

        Public Function Forward() As Boolean Implements INavigation.Forward
            If Not CanGoForward Then Return False
            Show(Index + 1)
            Return True
        End Function

        ''' <summary>
        ''' opt is ignored: every reload fetches the page again, with its form body if it had one.
        ''' </summary>
        Public Sub Reload(ByVal opt As ReloadOption) Implements INavigation.Reload
            If Index >= 0 Then Show(Index)
        End Sub

        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
            Get
                Return Index > 0
            End Get
        End Property

        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
            Get
                Return Index < History.Count - 1
            End Get
        End Property

        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Return History.Count
            End Get
        End Property

        ' What the control calls as it changes; there is nothing to draw.
        Public Sub Activate()
        End Sub
        Public Sub Deactivate()
        End Sub
        Public Sub FocusIn(ByVal focus As FocusOption)
        End Sub
        Public Sub FocusOut()
        End Sub
        Public Sub Resize(ByVal width As Integer, ByVal height As Integer)
        End Sub
        Public Sub Shutdown()
        End Sub

        ''' <summary>
        ''' Script and HTML given directly are refused here, where an engine would run or show them.
        ''' </summary>
        Public Sub ExecuteScript(ByVal script As String)
            Throw New NotSupportedException()
        End Sub
        Public Sub Render(ByVal data As Byte())
            Throw New NotSupportedException()
        End Sub
        Public Sub Render(ByVal html As String)
            Throw New NotSupportedException()
        End Sub
        Public Sub Render(ByVal html As String, ByVal uri As String, ByVal contentType As String)
            Throw New NotSupportedException()
        End Sub
        Public Sub Go(ByVal index As Integer) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub
        Public Sub Go(ByVal index As Integer, ByVal relative As Boolean) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub
        Public Sub Go(ByVal url As String, ByVal flags As LoadFlags) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub
        Public Sub Home() Implements INavigation.Home
            Throw New NotSupportedException()
        End Sub
        Public Sub Reload() Implements INavigation.Reload
            Throw New NotSupportedException()
        End Sub
        Public Sub [Stop]() Implements INavigation.Stop
            Throw New NotSupportedException()
        End Sub

        Public ReadOnly Property Initialized As Boolean = True
        Public Property Offline As Boolean
        Public ReadOnly Property Window As IWindow

        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event ProgressChanged As ProgressChangedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler
        Public Event Alert As AlertEventHandler
        Public Event ContextMenuShown As ContextMenuEventHandler
        ''' <summary>
        ''' CreateNewWindow handlers are dropped, so that event is never raised.
        ''' </summary>
        Public Sub add_CreateNewWindow(ByVal value As CreateNewWindowEventHandler)
        End Sub
        Public Sub remove_CreateNewWindow(ByVal value As CreateNewWindowEventHandler)
        End Sub
        Public Event Focus As EventHandler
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
        Public Event NavigationRequested As NavigationRequestedEventHandler
        Public Event SecurityChanged As SecurityChangedEventHandler
        Public Event StatusChanged As StatusChangedEventHandler
    End Class
End Namespace
