' Stand-in for SQL Server Compact (System.Data.SqlServerCe): the few members the program calls, handing on to SQLite through Mono.Data.Sqlite.
Imports System.IO
Imports Mono.Data.Sqlite

''' <summary>Any failure of the database engine, carrying SQLite's message.</summary>
Public Class SqlCeException
    Inherits Exception

    Public Sub New(message As String, Optional inner As Exception = Nothing)
        MyBase.New(message, inner)
    End Sub
End Class

Public Class SqlCeConnection
    Implements IDisposable

    Private ReadOnly path As String
    Friend Inner As SqliteConnection

    ' Only the "Data Source" key is used; other keys are ignored.
    Public Sub New(connectionString As String)
        For Each part In connectionString.Split(";"c)
            Dim eq = part.IndexOf("="c)
            If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                path = part.Substring(eq + 1).Trim()
            End If
        Next
    End Sub

    Public ReadOnly Property State As Global.System.Data.ConnectionState
        Get
            If Inner Is Nothing Then Return Global.System.Data.ConnectionState.Closed
            Return Inner.State
        End Get
    End Property

    ' Like SQL CE, a missing file is an error (SQLite would create it).
    Public Sub Open()
        If path Is Nothing OrElse Not File.Exists(path) Then
            Throw New SqlCeException("The database file cannot be found. [ Data Source = " & path & " ]")
        End If
        Try
            Inner = New SqliteConnection("Data Source=" & path & ";Version=3")
            Inner.Open()
        Catch ex As SqliteException
            Inner = Nothing
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Sub

    Public Function CreateCommand() As SqlCeCommand
        Return New SqlCeCommand(Me)
    End Function

    Public Sub Close()
        If Inner IsNot Nothing Then Inner.Dispose()
        Inner = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class

Public Class SqlCeCommand
    Implements IDisposable

    Private ReadOnly connection As SqlCeConnection
    Public Property CommandText As String

    ''' <summary>
    ''' The constructor is Friend, so in this stub a command can only come from CreateCommand,
    ''' unlike SQL Server Compact, whose SqlCeCommand has public constructors.
    ''' </summary>
    Friend Sub New(connection As SqlCeConnection)
        Me.connection = connection
    End Sub

    Public Function ExecuteNonQuery() As Integer
        Try
            Using cmd As New SqliteCommand(CommandText, connection.Inner)
                Return cmd.ExecuteNonQuery()
            End Using
        Catch ex As SqliteException
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function

    Public Function ExecuteReader() As SqlCeDataReader
        Try
            Dim cmd As New SqliteCommand(CommandText, connection.Inner)
            Return New SqlCeDataReader(cmd, cmd.ExecuteReader())
        Catch ex As SqliteException
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Disposing a command does nothing in this stub, while SQL Server Compact's Dispose releases
    ''' the command's resources; here the SQLite commands are disposed by ExecuteNonQuery's Using
    ''' block or by the data reader's Close.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class SqlCeDataReader
    Implements IDisposable

    Private ReadOnly cmd As SqliteCommand
    Private ReadOnly inner As SqliteDataReader

    Friend Sub New(cmd As SqliteCommand, inner As SqliteDataReader)
        Me.cmd = cmd
        Me.inner = inner
    End Sub

    Public Function Read() As Boolean
        Try
            Return inner.Read()
        Catch ex As SqliteException
            Throw New SqlCeException(ex.Message, ex)
        End Try
    End Function

    ' NULL comes back as DBNull.Value, BLOBs as Byte().
    Default Public ReadOnly Property Item(name As String) As Object
        Get
            Return GetValue(inner.GetOrdinal(name))
        End Get
    End Property

    Public Function GetValue(i As Integer) As Object
        Return inner.GetValue(i)
    End Function

    Public Sub Close()
        inner.Close()
        cmd.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class
