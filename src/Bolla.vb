''' <summary>
''' Extends BollaGenerica with plain fields for order, item, unit, quantity, customer and
''' already-used quantity.
''' </summary>
Friend Class Bolla
    Inherits BollaGenerica

    Friend OrderID As String
    Friend ItemCode As String
    Friend ItemDescription As String
    Friend UM As String
    Friend Quantity As Double
    Friend CustomerCode As String
    Friend CustomerDescription As String
    Friend AlreadyUsedQuantity As Double

End Class
