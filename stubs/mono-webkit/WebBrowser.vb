' Stand-in web engine for Mono's System.Windows.Forms.WebBrowser, which has no engine here. Mono
' loads it with MONO_BROWSER_ENGINE=webkit (mono-webkit.dll through MONO_PATH). It draws nothing:
' Navigation.Go(url) fetches the page with WebClient (so through http_proxy) and raises
' LoadFinished on the UI thread, from which the control raises DocumentCompleted. The other members
' do nothing. Visual Basic can't declare the interface's events whose delegates return a value
' (Alert), so creating WebBrowser gives a transparent proxy for IWebBrowser that Motor answers.

Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Activation
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

<Motor>
Public Class WebBrowser
    Inherits ContextBoundObject
End Class

<AttributeUsage(AttributeTargets.Class)>
Friend Class MotorAttribute
    Inherits ProxyAttribute

    Public Overrides Function CreateInstance(ByVal serverType As Type) As MarshalByRefObject
        Return CType(New Motor().GetTransparentProxy(), MarshalByRefObject)
    End Function
End Class

''' <summary>
''' Beantwortet die Aufrufe des WinForms-WebBrowser: Load und Initialized mit True, Navigation mit
''' der Navigation, add_/remove_LoadFinished merkt bzw. entfernt den Handler; alles andere tut nichts.
''' </summary>
Friend Class Motor
    Inherits RealProxy

    Private ReadOnly _navigation As Navigation
    Private loadFinished As LoadFinishedEventHandler

    Friend Sub New()
        MyBase.New(GetType(IWebBrowser))
        _navigation = New Navigation(Me)
    End Sub

    Friend Sub Geladen(ByVal url As String)
        If loadFinished IsNot Nothing Then loadFinished(GetTransparentProxy(), New LoadFinishedEventArgs(url))
    End Sub

    Public Overrides Function Invoke(ByVal msg As IMessage) As IMessage
        If TypeOf msg Is IConstructionCallMessage Then
            Return Services.EnterpriseServicesHelper.CreateConstructionReturnMessage(CType(msg, IConstructionCallMessage), CType(GetTransparentProxy(), MarshalByRefObject))
        End If
        Dim aufruf = CType(msg, IMethodCallMessage)
        Dim ergebnis As Object = Nothing
        Select Case aufruf.MethodName
            Case "Load", "get_Initialized"
                ergebnis = True
            Case "get_Navigation"
                ergebnis = _navigation
            Case "add_LoadFinished"
                loadFinished = CType([Delegate].Combine(loadFinished, CType(aufruf.Args(0), [Delegate])), LoadFinishedEventHandler)
            Case "remove_LoadFinished"
                loadFinished = CType([Delegate].Remove(loadFinished, CType(aufruf.Args(0), [Delegate])), LoadFinishedEventHandler)
            Case Else
                Dim typ = CType(aufruf.MethodBase, Reflection.MethodInfo).ReturnType
                If typ.IsValueType AndAlso typ IsNot GetType(Void) Then ergebnis = Activator.CreateInstance(typ)
        End Select
        Return New ReturnMessage(ergebnis, Nothing, 0, aufruf.LogicalCallContext, aufruf)
    End Function
End Class

''' <summary>
''' Lädt eine Adresse im Hintergrund und meldet LoadFinished im Thread des Aufrufers.
''' </summary>
Friend Class Navigation
    Implements INavigation

    Private ReadOnly browser As Motor

    Friend Sub New(ByVal browser As Motor)
        Me.browser = browser
    End Sub

    Public Sub Go(ByVal url As String) Implements INavigation.Go
        Dim kontext = If(Threading.SynchronizationContext.Current, New Threading.SynchronizationContext)
        Threading.ThreadPool.QueueUserWorkItem(
            Sub()
                Try
                    Using web As New Net.WebClient
                        web.DownloadString(url)
                    End Using
                Catch ex As Net.WebException
                    Console.Error.WriteLine("mono-webkit: " & url & ": " & ex.Message)
                    Exit Sub
                End Try
                kontext.Post(Sub() browser.Geladen(url), Nothing)
            End Sub)
    End Sub

    Public Sub Go(ByVal url As String, ByVal flags As LoadFlags) Implements INavigation.Go
        Go(url)
    End Sub

    Public Function Back() As Boolean Implements INavigation.Back
        Return False
    End Function
    Public Function Forward() As Boolean Implements INavigation.Forward
        Return False
    End Function
    Public Sub Home() Implements INavigation.Home
    End Sub
    Public Sub Reload() Implements INavigation.Reload
    End Sub
    Public Sub Reload(ByVal option1 As ReloadOption) Implements INavigation.Reload
    End Sub
    Public Sub [Stop]() Implements INavigation.Stop
    End Sub
    Public Sub Go(ByVal index As Integer) Implements INavigation.Go
    End Sub
    Public Sub Go(ByVal index As Integer, ByVal relative As Boolean) Implements INavigation.Go
    End Sub
    Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
        Get
            Return 0
        End Get
    End Property
End Class
