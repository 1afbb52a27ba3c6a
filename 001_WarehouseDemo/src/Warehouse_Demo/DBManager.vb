Imports System.Data.SqlServerCe
Imports System.IO
Imports RenleTro.Logger

Namespace Warehouse_Demo
Public Class DBManager
    Inherits SQLConnectionManager

    Private lock_instance As Object
    Private mySqlDataReader As SqlCeDataReader
    Private mStreamWriter As StreamWriter
    ''' <summary>
    ''' The single shared instance is built once, when the class is first used. Because the
    ''' constructor is Protected, callers reach it only through GetInstance, so every method here
    ''' works on the same inherited connection.
    ''' </summary>
    Private Shared instance As New DBManager()

    Protected Sub New()
        lock_instance = New Object()
    End Sub

    Public Shared Function GetInstance() As DBManager
        Return instance
    End Function

    Public Function AddAssociation(ByVal NewTagAssociation As TagAssociation) As Boolean
        Try
            ' The UID goes through MakeQuoteSafe so that an apostrophe cannot end the SQL literal
            ' early: a UID of A'1 is written into the statement as A''1.
            Dim sql As String = String.Format(SQLQueries.TagAssociation.Insert, MakeQuoteSafe(NewTagAssociation.TagUID), NewTagAssociation.Description.InsertQuote())
            Dim mySqlCommand = mSqlConnection.CreateCommand()
            mySqlCommand.CommandText = sql

            ' Returns True only when at least one row was affected. Any exception is logged and
            ' the method falls through to False, so callers cannot tell a failure from zero
            ' affected rows.
            Return ExecuteNonQuery(sql) > 0
        Catch ex As Exception
            Logger.Log(LogLevel.Error, "Error adding tag association: " & ex.Message)
        End Try

        Return False
    End Function

    Public Function UpdateTagAssociation(ByVal ChangedTagAssociation As TagAssociation) As Boolean
        Try
            Dim sql As String = String.Format(SQLQueries.TagAssociation.Update, MakeQuoteSafe(ChangedTagAssociation.TagUID), ChangedTagAssociation.Description.InsertQuote())

            ' As in AddAssociation, False covers both the case where no row was affected and the
            ' case where an exception was logged.
            Return ExecuteNonQuery(sql) > 0
        Catch ex As Exception
            Logger.Log(LogLevel.Error, "Error updating tag association: " & ex.Message)
        End Try

        Return False
    End Function

    Public Function DeleteTagAssociation(ByVal TagUID As String) As Boolean
        Try
            ' A Nothing TagUID is turned by MakeQuoteSafe into the two-apostrophe text '' rather
            ' than raising an exception.
            Dim sql As String = String.Format(SQLQueries.TagAssociation.Delete, MakeQuoteSafe(TagUID))

            Return ExecuteNonQuery(sql) > 0
        Catch ex As Exception
            Logger.Log(LogLevel.Error, "Error deleting tag association: " & ex.Message)
        End Try

        Return False
    End Function

    Public Function InsertTag(ByVal TagAss As TagAssociation) As Boolean
        Dim tagAssActual As TagAssociation

        Try
            Dim sql As String = String.Format(SQLQueries.TagAssociation.SelectByUID, MakeQuoteSafe(TagAss.TagUID))

            ' Taking the lock on the shared connection stops other code that locks the same object
            ' from using the connection while this reader is open.
            SyncLock mSqlConnection
                Dim mySqlCommand = mSqlConnection.CreateCommand()
                mySqlCommand.CommandText = sql
                Dim mySqlDataReader = mySqlCommand.ExecuteReader()

                Try
                    ' The loop stops at the first row that fails to parse, because
                    ' ParseTagAssociationFromDataReader returns Nothing for such a row.
                    While mySqlDataReader.Read()
                        tagAssActual = ParseTagAssociationFromDataReader(mySqlDataReader)

                        If tagAssActual Is Nothing Then
                            Exit While
                        End If
                    End While
                Catch ex As Exception
                    Logger.Log(LogLevel.Error, "Error reading tag associations: " & ex.Message)
                Finally
                    ' Closing the reader and disposing the command here means both are released,
                    ' even when reading throws, before the lock is given up.
                    mySqlDataReader.Close()
                    mySqlCommand.Dispose()
                End Try
            End SyncLock
        Catch ex As Exception
            Logger.Log(LogLevel.Error, "Error reading tag association: " & ex.Message)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Never returns Nothing. If the query fails, the list is empty. If a row fails to parse, the
    ''' list holds the rows read before it, in the order the reader returned them.
    ''' </summary>
    Public Function GetTagAssociations() As List(Of TagAssociation)
        Dim tagAssActual As TagAssociation
        Dim ret = New List(Of TagAssociation)()

        Try
            SyncLock mSqlConnection
                Dim mySqlCommand = mSqlConnection.CreateCommand()
                mySqlCommand.CommandText = SQLQueries.TagAssociation.SelectAll
                Dim mySqlDataReader = mySqlCommand.ExecuteReader()

                Try
                    While mySqlDataReader.Read()
                        tagAssActual = ParseTagAssociationFromDataReader(mySqlDataReader)

                        If tagAssActual Is Nothing Then
                            Exit While
                        End If

                        ret.Add(tagAssActual)
                    End While
                Catch ex As Exception
                    Logger.Log(LogLevel.Error, "Error reading tag associations: " & ex.Message)
                Finally
                    mySqlDataReader.Close()
                    mySqlCommand.Dispose()
                End Try
            End SyncLock
        Catch ex As Exception
            Logger.Log(LogLevel.Error, "Error reading tag associations: " & ex.Message)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Reads the same rows as GetTagAssociations but keys them by TagUID, so the result is ordered
    ''' by UID under the default string comparer instead of in reader order.
    ''' </summary>
    Public Function GetTagAssociationList() As SortedList(Of String, TagAssociation)
        Dim tagAssActual As TagAssociation
        Dim sl = New SortedList(Of String, TagAssociation)()

        Try
            SyncLock mSqlConnection
                Dim mySqlCommand = mSqlConnection.CreateCommand()
                mySqlCommand.CommandText = SQLQueries.TagAssociation.SelectAll
                Dim mySqlDataReader = mySqlCommand.ExecuteReader()

                Try
                    While mySqlDataReader.Read()
                        tagAssActual = ParseTagAssociationFromDataReader(mySqlDataReader)

                        If tagAssActual Is Nothing Then
                            Exit While
                        End If

                        ' SortedList.Add throws on a duplicate UID. The inner Catch logs it and
                        ' the loop ends, so the earlier entries are kept and the later rows are
                        ' dropped.
                        sl.Add(tagAssActual.TagUID, tagAssActual)
                    End While
                Catch ex As Exception
                    Logger.Log(LogLevel.Error, "Error reading tag associations: " & ex.Message)
                Finally
                    mySqlDataReader.Close()
                    mySqlCommand.Dispose()
                End Try
            End SyncLock
        Catch ex As Exception
            Logger.Log(LogLevel.Error, "Error reading tag associations: " & ex.Message)
        End Try

        Return sl
    End Function

    ''' <summary>
    ''' Truncation happens before quotes are doubled, so the result can be longer than maxLength.
    ''' For example, "ab'c" with maxLength 3 becomes "ab'" and then "ab''", which is four
    ''' characters. The default of -1, or any value of zero or less, means no truncation.
    ''' </summary>
    Private Function MakeQuoteSafe(ByVal inStr As String, Optional ByVal maxLength As Integer = -1) As String
        If inStr IsNot Nothing Then
            If maxLength > 0 AndAlso inStr.Length > maxLength Then
                inStr = inStr.Substring(0, maxLength)
            End If

            If inStr.Contains("'"c) <> False Then
                Return inStr.Replace("'", "''")
            End If

            Return inStr
        End If

        ' Nothing maps to the quoted text '' and not to an empty string.
        Return "''"
    End Function

    ''' <summary>
    ''' Builds one TagAssociation from the reader's current row. DBNull text columns become "" and
    ''' DBNull image columns become Nothing. Any exception is logged and returns Nothing, and every
    ''' caller here treats Nothing as the end of the rows.
    ''' </summary>
    Private Function ParseTagAssociationFromDataReader(ByVal cur As SqlCeDataReader) As TagAssociation
        Dim ret = New TagAssociation()

        Try
            ' CStr throws on DBNull, so a row whose UID column is null makes the whole parse
            ' return Nothing.
            ret.TagUID = CStr(cur(SQLQueries.TagAssociation.FIELD_TAG_UID))

            If cur(SQLQueries.TagAssociation.FIELD_DESCRIPTION) IsNot DBNull.Value Then
                ret.Description = CStr(cur(SQLQueries.TagAssociation.FIELD_DESCRIPTION))
            Else
                ret.Description = ""
            End If

            If cur(SQLQueries.TagAssociation.FIELD_CARD_DESCRIPTION) IsNot DBNull.Value Then
                ret.CardDescription = CStr(cur(SQLQueries.TagAssociation.FIELD_CARD_DESCRIPTION))
            Else
                ret.CardDescription = ""
            End If

            If cur(SQLQueries.TagAssociation.FIELD_IMAGE) IsNot DBNull.Value Then
                Dim data As Byte() = DirectCast(cur(SQLQueries.TagAssociation.FIELD_IMAGE), Byte())

                ' The image reads from its stream for as long as it lives, so the stream stays open.
                ret.TagImage = Image.FromStream(New MemoryStream(data))
            Else
                ret.TagImage = Nothing
            End If

            If cur(SQLQueries.TagAssociation.FIELD_IMAGE_SELECTED) IsNot DBNull.Value Then
                ' The selected-state image is decoded in the same way as the normal image. Bytes
                ' that are not a valid image make Image.FromStream throw, which also turns the
                ' whole row into Nothing.
                Dim data As Byte() = DirectCast(cur(SQLQueries.TagAssociation.FIELD_IMAGE_SELECTED), Byte())

                ret.TagImageSelected = Image.FromStream(New MemoryStream(data))
            Else
                ret.TagImageSelected = Nothing
            End If
        Catch ex As Exception
            ret = Nothing
            Logger.Log(LogLevel.Error, "Error parsing tag association: " & ex.Message)
        End Try

        Return ret
    End Function

End Class
End Namespace
