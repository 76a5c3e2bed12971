' Stand-in for the outside data-access library AdDataAccessComponent, which no registry serves:
' runs a stored procedure with MySqlConnector on the connection string of the given name in Web.config.
Imports MySqlConnector

Namespace AdDataAccessComponent

    Public Class AdConnectionInfo
        Public ReadOnly ConnectionString As String

        Public Sub New(ByVal connectionStringName As String)
            ConnectionString = ConfigurationManager.ConnectionStrings(connectionStringName).ConnectionString
        End Sub
    End Class

    Public Class AdDataAccessOptions
        Public StoredProcedureName As String
        Public StoredProcedureParamList As Dictionary(Of String, Object)
        Public ConnectionInfo As AdConnectionInfo
    End Class

    Public Module AdDataAccessComponent
        Public Function Execute(ByVal options As AdDataAccessOptions) As DataSet
            Using connection As New MySqlConnection(options.ConnectionInfo.ConnectionString)
                Dim command As New MySqlCommand(options.StoredProcedureName, connection)
                command.CommandType = CommandType.StoredProcedure
                For Each param As KeyValuePair(Of String, Object) In options.StoredProcedureParamList
                    command.Parameters.AddWithValue(param.Key, param.Value)
                Next
                Dim result As New DataSet()
                Dim adapter As New MySqlDataAdapter(command)
                adapter.Fill(result)
                Return result
            End Using
        End Function
    End Module

End Namespace
