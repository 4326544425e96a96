' Looks up a badge in TABELLADIPENDENTI and, if a row matches, returns a read-only Operator
' holding the row's CODICE, the badge as passed in, and NOME and COGNOME joined by a space. The
' constructor is private, so ValidateOperator is the only way to get an instance. It opens its own
' connection from Settings.ConnectionString, so settings must be loaded first. An unknown badge
' and any database or cast error both give Nothing.
Imports System.Data.SqlClient

Friend Class [Operator]
    Private _code As String
    Private _badge As String
    Private _description As String

    Private Sub New(ByVal code As String, ByVal operatorBadge As String, ByVal operatorDescription As String)
        _code = code
        _badge = operatorBadge
        _description = operatorDescription
    End Sub

    Friend Shared Function ValidateOperator(ByVal operatorBadge As String) As [Operator]
        Dim sqlConnection As SqlConnection = Nothing
        Dim sqlCommand As SqlCommand = Nothing
        Dim sqlDataReader As SqlDataReader = Nothing

        Dim query As String = Nothing
        Dim sqlParameterNumeroBadge As SqlParameter = Nothing

        Try
            sqlConnection = New SqlConnection(Settings.ConnectionString)

            sqlConnection.Open()

            query = "SELECT CODICE,NOME+' '+COGNOME AS DESCRIPTION FROM TABELLADIPENDENTI WHERE NUMEROBADGE=@NumeroBadge"
            sqlCommand = New SqlCommand(query, sqlConnection)
            sqlCommand.CommandType = CommandType.Text

            ' The badge goes in as a VarChar(25) parameter, not as text joined into the query.
            sqlParameterNumeroBadge = New SqlParameter("@NumeroBadge", SqlDbType.VarChar, 25, "NUMEROBADGE")
            sqlParameterNumeroBadge.Value = operatorBadge
            sqlCommand.Parameters.Add(sqlParameterNumeroBadge)

            ' CloseConnection closes the connection when the reader closes, but the Finally block
            ' disposes the connection anyway.
            sqlDataReader = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first matching row is used; any other rows with the same badge are ignored.
            If sqlDataReader.Read Then
                ' A NULL in CODICE or DESCRIPTION makes CType throw, and the Catch below turns
                ' that into Nothing. DESCRIPTION is NULL if either name part is NULL.
                Return New [Operator]( _
                    CType(sqlDataReader.Item("CODICE"), String), _
                    operatorBadge, _
                    CType(sqlDataReader.Item("DESCRIPTION"), String))
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Callers cannot tell an unknown badge from a failed connection, since both return
            ' Nothing.
            Return Nothing
        Finally
            ' The Finally block runs after either Return, so the connection is released on every
            ' path.
            If Not sqlConnection Is Nothing Then
                sqlConnection.Dispose()
                sqlConnection = Nothing
            End If

            query = Nothing

            If Not sqlCommand Is Nothing Then
                sqlCommand.Dispose()
                sqlCommand = Nothing
            End If

            sqlParameterNumeroBadge = Nothing
            sqlDataReader = Nothing
        End Try
    End Function

    Friend ReadOnly Property Code() As String
        Get
            Return _code
        End Get
    End Property

    Friend ReadOnly Property Badge() As String
        Get
            Return _badge
        End Get
    End Property

    Friend ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

End Class
