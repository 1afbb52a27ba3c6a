Namespace App.Singletons
''' <summary>
''' Stands for the program's hidden string resource, which this build does not hold: every offset
''' gives an empty string. No text is put in place of the hidden strings, so the forms' labels,
''' buttons and menu items that take their text from here show none.
''' </summary>
Friend Module ResourceStrings
    Function ReadString(ByVal offset As Integer) As String
        Return String.Empty
    End Function
End Module
End Namespace
