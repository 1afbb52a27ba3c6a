Imports System.IO
Imports System.Text.RegularExpressions
Imports RenleTro.Logger
Imports L = RenleTro.Logger

''' <summary>Reads what the library appended to its log file after a mark.</summary>
Public Module LogTail
    Public Function Mark() As Long
        ' Measured as a byte offset into the log file. It is 0 when the file does not exist yet.
        Return If(File.Exists(L.LogFile), New FileInfo(L.LogFile).Length, 0L)
    End Function

    Public Function LinesSince(ByVal Start As Long) As String()
        ' ReadWrite sharing allows reading while the logger may still hold the file open for
        ' writing.
        Using fs As New FileStream(L.LogFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            fs.Seek(Start, SeekOrigin.Begin)
            ' Reads from the byte offset to the end and splits into lines, dropping empty ones
            ' such as the piece after the final newline.
            Return New StreamReader(fs).ReadToEnd().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function
End Module

Public Class LoggerTests
    <Fact>
    Public Sub Log_WritesOneLineWithTimeLevelAndText()
        Dim start As Long = Mark()
        L.Log(LogLevel.Warning, "x {0}", 5)
        L.Log(LogLevel.Error, "bad {1}", 7)   ' format that does not fit: kept, args appended
        Dim lines As String() = LinesSince(start)
        Assert.Equal(2, lines.Length)
        ' The level is written in brackets after a timestamp precise to milliseconds, and the text
        ' is formatted with its arguments.
        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\.\d{3} \[Warning\] x 5$", lines(0))
        ' The first 23 characters are the timestamp: 10 for the date, 1 space, 8 for the time, and
        ' ".fff" for 4 more.
        Dim stamp As Date = Date.ParseExact(lines(0).Substring(0, 23), "yyyy-MM-dd HH:mm:ss.fff", Nothing)
        ' The timestamp is local time, so it must fall within 10 seconds before now.
        Assert.InRange((Date.Now - stamp).TotalSeconds, 0, 10)
        Assert.EndsWith("[Error] bad {1} 7", lines(1))
    End Sub

    <Fact>
    Public Sub NLog_WritesSourceMessageAndStackOnOneLine()
        Dim start As Long = Mark()
        Try
            Throw New InvalidOperationException("boom here")
        Catch ex As Exception
            L.NLog(LogLevel.Critical, "MySource", ex)
        End Try
        Dim lines As String() = LinesSince(start)
        Assert.Single(lines)
        ' The exception's type, message and stack frames are joined with " | " on one line. The
        ' stack must include this test method.
        Assert.Matches("\[Critical\] MySource: System.InvalidOperationException: boom here \| +at .*NLog_WritesSourceMessageAndStackOnOneLine", lines(0))
    End Sub
End Class
