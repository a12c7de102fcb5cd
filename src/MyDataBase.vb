Imports System.Data.SQLite

'总数据库：data\db\data.db（SQLite），表结构见 data\db\schema.sql，首次启动时建立
Public Class MyDataBase
    Private conn As SQLiteConnection
    <ThreadStatic> Private Shared rows As DataTable '每个线程各自的查询结果，记录线程与界面线程互不干扰
    <ThreadStatic> Private Shared row As Integer

    Public Sub New()
        Dim path As String = IO.Path.Combine(Application.StartupPath, "data", "db")
        conn = New SQLiteConnection("Data Source=" & IO.Path.Combine(path, "data.db"))
        conn.Open()
        ' The whole schema script runs as one command on every construction, so after the first
        ' start it runs against the existing database.
        Exec(IO.File.ReadAllText(IO.Path.Combine(path, "schema.sql")))
    End Sub

    '执行查询，保存结果供 NextRow / GetData 读取
    Public Sub Query(ByVal sql As String)
        rows = New DataTable
        ' Starts before the first row so that the first NextRow moves to row 0.
        row = -1
        ' One connection is shared across threads, so each use holds its lock.
        SyncLock conn
            Using da As New SQLiteDataAdapter(sql, conn)
                da.Fill(rows)
            End Using
        End SyncLock
    End Sub

    '移到下一行，没有时返回 False
    Public Function NextRow() As Boolean
        row += 1
        ' An empty result returns False on the first call.
        Return row < rows.Rows.Count
    End Function

    '当前行指定列的内容
    Public Function GetData(ByVal column As String) As String
        ' Reads the row that NextRow moved to; a database null becomes an empty string.
        Return rows.Rows(row)(column).ToString
    End Function

    '执行不返回结果的语句
    Public Sub Exec(ByVal sql As String)
        SyncLock conn
            Using cmd As New SQLiteCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End SyncLock
    End Sub
End Class
