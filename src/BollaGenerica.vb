''' <summary>
''' Base class holding the two integer identifiers that Bolla and BollaGruppo share.
''' </summary>
Friend Class BollaGenerica
    Friend AnnoBolla As Integer
    Friend NumeroBolla As Integer
End Class
