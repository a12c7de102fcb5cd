'图片处理
Public Class ImageHelper
    '缩略图：按宽度等比缩放，从顶部截取指定高度
    Public Shared Function CatPic(ByVal bmp As Bitmap, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim pic As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(pic)
            g.InterpolationMode = Drawing2D.InterpolationMode.High
            ' The drawn height keeps the source ratio and anything below the target height is
            ' clipped; for example, 392x400 drawn at width 196 becomes 200 high.
            g.DrawImage(bmp, New Rectangle(0, 0, width, CInt(bmp.Height * width / bmp.Width)))
        End Using
        Return pic
    End Function
End Class
