Imports System.Runtime.CompilerServices

Public Module String_Functions
    ''' <summary>
    ''' Doubles every single quote so the text can stand inside a quoted SQL literal:
    ''' "O'Brien" gives "O''Brien". Nothing gives an empty string.
    ''' </summary>
    <Extension()>
    Public Function InsertQuote(ByVal Text As String) As String
        If Text Is Nothing Then Return ""
        Return Text.Replace("'", "''")
    End Function
End Module
