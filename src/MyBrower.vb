Imports System.Windows.Forms

''' <summary>
''' Extends WebBrowser by filtering some window messages and by attaching its own DWebBrowserEvents2
''' sink, so the native NewWindow3 event, with its target URL, reaches managed handlers.
''' </summary>
Public Class MyBrower
    Inherits WebBrowser

    Private cookie As System.Windows.Forms.AxHost.ConnectionPointCookie
    Private browserEvents As WebBrowserExtendedEvents
    Private Const WM_PARENTNOTIFY As Integer = 528
    Private Const WM_DESTROY As Integer = 2

    Public Event WindowClosing()
    ''' <summary>
    ''' Raised for each NewWindow3; a handler that sets Cancel to True stops the new window, because
    ''' the flag is copied back to the native caller.
    ''' </summary>
    Public Event NewWindowWithTaget As EventHandler(Of WebBrowserExtendedNavigatingEventArgs)

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        '鸵鸟策略,有些信息不处理
        Select Case m.Msg
            ' A child window being destroyed, with WParam equal to WM_DESTROY, is reported as
            ' WindowClosing; default handling still runs afterwards.
            Case WM_PARENTNOTIFY
                If Not Me.DesignMode Then
                    If m.WParam = WM_DESTROY Then
                        RaiseEvent WindowClosing()
                    End If
                End If
                Me.DefWndProc(m)
            ' Mouse button-down messages and WM_MOUSEACTIVATE fall into empty cases, so they are
            ' swallowed and never reach the base browser.
            Case &H201, &H204, &H207
            Case &H21
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    Protected Overrides Sub CreateSink()
        MyBase.CreateSink()
        Me.browserEvents = New WebBrowserExtendedEvents(Me)
        ' The cookie is kept so DetachSink can disconnect this sink before the base class tears
        ' down its own.
        Me.cookie = New AxHost.ConnectionPointCookie(Me.ActiveXInstance, Me.browserEvents, GetType(DWebBrowserEvents2))
    End Sub
    Protected Overrides Sub DetachSink()
        If Not (Me.cookie Is Nothing) Then
            Me.cookie.Disconnect()
            Me.cookie = Nothing
        End If
        MyBase.DetachSink()
    End Sub

    Protected Sub OnNewWindow3(ByVal url As String, ByVal e As WebBrowserExtendedNavigatingEventArgs)
        RaiseEvent NewWindowWithTaget(Me, e)
    End Sub

    Private Class WebBrowserExtendedEvents
        Inherits System.Runtime.InteropServices.StandardOleMarshalObject
        Implements DWebBrowserEvents2

        Private _Browser As MyBrower

        Public Sub New(ByVal browser As MyBrower)
            _Browser = browser
        End Sub

        ''' <summary>
        ''' Cancel is copied in, may be changed by handlers, then written back through the ByRef
        ''' argument.
        ''' </summary>
        Public Sub NewWindow3(ByVal pDisp As Object, ByRef cancel As Boolean, ByRef flags As Object, ByRef hostURL As Object, ByRef URL As Object) Implements DWebBrowserEvents2.NewWindow3
            Dim e As New WebBrowserExtendedNavigatingEventArgs(URL)
            e.Cancel = cancel
            _Browser.OnNewWindow3(URL, e)
            cancel = e.Cancel
        End Sub

    End Class

    ''' <summary>
    ''' Only NewWindow3 (DispId 273) is declared on this dispatch interface, so it is the only event
    ''' the sink handles.
    ''' </summary>
    <Runtime.InteropServices.ComImportAttribute(), _
   Runtime.InteropServices.GuidAttribute("34A715A0-6587-11D0-924A-0020AFC7AC4D"), _
   Runtime.InteropServices.InterfaceTypeAttribute(Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch), _
   Runtime.InteropServices.TypeLibTypeAttribute(Runtime.InteropServices.TypeLibTypeFlags.FHidden)> _
   Public Interface DWebBrowserEvents2
        ' Events   
        <Runtime.InteropServices.DispId(273)> _
        Sub NewWindow3(<Runtime.InteropServices.InAttribute(), Runtime.InteropServices.MarshalAsAttribute(Runtime.InteropServices.UnmanagedType.IDispatch)> ByVal pDisp As Object, _
              ByRef cancel As Boolean, ByRef flags As Object, ByRef hostURL As Object, ByRef URL As Object)

    End Interface

End Class
