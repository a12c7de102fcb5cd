Imports System.Windows.Forms
Imports System.ComponentModel

''' <summary>
''' Carries the target URL of a requested new window; the inherited Cancel flag lets handlers block
''' it.
''' </summary>
Public Class WebBrowserExtendedNavigatingEventArgs
    Inherits CancelEventArgs

    Private _Url As String

    Public Sub New(ByVal url As String)
        _Url = url
    End Sub

    Public ReadOnly Property Url() As String
        Get
            Return _Url
        End Get
    End Property

End Class
