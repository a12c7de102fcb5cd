'各功能所依赖的规则与出错路径
Public Class RuleTests

    <Fact>
    Sub GetStrCountsChineseDoubleAndCutsWithDots()
        ' Chinese characters count as two, and text over the limit keeps what fits plus two dots;
        ' for example, "abcdef" at 5 gives "ab..", width 4.
        Assert.Equal("abc", getStr("abc", 5))
        Assert.Equal("ab..", getStr("abcdef", 5))
        Assert.Equal("中文", getStr("中文", 4))
        ' "中文" is exactly 4 wide and stays as it is, while "中文字" is 6 wide and becomes "中..".
        Assert.Equal("中..", getStr("中文字", 5))
    End Sub

    <Fact>
    Sub UrlEncodeKeepsLettersAndDigits()
        ' A space becomes + and the slash becomes %2F.
        Assert.Equal("a1+b%2Fc", URLEncode("a1 b/c"))
    End Sub

    <Fact>
    Sub CopyFileCopiesAFolderTree()
        Dim root As String = Application.StartupPath & "\copytest"
        IO.Directory.CreateDirectory(root & "\src\sub")
        IO.File.WriteAllText(root & "\src\a.txt", "A")
        IO.File.WriteAllText(root & "\src\sub\b.txt", "B")
        ' The source folder itself is copied into the target, so the files land under dst\src.
        CopyFile(True, root & "\src", root & "\dst")
        Assert.Equal("A", IO.File.ReadAllText(root & "\dst\src\a.txt"))
        Assert.Equal("B", IO.File.ReadAllText(root & "\dst\src\sub\b.txt"))
    End Sub

    <Fact>
    Sub SaveToFileAndLoadFileGiveTheTextBackExactly()
        Dim f As String = DataFile("cache", "roundtrip.txt")
        SaveToFile("http://localhost/", f)
        Assert.Equal("http://localhost/", LoadFile(f))
        ' A missing file reads as an empty string.
        Assert.Equal("", LoadFile(DataFile("cache", "missing.txt")))
    End Sub

    <Fact>
    Sub EncryptTwiceWithTheSameKeyGivesTheTextBack()
        Dim s As String = "2|45|8888"
        Dim e As String = Encrypt(s, 2, 2)
        Assert.NotEqual(s, e)
        Assert.EndsWith("88", e)
        ' Applying it twice with the same keys restores the text.
        Assert.Equal(s, Encrypt(e, 2, 2))
    End Sub

    <Fact>
    Sub HistoryInsertsOnceThenCountsRepeatVisits()
        ClearDb()
        Using b As New MyBrow("")
            Dim visit As New Threading.ThreadStart(Sub()
                                                       ' Each visit starts from the same state: the last
                                                       ' update ten seconds back, lisi_data cleared, and
                                                       ' the same address and title.
                                                       UpDate = Now.AddSeconds(-10)
                                                       Array.Clear(lisi_data, 0, lisi_data.Length)
                                                       GetType(UserBrowers).GetField("OldUrl", Hidden).SetValue(b, "http://a.example/")
                                                       GetType(UserBrowers).GetField("OldTitle", Hidden).SetValue(b, "A")
                                                       GetType(UserBrowers).GetMethod("db_add_url", Hidden).Invoke(b, Nothing)
                                                   End Sub)
            visit()
            '第二次由标题变化的记录线程写入，正赶上界面线程在读自己的查询结果
            db.Query("SELECT [name] FROM [All_List]")
            Dim t As New Threading.Thread(visit)
            t.Start()
            t.Join()
            Assert.True(db.NextRow)
            Assert.Equal("A", db.GetData("name"))
            Assert.False(db.NextRow)
        End Using
        ' The second visit raised the count to 2 instead of adding a row, while the history got a
        ' second entry.
        db.Query("SELECT [url],[count] FROM [Site_List]")
        Assert.True(db.NextRow)
        Assert.Equal("http://a.example/", db.GetData("url"))
        Assert.Equal("2", db.GetData("count"))
        Assert.False(db.NextRow)
        db.Query("SELECT [name] FROM [All_List]")
        Assert.True(db.NextRow)
        Assert.True(db.NextRow)
        Assert.False(db.NextRow)
    End Sub

    <Fact>
    Sub QueryThatReturnsNoRowsStillRuns()
        Insert("INSERT INTO All_List (url, name, time) VALUES ('http://h.example/', 'h', 't')")
        ' A statement with no result set fills an empty table, so NextRow is False, and the delete
        ' still runs.
        db.Query("DELETE FROM [All_List]")
        Assert.False(db.NextRow)
        db.Query("SELECT [id] FROM [All_List]")
        Assert.False(db.NextRow)
    End Sub

    <Fact>
    Sub CatPicScalesToWidthAndKeepsTheTop()
        Dim src As New Bitmap(392, 400)
        Using g As Graphics = Graphics.FromImage(src)
            g.Clear(Color.Red)
            ' The bottom half is blue from y=200.
            g.FillRectangle(Brushes.Blue, 0, 200, 392, 200)
        End Using
        ' Width 196 halves the 392x400 source to 196x200, so blue starts at y=100 and the
        ' 136-pixel crop keeps rows 0 to 135.
        Dim pic As Bitmap = ImageHelper.CatPic(src, 196, 136)
        Assert.Equal(New Size(196, 136), pic.Size)
        Assert.Equal(Color.Red.ToArgb, pic.GetPixel(98, 50).ToArgb)
        Assert.Equal(Color.Blue.ToArgb, pic.GetPixel(98, 120).ToArgb)
    End Sub
End Class
