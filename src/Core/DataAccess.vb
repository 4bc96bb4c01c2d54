Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>
    ''' Runs the BLLs' queries on the database of Web.config's "CAS" connection string, through
    ''' the provider that the connection string names. The values are passed as @p0, @p1, ...
    ''' </summary>
    Friend Module DataAccess
        Friend Function GetTable(sql As String, ParamArray values() As Object) As DataTable
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("CAS")
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(setting.ProviderName)
            Using connection As DbConnection = factory.CreateConnection()
                connection.ConnectionString = setting.ConnectionString
                Dim adapter As DbDataAdapter = factory.CreateDataAdapter()
                adapter.SelectCommand = connection.CreateCommand()
                adapter.SelectCommand.CommandText = sql
                For i As Integer = 0 To values.Length - 1
                    Dim parameter As DbParameter = adapter.SelectCommand.CreateParameter()
                    parameter.ParameterName = "@p" & i
                    parameter.Value = If(values(i), DBNull.Value)
                    adapter.SelectCommand.Parameters.Add(parameter)
                Next
                Dim table As New DataTable
                adapter.Fill(table)
                Return table
            End Using
        End Function

        ''' <summary>
        ''' A NULL column reads as "", since the callers Trim what they get.
        ''' </summary>
        Friend Function Text(value As Object) As String
            Return If(IsDBNull(value), "", CStr(value))
        End Function
    End Module
End Namespace
