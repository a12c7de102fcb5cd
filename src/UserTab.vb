' Draws a browser-style tab onto the PictureBox's Image bitmap: left and right caps, a stretched
' centre, a close glyph, the title text and a 16x16 site icon. reprint rebuilds that bitmap only
' when Width, Selected or the title changed since the last build, then calls TabIco to put the
' icon back on the fresh bitmap. TabIco takes "0" for the default logo, "1" for the loading image,
' or a host name whose favicon comes from a JPEG cache under the startup folder or over HTTP. A
' mouse release over the close glyph raises UserUnload, and anywhere else raises UserClick.
Option Strict On
Option Explicit On
Public Class UserTab
    Inherits PictureBox
    Public Event UserClick(ByVal sender As Object, ByVal e As EventArgs) '标签被点击触发（包括选中、取消选中）
    Public Event UserUnload(ByVal sender As Object, ByVal e As EventArgs) '卸载当前标签
    Public Event UserTab_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) '鼠标按下时标签鼠标按下触发
    Public Event UserTab_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) '鼠标松开时标签鼠标按下触发
    Public Event UserTab_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) '鼠标移动时标签鼠标移动时触发
    ''' <summary>
    ''' Chooses between the active and the plain cap images when reprint rebuilds the bitmap;
    ''' No_Focus and Set_Focus set it.
    ''' </summary>
    Public Selected As Boolean = True  '标签是否被选中
    ''' <summary>
    ''' Holds the last value TabIco drew ("0", "1" or a host name); reprint clears it so the icon is
    ''' drawn again on a new bitmap.
    ''' </summary>
    Public IcoUrl As String '标签图标的绝对路径
    Private UserTitle As String '标签名称
    ''' <summary>
    ''' oldWidth, oldSelected and oldTitle record the state of the last full build; reprint compares
    ''' all three with the current values and does nothing when none changed.
    ''' </summary>
    Private oldWidth As Double = 0
    Private oldSelected As Boolean = True
    Private oldTitle As String = "" '刷新是否加快（如果状态与上一次的状态一样则不刷新）
    ''' <summary>
    ''' The setter calls reprint; a new title differs from oldTitle, so the bitmap is rebuilt at
    ''' once with the new text.
    ''' </summary>
    Public Property UserText() As String
        Get
            Return UserTitle
        End Get
        Set(ByVal value As String)
            UserTitle = value
            Call reprint()
        End Set
    End Property
    ''' <summary>
    ''' Normal size mode draws the bitmap unscaled at the top-left, so the pixel rectangles below
    ''' map straight onto the control.
    ''' </summary>
    Public Sub New()
        MyBase.BackColor = Color.Transparent
        MyBase.SizeMode = PictureBoxSizeMode.Normal
    End Sub
    Public Sub TabIco(ByVal ico As String) '设置标签图标
        ' Drawing needs a bitmap, so a blank one the size of the control is made first if there is
        ' none.
        If Image Is Nothing Then
            Image = New Bitmap(Width, Height)
        End If
        ' Returns early when the same value was already drawn, so repeated calls neither redraw
        ' nor download again.
        If IcoUrl = ico Then
            Return
        End If
        If ico = "0" Then '标签初始化
            Using g As Graphics = Graphics.FromImage(Image)
                g.DrawImage(My.Resources.tag_page_logo, New Rectangle(10, 5, 16, 16), New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
            End Using
            IcoUrl = "0"
        ElseIf ico = "1" Then '正在加载
            Using g As Graphics = Graphics.FromImage(Image)
                g.DrawImage(My.Resources.tag_loading, New Rectangle(10, 5, 16, 16), New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
            End Using
            IcoUrl = "1"
        Else
            Try
                ' Cached icons live in data\icons under the startup folder, named by the host name
                ' plus ".jpg"; a hit is drawn and nothing is downloaded.
                If IO.File.Exists(Application.StartupPath & "\data\icons\" & ico & ".jpg") Then
                    Using g As Graphics = Graphics.FromImage(Image), cached As Image = Image.FromFile(Application.StartupPath & "\data\icons\" & ico & ".jpg")
                        g.DrawImage(cached, New Rectangle(10, 5, 16, 16), New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
                    End Using
                    IcoUrl = ico
                    Return
                End If
                Dim request As System.Net.WebRequest = System.Net.WebRequest.Create("http://" & ico & "/favicon.ico")
                Dim response As System.Net.WebResponse = request.GetResponse()
                ' If the response cannot be read as a bitmap, the exception lands in Catch, which
                ' draws the default logo; IcoUrl is still set after the Try block.
                Dim bit As New Bitmap(response.GetResponseStream())
                bit.Save(Application.StartupPath & "\data\icons\" & ico & ".jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
                Using g As Graphics = Graphics.FromImage(Image)
                    g.DrawImage(bit, New Rectangle(10, 5, 16, 16), New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
                End Using
                bit.Dispose()
                response.Close()
            Catch ex As Exception
                Using g As Graphics = Graphics.FromImage(Image)
                    g.DrawImage(My.Resources.tag_page_logo, New Rectangle(10, 5, 16, 16), New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
                End Using
            End Try
            IcoUrl = ico
        End If
    End Sub
    ''' <summary>
    ''' Replaces the bitmap with a plain tab: caps, centre, default logo and close glyph, but no
    ''' title. The old image is disposed only after the new one is assigned.
    ''' </summary>
    Public Sub No_Focus() '未选中
        ' oldSelected is not updated here, so the next reprint sees a changed state and redraws with
        ' the title.
        Selected = False
        Dim oldImage As Image = Image
        Image = New Bitmap(Width, Height)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Using g As Graphics = Graphics.FromImage(Image)
            g.InterpolationMode = Drawing2D.InterpolationMode.High
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.Clear(Color.Transparent)
            g.DrawImage(My.Resources.tab_left, New Rectangle(0, 0, 12, 25), New Rectangle(0, 0, 12, 25), GraphicsUnit.Pixel)
            ' The centre source is a 1-pixel column stretched to Width - 24; with Width 150 it
            ' covers x 12 to 138, and the right cap covers 138 to 150.
            g.DrawImage(My.Resources.tab_center, New Rectangle(12, 0, Width - 24, 25), New Rectangle(0, 0, 1, 25), GraphicsUnit.Pixel)
            g.DrawImage(My.Resources.tab_right, New Rectangle(Width - 12, 0, 12, 25), New Rectangle(0, 0, 12, 25), GraphicsUnit.Pixel)
            g.DrawImage(My.Resources.tag_page_logo, New Rectangle(10, 5, 16, 16), New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
            ' The 9x9 close glyph at (Width - 21, 8) is the same box the mouse handlers test.
            g.DrawImage(My.Resources.tab_close, New Rectangle(Width - 21, 8, 9, 9), New Rectangle(0, 0, 9, 9), GraphicsUnit.Pixel)
        End Using
    End Sub
    ''' <summary>
    ''' Same as No_Focus but with the active cap, centre and close images.
    ''' </summary>
    Public Sub Set_Focus() '选中
        Selected = True
        Dim oldImage As Image = Image
        Image = New Bitmap(Width, Height)
        If oldImage IsNot Nothing Then oldImage.Dispose()
        Using g As Graphics = Graphics.FromImage(Image)
            g.InterpolationMode = Drawing2D.InterpolationMode.High
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.Clear(Color.Transparent)
            g.DrawImage(My.Resources.tab_active_left, New Rectangle(0, 0, 12, 25), New Rectangle(0, 0, 12, 25), GraphicsUnit.Pixel)
            g.DrawImage(My.Resources.tab_active_center, New Rectangle(12, 0, Width - 24, 25), New Rectangle(0, 0, 1, 25), GraphicsUnit.Pixel)
            g.DrawImage(My.Resources.tab_active_right, New Rectangle(Width - 12, 0, 12, 25), New Rectangle(0, 0, 12, 25), GraphicsUnit.Pixel)
            g.DrawImage(My.Resources.tag_page_logo, New Rectangle(10, 5, 16, 16), New Rectangle(0, 0, 16, 16), GraphicsUnit.Pixel)
            g.DrawImage(My.Resources.tab_close_active, New Rectangle(Width - 21, 8, 9, 9), New Rectangle(0, 0, 9, 9), GraphicsUnit.Pixel)
        End Using
    End Sub
    '---鼠标移到关闭按钮上时---启用
    Protected Sub OnMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseMove
        ' The bounds are inclusive: with Width 150 a hit is x from 129 to 138 and y from 8 to 17,
        ' ten pixels on each axis.
        If e.X >= Width - 21 And e.X <= Width - 12 And e.Y >= 8 And e.Y <= 17 Then
            If Image Is Nothing Then
                Image = New Bitmap(Width, Height)
            End If
            ' Paints the highlighted glyph over the current bitmap in place; nothing in this class
            ' restores the plain glyph when the pointer leaves.
            Using g As Graphics = Graphics.FromImage(Image)
                g.InterpolationMode = Drawing2D.InterpolationMode.Low
                g.SmoothingMode = Drawing2D.SmoothingMode.Default
                g.DrawImage(My.Resources.tab_close_active, New Rectangle(Width - 21, 8, 9, 9), New Rectangle(0, 0, 9, 9), GraphicsUnit.Pixel)
            End Using
        End If
    End Sub
    '---鼠标移到关闭按钮上时---启用
    Protected Sub OnMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseUp
        ' Uses the same box as the move handler; a release of any mouse button inside it unloads
        ' the tab, and a release elsewhere counts as a click.
        If e.X >= Width - 21 And e.X <= Width - 12 And e.Y >= 8 And e.Y <= 17 Then
            RaiseEvent UserUnload(Me, e)
        Else
            RaiseEvent UserClick(Me, e)
        End If
    End Sub
    ''' <summary>
    ''' Runs the base resize handling, then reprint, which rebuilds if Width changed.
    ''' </summary>
    Protected Sub OnResize(ByVal sender As Object, ByVal e As EventArgs)
        MyBase.OnResize(e)
        Call reprint()
    End Sub
    Private Sub reprint()
        ' The comparison makes repeated calls from OnPaint cheap: the bitmap is rebuilt only when
        ' width, selection or title differs from the last build.
        If Not (oldWidth = Width AndAlso Selected = oldSelected AndAlso oldTitle = UserTitle) Then '如果状态改变或宽度改变则重新绘制，抑制骚动
            oldWidth = Width
            oldSelected = Selected
            oldTitle = UserTitle
            ' The new bitmap is assigned before the old one is disposed, so the control never
            ' holds a disposed image.
            Dim oldImage As Image = Image
            Image = New Bitmap(Width, Height)
            If oldImage IsNot Nothing Then oldImage.Dispose()
            If Selected Then
                Using g As Graphics = Graphics.FromImage(Image)
                    g.InterpolationMode = Drawing2D.InterpolationMode.Low
                    g.SmoothingMode = Drawing2D.SmoothingMode.Default
                    g.Clear(Color.Transparent)
                    g.DrawImage(My.Resources.tab_active_left, New Rectangle(0, 0, 12, 25), New Rectangle(0, 0, 12, 25), GraphicsUnit.Pixel)
                    g.DrawImage(My.Resources.tab_active_center, New Rectangle(12, 0, Width - 24, 25), New Rectangle(0, 0, 1, 25), GraphicsUnit.Pixel)
                    g.DrawImage(My.Resources.tab_active_right, New Rectangle(Width - 12, 0, 12, 25), New Rectangle(0, 0, 12, 25), GraphicsUnit.Pixel)
                    g.DrawImage(My.Resources.tab_close, New Rectangle(Width - 21, 8, 9, 9), New Rectangle(0, 0, 9, 9), GraphicsUnit.Pixel)
                    Dim blackBrush As SolidBrush = New SolidBrush(Color.Black)
                    Dim f As Font = New Font("宋体", 9)
                    ' The title box starts at x 23 and is Width - 50 wide; with Width 150 it ends
                    ' at 123, before the close glyph at 129.
                    g.DrawString(UserTitle, f, blackBrush, New RectangleF(23, 8, Width - 50, 20))
                    f.Dispose()
                    blackBrush.Dispose()
                End Using
            Else
                Using g As Graphics = Graphics.FromImage(Image)
                    g.InterpolationMode = Drawing2D.InterpolationMode.Low
                    g.SmoothingMode = Drawing2D.SmoothingMode.Default
                    g.Clear(Color.Transparent)
                    g.DrawImage(My.Resources.tab_left, New Rectangle(0, 0, 12, 25), New Rectangle(0, 0, 12, 25), GraphicsUnit.Pixel)
                    g.DrawImage(My.Resources.tab_center, New Rectangle(12, 0, Width - 24, 25), New Rectangle(0, 0, 1, 25), GraphicsUnit.Pixel)
                    g.DrawImage(My.Resources.tab_right, New Rectangle(Width - 12, 0, 12, 25), New Rectangle(0, 0, 12, 25), GraphicsUnit.Pixel)
                    g.DrawImage(My.Resources.tab_close, New Rectangle(Width - 21, 8, 9, 9), New Rectangle(0, 0, 9, 9), GraphicsUnit.Pixel)
                    Dim blackBrush As SolidBrush = New SolidBrush(Color.Black)
                    Dim f As Font = New Font("宋体", 9)
                    g.DrawString(UserTitle, f, blackBrush, New RectangleF(23, 8, Width - 50, 20))
                    f.Dispose()
                    blackBrush.Dispose()
                End Using
            End If
            ' The new image has no icon yet: draw the current one again.
            Dim ico As String = IcoUrl
            ' TabIco returns early when its argument equals IcoUrl, so clearing IcoUrl forces a
            ' redraw; if IcoUrl was Nothing, the call returns at once.
            IcoUrl = Nothing
            TabIco(ico)
        End If
    End Sub
    ''' <summary>
    ''' reprint replaces Image here, and the state check keeps it from building a new bitmap on
    ''' every paint.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Call reprint()
    End Sub
End Class
