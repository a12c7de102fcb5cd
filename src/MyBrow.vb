''' <summary>
''' Passes the url to the UserBrowers constructor, then turns on double buffering.
''' </summary>
Public Class MyBrow
    Inherits UserBrowers

    Public Sub New(ByVal url As String)
        MyBase.New(url)
        Me.DoubleBuffered = True
    End Sub
End Class
