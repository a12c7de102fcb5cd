''' <summary>
''' A UserTab whose constructor only turns on double buffering.
''' </summary>
Public Class MyTab
    Inherits UserTab

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

End Class
