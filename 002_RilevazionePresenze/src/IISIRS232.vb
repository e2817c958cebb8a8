''' <summary>
''' Receives a Hashtable of data tagged with its source device kind, and exposes BlinkPannello.
''' </summary>
Public Interface IISIRS232
    Sub DataReceived(ByVal tracce As Collections.Hashtable, ByVal device As IISIRS232.enDevices)

    Enum enDevices
        Badge
        Barcode
        Unknown
    End Enum

    Sub BlinkPannello()
End Interface
