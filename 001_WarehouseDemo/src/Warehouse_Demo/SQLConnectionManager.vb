' Manages one SQL Server Compact connection, held in a protected field and reached only through
' derived classes, since the constructor is protected. OpenDatabase replaces any earlier
' connection and CloseDatabase disposes it. The query methods all lock on that field and run
' against it, so a successful open must come before any query. ExecuteCountQuery builds on
' ExecuteSingleItemQuery and turns its single value into an integer. Errors are caught and passed
' to Logger and ASSERT.Error, after which callers get 0 or Nothing.
Option Explicit On
Option Strict On
Imports RenleTro
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions
Imports RenleTro.String_Functions

Namespace Warehouse_Demo
Public Class SQLConnectionManager

  ''' <summary>
  ''' The date and time are joined by a literal T, and fractional seconds are given to three digits.
  ''' </summary>
  Public Const FULL_DATETIME_FORMAT As String = "yyyy-MM-ddTHH:mm:ss.fff"

  ''' <summary>
  ''' This is Nothing before the first successful open, after CloseDatabase and after a failed open.
  ''' Every query method locks on it, so none may run while it is Nothing.
  ''' </summary>
  Protected mSqlConnection As SqlCeConnection

  Protected Sub New()

  End Sub

  Public ReadOnly Property IsOpen As Boolean
    Get
      ' This is True only when a connection exists and its State is exactly Open. A closed, broken
      ' or connecting connection reads as False.
      Return If(mSqlConnection Is Nothing OrElse mSqlConnection.State <> ConnectionState.Open, False, True)
    End Get
  End Property


  Public Sub OpenDatabase(ConnectString As String)
    ' The earlier connection is disposed before the new one is made, so reopening does not leave
    ' the previous database file held.
    If mSqlConnection IsNot Nothing Then
      mSqlConnection.Dispose()
      mSqlConnection = Nothing
    End If
    ' The string is wrapped in semicolons, so "Data Source=a.sdf" is passed as ";Data
    ' Source=a.sdf;".
    ConnectString = ";" & ConnectString & ";"

    Try
      mSqlConnection = New SqlCeConnection(ConnectString)
      mSqlConnection.Open()
    Catch ex As Exception
      ' Clearing the field makes IsOpen report False after a failed open.
      mSqlConnection = Nothing
      Logger.Log(Logger.LogLevel.Error, "Error opening DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
      ASSERT.Error
    End Try
  End Sub

  ''' <summary>
  ''' Close the Internal Database Connection to release the Database file
  ''' </summary>
  ''' <remarks>YOU MUST CALL THIS AT THE END OF THE APPLICATION</remarks>
  Public Sub CloseDatabase()
    If mSqlConnection IsNot Nothing Then
      mSqlConnection.Dispose()
      mSqlConnection = Nothing
    End If
  End Sub

  Public Function ExecuteNonQuery(CmdText As String) As Integer
    Dim retval As Integer = 0
    ' Locking the shared connection keeps commands from several threads from running on it at
    ' once.
    SyncLock mSqlConnection
      Try
        Dim tempCommand As SqlCeCommand = mSqlConnection.CreateCommand()
        tempCommand.CommandText = CmdText
        retval = tempCommand.ExecuteNonQuery()
      Catch ex As SqlCeException
        Logger.Log(Logger.LogLevel.Error, "Error fetching Data from DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        ' On a SqlCeException the same command is retried once, after a random pause of 100 to 499
        ' milliseconds, because Random.Next excludes its upper bound.
        System.Threading.Thread.Sleep(New Random().Next(100, 500))
        Try
          Dim tempCommand As SqlCeCommand = mSqlConnection.CreateCommand()
          tempCommand.CommandText = CmdText
          retval = tempCommand.ExecuteNonQuery()
        Catch ex2 As SqlCeException
          Logger.Log(Logger.LogLevel.Error, "Error fetching Data from DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex2.Message)
          ASSERT.Error
        Catch ex3 As Exception
          Logger.Log(Logger.LogLevel.Error, "Error fetching Data from DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex3.Message)
          ASSERT.Error
        End Try
        ' This is reached after the retry whether or not the retry succeeded. If it did succeed,
        ' retval holds the retry's row count.
        ASSERT.Error
      Catch ex As Exception
        Logger.Log(Logger.LogLevel.Error, "Error opening DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        ASSERT.Error
      End Try
    End SyncLock
    Return retval
  End Function

  ''' <summary>
  ''' Returns the first column of the first row. It returns Nothing when the query yields no rows or
  ''' raises an error.
  ''' </summary>
  Public Function ExecuteSingleItemQuery(CmdText As String) As Object
    Dim retval As Object = Nothing

    SyncLock mSqlConnection
      Try
        Dim tempCommand As SqlCeCommand = mSqlConnection.CreateCommand()
        tempCommand.CommandText = CmdText
        Dim tempReader As SqlCeDataReader = tempCommand.ExecuteReader()
        Try
          If tempReader.Read Then
            Try
              ' A NULL column comes back as DBNull.Value, not as Nothing.
              retval = tempReader.GetValue(0)
            Catch ex As Exception
              retval = Nothing
              Logger.Log(Logger.LogLevel.Error, "Error fetching Data from DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
              ASSERT.Error
            End Try
          End If
        Catch ex As Exception
          Logger.Log(Logger.LogLevel.Error, "Error fetching Data from DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
          ASSERT.Error
        Finally
          ' The reader and its command are disposed even when reading fails.
          tempReader.Dispose()
          tempCommand.Dispose()
        End Try
      Catch ex As SqlCeException
        Logger.Log(Logger.LogLevel.Error, "Error fetching Data from DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        ASSERT.Error
      Catch ex As Exception
        Logger.Log(Logger.LogLevel.Error, "Error fetching Data from DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
        ASSERT.Error
      End Try
    End SyncLock

    Return retval
  End Function

  Public Function ExecuteCountQuery(CmdText As String) As Integer
    Dim retval As Object
    Try
      retval = ExecuteSingleItemQuery(CmdText)
      If retval IsNot Nothing Then
        Try
          ' A COUNT(*) of 5 returns 5. A DBNull value, or a number outside the Integer range,
          ' fails the conversion and gives 0 instead.
          Return CInt(retval)
        Catch ex As Exception
          Return 0
        End Try
      Else
        Return 0
      End If
    Catch ex As Exception
      Logger.Log(Logger.LogLevel.Error, "Error fetching Data from DB: ({1}) from {0}", System.Reflection.MethodBase.GetCurrentMethod().Name, ex.Message)
      ASSERT.Error
    End Try

    Return 0
  End Function


#Region "Helpers"

  Shared Function SetSQLConnectTimeout(SQLConnectString As String, ConnectionTimeout As Integer) As String
    Try

      '(Note SQL connection should be a string of parameters seperated by semicolons ";" 

      'Get rid of the Time out entry of '; Connect Timeout = xxxx ;'
      Dim ConnectTimeoutString As String = "; Connect Timeout = " & ConnectionTimeout.ToString()

      ' With a timeout of 60, "Data Source=a.sdf; Connect Timeout =30;" becomes "Data
      ' Source=a.sdf; Connect Timeout = 60;".
      If Regex.Match(SQLConnectString, "; *Connect *Timeout *=[0-9]*;", RegexOptions.IgnoreCase).Success Then
        Return Regex.Replace(SQLConnectString, "; *Connect *Timeout *=[0-9]*;", ConnectTimeoutString & ";", RegexOptions.IgnoreCase)
      Else
        ' With a timeout of 60, "Data Source=a.sdf" and this function's own "Data Source=a.sdf;
        ' Connect Timeout = 30" both become "Data Source=a.sdf;; Connect Timeout = 60".
        Return Regex.Replace(SQLConnectString, "; Connect Timeout = [0-9]*", "", RegexOptions.IgnoreCase) & ";" & ConnectTimeoutString
      End If

    Catch ex As Exception
      ' If anything fails, the input string is returned unchanged.
      Return SQLConnectString
    End Try
  End Function


#End Region


End Class

End Namespace
