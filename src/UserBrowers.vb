Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Threading
Imports mshtml


Public Class UserBrowers
    ''' <summary>
    ''' Last URL and title seen by DocumentTitleChanged or Navigated. Repeated events for the same
    ''' page are ignored by comparing against them. The db_add_url thread reads both fields directly
    ''' when it starts.
    ''' </summary>
    Dim OldUrl, OldTitle As String
    ''' <summary>
    ''' Makes the first click into the address box select all of its text. It is armed in the
    ''' constructor and again whenever SiteUrl loses focus, then cleared by SiteUrl_Click.
    ''' </summary>
    Dim UrlSelect As Boolean

    ''' <summary>
    ''' The second argument is either the page title or the marker "ThisOld". The third is "1" or,
    ''' from NavigateComplete2, the current host. Tag identifies which tab raised it.
    ''' </summary>
    Public Event TitleChanged(ByVal Tag As String, ByVal title As String, ByVal ico As String)
    ''' <summary>
    ''' Raised after the domain check in NewWindow and NewWindowWithTaget. The third argument
    ''' carries the target URL, not a title.
    ''' </summary>
    Public Event New_Page(ByVal sender As Object, ByVal e As System.EventArgs, ByVal title As String)
    Public Event My_Url(ByVal url As String, ByVal title As String)
    ''' <summary>
    ''' Raised with a fixed label by the settings button, PictureBox11.
    ''' </summary>
    Public Event Show_Url(ByVal type As String)
    ''' <summary>
    ''' Raised when the page asks to close the window, and from Window_Unload when no document is
    ''' left.
    ''' </summary>
    Public Event Tab_Unload(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Hands the URL to MyNavigate, because a ThreadStart delegate takes no arguments. It must be
    ''' written before the thread starts.
    ''' </summary>
    Dim This_Url As String
    ''' <summary>
    ''' Incremented on every WebBrowser_BeforeNavigate2 call; nothing else in this control reads it.
    ''' </summary>
    Dim file_down As Integer = 0

    ''' <summary>
    ''' An empty string shows the locally generated home page instead of navigating. Any other value
    ''' goes through OpenUrl, which trims it and navigates.
    ''' </summary>
    Public Sub New(ByVal Url_String As String)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Url_String = "" Then
            Null_Url()
        Else
            OpenUrl(Url_String)
        End If

        ' Armed last, so the first click after construction selects the whole address.
        UrlSelect = True
    End Sub

    ''' <summary>
    ''' Spin-lock flag shared by every instance: 0 means free and 1 means held. db_add_url takes it
    ''' with Interlocked.Exchange, so only one logging thread at a time touches db and the shared
    ''' My_Function arrays. Every exit path must set it back to 0.
    ''' </summary>
    Shared db_add_url_logo As Integer = 0 '各分身的记录线程共用 db 与 lisi_data，一次只进一个
    ''' <summary>
    ''' True only while PictureBox13_Click runs Show_List. This makes the list show the 20 most-used
    ''' URLs without filtering by the typed text.
    ''' </summary>
    Dim show_null As Boolean = False
    ''' <summary>
    ''' Remembers that Down or Right was already pressed while the last suggestion was selected. The
    ''' next such press wraps the selection to the first item.
    ''' </summary>
    Dim max_select As Short = 0

    '更新当前窗口
    Private Sub WebBrowser1_NavigateComplete2(ByVal pDisp As Object, ByRef URL As Object)
        ' Matching the reported URL against the document URL limits this to the top-level page
        ' rather than frames. The "ThisOld" marker tells the listener to keep the existing title
        ' and pass along the host.
        If URL.ToString = WebBrowser1.Document.Url.ToString Then
            RaiseEvent TitleChanged(Me.Tag, "ThisOld", WebBrowser1.Url.Host)
        End If
    End Sub

    '禁止弹出窗口
    Private Sub WebBrowser1_NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean)
        '暂停IE打开弹出窗口
        Cancel = True


    End Sub

    ''' <summary>
    ''' Shows the blocked popup's URL in a message box, then cancels the window through the ByRef
    ''' Cancel flag.
    ''' </summary>
    Private Sub WebBrowser1_NewWindow3(ByRef ppDisp As Object, ByRef Cancel As Boolean, ByVal dwFlags As UInt32, ByVal bstrUrlContext As String, ByVal bstrUrl As String)
        MsgBox("屏蔽弹出窗口:" & bstrUrl)
        Cancel = True
    End Sub

    Private Sub WebBrowser_BeforeNavigate2(ByVal pDisp As Object, ByRef URL As Object, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object, ByRef Cancel As Boolean)

        If TargetFrameName.ToString Is Nothing Then

        Else

            Dim sourString As String
            Dim regString As String
            regString = "http://" & WebBrowser1.Url.Host
            sourString = URL.ToString
            If (regString.Length <= sourString.Length) Then
                If (Mid(sourString, 1, regString.Length) <> regString) Then
                End If
            End If

        End If
        file_down += 1
    End Sub

    '加载系统首页
    Private Sub Null_Url()
        ' Builds the home page: a left column with up to nine favorites as thumbnail cards, a
        ' fixed table of category links, and a right column of the 20 latest history entries. The
        ' result is cached in cache.dat.
        Try
            ' Reuses the cached page if it was written less than 600 seconds ago. For example, a
            ' file written 300 seconds earlier gives 300 < 600, so it is loaded with no queries.
            ' this_event and PictureBox8_Click delete this file so that favorite and history
            ' changes show at once.
            If IO.File.Exists(Application.StartupPath & "\data\cache\cache.dat") = True AndAlso DateDiff(DateInterval.Second, IO.File.GetLastWriteTime(Application.StartupPath & "\data\cache\cache.dat"), Now()) < 600 Then
                WebBrowser1.DocumentText = LoadFile(Application.StartupPath & "\data\cache\cache.dat")
                Exit Sub
            End If

            ' The page is built as one string. The same style block is repeated in show_mysite, so
            ' layout edits must be made in both.
            Dim Textstr As String
            Textstr = "<html><head>"
            Textstr &= "<style>"
            Textstr &= "ul{float:left;clear:right;color:#000000;width:210px;padding:2px;border-style: solid;border-width: 1px;border-color:#000000;margin-left: 15px;line-height:200%;text-align:left;background:#ffffff}"
            Textstr &= "li{float:left;clear:right;color:#000000;width:198px;padding:5px;border-style: solid;border-width: 0px;border-color:#999999;margin: 0px;}"
            Textstr &= ".list{margin-left: 0px;clear:both;width:100%;height:190px}"
            Textstr &= ".left{float:left;clear:right;width:680px;}"
            Textstr &= ".right{float:left;clear:right;width:230px;margin-left: 35px;background:#ffffff;padding:5px;border-style: solid;border-width: 1px;border-color:#000000;line-height:200%}"
            Textstr &= ".main{clear:both;width:970px;}"
            Textstr &= "A {COLOR: #4F81BD;TEXT-DECORATION: none;font-size:13px}A:active {COLOR: #cc0000;TEXT-DECORATION: none;size:font-13px}A:hover {COLOR: #cc0000;TEXT-DECORATION: none;size:font-13px}"
            Textstr &= "body{font-size:14px}</style>"
            ' The returnValue=false handlers turn off the context menu, text selection and
            ' dragging on the generated page.
            Textstr &= "</head><body  topMargin=15 background='" & Application.StartupPath & "\system\skin\bg.jpg' oncontextmenu='window.event.returnValue=false' onselectstart='event.returnValue=false' ondragstart='window.event.returnValue=false' onsource='event.returnValue=false'>"
            Textstr &= "<div class='main'><div class='left'>"

            Textstr &= "<div style='padding: 3px;background:url(" & Application.StartupPath & "\system\skin\brow_bg.gif) repeat-x 0px 0px #eeeeee;margin-left: 30px;margin-bottom: 8px;width:665px;height:28px;border: 1px solid #666666;'><table border=0 cellspacing=0 cellpadding=0 width=100% height='24px'><tr><td style='font-size:13px'>&nbsp;我的收藏</td><td width=60px><a href='this://mysite/all' target='_blank' style='color:#549c00'>显示全部</a>&nbsp;</td></tr></table></div>"

            Dim i As Integer = 1
            ' Nine newest favorites by descending id, laid out as three rows of three cards.
            db.Query("SELECT [id],[name],[url],[time] FROM [MySite_List] order by [id] desc limit 0,9")
            i = 1
            Dim te() As String
            Dim titles As String

            ' Groups cards three per div.list: a group opens when i is 1, 4, 7 and closes when i
            ' is a multiple of 3. With 5 rows, groups open at 1 and 4 and the first closes at 3.
            ' The loop ends with i = 6, so the check after the loop closes the second group.
            Do While db.NextRow
                If i Mod 3 = 1 Then
                    Textstr &= "<div class='list'>"
                End If

                te = db.GetData("url").Split("/")
                titles = db.GetData("name").Trim
                titles = getStr(titles, 24)


                ' Uses the site's own icon from data\icons if one exists, otherwise the generic
                ' skin logo. The delete link and thumbnail path both use the saved time with ":"
                ' replaced by "_". This matches how GetImage names thumbnails; for example
                ' "12:30:05" becomes "12_30_05".
                If IO.File.Exists(Application.StartupPath & "\data\icons\" & te(2) & ".jpg") Then
                    Textstr = Textstr & "<ul><table border=0 cellspacing=0 cellpadding=0 width=100%><tr><td><img src='" & Application.StartupPath & "\data\icons\" & HtmlText(te(2)) & ".jpg' height='16px' height='16px'> <a href='" & HtmlText(db.GetData("url")) & "' style='color:#660000'>" & HtmlText(titles) & "</a></td><td width=15px><a href='this://delete/" & db.GetData("id") & "/" & Replace((db.GetData("time")), ":", "_") & "' title='删除' target='_blank'>×</a></td></tr></table><li><a href='" & HtmlText(db.GetData("url")) & "' alt='" & HtmlText(Replace(db.GetData("name"), "'", "")) & "'><img border='0' src='" & Application.StartupPath & "\data\pics\" & Replace((db.GetData("time")), ":", "_") & ".jpg'></a></li></ul>"
                Else
                    Textstr = Textstr & "<ul><table border=0 cellspacing=0 cellpadding=0 width=100%><tr><td><img src='" & Application.StartupPath & "\system\skin\tag_page_logo.gif' height='16px' height='16px'> <a href='" & HtmlText(db.GetData("url")) & "' style='color:#660000'>" & HtmlText(titles) & "</a></td><td width=15px><a href='this://delete/" & db.GetData("id") & "/" & Replace((db.GetData("time")), ":", "_") & "' title='删除' target='_blank'>×</a></td></tr></table><li><a href='" & HtmlText(db.GetData("url")) & "' alt='" & HtmlText(Replace(db.GetData("name"), "'", "")) & "'><img border='0' src='" & Application.StartupPath & "\data\pics\" & Replace((db.GetData("time")), ":", "_") & ".jpg'></a></li></ul>"
                End If

                ' i / 3 is a floating division and i \ 3 an integer one, so they are equal only
                ' when i is a multiple of 3. For i = 6, 2.0 = 2 and the group closes; for i = 7,
                ' 2.33 ≠ 2 and it does not.
                If i / 3 = i \ 3 Then
                    Textstr &= "</div>"
                End If
                i += 1
            Loop

            ' Closes a partly filled last group. When the count was a multiple of 3, i ends at 1
            ' mod 3 and nothing more is closed. With zero rows i stays 1 and no group was ever
            ' opened.
            If i Mod 3 <> 1 Then
                Textstr &= "</div>"
            End If


            ' Fixed table of external category links: six rows of eight cells, with alternating
            ' row colors and 1-pixel separator rows spanning all eight columns.
            Textstr &= "<div style='padding: 3px;background:#ffffff;margin-left: 30px;margin-bottom: 8px;width:665px;height:28px;border: 1px solid #666666;'><table border=0 cellspacing=0 cellpadding=0 width=100% style='font-size:14px'>"


            Textstr &= "<tr height='32px' bgcolor=#eeeeff>"
            Textstr &= "<td align=center><a style='font-size:14px' href='http://www.kidsite.example/childrens/erge.php'><b>儿歌</td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B6%F9%B8%E8%7C%D6%D0%CE%C4%B6%F9%B8%E8%7C'>中文儿歌</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://www.kidsite.example/childrens/newsong/newsong.htm'>李华新儿歌</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B6%F9%B8%E8%7C%D6%D0%CE%C4%CD%AF%D2%A5%7C'>中文童谣</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B6%F9%B8%E8%7C%D3%A2%CE%C4%B6%F9%B8%E8%7C'>英文儿歌</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B6%F9%B8%E8%7C%D3%A2%CE%C4%CD%AF%D2%A5%7C'>英文童谣</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B6%F9%B8%E8%7C%BA%AB%CE%C4%B6%F9%B8%E8%7C''>韩文儿歌</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B6%F9%B8%E8%7C%C8%D5%CE%C4%B6%F9%B8%E8%7C'>日文儿歌</a></td>"

            Textstr &= "</tr>"
            Textstr &= "<tr><td colspan=8 height=1 bgcolor=#eeeeee></td></tr>"

            Textstr &= "<tr height='32px'>"
            Textstr &= "<td width='9%' align=center><a style='font-size:14px' href='http://www.kidsite.example/childrens/gushi.php'><b>故事</b></a></td>"
            Textstr &= "<td width='13%'><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B9%CA%CA%C2%7C%D6%D0%CE%C4%B9%CA%CA%C2%7C'>中文故事</a></td>"
            Textstr &= "<td width='13%'><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B9%CA%CA%C2%7C%D7%A8%BC%AD%B9%CA%CA%C2%7C'>专辑故事</a></td>"
            Textstr &= "<td width='13%'><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B9%CA%CA%C2%7C%B5%C2%D3%FD%B9%CA%CA%C2%7C'>德育故事</a></td>"
            Textstr &= "<td width='13%'><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B9%CA%CA%C2%7C%B6%AF%BB%AD%B6%CC%C6%AC%7C'>动画短片</a></td>"
            Textstr &= "<td width='13%'><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B9%CA%CA%C2%7C%C3%D5%D3%EF%B9%CA%CA%C2%7C'>谜语故事</a></td>"
            Textstr &= "<td width='13%'><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B9%CA%CA%C2%7C%D3%A2%D3%EF%B9%CA%CA%C2%7C'>英语故事</a></td>"
            Textstr &= "<td width='13%'><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%B9%CA%CA%C2%7C%D3%D7%B6%F9%B9%CA%CA%C2%7C'>幼儿故事</a></td>"
            Textstr &= "</tr>"
            Textstr &= "<tr><td colspan=8 height=1 bgcolor=#eeeeee></td></tr>"

            Textstr &= "<tr height='32px' bgcolor=#eeeeff>"
            Textstr &= "<td align=center><a style='font-size:14px' href='http://www.kidsite.example/childrens/youxi.php'><b>游戏</b></a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D3%CE%CF%B7%7C%B2%DF%C2%D4%D3%CE%CF%B7%7C'>策略游戏</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D3%CE%CF%B7%7C%C3%F4%BD%DD%D3%CE%CF%B7%7C'>敏捷游戏</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D3%CE%CF%B7%7C%CC%E5%D3%FD%D3%CE%CF%B7%7C'>体育游戏</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D3%CE%CF%B7%7C%D0%DD%CF%D0%D3%CE%CF%B7%7C'>休闲游戏</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D3%CE%CF%B7%7C%D2%E6%D6%C7%D3%CE%CF%B7%7C'>益智游戏</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D3%CE%CF%B7%7C%D5%BD%D5%F9%D3%CE%CF%B7%7C'>战争游戏</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D3%CE%CF%B7%7C%D5%DB%D6%BD%D3%CE%CF%B7%7C'>折纸游戏</a></td>"
            Textstr &= "</tr>"
            Textstr &= "<tr><td colspan=8 height=1 bgcolor=#eeeeee></td></tr>"

            Textstr &= "<tr height='32px'>"
            Textstr &= "<td align=center><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D1%A7%CF%B0|'><b>学习</b></a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D1%A7%CF%B0%7C%D3%A2%D3%EF%BF%CE%BC%FE%7C'>英语课件</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D1%A7%CF%B0%7C%D3%A2%D3%EF%BF%CE%BC%FE%7C%D3%A2%D3%EF%BB%F9%B4%A1%20%D7%D6%C4%B8%7C'>英语字母</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D1%A7%CF%B0%7C%D3%A2%D3%EF%BF%CE%BC%FE%7C%B6%AF%BB%AD%D1%A7%D3%EF%B7%A8%7C'>英语语法</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D1%A7%CF%B0%7C%B9%C5%CE%C4%CA%AB%B4%CA%7C'>古文诗词</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D1%A7%CF%B0%7C%D0%A1%D1%A7%CA%FD%D1%A7%7C'>小学数学</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D1%A7%CF%B0%7C%D0%A1%D1%A7%D3%EF%CE%C4%7C'>小学语文</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%D1%A7%CF%B0%7C%D3%D7%B6%F9%BF%CE%BC%FE%7C'>幼儿课件</a></td>"
            Textstr &= "</tr>"
            Textstr &= "<tr><td colspan=8 height=1 bgcolor=#eeeeee></td></tr>"

            Textstr &= "<tr height='32px' bgcolor=#eeeeff>"
            Textstr &= "<td align=center><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%BF%C6%C6%D5|'><b>科普</b></a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%BF%C6%C6%D5%7C%C8%CB%CC%E5%BF%C6%D1%A7%7C'>人体科学</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%BF%C6%C6%D5%7C%B3%A3%CA%B6%B6%AF%BB%AD%7C'>常识动画</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%BF%C6%C6%D5%7C%D6%B2%CE%EF%BF%C6%D1%A7%7C'>植物科学</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%BF%C6%C6%D5%7C%B6%AF%CE%EF%BF%C6%D1%A7%7C'>动物科学</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%BF%C6%C6%D5%7C%BD%DA%C8%D5%D6%AA%CA%B6%7C'>节日知识</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%BF%C6%C6%D5%7C%C3%F1%D7%E5%D6%AA%CA%B6%7C'>民族知识</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/flash/flashfiles.php?class=%BF%C6%C6%D5%7C%C9%FA%C3%FC%BF%C6%D1%A7%7C'>生命科学</a></td>"
            Textstr &= "</tr>"
            Textstr &= "<tr><td colspan=8 height=1 bgcolor=#eeeeee></td></tr>"

            Textstr &= "<tr height='32px'>"
            Textstr &= "<td align=center><a style='font-size:14px' href='http://www3.kidsite.example/forum'><b>其它</b></a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://www3.kidsite.example/forum/'>儿童论坛</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://www3.kidsite.example/uchome/network.php'>儿童社区</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://www3.kidsite.example/site/action-blog.html'>儿童博客</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/news/mulu/313/'>儿童作品</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/news/mulu/315/'>在线投稿</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://www3.kidsite.example/shop/'>儿童用品</a></td>"
            Textstr &= "<td><a style='font-size:14px' href='http://new.kidsite.example/news/mulu/2/'>父母育儿</a></td>"
            Textstr &= "</tr>"

            Textstr &= "</table></div>"
            Textstr &= "</div>"


            Textstr &= "<div class='right' style='padding: 0px'><table border=0 cellspacing=0 cellpadding=0 width=100% style='font-size:13px;' bgcolor='#eeeeee'><tr height='28px'><td>&nbsp;浏览记录：</td><td width=120px align=right style='color:#549c00'>[<a href='this://browshow/1/' target='_blank' style='color:#549c00'>今天</a>] [<a href='this://browshow/2/' target='_blank' style='color:#549c00'>昨天</a>] [<a href='this://browshow/all/' target='_blank' style='color:#549c00'>全部</a>]&nbsp;</td></tr></table>"


            ' The 20 newest history rows, newest first.
            db.Query("SELECT [name],[url] FROM [All_List] order by [id] desc limit 0,20")
            i = 1

            Do While db.NextRow
                titles = db.GetData("name")
                titles = getStr(titles, 30)
                Textstr = Textstr & "<ul style='margin:0px;clear:both;height:16px;border-width:0px;border-top: solid 1px #eeeeee;padding: 0px;padding-top: 2px;width:228px'>&nbsp;- <a href='" & HtmlText(db.GetData("url")) & "'>" & HtmlText(titles) & "</a></ul>"

                i += 1
            Loop

            Textstr &= "</div>"
            Textstr &= "</div></body></html>"

            WebBrowser1.DocumentText = Textstr
            ' Written only after a complete build, so a failed build never replaces the cache.
            SaveToFile(Textstr, Application.StartupPath & "\data\cache\cache.dat", "")
        Catch ex As Exception
            ' Any exception, such as a failed query or a malformed favorite URL, leaves an empty
            ' page and writes no cache.
            WebBrowser1.DocumentText = "<html><body></body></html>"
        End Try
    End Sub

    '收藏
    Private Sub show_mysite()
        Try

            Dim Textstr As String
            Textstr = "<html><head>"

            Textstr &= "<style>"
            Textstr &= "ul{float:left;clear:right;color:#000000;width:210px;padding:2px;border-style: solid;border-width: 1px;border-color:#000000;margin-left: 15px;line-height:200%;text-align:left;background:#ffffff}"
            Textstr &= "li{float:left;clear:right;color:#000000;width:198px;padding:5px;border-style: solid;border-width: 0px;border-color:#999999;margin: 0px;}"
            Textstr &= ".list{margin-left: 0px;clear:both;width:100%;height:190px}"
            Textstr &= ".left{float:left;clear:right;width:680px;}"
            Textstr &= ".right{float:left;clear:right;width:230px;margin-left: 35px;background:#ffffff;padding:5px;border-style: solid;border-width: 1px;border-color:#000000;line-height:200%}"
            Textstr &= ".main{clear:both;width:970px;}"
            Textstr &= "A {COLOR: #4F81BD;TEXT-DECORATION: none;font-size:13px}A:active {COLOR: #cc0000;TEXT-DECORATION: none;size:font-13px}A:hover {COLOR: #cc0000;TEXT-DECORATION: none;size:font-13px}"
            Textstr &= "body{font-size:14px}</style>"

            Textstr &= "</head><body  topMargin=15 background='" & Application.StartupPath & "\system\skin\bg.jpg' oncontextmenu='window.event.returnValue=false' onselectstart='event.returnValue=false' ondragstart='window.event.returnValue=false' onsource='event.returnValue=false'>"
            Textstr &= "<div class='main'><div class='left'>"

            Textstr &= "<div style='padding: 3px;background:url(" & Application.StartupPath & "\system\skin\brow_bg.gif) repeat-x 0px 0px #eeeeee;margin-left: 30px;margin-bottom: 8px;width:665px;height:28px;border: 1px solid #666666;'><table border=0 height='24px' cellspacing=0 cellpadding=0 width=100%><tr><td style='font-size:13px'>&nbsp;全部收藏内容</td><td width=30px><a href='this://home/all' target='_blank' style='color:#549c00'>返回</a></td></table></div>"


            Dim i As Integer = 1
            ' No row limit and ascending id, unlike the nine-row home page query.
            db.Query("SELECT [id],[name],[url],[time] FROM [MySite_List] order by [id]")
            i = 1
            Dim te() As String
            Dim titles As String
            Do While db.NextRow
                If i Mod 3 = 1 Then
                    Textstr &= "<div class='list'>"
                End If
                te = db.GetData("url").Split("/")
                titles = db.GetData("name").Trim
                titles = getStr(titles, 24)


                If IO.File.Exists(Application.StartupPath & "\data\icons\" & te(2) & ".jpg") Then
                    Textstr = Textstr & "<ul><table border=0 cellspacing=0 cellpadding=0 width=100%><tr><td><img src='" & Application.StartupPath & "\data\icons\" & HtmlText(te(2)) & ".jpg' height='16px' height='16px'> <a href='" & HtmlText(db.GetData("url")) & "' style='color:#660000'>" & HtmlText(titles) & "</a></td><td width=15px><a href='this://delete/" & db.GetData("id") & "/" & Replace((db.GetData("time")), ":", "_") & "' title='删除' target='_blank'>×</a></td></tr></table><li><a href='" & HtmlText(db.GetData("url")) & "' alt='" & HtmlText(Replace(db.GetData("name"), "'", "")) & "'><img border='0' src='" & Application.StartupPath & "\data\pics\" & Replace((db.GetData("time")), ":", "_") & ".jpg'></a></li></ul>"
                Else
                    Textstr = Textstr & "<ul><table border=0 cellspacing=0 cellpadding=0 width=100%><tr><td><img src='" & Application.StartupPath & "\system\skin\tag_page_logo.gif' height='16px' height='16px'> <a href='" & HtmlText(db.GetData("url")) & "' style='color:#660000'>" & HtmlText(titles) & "</a></td><td width=15px><a href='this://delete/" & db.GetData("id") & "/" & Replace((db.GetData("time")), ":", "_") & "' title='删除' target='_blank'>×</a></td></tr></table><li><a href='" & HtmlText(db.GetData("url")) & "' alt='" & HtmlText(Replace(db.GetData("name"), "'", "")) & "'><img border='0' src='" & Application.StartupPath & "\data\pics\" & Replace((db.GetData("time")), ":", "_") & ".jpg'></a></li></ul>"
                End If
                If i / 3 = i \ 3 Then
                    Textstr &= "</div>"
                End If
                i += 1
            Loop

            If i Mod 3 <> 1 Then
                Textstr &= "</div>"
            End If
            ' Closes the left column, which Null_Url closes only after the link table.
            Textstr &= "</div>"

            Textstr &= "<div class='right' style='padding: 0px'><table border=0 cellspacing=0 cellpadding=0 width=100% style='font-size:13px;' bgcolor='#eeeeee'><tr height='25px'><td>&nbsp;浏览记录：</td><td width=120px align=right style='color:#549c00'>[<a href='this://browshow/1/' target='_blank' style='color:#549c00'>今天</a>] [<a href='this://browshow/2/' target='_blank' style='color:#549c00'>昨天</a>] [<a href='this://browshow/all/' target='_blank' style='color:#549c00'>全部</a>]&nbsp;</td></tr></table>"

            db.Query("SELECT [name],[url] FROM [All_List] order by [id] desc limit 0,20")
            i = 1
            Do While db.NextRow
                titles = db.GetData("name")
                titles = getStr(titles, 30)
                Textstr = Textstr & "<ul style='margin:0px;clear:both;height:16px;border-width:0px;border-top: solid 1px #eeeeee;padding: 0px;padding-top: 2px;width:228px'>&nbsp;- <a href='" & HtmlText(db.GetData("url")) & "'>" & HtmlText(titles) & "</a></ul>"
                i += 1
            Loop

            Textstr &= "</div>"
            Textstr &= "</div></body></html>"

            ' Shown directly without writing cache.dat, so the home cache keeps the home layout.
            WebBrowser1.DocumentText = Textstr
        Catch ex As Exception
            WebBrowser1.DocumentText = "<html><body></body></html>"
        End Try

    End Sub

    '查看不同时期的浏览记录
    Private Sub show_browshow(ByVal e As String)
        Try
            Dim Textstr As String
            Textstr = "<html><head>"
            Textstr &= "<style>"
            Textstr &= "ul{clear:both;color:#000000;width:660px;padding:0px;border-style: solid;border-width: 0px;border-color:#000000;margin: 0px;line-height:120%;text-align:left;background:#ffffff;height:25px}"
            Textstr &= "li{float:left;clear:right;color:#000000;width:200px;padding:3px;border-style: solid;border-width: 0px;border-color:#999999;margin: 0px;height:20px}"
            Textstr &= ".list{margin-left: 0px;clear:both;width:100%;height:190px}"
            Textstr &= ".left{float:left;clear:right;width:680px;}"
            Textstr &= ".right{float:left;clear:right;width:230px;margin-left: 35px;background:#ffffff;padding:5px;border-style: solid;border-width: 1px;border-color:#000000;line-height:200%}"
            Textstr &= ".main{clear:both;width:970px;}"
            Textstr &= "A {COLOR: #4F81BD;TEXT-DECORATION: none;font-size:13px}A:active {COLOR: #cc0000;TEXT-DECORATION: none;size:font-13px}A:hover {COLOR: #cc0000;TEXT-DECORATION: none;size:font-13px}"
            Textstr &= "body{font-size:14px}</style>"

            Textstr &= "</head><body  topMargin=15 background='" & Application.StartupPath & "\system\skin\bg.jpg' oncontextmenu='window.event.returnValue=false' onselectstart='event.returnValue=false' ondragstart='window.event.returnValue=false' onsource='event.returnValue=false'>"
            Textstr &= "<div class='main'><div class='left'>"

            Textstr &= "<div style='padding: 3px;background:url(" & Application.StartupPath & "\system\skin\brow_bg.gif) repeat-x 0px 0px #eeeeee;margin-left: 30px;margin-bottom: 8px;width:670px;height:28px;border: 1px solid #666666;'><table border=0 cellspacing=0 cellpadding=0 width=100% height='24px'><tr><td style='font-size:13px'>&nbsp;全部浏览记录 ( <a href='this://browclear/all' target='_blank' style='color:#cc0000'>清空浏览记录</a> )</td><td width=40px><a href='this://home/all' target='_blank' style='color:#549c00'>返回</a></td></table></div>"


            Dim i As Integer = 1


            Textstr &= "<div style='padding: 3px;background:#ffffff;margin-left: 30px;margin-bottom: 8px;width:670px;height:20px;border: 1px solid #666666;'>"

            Textstr = Textstr & "<ul><li style='width:140px'>&nbsp;<b>时间</b></li><li style='width:250px'><b>网址名称</b></li><li style='width:265px'><b>地址</b></li></ul>"

            ' "all" lists up to 500 newest history rows with no date filter.
            If e = "all" Then
                db.Query("SELECT [name],[url],[time] FROM [All_List] order by [id] desc limit 0,500")
            Else
                Dim sql As String
                ' e is converted to a number in the arithmetic. The stored times look like
                ' "yyyy-MM-dd HH:mm:ss", so a time on a given day sorts after that day's bare date
                ' string. For e = "2" the bounds are Now.AddDays(-1) and Now.AddDays(0), which
                ' selects yesterday's rows. A value that is neither "all" nor numeric throws, and
                ' the Catch shows an empty page.
                sql = "SELECT [name],[url],[time] FROM [All_List] where time>'" & Now.AddDays(1 - e).ToString("yyyy-MM-dd") & "' and time<date('" & Now.AddDays(2 - e).ToString("yyyy-MM-dd") & "') order by [id] desc limit 0,500"
                db.Query(sql)
            End If
            i = 1
            Dim titles As String
            Dim titles_url As String

            Do While db.NextRow
                titles = db.GetData("name")
                ' Shortened name and URL are shown; the full values go into title attributes so
                ' they appear on hover.
                titles = getStr(titles, 36)
                titles_url = getStr(db.GetData("url"), 38)
                Textstr = Textstr & "<ul style='height:32px;border-top: solid 1px #eeeeee;padding-top: 4px;'><li style='width:140px'>&nbsp;" & HtmlText(db.GetData("time")) & "</li><li style='width:250px'><a href='" & HtmlText(db.GetData("url")) & "' title='" & HtmlText(db.GetData("name")) & "'>" & HtmlText(titles) & "</a></li><li style='width:265px'><a href='" & HtmlText(db.GetData("url")) & "' title='" & HtmlText(db.GetData("url")) & "'>" & HtmlText(titles_url) & "</a></li></ul>"
                i += 1
            Loop

            Textstr &= "</div>"
            Textstr &= "<br><br></div></body></html>"

            WebBrowser1.DocumentText = Textstr
        Catch ex As Exception
            WebBrowser1.DocumentText = "<html><body></body></html>"
        End Try

    End Sub

    ''' <summary>
    ''' HTML-encodes database text before it is placed inside tags or quoted attributes of the
    ''' generated pages.
    ''' </summary>
    Private Function HtmlText(ByVal s As String) As String
        Return System.Net.WebUtility.HtmlEncode(s)
    End Function

    '网页自定义事件
    Private Sub this_event(ByVal t As String)
        Dim t1 As String
        t1 = Mid(t, 8, t.Length - 7)
        Dim s As String
        Dim te() As String
        te = t1.Split("/")
        s = te(0)
        If s = "delete" Then
            ' A borderless Main form blocks deleting and clearing; the message calls this
            ' full-screen mode.
            If Main.FormBorderStyle <> FormBorderStyle.None Then
                If MsgBox("你确定要删除这个收藏内容吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Val then CLng turns te(1) into a number, so only digits reach the SQL and
                    ' non-numeric text becomes 0.
                    db.Query("DELETE FROM [MySite_List] WHERE [id]=" & CLng(Val(te(1))))
                    ' GetFileName strips any directory parts from te(2), so only a file directly
                    ' in data\pics is named. Deleting cache.dat forces Null_Url to rebuild the
                    ' page.
                    IO.File.Delete(Application.StartupPath & "\data\pics\" & IO.Path.GetFileName(te(2)) & ".jpg")
                    IO.File.Delete(Application.StartupPath & "\data\cache\cache.dat")
                End If
                ' Runs whether or not the user confirmed, so the home page is redrawn in both
                ' cases.
                Null_Url()
            Else
                MsgBox("全屏模式不允许删除收藏内容")
            End If

        ElseIf s = "mysite" Then '显示全部收藏内容
            show_mysite()
        ElseIf s = "browshow" Then '查看不同时期的浏览记录
            ' te(1) is "1", "2" or "all", taken straight from the history links.
            show_browshow(te(1))
        ElseIf s = "browclear" Then '清空浏览记录
            If Main.FormBorderStyle <> FormBorderStyle.None Then
                If MsgBox("你确定要清空浏览记录吗？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    db.Query("DELETE FROM [All_List]")
                    IO.File.Delete(Application.StartupPath & "\data\cache\cache.dat")
                    Null_Url()
                End If
            Else
                MsgBox("全屏模式不允许清空浏览记录")
            End If
        ElseIf s = "home" Then '加载首页
            Null_Url()
        Else
            ' Any unknown action shows a message and then falls back to the home page.
            MsgBox("未定义操作")
            Null_Url()
        End If
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub

    '页面内标题变化事件，修改相应标签
    Private Sub WebBrowser1_DocumentTitleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebBrowser1.DocumentTitleChanged

        ' OriginalString keeps the URL as navigated rather than in normalized form.
        Dim t_url As String = WebBrowser1.Url.OriginalString

        ' Proceeds only when the URL or title differs from the last seen values. Navigated has
        ' usually already stored the new URL, so in practice a title change is what passes here.
        If OldUrl <> t_url Or OldTitle <> WebBrowser1.DocumentTitle Then
            OldUrl = t_url
            OldTitle = WebBrowser1.DocumentTitle
            If OldTitle = "" Then
                OldTitle = OldUrl
            End If
            SiteUrl.Text = OldUrl
            Dim db_each As Thread
            ' Passes the raw DocumentTitle, possibly empty, not the fallback stored in OldTitle.
            RaiseEvent TitleChanged(Me.Tag, WebBrowser1.DocumentTitle, "1")
            ' Blank pages, about:blank and two specific error-page titles are never logged to
            ' history.
            If OldUrl.Trim <> "" And OldTitle.Trim <> "" And OldUrl.Trim <> "about:blank" And OldTitle.Trim <> "域名纠错系统" And OldTitle.Trim <> "404 Not Found" Then
                ' The thread reads OldUrl and OldTitle from the fields rather than taking them as
                ' arguments. It records whatever values they hold when it runs.
                db_each = New Thread(AddressOf db_add_url)
                db_each.Start()
            End If
        End If

    End Sub

    Private Sub WebBrowser1_NewWindowWithTaget(ByVal sender As Object, ByVal e As WebBrowserExtendedNavigatingEventArgs) Handles WebBrowser1.NewWindowWithTaget
        e.Cancel = True
        If Mid(e.Url, 1, 7) = "this://" Then
            If WebBrowser1.Url.ToString = "about:blank" Then this_event(e.Url) '只接受程序自己生成的页面
            Exit Sub
        Else


            Dim t_url As String = e.Url
            Dim t1() As String = t_url.Split("/")
            ' A target with no host part (fewer than three "/"-separated parts) is dropped
            ' silently.
            If t1.Length < 3 Then Exit Sub
            Dim t2() As String = (t1(2)).Split(".")
            Dim t3() As String = (WebBrowser1.Url.Host).Split(".")
            Dim t2_l, t3_l As Short
            t2_l = t2.Length
            t3_l = t3.Length

            ' t3 is the current host split on dots. If its second-to-last label appears in
            ' Ok_Site, the target opens with no check.
            If t3_l >= 2 AndAlso Array.IndexOf(Ok_Site, t3(t3_l - 2)) > -1 Then
                RaiseEvent New_Page(Me, e, e.Url)
            ElseIf t3_l > 2 AndAlso (t3(t3_l - 2) = "com" OrElse t3(t3_l - 2) = "net" OrElse t3(t3_l - 2) = "gov" OrElse t3(t3_l - 2) = "org") Then
                ' The empty Then branch is the matching case: no prompt, and flow falls through to
                ' raising New_Page.
                If t2_l > 2 AndAlso t3(t3_l - 3) = t2(t2_l - 3) AndAlso t3(t3_l - 2) = t2(t2_l - 2) AndAlso t3(t3_l - 1) = t2(t2_l - 1) Then
                Else
                    If MessageBox.Show("这可能是广告！" & vbCrLf & vbCrLf & "地址：" & "http://" & t1(2) & vbCrLf & vbCrLf & "你确定要打开这个网站吗？", "安全警告！", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
                RaiseEvent New_Page(Me, e, e.Url)
            ElseIf t3_l > 1 Then
                If t2_l < 2 OrElse t3(t3_l - 2) <> t2(t2_l - 2) OrElse t3(t3_l - 1) <> t2(t2_l - 1) Then
                    If MessageBox.Show("这可能是广告！" & vbCrLf & vbCrLf & "地址：" & "http://" & t1(2) & vbCrLf & vbCrLf & "你确定要打开这个网站吗？", "安全警告！", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                End If
                RaiseEvent New_Page(Me, e, e.Url)
            End If
        End If

    End Sub

    '打开当前窗口
    Private Sub WebBrowser1_NewWindow(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WebBrowser1.NewWindow
        ' Cancels the browser's own window. CancelEventArgs carries no URL, so the target is read
        ' from the href of the document's active element.
        e.Cancel = True
        If Mid(CType(sender, WebBrowser).Document.ActiveElement.GetAttribute("href"), 1, 7) = "this://" Then
            Exit Sub
        End If

        Dim t_url As String = CType(sender, WebBrowser).Document.ActiveElement.GetAttribute("href")
        Dim t1() As String = t_url.Split("/")
        If t1.Length < 3 Then Exit Sub
        Dim t2() As String = (t1(2)).Split(".")
        Dim t3() As String = (WebBrowser1.Url.Host).Split(".")


        Dim t2_l, t3_l As Short
        t2_l = t2.Length
        t3_l = t3.Length
        ' Same domain rules as NewWindowWithTaget: an Ok_Site label opens directly,
        ' com/net/gov/org hosts compare three labels, and other hosts compare two.
        If t3_l >= 2 AndAlso Array.IndexOf(Ok_Site, t3(t3_l - 2)) > -1 Then
            RaiseEvent New_Page(Me, e, CType(sender, WebBrowser).Document.ActiveElement.GetAttribute("href"))
        ElseIf t3_l > 2 AndAlso (t3(t3_l - 2) = "com" OrElse t3(t3_l - 2) = "net" OrElse t3(t3_l - 2) = "gov" OrElse t3(t3_l - 2) = "org") Then

            If t2_l > 2 AndAlso t3(t3_l - 3) = t2(t2_l - 3) AndAlso t3(t3_l - 2) = t2(t2_l - 2) AndAlso t3(t3_l - 1) = t2(t2_l - 1) Then

            Else
                If MessageBox.Show("这可能是广告！" & vbCrLf & vbCrLf & "地址：" & "http://" & t1(2) & vbCrLf & vbCrLf & "你确定要打开这个网址吗？", "安全警告！", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
            RaiseEvent New_Page(Me, e, CType(sender, WebBrowser).Document.ActiveElement.GetAttribute("href"))
        ElseIf t3_l > 1 Then
            If t2_l < 2 OrElse t3(t3_l - 2) <> t2(t2_l - 2) OrElse t3(t3_l - 1) <> t2(t2_l - 1) Then
                If MessageBox.Show("这可能是广告！" & vbCrLf & vbCrLf & "地址：" & "http://" & t1(2) & vbCrLf & vbCrLf & "你确定要打开这个网址吗？", "安全警告！", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If
            RaiseEvent New_Page(Me, e, CType(sender, WebBrowser).Document.ActiveElement.GetAttribute("href"))
        End If

    End Sub

    '打开网页完成，修改当前窗口
    Private Sub WebBrowser1_Navigated(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated
        ' Updates the address box and raises "ThisOld" only when the URL really changed. Storing
        ' OldUrl here means DocumentTitleChanged then passes only if the title differs.
        Dim t_url As String = WebBrowser1.Url.OriginalString

        If OldUrl <> t_url Then
            SiteUrl.Text = t_url
            OldUrl = t_url
            RaiseEvent TitleChanged(Me.Tag, "ThisOld", "1")
        End If
    End Sub

    '显示状态，页面完成
    Private Sub WebBrowser1_StatusTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.StatusTextChanged
        ' Each status change re-shows Panel5, which Panel5_MouseEnter may have hidden. An empty
        ' status text is replaced with an idle label.
        Panel5.Visible = True
        Label2.Text = WebBrowser1.StatusText
        If Label2.Text = "" Then
            Label2.Text = "空闲"
        End If
    End Sub

    '状态条显示和隐藏
    Private Sub WebBrowser1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.Resize
        ' Keeps the status panel anchored to the bottom-left corner of the browser after every
        ' size change.
        Panel5.Visible = False
        Panel5.Left = 0
        Panel5.Top = WebBrowser1.Top + WebBrowser1.Height - Panel5.Height
        Panel5.Visible = True
    End Sub

    '控制前进按钮
    Private Sub WebBrowser1_CanGoForwardChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.CanGoForwardChanged
        ' The forward button is hidden, not just greyed, when there is no forward history; the
        ' back button below does the same.
        PictureBox3.Enabled = WebBrowser1.CanGoForward
        If PictureBox3.Enabled = True Then
            PictureBox3.Visible = True
        Else
            PictureBox3.Visible = False
        End If

    End Sub

    '控制后退按钮
    Private Sub WebBrowser1_CanGoBackChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.CanGoBackChanged
        PictureBox2.Enabled = WebBrowser1.CanGoBack
        If PictureBox2.Enabled = True Then
            PictureBox2.Visible = True
        Else
            PictureBox2.Visible = False
        End If

    End Sub

    Private Sub WebBrowser1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.SizeChanged

    End Sub

    Private Sub WebBrowser1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles WebBrowser1.PreviewKeyDown

    End Sub

    '用于检测flash页面刷新
    Private Sub Window_Unload(ByVal sender As Object, ByVal e As HtmlElementEventArgs)
        ' Setting ReturnValue to False cancels the default action. Tab_Unload is raised only if
        ' the browser has no document left.
        e.ReturnValue = False
        If WebBrowser1.Document Is Nothing Then
            RaiseEvent Tab_Unload(Me, e)
        End If

    End Sub

    '鼠标事件：

    Private Sub MyPictureBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseDown, PictureBox7.MouseDown, PictureBox4.MouseDown, PictureBox3.MouseDown, PictureBox11.MouseDown, PictureBox2.MouseDown, PictureBox5.MouseDown
        sender.BackColor = Color.LightSlateGray

    End Sub

    Private Sub My_PictureBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseUp, PictureBox7.MouseUp, PictureBox4.MouseUp, PictureBox3.MouseUp, PictureBox11.MouseUp, PictureBox2.MouseUp, PictureBox5.MouseUp
        sender.BackColor = Color.LightSteelBlue
    End Sub

    ''' <summary>
    ''' sender is an Object, so these property accesses are late-bound. A hovered 25-pixel button
    ''' grows to 27 and moves up-left by 1 pixel so it stays centered. The width check stops a
    ''' second MouseEnter from growing and shifting it again.
    ''' </summary>
    Private Sub My_PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox6.MouseEnter, PictureBox7.MouseEnter, PictureBox4.MouseEnter, PictureBox3.MouseEnter, PictureBox11.MouseEnter, PictureBox2.MouseEnter, PictureBox5.MouseEnter
        If sender.Width = 27 Then Exit Sub
        sender.Width = 27
        sender.Height = 27
        sender.Left = sender.Left - 1
        sender.Top = sender.Top - 1
        sender.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        sender.BackColor = Color.LightSteelBlue
    End Sub

    Private Sub My_PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox6.MouseLeave, PictureBox7.MouseLeave, PictureBox4.MouseLeave, PictureBox3.MouseLeave, PictureBox11.MouseLeave, PictureBox2.MouseLeave, PictureBox5.MouseLeave
        ' Ignores a leave event while the pointer is still inside the button's client area.
        ' Otherwise it undoes MouseEnter exactly: 27 back to 25 and moved 1 pixel right and down.
        If sender.ClientRectangle.Contains(sender.PointToClient(MousePosition)) Then Exit Sub
        sender.Width = 25
        sender.Height = 25
        sender.Left = sender.Left + 1
        sender.Top = sender.Top + 1
        sender.BorderStyle = System.Windows.Forms.BorderStyle.None
        sender.BackColor = Color.Transparent
    End Sub

    ''' <summary>
    ''' Hover highlight for the three buttons beside the address box.
    ''' </summary>
    Private Sub My_PictureBox2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox8.MouseEnter, PictureBox13.MouseEnter, PictureBox1.MouseEnter
        sender.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub My_PictureBox2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox8.MouseLeave, PictureBox13.MouseLeave, PictureBox1.MouseLeave
        sender.BackColor = Color.White
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        '后退页面
        sender.Focus()
        ' Blocks the UI thread for 50 ms between focusing the button and going back.
        Thread.Sleep(50)
        WebBrowser1.GoBack()
    End Sub

    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        '前进页面
        sender.Focus()
        WebBrowser1.GoForward()
    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click
        '刷新页面
        sender.focus()
        WebBrowser1.Refresh()
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click
        '主页
        sender.Focus()

        ' home.db holds the home page URL, written by PictureBox6_Click. If it is missing, a
        ' built-in default is opened and saved so later clicks find the file.
        If IO.File.Exists(Application.StartupPath & "\data\db\home.db") Then
            OpenUrl(LoadFile(Application.StartupPath & "\data\db\home.db"))
        Else
            OpenUrl("http://www.kidsite.example/")
            SaveToFile("http://www.kidsite.example/", Application.StartupPath & "\data\db\home.db", "")
        End If

    End Sub

    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        '停止程序
        sender.Focus()
        ' Stop is skipped when there is no document.
        If WebBrowser1.Document Is Nothing Then Exit Sub
        WebBrowser1.Stop()
    End Sub

    Private Sub PictureBox8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox8.Click
        '收藏当前页面
        sender.Focus()

        ' With no URL there is nothing to save. The same message is reused for all rejected cases.
        If WebBrowser1.Url Is Nothing Then
            MsgBox("不正确的网络地址，无法加入收藏！")
            Exit Sub
        End If

        Dim t_url As String = WebBrowser1.Url.OriginalString
        If t_url.StartsWith("http://") And WebBrowser1.DocumentTitle <> "" Then
            Dim time1 As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")

            ' Apostrophes are removed both when checking for a duplicate and when inserting, so
            ' the lookup matches the stored form.
            db.Query("SELECT [id] FROM [MySite_List] where [url]='" & Replace(t_url, "'", "") & "'")

            If db.NextRow = True Then
                MsgBox("这个地址已经收藏过了，无需再次收藏！")
                Exit Sub
            End If
            db.Exec("INSERT INTO [MySite_List] ([url], [name],[time],[type],[count]) VALUES ('" & Replace(t_url, "'", "") & "','" & Replace(WebBrowser1.DocumentTitle, "'", "") & "','" & time1 & "','1',1)")

            ' time1 serves as both the stored time and the thumbnail key. GetImage turns its
            ' colons into underscores, which the delete links also do. Removing cache.dat makes
            ' the home page show the new favorite.
            GetImage(time1)
            IO.File.Delete(Application.StartupPath & "\data\cache\cache.dat")

            MsgBox("网址收藏成功！")
        Else
            MsgBox("不正确的网络地址，无法加入收藏！")
        End If

    End Sub

    Private Sub PictureBox11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox11.Click
        '设置按钮
        RaiseEvent Show_Url("工具")
    End Sub

    Private Sub PictureBox6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox6.Click
        sender.Focus()
        If WebBrowser1.Url Is Nothing Then
            MsgBox("不正确的网络地址，无法加入收藏！")
            Exit Sub
        End If


        Dim t_url As String = WebBrowser1.Url.OriginalString
        If t_url.StartsWith("http://") Then
            SaveToFile(t_url, Application.StartupPath & "\data\db\home.db", "把" & t_url & "设为首页完成！")
        Else
            MsgBox("不正确的网络地址，无法加入收藏！")
        End If

    End Sub

    Private Sub PictureBoxAll_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseMove, PictureBox3.MouseMove, PictureBox2.MouseMove, PictureBox7.MouseMove, PictureBox11.MouseMove, PictureBox6.MouseMove, PictureBox5.MouseMove, PictureBox1.MouseMove, PictureBox8.MouseMove
        ' Each button's tooltip text comes from its Tag property.
        ToolTip1.SetToolTip(sender, sender.tag)
    End Sub

    Private Sub ListBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.LostFocus
        ' Me.Focus() returns whether the focus request succeeded. The list stays visible only if
        ' it did.
        ListBox1.Visible = Me.Focus()
    End Sub

    Private Sub SiteUrl_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SiteUrl.KeyUp
        ' Enter navigates to the typed text. Any other key rebuilds the suggestion list filtered
        ' by what is typed so far.
        If e.KeyCode = Keys.Enter Then
            ListBox1.Visible = False
            OpenUrl(SiteUrl.Text)
        Else

            ListBox1.Items.Clear()
            ' The list spans the address box plus the three buttons beside it, less 1 pixel for
            ' their overlap.
            ListBox1.Width = sender.width + PictureBox1.Width + PictureBox8.Width + PictureBox13.Width - 1
            Show_List()
            If ListBox1.Visible = True Then
                ' Down moves into the list at the first item and Up at the last. Both apply only
                ' when Show_List found matches.
                If e.KeyCode = Keys.Down Then
                    '向下
                    ListBox1.Select()
                    ListBox1.SetSelected(0, True)

                ElseIf e.KeyCode = Keys.Up Then
                    '向上
                    ListBox1.Select()
                    ListBox1.SetSelected(ListBox1.Items.Count - 1, True)

                End If
            End If
        End If
    End Sub

    Private Sub PictureBox13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox13.Click
        ' Toggles the drop-down list. Setting show_null around Show_List makes it list the
        ' most-used URLs unfiltered.
        If ListBox1.Visible Then
            ListBox1.Visible = False
        Else
            show_null = True
            ListBox1.Items.Clear()
            ListBox1.Width = SiteUrl.Width + PictureBox1.Width + PictureBox8.Width + PictureBox13.Width - 1
            Show_List()
            ListBox1.Focus()
            show_null = False
        End If
    End Sub

    '显示URL列表
    Private Sub Show_List()
        ' Suggestions come from Site_List, sorted by visit count with at most 20 rows. Typed text
        ' is matched anywhere in the URL with LIKE, and apostrophes are doubled to stay inside the
        ' SQL string.
        If show_null Then
            db.Query("SELECT [url] FROM [Site_List] order by [count] desc limit 0,20")
        Else
            db.Query("SELECT [url] FROM [Site_List] where [url] like '%" & Replace(SiteUrl.Text.Trim, "'", "''") & "%' order by [count] desc limit 0,20")
        End If

        Do While db.NextRow
            ListBox1.Items.Add(db.GetData("url"))
        Loop
        ' The list is shown only when there is at least one suggestion, so an empty result hides
        ' it.
        If ListBox1.Items.Count > 0 Then
            ListBox1.Visible = True
        Else
            ListBox1.Visible = False
        End If
    End Sub

    '多线程执行
    Private Sub OpenUrlList(ByVal u As String)
        ' Stores the URL in This_Url, then starts a thread that runs MyNavigate. AddUrl and
        ' ClearUrl below do exactly the same.
        This_Url = u
        Dim up As Thread
        up = New Thread(AddressOf MyNavigate)
        up.Start()

    End Sub

    Private Sub AddUrl(ByVal u As String)
        This_Url = u
        Dim up As Thread
        up = New Thread(AddressOf MyNavigate)
        up.Start()
    End Sub

    Private Sub ClearUrl(ByVal u As String)
        This_Url = u
        Dim up As Thread
        up = New Thread(AddressOf MyNavigate)
        up.Start()
    End Sub

    Private Sub ListBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseClick
        ' Clicking a suggestion copies it to the address box, hides the list and navigates.
        SiteUrl.Text = ListBox1.Text
        ListBox1.Visible = False
        OpenUrl(SiteUrl.Text)
    End Sub

    Private Sub ListBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        ' KeyUp arrives after the list has already moved its selection. With three items, pressing
        ' Down onto index 2 sets max_select to 1, and the next Down wraps to index 0.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Right Then
            If ListBox1.SelectedIndex < ListBox1.Items.Count - 1 Then
                max_select = 0
            Else
                If max_select = 1 Then
                    max_select = 0
                    ListBox1.SetSelected(0, True)
                Else
                    max_select = 1
                End If
            End If
        ElseIf e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Then
            max_select = 0
            ' Reaching index 0 with Up or Left returns focus to the address box with its text
            ' selected.
            If ListBox1.SelectedIndex = 0 Then
                max_select = 0
                SiteUrl.Select()
                SiteUrl.SelectAll()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            max_select = 0
            SiteUrl.Text = ListBox1.Text
            ListBox1.Visible = False
            OpenUrl(SiteUrl.Text)
        ElseIf e.KeyCode = Keys.Escape Then
            max_select = 0
            ListBox1.Visible = False
            SiteUrl.Select()

        Else
            ' Any other key copies the selected suggestion into the address box and puts the caret
            ' at its end, so typing continues from there.
            max_select = 0
            SiteUrl.Text = ListBox1.Text
            ListBox1.Visible = False
            SiteUrl.Select()
            SiteUrl.Select(Len(SiteUrl.Text), 0)
        End If
    End Sub

    Private Sub ListBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseMove
        Try
            ' The rightmost 22 pixels are left out of hover selection. The hovered index is the
            ' offset from item 0's top, integer-divided by ItemHeight: with ItemHeight 15 and item
            ' 0 at Y = 0, e.Y = 47 gives index 3. An index past the end throws, and the empty
            ' Catch ignores it.
            If e.X < ListBox1.Width - 22 Then
                If Not (e.Y - ListBox1.GetItemRectangle(0).Y) \ ListBox1.ItemHeight = ListBox1.SelectedIndex Then
                    ListBox1.SetSelected((e.Y - ListBox1.GetItemRectangle(0).Y) \ ListBox1.ItemHeight, True)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseWheel
        Try
            If e.X < ListBox1.Width - 22 Then
                If Not (e.Y - ListBox1.GetItemRectangle(0).Y) \ ListBox1.ItemHeight = ListBox1.SelectedIndex Then

                    ' Wheel hover selection applies only when every item fits without scrolling,
                    ' since the index formula assumes item 0 is at the top.
                    If ListBox1.ItemHeight * ListBox1.Items.Count < ListBox1.Height Then
                        ListBox1.SetSelected((e.Y - ListBox1.GetItemRectangle(0).Y) \ ListBox1.ItemHeight, True)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        sender.focus()
        OpenUrl(SiteUrl.Text)

    End Sub

    Private Sub SiteUrl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SiteUrl.Click
        ' Selects all text only on the first click after focus returns, while the list is hidden.
        ' Later clicks place the caret normally.
        If UrlSelect = True And ListBox1.Visible = False Then
            SiteUrl.SelectAll()
            UrlSelect = False
        End If
        If ListBox1.Visible Then
            ListBox1.Visible = False
        End If
    End Sub

    Private Sub SiteUrl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SiteUrl.LostFocus
        ' The list stays open when focus moved into it. Re-arming UrlSelect makes the next click
        ' select all again.
        If ListBox1.Focused = False Then
            ListBox1.Visible = False
        End If

        UrlSelect = True
    End Sub

    Sub get_Focus()
        ' Gives the page keyboard focus if a document is loaded and not already focused.
        If Not WebBrowser1.Document Is Nothing Then
            If Not WebBrowser1.Document.Focused Then
                WebBrowser1.Document.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Public entry point that routes through OpenUrl.
    ''' </summary>
    Sub SetUrl(ByVal Url As String)
        OpenUrl(Url)
    End Sub

    '抓取页面缩略图

    Public Sub GetImage(ByVal f As String)
        ' f is a time string. Its colons become underscores, giving a name Windows allows and the
        ' delete links expect. Errors are swallowed here, so a failed thumbnail never stops the
        ' favorite from being saved.
        Try
            SaveImage(Application.StartupPath & "\data\pics\" & Replace(f, ":", "_") & ".jpg", ImageFormat.Jpeg)
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Renders the whole page, not just the visible part, into a thumbnail. The browser is
    ''' temporarily resized to the page's full scroll size, snapshotted, and passed through
    ''' ImageHelper.CatPic with 196 and 136. The original size is then restored.
    ''' </summary>
    Private Sub SaveImage(ByVal path As String, ByVal format As ImageFormat)
        Dim pw As Integer = WebBrowser1.Width '  保存滚动前摘要图片
        Dim ph As Integer = WebBrowser1.Height '  的宽度和高度

        ' Throws if the document has no body. This happens before any resize, so GetImage's Catch
        ' handles it with the size unchanged.
        Dim rect As Rectangle = WebBrowser1.Document.Body.ScrollRectangle
        ' 20 pixels are added to the scrolled width.
        Dim width As Integer = rect.Width + 20 '滚动后的宽度
        Dim height As Integer = rect.Height '滚动后的高度

        ' The resize lets the snapshot cover the full scroll area.
        WebBrowser1.Width = width
        WebBrowser1.Height = height

        Try
            Dim tool As New SnapLibrary.Snapshot
            Dim bitmap As Bitmap
            ' The Using block disposes the full-size snapshot once the small bitmap exists. The
            ' small bitmap is disposed after it is saved.
            Using snap As Bitmap = tool.TakeSnapshot(WebBrowser1.ActiveXInstance, New Rectangle(0, 0, width, height))
                bitmap = ImageHelper.CatPic(snap, 196, 136)
            End Using
            bitmap.Save(path, format)
            bitmap.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' Runs after the inner Try, so the browser size is restored even when the snapshot fails.
        WebBrowser1.Width = pw '  恢复原始滚动前的图片宽度和高度
        WebBrowser1.Height = ph

    End Sub

    '分网站记录自己的历史，显示URL列表
    Private Sub db_add_url()

        ' Exchange sets the flag to 1 and returns its old value. The loop waits in 50 ms steps
        ' until it sees 0, meaning this thread now holds the flag. Every exit below must reset it,
        ' since no Finally block does so.
        Do While Interlocked.Exchange(db_add_url_logo, 1) = 1
            Thread.Sleep(50)
        Loop
        Try
            Dim site1, site2 As String
            ' Copies the fields once, so the rest of the run uses consistent values.
            site1 = OldUrl
            site2 = OldTitle


            If Mid(site2.ToLower, 1, 7) = "http://" Then
                db_add_url_logo = 0
                Exit Sub
            End If

            ' Visits less than 3 seconds after the last recorded one are dropped. The timestamp is
            ' shared through My_Function, so this applies across all tabs.
            If DateDiff(DateInterval.Second, My_Function.UpDate, Now()) < 3 Then
                db_add_url_logo = 0
                Exit Sub
            End If

            ' The timestamp is updated before the duplicate check, so a skipped duplicate still
            ' restarts the 3-second window.
            My_Function.UpDate = Now()

            ' lisi_logo and lisi_data form a shared ring of recently logged URLs. On the very
            ' first call the index goes from 0 to 1 with no duplicate check.
            If My_Function.lisi_logo = 0 Then
                My_Function.lisi_logo += 1
            Else
                ' A URL already in the ring is not logged again.
                If Array.IndexOf(My_Function.lisi_data, site1) >= 0 Then
                    db_add_url_logo = 0
                    Exit Sub


                End If
                ' The index runs from 1 to 21 and then wraps to 1, so slots 0 to 20 are reused in
                ' turn. For example, at 21 the next URL overwrites slot 0.
                If My_Function.lisi_logo < 21 Then
                    My_Function.lisi_logo += 1
                Else
                    My_Function.lisi_logo = 1
                End If
            End If

            ' Record the URL in the ring at slot index minus 1.
            My_Function.lisi_data(My_Function.lisi_logo - 1) = site1

            ' Every logged visit adds an All_List row, which feeds the history pages. Apostrophes
            ' are removed from the URL and title.
            db.Exec("INSERT INTO [All_List] ([url], [name],[time]) VALUES ('" & Replace(site1, "'", "") & "','" & Replace(site2, "'", "") & "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "')")
            ' Site_List keeps one row per URL with a visit count, which orders the address-box
            ' suggestions. An existing row is incremented; otherwise a new row starts at 1.
            db.Query("SELECT [id],[url] FROM [Site_List] where [url]='" & Replace(site1, "'", "") & "'")
            If db.NextRow Then
                db.Exec("update [Site_List] set [count]=[count]+1 where [id]=" & db.GetData("id"))
            Else
                db.Exec("INSERT INTO [Site_List] ([url], [name],[time],[count]) VALUES ('" & Replace(site1, "'", "") & "','" & Replace(site2, "'", "") & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "',1)")
            End If
            db_add_url_logo = 0
        Catch ex As Exception
            db_add_url_logo = 0
        End Try

    End Sub

    '只处理URL变化
    Public Sub OpenUrl(ByVal u As String)
        ' Empty or whitespace input does nothing. about:blank shows the generated home page
        ' instead of a blank one.
        u = u.Trim
        If String.IsNullOrEmpty(u) Then
            Return
        End If

        If u.Equals("about:blank") Then
            Null_Url()
            Return
        End If

        Try


            SiteUrl.Text = u
            ' The address box is updated before navigating. Only UriFormatException is swallowed;
            ' other exceptions reach the caller.
            WebBrowser1.Navigate(u)


        Catch ex As UriFormatException

        End Try

    End Sub

    Private Sub MyNavigate()
        ' Runs on the thread started by OpenUrlList, AddUrl or ClearUrl, using whatever This_Url
        ' holds at that moment.
        SiteUrl.Text = This_Url
        WebBrowser1.Navigate(This_Url)
    End Sub

    Private Sub Panel1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.Click, Panel3.Click, Panel4.Click
        ' Clicking empty toolbar panels moves focus to them, which also triggers SiteUrl_LostFocus
        ' when the address box had focus.
        sender.Focus()
    End Sub

    Private Sub Panel5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel5.MouseEnter, Label2.MouseEnter
        ' Hovering the status panel hides it so it does not cover the page. The next status change
        ' or resize shows it again.
        Panel5.Visible = False
    End Sub

    Private Sub UserBrowers_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The browser fills the control below Panel1. The address box takes the width of Panel2
        ' left over after the side panels and three buttons. The list is hidden because its width
        ' is now out of date.
        WebBrowser1.Width = Panel1.Width
        WebBrowser1.Height = (Me.Height - Panel1.Height)

        ListBox1.Visible = False

        SiteUrl.Width = Panel2.Width - Panel3.Width - Panel4.Width - PictureBox1.Width - PictureBox8.Width - PictureBox13.Width
        ' The buttons sit to the right of the address box in the order PictureBox8, PictureBox1,
        ' PictureBox13, each overlapping its neighbor by 1 pixel. With SiteUrl at Left 100 and
        ' Width 400 and 25-pixel buttons, they land at 499, 524 and 549.
        PictureBox13.Left = SiteUrl.Left + SiteUrl.Width + PictureBox8.Width + PictureBox1.Width - 1
        PictureBox1.Left = SiteUrl.Left + SiteUrl.Width + PictureBox8.Width - 1
        PictureBox8.Left = SiteUrl.Left + SiteUrl.Width - 1

    End Sub

    Private Sub UserBrowers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Same browser sizing as UserBrowers_Resize, applied once on load.
        WebBrowser1.Width = Panel1.Width
        WebBrowser1.Height = (Me.Height - Panel1.Height)

    End Sub

    Private Sub ZOOMIE(ByVal v As String)
        ' v is a CSS zoom value such as "150%". Assigning Style replaces any inline style already
        ' on the body.
        WebBrowser1.Document.Body.Style = "zoom:" & v
    End Sub

    Private Sub IEMenu()
        ' Opens the browser's own Save As dialog for the current page.
        Me.WebBrowser1.Document.ExecCommand("saveas", True, DBNull.Value)    '保存
    End Sub

    Private Sub CharSet()

    End Sub

    Private Sub HtmlSelectShow()


        ' Takes the selected HTML from the top document. If nothing is selected there, it checks
        ' each frame in turn.
        Dim doc2 As IHTMLDocument2 = CType(WebBrowser1.Document.DomDocument, IHTMLDocument2)

        Dim sel As IHTMLTxtRange
        ' A selection type other than "none" means there is something to copy.
        If doc2.selection.type.ToLower <> "none" Then

            sel = CType(doc2.selection.createRange(), IHTMLTxtRange)

            If sel IsNot Nothing Then
                OpenAndAppendText(sel.htmlText)
            End If

        Else
            ' Each frame that has a selection is sent separately, so several frames produce
            ' several Notepad windows.
            For index = 0 To WebBrowser1.Document.Window.Frames.Count - 1

                ' Reading a frame's document can throw, for example for a frame from another
                ' domain. The loop then stops with a permission message, skipping the remaining
                ' frames.
                Try
                    doc2 = CType(WebBrowser1.Document.Window.Frames(index).Document.DomDocument, IHTMLDocument2)
                Catch ex As Exception
                    MsgBox("没有权限")
                    sel = Nothing
                    doc2 = Nothing
                    Exit Sub
                End Try


                If doc2.selection.type.ToLower <> "none" Then

                    sel = CType(doc2.selection.createRange(), IHTMLTxtRange)

                    If sel IsNot Nothing Then
                        OpenAndAppendText(sel.htmlText)
                    End If

                End If

            Next
        End If

        sel = Nothing
        doc2 = Nothing
    End Sub

    Private Sub OpenAndAppendText(ByVal txt As String)
        ' Starts Notepad, then sends Ctrl+End, replaces the clipboard with the text and sends
        ' Ctrl+V. The keystrokes go to whichever window has focus when they are sent. The user's
        ' previous clipboard contents are lost.
        Shell("notepad.exe", AppWinStyle.NormalFocus)

        SendKeys.Send("^{END}")

        Clipboard.Clear()
        Clipboard.SetText(txt)

        SendKeys.Send("^V")
    End Sub

    Private Sub WebBrowser1_WindowClosing() Handles WebBrowser1.WindowClosing
        ' Lets the host close this tab when the page requests window closing; no event data is
        ' passed.
        RaiseEvent Tab_Unload(Me, EventArgs.Empty)
    End Sub

End Class
