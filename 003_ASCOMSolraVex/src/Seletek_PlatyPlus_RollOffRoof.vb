' Thin stand-in for the card "Seletek PlatyPlus RollOffRoof", whose driver and protocol the tree
' does not hold. It reports the card as not found (see CardStandIn_NotFound).
Public Class Seletek_PlatyPlus_RollOffRoof
    Inherits CardStandIn_NotFound

    Public Sub New()
        MyBase.New(CardIo.TCardTypes.stSeletek_PlatyPlus_RollOffRoof, "Seletek PlatyPlus RollOffRoof")
    End Sub

End Class
