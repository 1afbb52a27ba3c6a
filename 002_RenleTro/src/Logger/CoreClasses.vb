Namespace Logger

    Public Enum LogLevel
        ''' <summary>
        ''' None is 0, the default for an unset LogLevel; values follow declaration order, so
        ''' reordering members changes them.
        ''' </summary>
        None
        ''' <summary>
        ''' Fatal error or application crash.
        ''' </summary>
        Critical
        ''' <summary>
        ''' Recoverable error.
        ''' </summary>
        [Error]
        ''' <summary>
        ''' Noncritical problem.
        ''' </summary>
        Warning
        ''' <summary>
        ''' Information that highlights progress or application lifetime events.
        ''' </summary>
        Information
        ''' <summary>
        ''' Configuration details, the least severe level.
        ''' </summary>
        Configuration
        ''' <summary>
        ''' Diagnostic detail such as the text of an executed command.
        ''' </summary>
        Debug
    End Enum
End Namespace

<System.ComponentModel.Description("Type of keyboard to use")> _
<System.ComponentModel.Category("Keyboard Type")> _
Public Enum BoW
    Standard
    Alphabetical
    Kids
End Enum
