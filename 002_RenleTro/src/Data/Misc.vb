' Data helpers that rewrite the connect timeout in a connection string, copy the rows of a source
' query into a destination table, and close connections. CopyTable opens both connections when
' they are closed and builds a parameterised INSERT from the source reader's schema. It deletes
' the destination rows and inserts every source row inside one destination transaction. Its
' Finally block closes both connections through CloseConnection, so callers get them back closed
' even if they passed them in open.
Imports System.Data.SqlServerCe
Imports System.Text.RegularExpressions
Imports RenleTro.Logger
Imports RenleTro.Misc

Namespace Data
Public Module Misc

    ''' <summary>
    ''' For example, "Server=x;Connect Timeout=5" with 30 gives "Server=x;Connect Timeout=30", and
    ''' "Server=x;" gives "Server=x;Connect Timeout=30". Any exception returns the input unchanged.
    ''' </summary>
    Public Function SetSqlConnectTimeout(SqlConnectionString As String, ConnectionTimeout As Integer) As String
        Try
            Dim TimeOutString As String = "Connect Timeout=" & ConnectionTimeout.ToString()
            ' The match ignores case, and the digits may be absent, so "connect timeout=" is also
            ' replaced.
            If Regex.IsMatch(SqlConnectionString, "Connect Timeout\s*=\s*[0-9]*", RegexOptions.IgnoreCase) Then
                Return Regex.Replace(SqlConnectionString, "Connect Timeout\s*=\s*[0-9]*", TimeOutString, RegexOptions.IgnoreCase)
            Else
                ' Dropping a trailing semicolon and any whitespace first leaves exactly one
                ' separator before the appended setting.
                Return Regex.Replace(SqlConnectionString, ";\s*$", "") & ";" & TimeOutString
            End If
        Catch ex As Exception
            Return SqlConnectionString
        End Try
    End Function


    Public Function CopyTable(Source As IDbConnection, Destination As IDbConnection, TableName As String) As Boolean
        ' Copies every column of the table into a destination table with the same name.
        Return CopyTable(Source, "SELECT * FROM " & TableName, Destination, TableName)
    End Function


    Public Function CopyTable(Source As IDbConnection, SourceSql As String, Destination As IDbConnection, DstTableName As String) As Boolean
        Try
            If Source.State = ConnectionState.Closed Then Source.Open()
            If Destination.State = ConnectionState.Closed Then Destination.Open()

            '-- create the source sql command
            Dim SourceCmd As IDbCommand = Source.CreateCommand()
            SourceCmd.CommandText = SourceSql

            Dim SrcReader As IDataReader = SourceCmd.ExecuteReader
            Dim DestinationCmd As IDbCommand = Destination.CreateCommand()
            Dim DestinationSql As List(Of String) = New List(Of String)()
            Dim DestinationColumns As List(Of String) = New List(Of String)()

            '-- Get the schema
            Dim Schema As DataTable = SrcReader.GetSchemaTable()

            ' Each schema row adds one parameter named "@" plus the column name, and the two lists
            ' grow in step. The INSERT column list and value list therefore line up, and source
            ' column names must also exist in the destination.
            For Each r As DataRow In Schema.Rows
                Dim ColName As String = CStr(r("ColumnName"))
                Dim ParamName As String = "@" & ColName
                Dim param As IDbDataParameter = DestinationCmd.CreateParameter()
                param.SourceColumn = ColName
                param.ParameterName = ParamName
                If r("DataType") Is GetType(Date) Then
                    param.DbType = DbType.DateTime
                End If

                ' Only an integer key is bound as Int32; a text or date key keeps its own type.
                If CStr(r("IsKey")) = "True" AndAlso r("DataType") Is GetType(Integer) Then
                    param.DbType = DbType.Int32
                End If
                DestinationCmd.Parameters.Add(param)

                DestinationSql.Add(ColName)
                DestinationColumns.Add(ParamName)
            Next

            ' The delete and all inserts share this transaction, so a failed insert rolls back and
            ' the deleted rows return.
            Dim Tx As IDbTransaction = Destination.BeginTransaction
            Try
                Dim DestinationInsertCmd As IDbCommand = Destination.CreateCommand()
                DestinationInsertCmd.Connection = Destination
                DestinationInsertCmd.Transaction = Tx
                DestinationInsertCmd.CommandText = "DELETE FROM " & DstTableName
                DestinationInsertCmd.ExecuteNonQuery()

                '-- fill the destination command
                DestinationCmd.Connection = Destination
                DestinationCmd.Transaction = Tx

                DestinationCmd.CommandText = String.Format("INSERT INTO [{0}] ({1}) VALUES ({2})", DstTableName, String.Join(",", DestinationSql.ToArray()), String.Join(",", DestinationColumns.ToArray()))

                ' The same command and parameters are reused for every row, with each value read
                ' from the reader by the parameter's SourceColumn.
                While SrcReader.Read
                    For Each p As IDbDataParameter In DestinationCmd.Parameters
                        Dim Value As Object = SrcReader(p.SourceColumn)
                        If (p.DbType = DbType.DateTime) Then
                            If Not IsDBNull(Value) Then
                                Dim d As Date = CDate(Value)
                                ' Only for DateTime parameters: a 1970 date is stored as null,
                                ' while 1971-01-01 is kept.
                                If d.Year < 1971 Then
                                    Value = DBNull.Value
                                End If
                            End If
                        End If
                        p.Value = Value
                    Next
                    DestinationCmd.ExecuteNonQuery()
                End While

                Tx.Commit()
                ' Finally still runs after this return and closes both connections.
                Return True
            Catch ex As Exception
                ' A failed rollback is logged on its own, and execution then falls through to
                ' return False.
                NLog(LogLevel.Critical, "CopyTable", ex)
                Try
                    Tx.Rollback()
                Catch eex As Exception
                    NLog(LogLevel.Critical, "CopyTable", eex)
                End Try
            End Try

        Catch ex As Exception
            ' Catches failures before the transaction exists, such as opening, reading the schema
            ' or starting the transaction.
            NLog(LogLevel.Critical, "CopyTable", ex)
        Finally
            CloseConnection(Destination)
            CloseConnection(Source)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Closes the connection when it is not already closed; a failure to close is logged.
    ''' </summary>
    Public Sub CloseConnection(Connection As IDbConnection)
        Try
            ' Nothing is accepted and ignored.
            If Connection IsNot Nothing AndAlso Connection.State <> ConnectionState.Closed Then Connection.Close()
        Catch ex As Exception
            NLog(LogLevel.Error, "CloseConnection", ex)
        End Try
    End Sub

End Module
End Namespace
