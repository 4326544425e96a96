''' <summary>
''' Plain data holder pairing a code with a description, with no behavior.
''' </summary>
Friend Class Machine

    Friend Code As String
    Friend Description As String

End Class
