' Thin stand-in for the card "MiveViaUSB v1.0", whose driver and protocol the tree does not hold.
' It reports the card as not found (see CardStandIn_NotFound).
Public Class MiveViaCard_v10
    Inherits CardStandIn_NotFound

    Public Sub New()
        MyBase.New(CardIo.TCardTypes.stMiveViaUSBCard_v10, "MiveViaUSBCard v1.0")
    End Sub

End Class
