''' <summary>
''' Extends BollaGenerica with a description, an integer status, and a list of Bolla objects that
''' starts empty.
''' </summary>
Friend Class BollaGruppo
    Inherits BollaGenerica

    Friend Descrizione As String
    Friend StatoBolla As Integer
    Friend BolleCollegate As New List(Of Bolla)

End Class
