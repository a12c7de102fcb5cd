Imports System.Reflection
Imports System.Data.SQLite

<Assembly: CollectionBehavior(CollectionBehavior.CollectionPerAssembly)>

'测试辅助：数据文件、像用户一样触发事件、回答密码框
Module Helpers
    ''' <summary>
    ''' Reaches protected and private instance members.
    ''' </summary>
    Friend Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Function DataFile(ByVal folder As String, ByVal name As String) As String
        ' Builds paths with the same data folder layout the application uses.
        Return IO.Path.Combine(Application.StartupPath, "data", folder, name)
    End Function

    Sub ClearDb()
        ' Empties the three list tables with one Exec call.
        db.Exec("DELETE FROM [MySite_List]; DELETE FROM [All_List]; DELETE FROM [Site_List]")
    End Sub

    Sub Insert(ByVal sql As String, ByVal ParamArray values() As Object)
        ' A separate connection takes the values as @p0, @p1 and so on, in order.
        Using c As New SQLiteConnection("Data Source=" & DataFile("db", "data.db"))
            c.Open()
            Using cmd As New SQLiteCommand(sql, c)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.Add(New SQLiteParameter("@p" & i, values(i)))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    '调用控件受保护的 OnXxx（OnClick、OnKeyUp、OnMouseUp）
    Sub Fire(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        ' Calling Control's OnXxx raises the matching event, so both overrides and Handles
        ' handlers run.
        GetType(Control).GetMethod(method, Hidden).Invoke(c, {e})
    End Sub

    '触发 UserBrowers 的事件，经过 Main 挂上的处理程序
    Sub RaiseEv(ByVal b As UserBrowers, ByVal name As String, ByVal ParamArray args() As Object)
        ' VB keeps each event's handlers in a private field named after the event plus "Event";
        ' invoking it calls every attached handler, so at least one must be attached.
        Dim d As [Delegate] = CType(GetType(UserBrowers).GetField(name & "Event", Hidden).GetValue(b), [Delegate])
        d.DynamicInvoke(args)
    End Sub

    Function ShowMain() As Main
        Dim f As New Main
        f.Show()
        ' DoEvents lets the form finish loading before the test goes on.
        Application.DoEvents()
        Return f
    End Function

    '密码框出现时输入密码并确定；pw 为 Nothing 时取消
    Sub Answer(ByVal pw As String)
        ' The dialog is modal, so a timer polls every 50 ms from inside its message loop; this
        ' must be called before the action that opens the dialog.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim d As exit_Dialog = talbenia.My.MyProject.Forms.exit_Dialog
                               If Not d.Visible Then Return
                               ' The timer is disposed first so that it answers only once.
                               t.Dispose()
                               If pw Is Nothing Then
                                   d.Cancel_Button.PerformClick()
                               Else
                                   d.TextBox1.Text = pw
                                   d.OK_Button.PerformClick()
                               End If
                           End Sub
        t.Start()
    End Sub
End Module
