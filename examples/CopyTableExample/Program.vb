Imports System.Data.Odbc
Imports System.IO
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports RenleTro.Data
Imports RenleTro.Windows.Forms

''' <summary>
''' Counts the rows of an ODBC table, copies the table with RenleTro.Data.CopyTable into a table of
''' the same name in a SQLite file (created when missing), and reports the result.
''' Usage: CopyTableExample.exe "ODBC connection string" [table, default items] [target .sqlite file]
''' The target is SQLite because CopyTable's INSERT uses [T] and @name parameters, which ODBC to
''' MariaDB does not accept.
''' </summary>
Module Program
    ''' <summary>ODBCConnectionManager is MustInherit; this subclass adds nothing.</summary>
    Private Class Database
        Inherits ODBCConnectionManager
    End Class

    Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("usage: CopyTableExample.exe ""<ODBC connection string>"" [table] [target.sqlite]")
            Return 2
        End If
        Dim table As String = If(args.Length > 1, args(1), "items")
        Dim target As String = If(args.Length > 2, args(2), Path.Combine(Path.GetTempPath(), table & ".sqlite"))

        Dim db As New Database()
        db.OpenDatabase(args(0))
        If Not db.IsOpen Then
            Console.WriteLine("Cannot open the ODBC connection; see " & RenleTro.Logger.LogFile)
            Return 1
        End If
        Console.WriteLine("{0} has {1} rows", table, db.ExecuteCountQuery("SELECT COUNT(*) FROM " & table))
        db.CloseDatabase()

        Dim source As New OdbcConnection(args(0))
        Dim copy As New SqliteConnection("Data Source=" & target & ";")
        Dim ok As Boolean
        Try
            CreateLike(source, copy, table)
            ok = CopyTable(source, copy, table)
        Catch ex As Common.DbException   ' no such table, say: logged and reported as a failed copy
            RenleTro.Logger.NLog(RenleTro.Logger.LogLevel.Error, "CopyTableExample", ex)
        End Try
        Dim message As String = If(ok, String.Format("Copied {0} into {1}: {2} rows", table, target, CountRows(copy, table)),
                                       "The copy failed; see " & RenleTro.Logger.LogFile)
        Console.WriteLine(message)
        If Not String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) Then
            BigMessageBox.Show(message, "CopyTableExample", MessageBoxButtons.OK, If(ok, MessageBoxIcon.Information, MessageBoxIcon.Error))
        End If
        Return If(ok, 0, 1)
    End Function

    ''' <summary>Creates the table in the target when missing, with the source's column names.</summary>
    Private Sub CreateLike(ByVal Source As IDbConnection, ByVal Target As IDbConnection, ByVal Table As String)
        Dim columns As New List(Of String)
        Source.Open()
        Using cmd As IDbCommand = Source.CreateCommand()
            cmd.CommandText = "SELECT * FROM " & Table & " WHERE 1=0"
            Using r As IDataReader = cmd.ExecuteReader()
                For Each row As DataRow In r.GetSchemaTable().Rows
                    Dim t As Type = CType(row("DataType"), Type)
                    Dim sqlType As String = If(t Is GetType(Date), "DATETIME", If(t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Short), "INTEGER", If(t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Decimal), "REAL", "TEXT")))
                    columns.Add(row("ColumnName").ToString() & " " & sqlType)
                Next
            End Using
        End Using
        Source.Close()
        Target.Open()
        Using cmd As IDbCommand = Target.CreateCommand()
            cmd.CommandText = String.Format("CREATE TABLE IF NOT EXISTS [{0}] ({1})", Table, String.Join(", ", columns))
            cmd.ExecuteNonQuery()
        End Using
        Target.Close()
    End Sub

    Private Function CountRows(ByVal Connection As IDbConnection, ByVal Table As String) As Long
        Connection.Open()
        Try
            Using cmd As IDbCommand = Connection.CreateCommand()
                cmd.CommandText = "SELECT COUNT(*) FROM [" & Table & "]"
                Return CLng(cmd.ExecuteScalar())
            End Using
        Finally
            Connection.Close()
        End Try
    End Function
End Module
