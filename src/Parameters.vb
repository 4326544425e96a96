' Caches rows of GARROTIX_PARAMETRITDA in a shared two-level dictionary, first by PAR_MODULO group
' and then by PAR_CODICE, and serves typed reads from it. LoadParameters fills the cache and must
' succeed before the getters return stored values; until then every getter returns the caller's
' default. Each getter finds its entry through FindParameter and throws if the stored type is not
' the one asked for. It then converts the stored text, returning the default when the entry is
' missing or the conversion fails.
Imports System.Data.SqlClient


Friend Class Parameters
    ''' <summary>
    ''' Group names are matched case-sensitively, but codes within a group ignore case. The
    ''' dictionary is shared and each load replaces what an earlier one read.
    ''' </summary>
    Private Shared _parameterGroups As New Dictionary(Of String, Dictionary(Of String, Parameters.Parameter))

    ''' <summary>
    ''' One loaded row. The value stays as text and is converted only when a typed getter asks for
    ''' it.
    ''' </summary>
    Private Class Parameter
        Friend Code As String = String.Empty
        Friend Description As String = String.Empty
        ''' <summary>
        ''' INT is the fallback. A PAR_TIPO other than INT, STRING or DATETIME leaves this value, so
        ''' such a row can only be read with GetINTParameterValue.
        ''' </summary>
        Friend Type As ParameterType = ParameterType.INT
        Friend Length As Integer = 0
        Friend Value As String = String.Empty

        ''' <summary>
        ''' Used by LoadParameters, which sets the fields one at a time from the reader.
        ''' </summary>
        Friend Sub New()

        End Sub

        Friend Sub New(ByVal code As String, ByVal description As String, ByVal type As Parameters.Parameter.ParameterType, ByVal length As Integer, ByVal value As String)
            Me.Code = code
            Me.Description = description
            Me.Type = type
            Me.Length = length
            Me.Value = value
        End Sub

        Friend Enum ParameterType
            [INT] = 1
            [STRING] = 2
            [DATETIME] = 3
        End Enum
    End Class

    ''' <summary>
    ''' Returns True only when every row was read and stored. Returns False when a row has an empty
    ''' value or when any exception occurs.
    ''' </summary>
    Friend Shared Function LoadParameters(ByVal connectionString As String) As Boolean
        Dim sqlConnection As SqlConnection = Nothing
        Dim sqlCommand As SqlCommand = Nothing
        Dim sqlDataReader As SqlDataReader = Nothing
        Dim param As Parameter
        Dim parameterGroupName As String
        Dim parameterGroup As Dictionary(Of String, Parameter)

        Try
            sqlConnection = New SqlConnection(connectionString)

            sqlConnection.Open()

            ' Columns are read by name below, so the order of columns in the table does not
            ' matter.
            sqlCommand = New SqlCommand("SELECT * FROM GARROTIX_PARAMETRITDA", sqlConnection)

            sqlDataReader = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)

            ' A new load replaces the groups of an earlier one.
            _parameterGroups.Clear()

            While sqlDataReader.Read
                ' Each group's inner dictionary is created on the first row with that name and
                ' reused for later rows of the same group.
                parameterGroupName = CType(sqlDataReader.Item("PAR_MODULO"), String)
                If Not _parameterGroups.ContainsKey(parameterGroupName) Then
                    ' Codes compare by the current culture ignoring case, so rows coded Timeout
                    ' and TIMEOUT in one group collide.
                    parameterGroup = New Dictionary(Of String, Parameter)(StringComparer.CurrentCultureIgnoreCase)
                    _parameterGroups.Add(parameterGroupName, parameterGroup)
                Else
                    parameterGroup = _parameterGroups(parameterGroupName)
                End If

                param = New Parameter
                param.Code = CType(sqlDataReader.Item("PAR_CODICE"), String)
                param.Description = CType(sqlDataReader.Item("PAR_DESC"), String)

                ' Load the type
                Select Case CType(sqlDataReader.Item("PAR_TIPO"), String).ToUpper
                    ' PAR_TIPO is upper-cased first, so int, Int and INT all select INT.
                    Case "INT"
                        param.Type = Parameter.ParameterType.INT
                    Case "STRING"
                        param.Type = Parameter.ParameterType.STRING
                    Case "DATETIME"
                        param.Type = Parameter.ParameterType.DATETIME
                End Select

                ' A NULL length or value makes CType throw, and the Catch then empties the whole
                ' cache.
                param.Length = CType(sqlDataReader.Item("PAR_LUNGH"), Integer)
                param.Value = CType(sqlDataReader.Item("PAR_VALORE"), String)

                ' A row whose PAR_VALORE is an empty string stops the load here and returns False.
                If param.Value Is Nothing OrElse param.Value Is DBNull.Value OrElse param.Value = String.Empty Then
                    Return False
                End If

                ' Add throws on a second row with the same code in a group, and the Catch then
                ' discards every group and returns False.
                parameterGroup.Add(param.Code, param)
            End While

            Return True
        Catch ex As Exception
            ' After any error, nothing from this load or an earlier one remains, so every getter
            ' falls back to its default.
            _parameterGroups.Clear()

            Return False
        Finally
            If Not sqlConnection Is Nothing Then
                sqlConnection.Dispose()
                sqlConnection = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the group or the code is absent. Callers treat that as "use the
    ''' default", not as an error.
    ''' </summary>
    Private Shared Function FindParameter(ByVal groupName As String, ByVal parameterName As String) As Parameter
        Dim parameterGroup As Dictionary(Of String, Parameter) = Nothing

        If Not _parameterGroups.ContainsKey(groupName) Then
            Return Nothing
        Else
            parameterGroup = _parameterGroups.Item(groupName)

            If Not parameterGroup.ContainsKey(parameterName) Then
                Return Nothing
            Else
                Return parameterGroup.Item(parameterName)
            End If
        End If
    End Function

    ''' <summary>
    ''' Example: a stored value of 42 returns 42. A value of abc, 3.5 or 9999999999 makes
    ''' Convert.ToInt32 throw, so the default is returned.
    ''' </summary>
    Friend Shared Function GetINTParameterValue(ByVal groupName As String, ByVal parameterName As String, Optional ByVal [default] As Integer = 0) As Integer
        Dim param As Parameter = Nothing
        Dim intValue As Integer

        param = FindParameter(groupName, parameterName)

        If param Is Nothing Then
            Return [default]
        Else
            ' A type mismatch throws instead of returning the default, unlike a missing entry or a
            ' bad value.
            If param.Type <> Parameter.ParameterType.INT Then
                Throw New Exception(String.Format("The parameter '{0}' is not defined of INT type", parameterName))
            Else
                Try
                    intValue = Convert.ToInt32(param.Value)

                    Return intValue
                Catch ex As Exception
                    Return [default]
                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the stored text unchanged. Loaded values are never empty, so an empty result means
    ''' the default was used.
    ''' </summary>
    Friend Shared Function GetSTRINGParameterValue(ByVal groupName As String, ByVal parameterName As String, Optional ByVal [default] As String = "") As String
        Dim param As Parameter = Nothing
        Dim stringValue As String

        param = FindParameter(groupName, parameterName)

        If param Is Nothing Then
            Return [default]
        Else
            If param.Type <> Parameter.ParameterType.STRING Then
                Throw New Exception(String.Format("The parameter '{0}' is not defined of STRING type", parameterName))
            Else
                Try
                    stringValue = param.Value

                    Return stringValue
                Catch ex As Exception
                    Return [default]
                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' The default of Nothing is DateTime.MinValue. Convert.ToDateTime parses with the current
    ''' culture, so the same text can read differently under other regional settings.
    ''' </summary>
    Friend Shared Function GetDATETIMEParameterValue(ByVal groupName As String, ByVal parameterName As String, Optional ByVal [default] As DateTime = Nothing) As DateTime
        Dim param As Parameter = Nothing
        Dim dateTimeValue As DateTime

        param = FindParameter(groupName, parameterName)

        If param Is Nothing Then
            Return [default]
        Else
            If param.Type <> Parameter.ParameterType.DATETIME Then
                Throw New Exception(String.Format("The parameter '{0}' is not defined of DATETIME type", parameterName))
            Else
                Try
                    dateTimeValue = Convert.ToDateTime(param.Value)

                    Return dateTimeValue
                Catch ex As Exception
                    Return [default]
                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' Gives 0 both for an unknown group and before any successful load.
    ''' </summary>
    Friend Shared ReadOnly Property ParametersCount(ByVal groupName As String) As Integer
        Get
            If _parameterGroups.ContainsKey(groupName) Then
                Return _parameterGroups(groupName).Count
            Else
                Return 0
            End If

        End Get
    End Property
End Class
