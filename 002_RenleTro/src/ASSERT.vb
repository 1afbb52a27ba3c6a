''' <summary>
''' Marks a path that should not be reached: breaks into an attached debugger, else writes the
''' calling method to the debug output.
''' </summary>
Public Module ASSERT
    Public Sub [Error]()
        If Debugger.IsAttached Then Debugger.Break()
        Debug.WriteLine("ASSERT.Error in " & New StackFrame(1).GetMethod().Name)
    End Sub
End Module
