' Thin stand-in for the card "MiveViaUSB v0.9", whose driver and protocol the tree does not hold.
' It reports the card as not found (see CardStandIn_NotFound).
Public Class MiveViaCard_v09
    Inherits CardStandIn_NotFound

    Public Sub New()
        MyBase.New(CardIo.TCardTypes.stMiveViaUSBCard_v09, "MiveViaUSBCard v0.9")
    End Sub

End Class
