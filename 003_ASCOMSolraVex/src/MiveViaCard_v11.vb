' Thin stand-in for the card "MiveViaUSB v1.1", whose driver and protocol the tree does not hold.
' It reports the card as not found (see CardStandIn_NotFound).
Public Class MiveViaCard_v11
    Inherits CardStandIn_NotFound

    Public Sub New()
        MyBase.New(CardIo.TCardTypes.stMiveViaUSBCard_v11, "MiveViaUSBCard v1.1")
    End Sub

End Class
