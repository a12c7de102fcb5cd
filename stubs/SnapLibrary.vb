' Stand-in for the outside library SnapLibrary, which draws the web engine's page into a bitmap.
' No registry serves it and the engine is not on these machines: TakeSnapshot returns a blank
' bitmap of the rectangle's size.
Namespace Global.SnapLibrary
    Public Class Snapshot
        Public Function TakeSnapshot(ByVal activeX As Object, ByVal rect As Rectangle) As Bitmap
            Return New Bitmap(rect.Width, rect.Height)
        End Function
    End Class
End Namespace
