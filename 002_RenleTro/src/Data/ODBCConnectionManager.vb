Imports System.Data.Odbc
Imports RenleTro.Data

Namespace Data
Public MustInherit Class ODBCConnectionManager
    Public Const FULL_DATETIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss.fff"
    ''' <summary>
    ''' Null whenever no connection is open; OpenDatabase, CloseDatabase and a failed open all reset
    ''' it, and the execute methods lock on this object.
    ''' </summary>
    Protected mOdbcConnection As OdbcConnection

    ''' <summary>
    ''' Any state other than Closed, including Connecting or Broken, counts as open.
    ''' </summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            If mOdbcConnection Is Nothing OrElse mOdbcConnection.State = ConnectionState.Closed Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Failures are logged, not thrown, so callers must check IsOpen afterwards to see whether the
    ''' connection string worked.
    ''' </summary>
    Public Sub OpenDatabase(ByVal ConnectionString As String)
        ' Closes any previous connection first so that reopening never leaves two connections held
        ' by this instance.
        If mOdbcConnection IsNot Nothing Then
            mOdbcConnection.Close()
            mOdbcConnection = Nothing
        End If
        Try
            mOdbcConnection = New OdbcConnection(ConnectionString)
            mOdbcConnection.Open()
        Catch e As Exception
            ' Clearing the field on failure keeps IsOpen false instead of reporting a half-built
            ' connection.
            mOdbcConnection = Nothing
            LogException(e, Nothing)
        End Try
    End Sub
    Public Sub CloseDatabase()
        If mOdbcConnection IsNot Nothing Then
            mOdbcConnection.Close()
            mOdbcConnection = Nothing
        End If
    End Sub
    ''' <summary>
    ''' The caller owns the returned reader and must close it. This method takes no lock and throws
    ''' rather than logs if execution fails.
    ''' </summary>
    Public Function ExecuteQuery(ByVal CmdText As String) As OdbcDataReader
        Dim OdbcCmd As OdbcCommand = mOdbcConnection.CreateCommand
        OdbcCmd.CommandText = CmdText
        Return OdbcCmd.ExecuteReader
    End Function
    ''' <summary>
    ''' Returns the affected row count, or -1 after a logged failure; SyncLock throws if no
    ''' connection is open because the field is Nothing.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal CmdText As String) As Integer
        Dim RowsAffected As Integer = 0
        SyncLock mOdbcConnection
            Dim ShouldRetry As Boolean = True
            Dim AttemptCount As Integer = 0
            ' Continue Do skips the reset of ShouldRetry, so only native error 1213 loops.
            ' Attempts 1 to 3 retry, and a fourth failure with 1213 is logged and gives -1, so
            ' there are at most four executions.
            Do While ShouldRetry
                Try
                    AttemptCount += 1
                    Dim mOdbcCmd As OdbcCommand = mOdbcConnection.CreateCommand
                    mOdbcCmd.CommandText = CmdText
                    RowsAffected = mOdbcCmd.ExecuteNonQuery
                Catch e As OdbcException
                    ' And evaluates both sides, and only the first ODBC error in the collection is
                    ' checked for the retry code.
                    If e.Errors(0).NativeError = 1213 And AttemptCount < 4 Then
                        Debug.WriteLine(String.Format("Failed attempt {2} to execute a non-query statement {1} {0}", e, CmdText, AttemptCount))
                        ShouldRetry = True
                        Continue Do
                    End If
                    LogException(e, CmdText)
                    RowsAffected = -1
                Catch e As Exception
                    LogException(e, CmdText)
                    RowsAffected = -1
                End Try
                ShouldRetry = False
            Loop
        End SyncLock
        Return RowsAffected
    End Function
    ''' <summary>
    ''' Same retry rules as the other overload, but it reuses the caller's command, so any
    ''' parameters or transaction already set on it are kept. CommandText is reassigned on each
    ''' attempt, and the lock is still taken on this instance's connection.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal OdbcCmd As OdbcCommand, ByVal CmdText As String) As Integer
        Dim RowsAffected As Integer = 0
        SyncLock mOdbcConnection
            Dim ShouldRetry As Boolean = True
            Dim AttemptCount As Integer = 0
            Do While ShouldRetry
                Try
                    AttemptCount += 1
                    OdbcCmd.CommandText = CmdText
                    RowsAffected = OdbcCmd.ExecuteNonQuery()
                Catch e As OdbcException
                    If e.Errors(0).NativeError = 1213 And AttemptCount < 4 Then
                        Debug.WriteLine(String.Format("Failed attempt {2} to execute a non-query statement {1} {0}", e, CmdText, AttemptCount))
                        ShouldRetry = True
                        Continue Do
                    End If
                    LogException(e, CmdText)
                    RowsAffected = -1
                Catch e As Exception
                    LogException(e, CmdText)
                    RowsAffected = -1
                End Try
                ShouldRetry = False
            Loop
        End SyncLock
        Return RowsAffected
    End Function

    ''' <summary>
    ''' Reads only the first column of the first row and returns it as a String. The result is
    ''' Nothing when there are no rows or when execution or conversion fails, and each failure is
    ''' logged.
    ''' </summary>
    Public Function ExecuteSingleItemQuery(ByVal CmdText As String) As Object
        Dim Result As Object = Nothing
        SyncLock mOdbcConnection
            Try
                Dim OdbcCmd As OdbcCommand = mOdbcConnection.CreateCommand
                OdbcCmd.CommandText = CmdText
                Using Reader As OdbcDataReader = OdbcCmd.ExecuteReader
                    If Reader.Read Then
                        Try
                            Result = System.Convert.ChangeType(Reader.Item(0), GetType(String))
                        Catch ex As Exception
                            Result = Nothing
                            LogException(ex, CmdText)
                        End Try
                    End If
                End Using
            Catch e As Exception
                LogException(e, CmdText)
            End Try
        End SyncLock
        Return Result
    End Function

    ''' <summary>
    ''' Builds on ExecuteSingleItemQuery, so the count arrives as text and CInt parses it. For
    ''' example "42" gives 42, while a Nothing result or text that will not convert gives 0, so an
    ''' error looks the same as an empty count.
    ''' </summary>
    Public Function ExecuteCountQuery(ByVal CmdText As String) As Integer
        Dim Count As Integer = 0
        Try
            Dim CountRes As Object = ExecuteSingleItemQuery(CmdText)
            If CountRes IsNot Nothing Then
                Try
                    Count = CInt(CountRes)
                Catch ex As Exception
                    Count = 0
                End Try
            Else
                Count = 0
            End If
        Catch e As Exception
            LogException(e, CmdText)
        End Try
        Return Count
    End Function

    ''' <summary>
    ''' Builds a quoted SQL literal for statement text. The value is truncated before escaping, so
    ''' "O'Brien" with MaxLength 3 becomes O'B and then 'O''B', longer than MaxLength in characters
    ''' but three once stored.
    ''' </summary>
    Public Shared Function AsValueString(ByVal StrVal As String, ByVal MaxLength As Integer, ByVal AllowNulls As Boolean) As String
        Dim ValueString As String = "''"
        If StrVal IsNot Nothing Then
            If StrVal.Length > MaxLength Then
                StrVal = StrVal.Substring(0, MaxLength)
            End If
            ' Backslashes are doubled and single quotes doubled so the value cannot end the
            ' literal early.
            StrVal = StrVal.Replace("\", "\\").Replace("'", "''")
            ValueString = "'" & StrVal & "'"
        Else
            ' With nulls disallowed a missing string becomes an empty literal rather than NULL.
            If AllowNulls Then
                ValueString = "NULL"
            Else
                ValueString = "''"
            End If
        End If
        Return ValueString
    End Function
    Public Shared Function AsValueString(ByVal CharVal As Char, ByVal AllowNulls As Boolean) As String
        Dim ValueString As String = "''"
        ' Comparing a Char with Nothing tests for Chr(0), so a NUL character is treated as a
        ' missing value.
        If CharVal <> Nothing Then
            ValueString = "'" & CStr(CharVal).Replace("\", "\\").Replace("'", "''") & "'"
        Else
            If AllowNulls Then
                ValueString = "NULL"
            Else
                ValueString = "''"
            End If
        End If
        Return ValueString
    End Function
    Public Shared Function AsValueString(ByVal BoolVal As Boolean) As String
        ' Booleans are written as the numbers 1 and 0 rather than as words.
        Return CStr(IIf(BoolVal, 1, 0))
    End Function
    Public Shared Function AsValueString(ByVal IntVal As Integer) As String
        Return IntVal.ToString()
    End Function
    Public Shared Function AsValueString(ByVal LongVal As Long) As String
        Return LongVal.ToString
    End Function
    Public Shared Function AsValueString(ByVal UIntVal As UInteger) As String
        Return UIntVal.ToString
    End Function
    Public Shared Function AsValueString(ByVal ULongVal As ULong) As String
        Return ULongVal.ToString
    End Function
    ''' <summary>
    ''' A DateTime cannot be null, so Nothing here means DateTime.MinValue; it becomes NULL only
    ''' when AllowNull is True and is otherwise formatted with DateFmt like any other date.
    ''' </summary>
    Public Shared Function AsValueString(ByVal DateTimeVal As DateTime, Optional ByVal DateFmt As String = FULL_DATETIME_FORMAT, Optional ByVal AllowNull As Boolean = False) As String
        If AllowNull Then
            If DateTimeVal = Nothing Then
                Return "NULL"
            End If
        End If
        Return "'" & DateTimeVal.ToString(DateFmt) & "'"
    End Function


    ''' <summary>
    ''' Maps a database null to the caller's default; any other value goes through CStr, which
    ''' throws if it cannot convert.
    ''' </summary>
    Public Shared Function GetStringValue(ByVal Item As Object, ByVal NULLValue As String) As String
        If IsDBNull(Item) Then
            Return NULLValue
        Else
            Return CStr(Item)
        End If
    End Function
    Public Shared Function GetIntegerValue(ByVal Item As Object, ByVal NULLValue As Integer) As Integer
        If IsDBNull(Item) Then
            Return NULLValue
        Else
            Return CInt(Item)
        End If
    End Function

    ''' <summary>
    ''' ODBC exceptions log the error count and then each error in the collection at ERROR level,
    ''' followed by the command text at DEBUG level when one was given. Any other exception logs
    ''' only its message at CRITICAL level and leaves the command out.
    ''' </summary>
    Public Sub LogException(ByVal Ex As Exception, ByVal CmdText As String)
        Dim OdbcEx As OdbcException = TryCast(Ex, OdbcException)
        If OdbcEx IsNot Nothing Then
            ' GetCurrentMethod runs inside this method, so the name passed is LogException, not
            ' the caller's name.
            Logger.WriteToLog(Logger.LogLevel.ERROR, "Odbc Exception was raised attempting to query for {0} Odbc Exception was {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, OdbcEx.Errors.Count)
            Dim count As Integer = 0
            For Each err As OdbcError In OdbcEx.Errors
                Logger.WriteToLog(Logger.LogLevel.ERROR, "Error {1}: {2} at state {4}", System.Reflection.MethodBase.GetCurrentMethod().Name, count, err.Message, err.NativeError, err.SQLState)
                count += 1
            Next
            If CmdText IsNot Nothing Then
                Logger.WriteToLog(Logger.LogLevel.DEBUG, "ODBC Command Executed: {0}", CmdText)
            End If
        Else
            Logger.WriteToLog(Logger.LogLevel.CRITICAL, "Error attempting to query for {0} Exception was {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, Ex.Message)
        End If
    End Sub

End Class
End Namespace
