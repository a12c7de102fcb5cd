''' <summary>
''' Hosts the tabbed browser window. Two parallel arrays, Tab_Button and UserBrowersArray, hold each
''' tab and its browser at the same index, and each pair shares a random Tag. New_Page appends a
''' pair and wires both controls' events back to this form. Select_Tab lays out the strip and brings
''' the chosen browser forward, while Close_Tab disposes a pair and closes the gap. The arrays must
''' keep the same length and order, because each event handler finds its slot with Array.IndexOf.
''' </summary>
Public Class Main
    Private rand As New Random

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_ini()
        ' Empty arrays (upper bound -1) make the first New_Page add at index 0.
        ReDim Tab_Button(-1), UserBrowersArray(-1)
        New_Page(Me, e, "")
    End Sub

    '新建分身并选中
    Private Sub New_Page(ByVal sender As Object, ByVal e As System.EventArgs, ByVal url As String)
        ' n is the new last index, and both arrays grow together so their indexes stay paired.
        Dim n As Integer = Tab_Button.Length
        ReDim Preserve Tab_Button(n), UserBrowersArray(n)
        ' The same random value tags the browser and its tab, and Brow_TitleChanged finds the tab
        ' by it.
        BrowID = rand.Next
        UserBrowersArray(n) = New MyBrow(url)
        With UserBrowersArray(n)
            .Tag = BrowID
            .Dock = DockStyle.Fill
            AddHandler .TitleChanged, AddressOf Brow_TitleChanged
            AddHandler .New_Page, AddressOf New_Page
            AddHandler .Show_Url, AddressOf Brow_Show_Url
            AddHandler .Tab_Unload, AddressOf Brow_Tab_Unload
        End With
        Controls.Add(UserBrowersArray(n))
        Tab_Button(n) = New MyTab
        With Tab_Button(n)
            .Tag = BrowID
            .UserText = url
            AddHandler .UserClick, AddressOf Tab_UserClick
            AddHandler .UserUnload, AddressOf Tab_UserUnload
        End With
        Panel1.Controls.Add(Tab_Button(n))
        Select_Tab(n)
    End Sub

    '选中分身，排列标签
    Private Sub Select_Tab(ByVal i As Integer)
        Tab_This = i
        ' Each tab is at most 150 pixels wide and otherwise shares the panel width; for example, a
        ' 600-pixel panel gives 150 each for 3 tabs and 60 each for 10.
        Dim w As Integer = Math.Min(150, Panel1.Width \ Tab_Button.Length)
        For j As Integer = 0 To Tab_Button.Length - 1
            Tab_Button(j).SetBounds(j * w, 0, w, 25)
            ' Only tabs whose selected state changes are redrawn.
            If Tab_Button(j).Selected <> (j = i) Then
                If j = i Then Tab_Button(j).Set_Focus() Else Tab_Button(j).No_Focus()
            End If
        Next
        ' Every browser fills the form, so the one in front is the visible page.
        UserBrowersArray(i).BringToFront()
    End Sub

    '关闭分身，选中相邻的分身
    Private Sub Close_Tab(ByVal i As Integer)
        Tab_Button(i).Dispose()
        UserBrowersArray(i).Dispose()
        Dim n As Integer = Tab_Button.Length - 1
        ' Shifts the later entries down by one; for example, 3 tabs with i=0 gives n=2, moves 2
        ' items and leaves a 2-element array.
        Array.Copy(Tab_Button, i + 1, Tab_Button, i, n - i)
        Array.Copy(UserBrowersArray, i + 1, UserBrowersArray, i, n - i)
        ReDim Preserve Tab_Button(n - 1), UserBrowersArray(n - 1)
        ' Closing the only tab leaves empty arrays, so a blank page replaces it.
        If n = 0 Then
            New_Page(Me, EventArgs.Empty, "")
        Else
            ' Keeps the same tab selected when an earlier one closes, and steps back when the
            ' closed tab was both selected and last; for example, with 3 tabs and tab 2 selected,
            ' closing tab 2 gives n=2, so Tab_This becomes 1.
            If i < Tab_This OrElse Tab_This = n Then Tab_This -= 1
            Select_Tab(Tab_This)
        End If
    End Sub

    Private Sub Brow_TitleChanged(ByVal Tag As String, ByVal title As String, ByVal ico As String)
        For Each t As MyTab In Tab_Button
            If t.Tag = Tag Then
                ' The title "ThisOld" leaves the text as it is and updates only the icon.
                If title <> "ThisOld" Then t.UserText = title
                t.TabIco(ico)
            End If
        Next
    End Sub

    '设置按钮：输入密码后切换全屏
    Private Sub Brow_Show_Url(ByVal type As String)
        ' Only the "工具" type acts, and only after the password dialog returns OK; each success
        ' toggles between borderless maximised and a normal sizable window.
        If type = "工具" AndAlso exit_Dialog.ShowDialog(Me) = DialogResult.OK Then
            If FormBorderStyle = FormBorderStyle.None Then
                FormBorderStyle = FormBorderStyle.Sizable
                WindowState = FormWindowState.Normal
            Else
                FormBorderStyle = FormBorderStyle.None
                WindowState = FormWindowState.Maximized
            End If
        End If
    End Sub

    Private Sub Brow_Tab_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender's index in the array is the slot to close.
        Close_Tab(Array.IndexOf(UserBrowersArray, sender))
    End Sub

    Private Sub Tab_UserClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Select_Tab(Array.IndexOf(Tab_Button, sender))
    End Sub

    Private Sub Tab_UserUnload(ByVal sender As Object, ByVal e As System.EventArgs)
        Close_Tab(Array.IndexOf(Tab_Button, sender))
    End Sub

    '关闭前输入密码，保存配置
    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Settings are saved only when the dialog returns OK, and any other result cancels the
        ' close.
        If exit_Dialog.ShowDialog(Me) = DialogResult.OK Then
            Save_ini()
        Else
            e.Cancel = True
        End If
    End Sub
End Class
