Imports System.Data.Odbc
Imports System.Threading
Imports System.Threading.Tasks
Imports RenleTro.Data

''' <summary>Runs against the MariaDB named by RENLETRO_TEST_ODBC (default: the local renletro_test).</summary>
Public Class OdbcConnectionManagerTests
    ''' <summary>
    ''' An empty subclass so the tests can create instances; every behaviour checked here is
    ''' inherited from ODBCConnectionManager.
    ''' </summary>
    Private Class Db
        Inherits ODBCConnectionManager
    End Class

    ''' <summary>
    ''' The environment variable, when set, replaces the whole default connection string.
    ''' </summary>
    Private Shared ReadOnly ConnStr As String = If(Environment.GetEnvironmentVariable("RENLETRO_TEST_ODBC"),
        "Driver={MariaDB Unicode};Server=127.0.0.1;Port=3306;Database=renletro_test;User=renletro;Password=renletro;")

    ''' <summary>
    ''' Fails the test at once, with the connection string in the message, so later steps never run
    ''' against a connection that did not open.
    ''' </summary>
    Private Shared Function Open() As Db
        Dim db As New Db()
        db.OpenDatabase(ConnStr)
        Assert.True(db.IsOpen, "cannot open " & ConnStr)
        Return db
    End Function

    ''' <summary>Creates a table unique to this run; the caller drops it with Drop.</summary>
    Private Shared Function NewTable(ByVal db As Db, ByVal Columns As String) As String
        ' "rt_" plus the first 12 of the GUID's 32 hex digits gives a 15-character name, so
        ' repeated or parallel runs do not collide on one table.
        Dim name As String = "rt_" & Guid.NewGuid().ToString("N").Substring(0, 12)
        ' InnoDB is needed for the row locks and transactions that the deadlock test relies on.
        db.ExecuteNonQuery($"CREATE TABLE {name} {Columns} ENGINE=InnoDB")
        Return name
    End Function

    ''' <summary>
    ''' Opens its own connection because callers close theirs in Finally before dropping the table.
    ''' </summary>
    Private Shared Sub Drop(ByVal Table As String)
        Dim db As Db = Open()
        db.ExecuteNonQuery("DROP TABLE IF EXISTS " & Table)
        db.CloseDatabase()
    End Sub

    <Fact>
    Public Sub OpenDatabase_IsOpen_CloseDatabase_BadConnectionLogs()
        Dim db As Db = Open()
        db.CloseDatabase()
        Assert.False(db.IsOpen)
        ' Only log lines written after this mark are searched, so errors logged by earlier steps
        ' cannot satisfy the assertion.
        Dim start As Long = Mark()
        ' The password is replaced case-insensitively, so the login must fail; OpenDatabase is
        ' expected to log the error instead of throwing and to leave IsOpen false.
        db.OpenDatabase(Text.RegularExpressions.Regex.Replace(ConnStr, "(?i)Password=[^;]*", "Password=wrong"))
        Assert.False(db.IsOpen)
        Assert.Contains(LinesSince(start), Function(l) l.Contains("[Error]") AndAlso l.Contains("Access denied"))
    End Sub

    <Fact>
    Public Sub ExecuteNonQuery_Query_SingleItem_Count()
        Dim db As Db = Open()
        Dim t As String = NewTable(db, "(id INT PRIMARY KEY, name VARCHAR(20))")
        Try
            ' The result is the affected-row count: 3 rows inserted, then 2 updated (ids 2 and 3,
            ' which match id>1).
            Assert.Equal(3, db.ExecuteNonQuery($"INSERT INTO {t} VALUES (1,'a'),(2,'b'),(3,'c')"))
            Assert.Equal(2, db.ExecuteNonQuery($"UPDATE {t} SET name='x' WHERE id>1"))
            Dim names As New List(Of String)
            Using r As OdbcDataReader = db.ExecuteQuery($"SELECT name FROM {t} ORDER BY id")
                While r.Read() : names.Add(r.GetString(0)) : End While
            End Using
            Assert.Equal({"a", "x", "x"}, names)
            ' Only the first column of the first row comes back, as a string: ids 2 and 3 match,
            ' and DESC puts 3 first.
            Assert.Equal("3", db.ExecuteSingleItemQuery($"SELECT id FROM {t} WHERE name='x' ORDER BY id DESC"))
            Assert.Null(db.ExecuteSingleItemQuery($"SELECT id FROM {t} WHERE id=99"))
            Assert.Equal(3, db.ExecuteCountQuery($"SELECT COUNT(*) FROM {t}"))
            ' ExecuteCountQuery also accepts a plain SELECT; with no matching row it gives 0.
            Assert.Equal(0, db.ExecuteCountQuery($"SELECT id FROM {t} WHERE id=99"))
            ' a failing statement is logged, not thrown, and gives -1, not 0 rows
            Dim start As Long = Mark()
            ' id 1 already exists, so the primary key rejects the row.
            Assert.Equal(-1, db.ExecuteNonQuery($"INSERT INTO {t} VALUES (1,'dup')"))
            Assert.Null(db.ExecuteSingleItemQuery("SELECT nosuchcolumn FROM " & t))
            Dim logged As String() = LinesSince(start)
            Assert.Contains(logged, Function(l) l.Contains("Duplicate entry"))
            ' The log must carry the failing SQL text as well as the server's message.
            Assert.Contains(logged, Function(l) l.Contains($"INSERT INTO {t} VALUES (1,'dup')"))
            Assert.Contains(logged, Function(l) l.Contains("nosuchcolumn"))
        Finally
            db.CloseDatabase()
            Drop(t)
        End Try
    End Sub

    <Fact>
    Public Sub AsValueString_RoundTripsThroughInsertAndSelect_GetValueHandlesDBNull()
        Dim db As Db = Open()
        Dim t As String = NewTable(db, "(id INT PRIMARY KEY, s VARCHAR(10) NULL, c CHAR(1) NULL, b TINYINT, n INT NULL, d DATETIME(3) NULL)")
        ' V builds the s and c values: the string is cut to 10 characters, both values are
        ' escaped, and allowNull decides whether Nothing becomes NULL or an empty value.
        Dim V = Function(s As String, c As Char, allowNull As Boolean) ODBCConnectionManager.AsValueString(s, 10, allowNull) & "," & ODBCConnectionManager.AsValueString(c, allowNull)
        ' A leap day with milliseconds checks that the whole DATETIME(3) value survives the round
        ' trip.
        Dim stamp As New Date(2024, 2, 29, 13, 45, 6, 789)
        Try
            ' 15 characters cut to 10 before escaping (strict mode would reject 11+)
            db.ExecuteNonQuery($"INSERT INTO {t} VALUES (1,{V("a'b\c0123456789", "\"c, False)},{ODBCConnectionManager.AsValueString(True)},{ODBCConnectionManager.AsValueString(7)},{ODBCConnectionManager.AsValueString(stamp)})")
            ' With allowNull True, a Nothing string, char and date all become NULL, and False is
            ' stored as 0.
            db.ExecuteNonQuery($"INSERT INTO {t} VALUES (2,{V(Nothing, Nothing, True)},{ODBCConnectionManager.AsValueString(False)},NULL,{ODBCConnectionManager.AsValueString(Nothing, ODBCConnectionManager.FULL_DATETIME_FORMAT, True)})")
            ' Formatting with "yyyy-MM-dd" drops the time, so the value reads back as midnight.
            db.ExecuteNonQuery($"INSERT INTO {t} VALUES (3,{V(Nothing, "'"c, False)},0,0,{ODBCConnectionManager.AsValueString(stamp, "yyyy-MM-dd", True)})")
            ' Without allowNull, an empty string and a Nothing char are both stored as empty
            ' values, not NULL.
            db.ExecuteNonQuery($"INSERT INTO {t} VALUES (4,{V("", Nothing, False)},0,0,NULL)")
            Dim rows As New List(Of String)
            Using r As OdbcDataReader = db.ExecuteQuery($"SELECT s,c,b,n,d FROM {t} ORDER BY id")
                While r.Read()
                    ' The Get helpers return the given default for DBNull, so row 2's NULL n
                    ' becomes -1 while its b of 0 stays 0.
                    rows.Add(String.Join("|", ODBCConnectionManager.GetStringValue(r("s"), "<null>"), ODBCConnectionManager.GetStringValue(r("c"), "<null>"),
                        ODBCConnectionManager.GetIntegerValue(r("b"), -1), ODBCConnectionManager.GetIntegerValue(r("n"), -1),
                        If(IsDBNull(r("d")), "<null>", CDate(r("d")).ToString("yyyy-MM-dd HH:mm:ss.fff"))))
                End While
            End Using
            Assert.Equal({"a'b\c01234|\|1|7|2024-02-29 13:45:06.789",
                          "<null>|<null>|0|-1|<null>",
                          "|'|0|0|2024-02-29 00:00:00.000",
                          "||0|0|<null>"}, rows)
        Finally
            db.CloseDatabase()
            Drop(t)
        End Try
    End Sub

    <Fact>
    Public Sub ExecuteNonQuery_RetriesTheDeadlockVictim()
        Dim a As Db = Open(), b As Db = Open()
        Dim t As String = NewTable(a, "(id INT PRIMARY KEY, v INT)")
        Try
            a.ExecuteNonQuery($"INSERT INTO {t} VALUES (1,0),(2,0),(3,0),(4,0)")
            ' A's connection id lets B find A's statement in PROCESSLIST.
            Dim aId As Object = a.ExecuteSingleItemQuery("SELECT CONNECTION_ID()")
            ' A holds rows 1,3,4 and B row 2; A then waits for row 2 and B asks for row 1. B changed
            ' less, so MariaDB rolls B back (1213); the retry then waits for A's commit and succeeds.
            a.ExecuteNonQuery("START TRANSACTION")
            For Each id As Integer In {1, 3, 4}   ' one row each (a scan of the tiny table would lock all)
                Assert.Equal(1, a.ExecuteNonQuery($"UPDATE {t} SET v=v+1 WHERE id={id}"))
            Next
            b.ExecuteNonQuery("START TRANSACTION")
            Assert.Equal(1, b.ExecuteNonQuery($"UPDATE {t} SET v=v+10 WHERE id=2"))
            ' A's update of row 2 blocks on B's lock, so it runs on a worker task; the COMMIT then
            ' releases rows 1, 3 and 4 for B's retry.
            Dim aRest As Task(Of Integer) = Task.Run(Function()
                                                          Dim n As Integer = a.ExecuteNonQuery($"UPDATE {t} SET v=v+1 WHERE id=2")
                                                          a.ExecuteNonQuery("COMMIT")
                                                          Return n
                                                      End Function)
            Dim waited As Stopwatch = Stopwatch.StartNew()
            ' Polls from B until A's UPDATE shows in PROCESSLIST, so A is already waiting when B
            ' closes the lock cycle; it gives up after 5 seconds.
            Do Until b.ExecuteCountQuery($"SELECT COUNT(*) FROM information_schema.PROCESSLIST WHERE ID={aId} AND INFO LIKE 'UPDATE%'") = 1
                Assert.True(waited.ElapsedMilliseconds < 5000, "A never blocked")
                Thread.Sleep(20)
            Loop
            ' The result is 1 even though B is chosen as the deadlock victim, because
            ' ExecuteNonQuery retries, and the retry waits for A's COMMIT.
            Assert.Equal(1, b.ExecuteNonQuery($"UPDATE {t} SET v=v+10 WHERE id=1"))
            Assert.True(aRest.Wait(10000))
            Assert.Equal(1, aRest.Result)
            ' Row 1 got A's +1 and then B's retried +10, which gives 11.
            Assert.Equal("11", b.ExecuteSingleItemQuery($"SELECT v FROM {t} WHERE id=1"))
            Assert.Equal("1", b.ExecuteSingleItemQuery($"SELECT v FROM {t} WHERE id=2"))   ' B's first change was rolled back
        Finally
            b.CloseDatabase()
            a.CloseDatabase()
            Drop(t)
        End Try
    End Sub
End Class
