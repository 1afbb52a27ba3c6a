Namespace App.Singletons
' The colours, pictures and cursor that the forms' designers take from one-value holders.

Friend Module FormColorHolder
    Function GetValue() As Color
        Return Color.White
    End Function
End Module

''' <summary>The footer (database error) label: red.</summary>
Friend Module FooterColorHolder
    Function GetValue() As Color
        Return Color.Red
    End Function
End Module

''' <summary>Reader status title on the main window.</summary>
Friend Module SingletonHolder1232
    Function GetValue() As Color
        Return Color.Navy
    End Function
End Module

Friend Module SingletonHolder082
    Function GetValue() As Color
        Return Color.DarkBlue
    End Function
End Module

Friend Module SingletonHolder032
    Function GetValue() As Color
        Return Color.DimGray
    End Function
End Module

''' <summary>Background of the four area pictures.</summary>
Friend Module SingletonHolder53
    Function GetValue() As Color
        Return Color.White
    End Function
End Module

''' <summary>Start and stop buttons.</summary>
Friend Module SingletonHolder084
    Function GetValue() As Color
        Return Color.WhiteSmoke
    End Function
End Module

Friend Module SingletonHolder012
    Function GetValue() As Color
        Return Color.Black
    End Function
End Module

Friend Module CursorHolder
    Function GetValue() As System.Windows.Forms.Cursor
        Return System.Windows.Forms.Cursors.Hand
    End Function
End Module

' Area 1 (antenna 1): inventory.
Friend Module SingletonHolder1063
    Function GetValue() As Image
        Return ImageResources.Inventory
    End Function
End Module

Friend Module SingletonHolder24
    Function GetValue() As Image
        Return ImageResources.InventoryFLAG
    End Function
End Module

' Area 2 (antenna 2): process control.
Friend Module SingletonHolder0712
    Function GetValue() As Image
        Return ImageResources.ProcessControl
    End Function
End Module

Friend Module SingletonHolder152
    Function GetValue() As Image
        Return ImageResources.ProcessControlFlag
    End Function
End Module

' Area 3 (antenna 3): quality control rework.
Friend Module SingletonHolder0982
    Function GetValue() As Image
        Return ImageResources.QualityControlRework
    End Function
End Module

Friend Module InstanceHolder13
    Function GetValue() As Image
        Return ImageResources.QualityControlReworkFLAG
    End Function
End Module

' Area 4 (antenna 4): outbound orders.
Friend Module SingletonHolder051
    Function GetValue() As Image
        Return ImageResources.OutboundOrder
    End Function
End Module

Friend Module SingletonHolder68
    Function GetValue() As Image
        Return ImageResources.OutboundOrderFLAG
    End Function
End Module

Friend Module SingletonHolder1252
    Function GetValue() As Image
        Return ImageResources.StartGreen
    End Function
End Module

Friend Module SingletonHolder0182
    Function GetValue() As Image
        Return ImageResources.StopRed
    End Function
End Module

Friend Module SingletonHolder043
    Function GetValue() As Image
        Return ImageResources.WoodTrackLogo
    End Function
End Module

' The reader setup dialog's status labels.
Friend Module SingletonHolder23
    Function Invoke() As Color
        Return Color.Transparent
    End Function
End Module

Friend Module Axle
    Function Invoke() As Color
        Return Color.Black
    End Function
End Module

Friend Module SingletonHolder143
    Function Invoke() As Color
        Return Color.Blue
    End Function
End Module

End Namespace
