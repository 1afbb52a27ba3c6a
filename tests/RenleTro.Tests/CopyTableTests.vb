Imports System.IO
Imports Mono.Data.Sqlite
Imports RenleTro.Data

''' <summary>
''' Implements IDisposable so xUnit deletes each test's database files when the test ends.
''' </summary>
Public Class CopyTableTests
    Implements IDisposable
    Private ReadOnly mFiles As New List(Of String)

    ''' <summary>A new SQLite file holding the given statements' result, its connection closed.</summary>
    Private Function NewDb(ByVal ParamArray Sql() As String) As SqliteConnection
        ' A GUID name per file, so tests cannot share a database. The path is kept for Dispose.
        Dim file As String = Path.Combine(Path.GetTempPath(), "rt_" & Guid.NewGuid().ToString("N") & ".db")
        mFiles.Add(file)
        Dim c As New SqliteConnection("Data Source=" & file & ";")
        c.Open()
        For Each s As String In Sql
            Using cmd As New SqliteCommand(s, c) : cmd.ExecuteNonQuery() : End Using
        Next
        ' Returned closed, because the tests check that CopyTable leaves both connections in the
        ' state they expect.
        c.Close()
        Return c
    End Function

    Private Shared Function Rows(ByVal c As SqliteConnection) As String()
        Dim result As New List(Of String)
        ' Rows opens and then closes the connection again, so a test's later state checks are not
        ' affected by reading.
        c.Open()
        Using cmd As New SqliteCommand("SELECT id, name, made FROM items ORDER BY id", c), r As SqliteDataReader = cmd.ExecuteReader()
            While r.Read()
                ' One "id|name|date" line per row, with the date trimmed to the day and NULL for a
                ' missing date.
                result.Add(String.Join("|", r.GetInt32(0), r.GetString(1), If(r.IsDBNull(2), "NULL", r.GetDateTime(2).ToString("yyyy-MM-dd"))))
            End While
        End Using
        c.Close()
        Return result.ToArray()
    End Function

    Private Const Items As String = "CREATE TABLE items (id INTEGER PRIMARY KEY, name TEXT NOT NULL, made DATETIME)"
    ''' <summary>
    ''' Rows 2 and 3 sit one second apart on either side of 1971-01-01 00:00:00, so the copy's date
    ''' boundary falls between them.
    ''' </summary>
    Private Const Source As String = "INSERT INTO items VALUES (1,'a','2020-05-01 10:00:00'), (2,'b','1970-12-31 23:59:59'), (3,'c','1971-01-01 00:00:00'), (4,'d',NULL)"

    <Fact>
    Public Sub CopyTable_ReplacesTargetRows_BlanksDatesBefore1971_ClosesBoth()
        Dim src As SqliteConnection = NewDb(Items, Source)
        ' Row 9 exists only in the target and must be gone after the copy.
        Dim dst As SqliteConnection = NewDb(Items, "INSERT INTO items VALUES (9,'old','2000-01-01')")
        dst.Open()   ' open on entry, closed on return like the closed source
        Assert.True(CopyTable(src, dst, "items"))
        Assert.Equal(ConnectionState.Closed, src.State)
        Assert.Equal(ConnectionState.Closed, dst.State)
        ' Row 2 (1970-12-31 23:59:59) comes out as NULL, while row 3 (exactly 1971-01-01) is kept,
        ' and row 9 is gone.
        Assert.Equal({"1|a|2020-05-01", "2|b|NULL", "3|c|1971-01-01", "4|d|NULL"}, Rows(dst))
        Dim Codes As String = "CREATE TABLE codes (code TEXT PRIMARY KEY, name TEXT)"   ' a text key
        Dim dst2 As SqliteConnection = NewDb(Codes)
        Assert.True(CopyTable(NewDb(Codes, "INSERT INTO codes VALUES ('x1','a')"), dst2, "codes"))
        dst2.Open()
        Using cmd As New SqliteCommand("SELECT code || '|' || name FROM codes", dst2)
            Assert.Equal("x1|a", cmd.ExecuteScalar())
        End Using
        dst2.Close()
    End Sub

    <Fact>
    Public Sub CopyTable_FailingInsert_RollsTargetBack_LogsAndReturnsFalse()
        ' Dropping NOT NULL from the source lets row 5 have a NULL name, which the target's NOT
        ' NULL column then rejects partway through the copy.
        Dim src As SqliteConnection = NewDb(Items.Replace(" NOT NULL", ""), Source, "INSERT INTO items VALUES (5,NULL,NULL)")
        Dim dst As SqliteConnection = NewDb(Items, "INSERT INTO items VALUES (9,'old','2000-01-01')")
        ' The log's length before the call, so only lines written by this CopyTable are searched.
        Dim start As Long = Mark()
        Assert.False(CopyTable(src, dst, "items"))
        Assert.Equal(ConnectionState.Closed, src.State)
        Assert.Equal(ConnectionState.Closed, dst.State)
        ' The target still holds only its original row, so the removal of row 9 was undone
        ' together with the failed inserts.
        Assert.Equal({"9|old|2000-01-01"}, Rows(dst))
        Assert.Contains(LinesSince(start), Function(l) l.Contains("[Critical] CopyTable: ") AndAlso l.Contains("NOT NULL"))
    End Sub

    <Fact>
    Public Sub SetSqlConnectTimeout_ReplacesOrAppends()
        ' The key is matched regardless of case and of spaces around "=", replaced where it stands
        ' with canonical spelling, and the later parts are kept.
        Assert.Equal("Data Source=x;Connect Timeout=30;User=u", SetSqlConnectTimeout("Data Source=x;connect timeout = 5;User=u", 30))
        ' A trailing "; " is dropped before the timeout is appended, so no empty part is left.
        Assert.Equal("Data Source=x;Connect Timeout=30", SetSqlConnectTimeout("Data Source=x; ", 30))
        Assert.Equal("Data Source=x;Connect Timeout=30", SetSqlConnectTimeout("Data Source=x", 30))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As String In mFiles
            ' Each delete's failure is ignored, so one file still in use does not stop the rest
            ' from being removed.
            Try : File.Delete(f) : Catch : End Try
        Next
    End Sub
End Class
