Imports System.Text
Imports System.Windows.Forms
Imports System.Math
Imports System.Data


''' <summary>
''' Global state shared across the program: tab and browser arrays, the database, and this_ini,
''' which Load_ini fills and Save_ini writes back to INI_FName.
''' </summary>
Module My_Function
    Public UpDate As DateTime = Now()                                  '更新日期

    Public Tab_Button(0) As MyTab                                      '分身按钮s
    Public Tab_This As Integer = 0                                     '当前工作分身
    Public UserBrowersArray(0) As MyBrow                               '用户s
    Public BrowID As Integer                                           '随机的浏览器ID
    Public db As New MyDataBase                                        '总数据库
    Public lisi_data(20) As String                                     '验证数据
    Public lisi_logo As Integer = 0                                    '验证ID，加密时使用

    Public Ok_Site() As String = {"baidu", "g", "google", "torleria"}     '特殊允许的域名（当全局禁止访问时）
    Public No_site() As String = {"pcpop", "lcw", "llxslaile3"}        '特殊禁止的域名（当全局禁止访问时）
    Private INI_FName As String = Application.StartupPath + "\data\db\ini.db"    '配置文件路径
    Public this_ini(20) As String                                      '配置文件
    '加载配置
    Public Sub Load_ini()
        Dim ini_data As String

        If System.IO.File.Exists(INI_FName) Then
            '已有
            ini_data = Encrypt(LoadFile(INI_FName), 2, 2)
            ' The String argument converts to its first character, a carriage return, matching the
            ' vbCr separator Save_ini joins with; the array length then follows the file rather
            ' than staying at 21.
            this_ini = ini_data.Split(vbCrLf)
        Else
            '没有 
            this_ini(0) = "2"                  '管理员权限
            this_ini(1) = "45"                 '未输入检查间隔(时间）
            this_ini(2) = "45"                 '未输入检查间隔截至时间（时间）
            this_ini(3) = "2"                  '检查频率 0-15分钟，1=30分钟，2=45分钟，3=60分钟，4=90分钟，5=120分钟，刷新时间=1/NUM
            this_ini(4) = "0"                  '终极管理员密码
            this_ini(5) = "0"                  '未保存的分身
            this_ini(6) = "0"
            this_ini(7) = "0"
            this_ini(8) = "0"
            this_ini(9) = "0"
            this_ini(10) = "8888"               '超级密码
            this_ini(11) = "1"                  '是否关闭重复检查检查
            this_ini(12) = "0"
            this_ini(13) = "0"
            this_ini(14) = "0"
            this_ini(15) = "0"
            this_ini(16) = "0"
            this_ini(17) = "0"
            this_ini(18) = "0"
            this_ini(19) = "0"
            this_ini(20) = "0"

        End If
        ini_data = ""

    End Sub

    '保存配置文件
    Public Sub Save_ini()
        ' With MA 2 the last two characters are stored unencoded.
        Dim ini_data_W As String = Encrypt(Join(this_ini, vbCr), 2, 2)
        Call SaveToFile(ini_data_W, INI_FName, "")
    End Sub

  

    '截取指定长度的字符串
    ' s  要截取的字符串
    ' l 长度

    Public Function getStr(ByVal s As String, ByVal l As Integer) As String
        Dim startString As String = s
        Dim i As Integer
        If System.Text.RegularExpressions.Regex.Replace(startString, "[\u4e00-\u9fa5]", "zz", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Length <= l Then
            Return startString
        Else
            For i = startString.Length To 0 Step -1
                startString = startString.Substring(0, i)
                If System.Text.RegularExpressions.Regex.Replace(startString, "[\u4e00-\u9fa5]", "zz", System.Text.RegularExpressions.RegexOptions.IgnoreCase).Length <= l - 3 Then
                    Return (startString + "..")
                End If
            Next
            Return ("..")
        End If
    End Function

    'HTML编码
    Public Function URLEncode(ByRef strEnc As String) As String
        Dim rst As String
        Dim ch As String
        Dim enc As String
        Dim i As Integer
        rst = ""
        For i = 0 To (strEnc.Length - 1)
            ch = strEnc.Substring(i, 1)
            Select Case Asc(ch)
                Case 32 : rst += "+"
                Case 48 To 57, 65 To 90, 97 To 122
                    rst += ch
                Case Else
                    enc = Hex(Asc(ch)).PadLeft(2, "0"c)
                    ' For a double-byte character Asc is negative, so Hex gives eight digits;
                    ' keeping from index 4 leaves the four digits of its two bytes.
                    If (enc.Length > 4) Then enc = enc.Substring(4)
                    rst = rst + "%" + enc.Substring(0, 2)
                    If (enc.Length > 2) Then
                        Dim e As String = enc.Substring(2)
                        ' The second byte is appended as "%" plus hex unless its first hex digit
                        ' is a digit, in which case Chr of that byte is appended literally: D6D0
                        ' becomes %D6%D0, while B031 becomes %B0 followed by "1".
                        rst &= IIf(IsNumeric(enc.Substring(2, 1)), Chr(Val("&H" + e)), "%" + e)
                    End If
            End Select
        Next
        URLEncode = rst
    End Function

    '函数：复制文件的子目录或文件到指定目录
    '1、        参数isOrNot 如为真(true)则将文件夹复制到指定目录下，为假(false)方将文件放到目录下
    '2、        参数fromFile 目的文件或目录
    '3、        参数toPath 一个目录
    Public Function CopyFile(ByVal isOrNot As Boolean, ByVal fromFile As String, ByVal toPath As String)
        Try
            If isOrNot = True Then '为真时将目录放到另外一个目录下
                ' fromFile是一个文件路径，将它最后的一个文件名得到
                Dim files() As String
                Dim di As System.IO.DirectoryInfo
                Dim folderName As String
                ' Text after the last backslash; a path ending in a backslash gives an empty
                ' folder name.
                folderName = fromFile.Substring(fromFile.LastIndexOf("\") + 1, fromFile.Length - fromFile.LastIndexOf("\") - 1)
                If System.IO.Directory.Exists(toPath & "\" & folderName) = False Then
                    System.IO.Directory.CreateDirectory(toPath & "\" & folderName) '创建目录
                End If '将目录下的文件先复制过去
                files = System.IO.Directory.GetFiles(fromFile)
                Dim fileName As String
                Dim i As Integer
                For i = 0 To files.Length() - 1
                    fileName = IO.Path.GetFileName(files(i))
                    System.IO.File.Copy(files(i), toPath + "\" + folderName + "\" + fileName, True)
                Next '递归调用本函数，将目录下的子目录和文件全部复制过去
                di = New System.IO.DirectoryInfo(fromFile)
                Dim fileOrFolders() As System.IO.DirectoryInfo = di.GetDirectories
                Dim j As Integer
                Dim tempFile As String '因为GetFiles函数是读取文件的全部路径，所以在递归读取的时候全路径需要再加上目录名
                For j = 0 To fileOrFolders.Length() - 1
                    tempFile = fromFile + "\" + fileOrFolders(j).Name
                    CopyFile(True, tempFile, toPath + "\" + folderName)
                Next
            End If
            Return ("")
        Catch ex As Exception
            ' Each recursive call has its own Try, so a failure inside a subfolder shows this
            ' message and the caller goes on with its next subfolder.
            MsgBox("系统错误：0018")
            Return ("")
        End Try
    End Function
    '加载文件
    Public Function LoadFile(ByVal FileName As String) As String
        If FileName = "" Then
            Return ("")
        End If
        Try
            Dim myStream As System.IO.FileStream = System.IO.File.Open(FileName, IO.FileMode.Open)
            Dim fileData As Byte() = New Byte(myStream.Length - 1) {}
            myStream.Read(fileData, 0, myStream.Length)
            Dim convertBytes As System.Text.Encoding = System.Text.Encoding.Default
            myStream.Close()
            myStream = Nothing
            Return (New String(convertBytes.GetChars(fileData)))
        Catch excep As Exception
            Return ("")
        End Try
    End Function

    '保存数据到文件
    Public Sub SaveToFile(ByRef Conten As String, ByVal FileName As String, ByVal show_logo As String)
        If FileName = "" Then
            Exit Sub
        End If
        Try
            Dim myStream As System.IO.FileStream = System.IO.File.Create(FileName)
            Dim convertBytes As Byte() = System.Text.Encoding.Default.GetBytes(Conten.ToCharArray)
            myStream.Write(convertBytes, 0, convertBytes.Length)
            myStream.Close()
            myStream = Nothing
            If show_logo <> "" Then
                MessageBox.Show(show_logo, "提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch excep As Exception
            MsgBox("系统错误：pub0001-save1")
        End Try
    End Sub

    '重载 保存数据到文件
    Public Sub SaveToFile(ByRef Conten As String, ByVal FileName As String)
        SaveToFile(Conten, FileName, "")
    End Sub

    '加密或解码字符串.
    '2006-06-08
    '这其实是一个加密函数
    '但由于XOR运算的特点:两次XOR运算后得到运算元本身的值
    '所以可以用它即加密,也解密,只要给出相同的Key值

    'Description: XORCipher（给定字符串按照密钥一字节一字节地异或 ）
    'Parameters: Source　－－　明文或密文
    'Key　　　－－　密钥
    'MA 最后未转换字符
    'Return Values:　返回的是经过异或运算后的字符串形式。

    Public Function Encrypt(ByVal Source As String, ByVal Key As Integer, ByVal MA As Int16) As String
        Try
            '循环变量
            Dim Index As Integer
            'Source的ASCII码
            Dim I_SourceAsc As Integer
            '返回值
            Dim Result As String
            '随机数
            Dim RndNumber As Int16
            'Change为 一个加密字符
            Dim strChange As String
            Dim X1 As Single   '---初始化随机种子

            Result = ""
            If Key < 0 Then
                Key = Key * (-1)
            End If
            X1 = Rnd(-Key)   '---随机种子
            ' If Source is shorter than MA the loop is skipped and Right returns the whole string,
            ' so it comes back unchanged.
            For Index = 1 To Len(Source) - MA
                '取得Source中对应位值，并获取其Asc码值
                strChange = Mid(Source, Index, 1)
                I_SourceAsc = Asc(strChange)
                '随机生成一个代加密码
                RndNumber = Int(70 * Rnd() + 30)
                '异或
                If Asc(Chr(I_SourceAsc Xor RndNumber)) = I_SourceAsc Xor RndNumber Then I_SourceAsc = I_SourceAsc Xor RndNumber
                Result = Result & Chr(I_SourceAsc)
            Next
            Encrypt = Result & Right(Source, MA)
        Catch excep As Exception
            MsgBox("系统错误：0019")
            Return ("")
        End Try
    End Function

    '检查网络
    Public Function Check_Net()
        Try
            Dim MyUri As New Uri("http://www.torleria.example/soft/update/browser/update.htm")
            Dim MyWebRequest As Net.HttpWebRequest
            MyWebRequest = Net.WebRequest.Create(MyUri)
            MyWebRequest.Method = "GET"
            Dim MyHttpWebResponse As Net.HttpWebResponse
            MyHttpWebResponse = MyWebRequest.GetResponse()
            MyWebRequest.KeepAlive = False
            Dim MyStreamReader As New IO.StreamReader(MyHttpWebResponse.GetResponseStream, Encoding.GetEncoding(0))
            Dim PageHtml As String = MyStreamReader.ReadToEnd
            MyHttpWebResponse.Close()
            Return (PageHtml)
        Catch ex As Exception
            Return ("")
        End Try
    End Function

End Module
