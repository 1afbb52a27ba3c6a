Imports System.IO

Namespace Logger

    ''' <summary>
    ''' Writes one line per call (time, level, text) to RenleTro.log in the user's local
    ''' application data folder (~/.local/share/RenleTro/RenleTro.log under Mono on Linux).
    ''' </summary>
    Public Module LogWriter
        Private ReadOnly mLock As New Object()

        Public ReadOnly Property LogFile As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "RenleTro", "RenleTro.log")
            End Get
        End Property

        Public Sub Log(ByVal Level As LogLevel, ByVal Format As String, ByVal ParamArray Args() As Object)
            WriteToLog(Level, Format, Args)
        End Sub

        Public Sub LogMessage(ByVal Level As LogLevel, ByVal Format As String, ByVal ParamArray Args() As Object)
            WriteToLog(Level, Format, Args)
        End Sub

        ''' <summary>
        ''' Logs an exception raised in Source, with its message and stack trace on the same line.
        ''' </summary>
        Public Sub NLog(ByVal Level As LogLevel, ByVal Source As String, ByVal Ex As Exception)
            WriteToLog(Level, "{0}: {1}", Source, Ex.ToString())
        End Sub

        ''' <summary>
        ''' Formats the text with String.Format; a format that does not fit its arguments is written
        ''' as it is, followed by the arguments. Logging never throws.
        ''' </summary>
        Public Sub WriteToLog(ByVal Level As LogLevel, ByVal Format As String, ByVal ParamArray Args() As Object)
            Dim Text As String
            Try
                Text = If(Args Is Nothing OrElse Args.Length = 0, Format, String.Format(Format, Args))
            Catch ex As FormatException
                Text = Format & " " & String.Join(", ", Args)
            End Try
            ' One line per call: the line breaks of the text (an exception's message, say) become " | ".
            Dim Line As String = String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} [{1}] {2}", DateTime.Now, Level, Text).Replace(Environment.NewLine, " | ")
            Try
                SyncLock mLock
                    Directory.CreateDirectory(Path.GetDirectoryName(LogFile))
                    File.AppendAllText(LogFile, Line & Environment.NewLine)
                End SyncLock
            Catch ex As Exception
                Trace.WriteLine(Line)
            End Try
        End Sub
    End Module
End Namespace
