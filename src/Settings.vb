' Reads the connection string, the parameter group name and the activation shortcut from an XML
' file into shared fields. The rest of the program reads those fields through properties;
' Operator, for example, connects with ConnectionString. LoadSettingsFromFile must run before
' those reads, or they get empty strings.
Imports System.Xml

Friend Class Settings

    Private Shared _connectionString As String = String.Empty
    Private Shared _parametersGroupName As String = String.Empty
    Private Shared _activateShortcut As String = String.Empty

    ''' <summary>
    ''' Returns False when the file is missing or cannot be loaded or parsed. A missing element only
    ''' sets its field to empty, so True does not mean every value was present.
    ''' </summary>
    Friend Shared Function LoadSettingsFromFile(filePath As String) As Boolean
        If Not System.IO.File.Exists(filePath) Then
            Return False
        End If

        Dim xDoc As XmlDocument = Nothing

        Try
            xDoc = New XmlDocument

            xDoc.Load(filePath)

            Dim node As XmlNode

            ' The paths start at the document node, so the root element must be named settings.
            node = xDoc.SelectSingleNode("settings/datasource/connectionstring")
            If node Is Nothing Then
                _connectionString = String.Empty
            Else
                _connectionString = node.InnerText
            End If

            node = xDoc.SelectSingleNode("settings/parameters/groupname")
            If node Is Nothing Then
                _parametersGroupName = String.Empty
            Else
                _parametersGroupName = node.InnerText
            End If

            node = xDoc.SelectSingleNode("settings/parameters/activateshortcut")
            If node Is Nothing Then
                _activateShortcut = String.Empty
            Else
                _activateShortcut = node.InnerText
            End If


            Return True
        Catch ex As Exception
            ' A malformed file fails in Load before any assignment, so the fields keep their
            ' earlier values.
            Return False
        Finally
            xDoc = Nothing
        End Try
    End Function

    Friend Shared Property ConnectionString As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            _connectionString = value
        End Set
    End Property

    Friend Shared Property ParametersGroupName As String
        Get
            Return _parametersGroupName
        End Get
        Set(ByVal value As String)
            _parametersGroupName = value
        End Set
    End Property


    ''' <summary>
    ''' Has no setter; only the settings file can change this value.
    ''' </summary>
    Friend Shared ReadOnly Property ActivateShortcut As String
        Get
            Return _activateShortcut
        End Get
    End Property

End Class
