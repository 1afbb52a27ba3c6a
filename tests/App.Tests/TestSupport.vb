Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

''' <summary>What the program's tests share: the repository's files, a tag database made from the
''' program's schema, the settings pointed at it, and a message pump to wait on the UI.</summary>
Friend Module TestSupport
    Public Function RepoPath(ParamArray parts() As String) As String
        Dim dir As String = Path.GetDirectoryName(GetType(TestSupport).Assembly.Location)
        While Not File.Exists(Path.Combine(dir, "WarehouseDemo.slnx"))
            dir = Path.GetDirectoryName(dir)
        End While
        Return Path.Combine({dir}.Concat(parts).ToArray())
    End Function

    ''' <summary>Pumps the message loop until Condition holds or TimeoutMS passes.</summary>
    Public Function WaitUntil(ByVal Condition As Func(Of Boolean), Optional ByVal TimeoutMS As Integer = 5000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not Condition()
            If sw.ElapsedMilliseconds > TimeoutMS Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return True
    End Function

    ''' <summary>A new database file from Database/Schema.sql (with SampleData.sql when asked), as
    ''' start.sh makes it, and the settings pointed at it and at the reader on 127.0.0.1.</summary>
    Public Function NewDatabase(Optional ByVal WithSamples As Boolean = False) As String
        Dim db As String = Path.Combine(Path.GetTempPath(), "warehouse-" & Guid.NewGuid().ToString("N") & ".sdf")
        Using c As New SqliteConnection("Data Source=" & db)
            c.Open()
            For Each script As String In If(WithSamples, {"Schema.sql", "SampleData.sql"}, {"Schema.sql"})
                Using cmd As SqliteCommand = c.CreateCommand()
                    cmd.CommandText = File.ReadAllText(RepoPath("001_WarehouseDemo", "src", "Database", script))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        AppSettings.SQLDataSource = db
        AppSettings.IPAddress = "127.0.0.1"
        Return db
    End Function

    ''' <summary>The program's My.Settings.</summary>
    Public ReadOnly Property AppSettings As Global.My.MySettings
        Get
            Return Global.My.MySettings.Default
        End Get
    End Property

    Public Const BLUE_TAG As String = "300833B2DDD9014000000001"
    Public Const ORANGE_TAG As String = "300833B2DDD9014000000002"

    ''' <summary>Reads a private field of the program's own classes.</summary>
    Public Function Field(Of T)(ByVal Owner As Object, ByVal Name As String) As T
        Return CType(Owner.GetType().GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public).GetValue(Owner), T)
    End Function
End Module

''' <summary>The reader stand-in (stubs/LLRPReader) on 127.0.0.1:5084 with its own tags file; the
''' lines it prints are collected.</summary>
Friend Class ReaderStandIn
    Implements IDisposable

    Private ReadOnly mProcess As Process
    Private ReadOnly mLines As New List(Of String)
    Public ReadOnly TagsFile As String = Path.GetTempFileName()

    Public Sub New(ParamArray Tags() As String)
        SetTags(Tags)
        mProcess = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" ""{1}""", RepoPath("stubs", "LLRPReader", "bin", "Debug", "net48", "LLRPReader.exe"), TagsFile)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler mProcess.OutputDataReceived, Sub(s, e)
                                                     If e.Data IsNot Nothing Then SyncLock mLines : mLines.Add(e.Data) : End SyncLock
                                                 End Sub
        mProcess.BeginOutputReadLine()
        Try
            If Not WaitFor("listening") Then Throw New Exception("the reader stand-in did not start")
        Catch
            If Not mProcess.HasExited Then mProcess.Kill()
            Throw
        End Try
    End Sub

    ''' <summary>Rewrites the tags file: "EPC antenna" lines, read again by the stand-in each cycle.</summary>
    Public Sub SetTags(ParamArray Tags() As String)
        File.WriteAllLines(TagsFile, Tags)
    End Sub

    Public ReadOnly Property Lines As List(Of String)
        Get
            SyncLock mLines
                Return New List(Of String)(mLines)
            End SyncLock
        End Get
    End Property

    ''' <summary>Waits (pumping the UI) for a printed line that contains Text.</summary>
    Public Function WaitFor(ByVal Text As String, Optional ByVal TimeoutMS As Integer = 5000) As Boolean
        Return WaitUntil(Function() Lines.Any(Function(l) l.Contains(Text)), TimeoutMS)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not mProcess.HasExited Then mProcess.Kill()
        mProcess.WaitForExit()
        File.Delete(TagsFile)
    End Sub
End Class
