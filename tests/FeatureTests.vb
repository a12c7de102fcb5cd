Imports System.Reflection

'每项功能一个测试，经过 Main 与 UserBrowers 的真实连接
Public Class FeatureTests

    <Fact>
    Sub StartPageListsNewestFavouritesAndHistory()
        ClearDb()
        For i As Integer = 1 To 10
            ' Times rise with i, so fav10 is the newest favourite, and the names carry markup to
            ' check escaping.
            Insert("INSERT INTO MySite_List (url, name, time, type, count) VALUES (@p0, @p1, @p2, '1', 1)", "http://s" & i & ".example/", "fav" & i.ToString("00") & " <b>", "2026-01-01 00:00:" & i.ToString("00"))
        Next
        Insert("INSERT INTO All_List (url, name, time) VALUES ('http://h.example/', @p0, '2026-01-01 00:00:00')", "hist & co")
        Dim cache As String = DataFile("cache", "cache.dat")
        IO.File.Delete(cache)
        ' Constructing a page is enough to write the start page cache.
        Using b As New MyBrow("")
        End Using
        Dim html As String = IO.File.ReadAllText(cache)
        Assert.Contains("fav10 &lt;b&gt;", html)
        Assert.Contains("hist &amp; co", html)
        ' The oldest favourite is left out and the newest comes first.
        Assert.DoesNotContain("fav01", html)
        Assert.True(html.IndexOf("fav10") < html.IndexOf("fav02"))

        '10 分钟内的缓存原样使用，更旧的重新生成
        IO.File.WriteAllText(cache, "cached")
        ' A cache written just now is reused unchanged.
        Using b As New MyBrow("")
        End Using
        Assert.Equal("cached", IO.File.ReadAllText(cache))
        ' Eleven minutes old is past the ten-minute window, so the next page rebuilds the cache.
        IO.File.SetLastWriteTime(cache, Now.AddMinutes(-11))
        Using b As New MyBrow("")
        End Using
        Assert.Contains("fav10", IO.File.ReadAllText(cache))
    End Sub

    <Fact>
    Sub AddressBarSuggestsMostVisitedSites()
        ClearDb()
        For i As Integer = 1 To 22
            ' Visit counts equal i, so s22 is the most visited site.
            Insert("INSERT INTO Site_List (url, name, time, count) VALUES (@p0, 'n', 't', @p1)", "http://s" & i & ".example/", i)
        Next
        Using f As Main = ShowMain()
            Dim b As MyBrow = UserBrowersArray(Tab_This)
            b.SiteUrl.Text = "s1"
            ' The sites containing "s1" are s1 and s10 to s19, eleven in all, listed by count so
            ' s19 comes first.
            Fire(b.SiteUrl, "OnKeyUp", New KeyEventArgs(Keys.D1))
            Assert.True(b.ListBox1.Visible)
            Assert.Equal(11, b.ListBox1.Items.Count)
            Assert.Equal("http://s19.example/", b.ListBox1.Items(0))
            b.SiteUrl.Text = "nowhere"
            ' A text with no match hides the list.
            Fire(b.SiteUrl, "OnKeyUp", New KeyEventArgs(Keys.E))
            Assert.False(b.ListBox1.Visible)
            ' The drop-down button lists twenty sites here, starting with the most visited, s22.
            Fire(b.PictureBox13, "OnClick", EventArgs.Empty)
            Assert.Equal(20, b.ListBox1.Items.Count)
            Assert.Equal("http://s22.example/", b.ListBox1.Items(0))
        End Using
    End Sub

    <Fact>
    Sub HomeButtonOpensTheSavedHomePage()
        Dim home As String = DataFile("db", "home.db")
        ' With no saved home page, the home button writes the default one.
        IO.File.Delete(home)
        Using b As New MyBrow("")
            Fire(b.PictureBox5, "OnClick", EventArgs.Empty)
            Assert.Equal("http://www.kidsite.example/", IO.File.ReadAllText(home))
            IO.File.WriteAllText(home, "http://localhost/home")
            ' A saved home page is opened and shown in the address bar.
            Fire(b.PictureBox5, "OnClick", EventArgs.Empty)
            Assert.Equal("http://localhost/home", b.SiteUrl.Text)
        End Using
    End Sub

    <Fact>
    Sub ToolbarButtonHoverMovesItOnce()
        Using b As New MyBrow("")
            Dim p As PictureBox = b.PictureBox5
            Dim left As Integer = p.Left
            Fire(p, "OnMouseEnter", EventArgs.Empty)
            ' A second enter without a leave moves the button no further.
            Fire(p, "OnMouseEnter", EventArgs.Empty)
            Assert.Equal(left - 1, p.Left)
            Fire(p, "OnMouseLeave", EventArgs.Empty)
            Assert.Equal(left, p.Left)
            Assert.Equal(25, p.Width)
        End Using
    End Sub

    <Fact>
    Sub TabsOpenTitleSelectAndClose()
        Using f As Main = ShowMain()
            Assert.Single(Tab_Button)
            ' Raising the browser's event goes through Main's New_Page handler, which selects the
            ' new tab.
            RaiseEv(UserBrowersArray(0), "New_Page", UserBrowersArray(0), EventArgs.Empty, "http://localhost/")
            Assert.Equal(2, Tab_Button.Length)
            Assert.Equal(1, Tab_This)
            ' The selected browser is brought to the front, so it comes first among the form's
            ' controls.
            Assert.Same(UserBrowersArray(1), f.Controls(0))
            Assert.Equal(Tab_Button(1).Tag, UserBrowersArray(1).Tag)
            '没有主机名的新窗口地址（邮件链接）不开分身，也不出错
            Dim mail As New WebBrowserExtendedNavigatingEventArgs("mailto:kid@example.org")
            GetType(MyBrower).GetMethod("OnNewWindow3", Hidden).Invoke(UserBrowersArray(1).WebBrowser1, {mail.Url, mail})
            Assert.Equal(2, Tab_Button.Length)

            RaiseEv(UserBrowersArray(1), "TitleChanged", CStr(UserBrowersArray(1).Tag), "Page two", "0")
            ' "ThisOld" changes only the icon, so the title stays.
            RaiseEv(UserBrowersArray(1), "TitleChanged", CStr(UserBrowersArray(1).Tag), "ThisOld", "1")
            Assert.Equal("Page two", Tab_Button(1).UserText)
            ' The first tab was opened with an empty address.
            Assert.Equal("", Tab_Button(0).UserText)
            '标题再变时图标还在
            RaiseEv(UserBrowersArray(1), "TitleChanged", CStr(UserBrowersArray(1).Tag), "Page 2", "1")
            ' The checked pixel lies inside the 16x16 icon box at (10,5), so the icon was drawn
            ' again after the title redraw.
            Assert.Equal(Color.FromArgb(200, 208, 216).ToArgb, CType(Tab_Button(1).Image, Bitmap).GetPixel(15, 12).ToArgb)

            ' x=50 is far from the close box, so the release selects the first tab.
            Fire(Tab_Button(0), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 50, 12, 0))
            Assert.Equal(0, Tab_This)
            Assert.True(Tab_Button(0).Selected)
            Assert.False(Tab_Button(1).Selected)
            Assert.Same(UserBrowersArray(0), f.Controls(0))

            Dim second As MyTab = Tab_Button(1)
            ' Width-15 lies inside the close box, which runs from Width-21 to Width-12, so the
            ' release closes the tab.
            Fire(second, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, second.Width - 15, 12, 0))
            Assert.True(second.IsDisposed)
            Assert.Single(Tab_Button)

            '最后一个分身关闭时换上新的首页
            Dim last As MyBrow = UserBrowersArray(0)
            ' The browser's own unload event closes the last tab, and Close_Tab opens a fresh one
            ' at index 0.
            RaiseEv(last, "Tab_Unload", last, EventArgs.Empty)
            Assert.True(last.IsDisposed)
            Assert.Single(Tab_Button)
            Assert.Equal(0, Tab_This)
            Assert.Same(UserBrowersArray(0), f.Controls(0))
        End Using
    End Sub

    <Fact>
    Sub ClosingAsksForThePassword()
        Dim ini As String = DataFile("db", "ini.db")
        IO.File.Delete(ini)
        Dim f As Main = ShowMain()
        ' The answer is queued before Close because the dialog blocks; cancelling keeps the form
        ' open and saves nothing.
        Answer(Nothing)
        f.Close()
        Assert.False(f.IsDisposed)
        Assert.False(IO.File.Exists(ini))
        ' Giving the settings value at index 10 as the password lets the form close and writes
        ' ini.db.
        Answer(this_ini(10))
        f.Close()
        Assert.True(f.IsDisposed)
        Assert.True(IO.File.Exists(ini))
    End Sub

    <Fact>
    Sub SettingsSurviveManySavesAndLoads()
        IO.File.Delete(DataFile("db", "ini.db"))
        ' With no ini.db, loading gives the default 8888 at index 10.
        Load_ini()
        Assert.Equal("8888", this_ini(10))
        this_ini(20) = "last"
        ' Eight rounds of saving and loading keep all 21 entries and their values.
        For i As Integer = 1 To 8
            Save_ini()
            Load_ini()
        Next
        Assert.Equal(21, this_ini.Length)
        Assert.Equal("8888", this_ini(10))
        Assert.Equal("last", this_ini(20))
    End Sub

    <Fact>
    Sub SettingsButtonSwitchesFullScreen()
        Using f As Main = ShowMain()
            Dim b As MyBrow = UserBrowersArray(Tab_This)
            Answer(this_ini(10))
            ' After the password, the first click makes the window borderless and the second makes
            ' it sizable again.
            Fire(b.PictureBox11, "OnClick", EventArgs.Empty)
            Assert.Equal(FormBorderStyle.None, f.FormBorderStyle)
            Answer(this_ini(10))
            Fire(b.PictureBox11, "OnClick", EventArgs.Empty)
            Assert.Equal(FormBorderStyle.Sizable, f.FormBorderStyle)
        End Using
    End Sub

    <Fact>
    Sub TabReleaseOverCloseBoxUnloadsElseClicks()
        Using t As New MyTab With {.Width = 150, .Height = 25, .UserText = "x"}
            '指到关闭按钮时标签其余部分不被擦掉
            Fire(t, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 133, 12, 0))
            Assert.Equal(Color.White.ToArgb, CType(t.Image, Bitmap).GetPixel(5, 12).ToArgb)
            Dim got As String = ""
            AddHandler t.UserClick, Sub() got &= "click "
            AddHandler t.UserUnload, Sub() got &= "unload "
            ' The bounds are inclusive: (129,17) is the box's corner and unloads, x=60 clicks, and
            ' x=139 is one past the edge and clicks.
            Fire(t, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 129, 17, 0))
            Fire(t, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 60, 12, 0))
            Fire(t, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 139, 12, 0))
            Assert.Equal("unload click click ", got)
        End Using
    End Sub
End Class
