Imports System.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' Cancelable event data holding a COM dispatch object; ppDisp is read-write, so the stored object
''' can be replaced after construction as well as read.
''' </summary>
Public Class WebBrowserNewWindow2EventArgs
    Inherits CancelEventArgs

    Private ppDispValue As Object
    Public Sub New(ByVal ppDisp As Object)
        Me.ppDispValue = ppDisp
    End Sub

    Public Property ppDisp() As Object
        Get
            Return ppDispValue
        End Get
        Set(ByVal value As Object)
            Me.ppDispValue = value
        End Set
    End Property
End Class
