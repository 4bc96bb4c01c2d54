<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the connection string's |DataDirectory| at a folder and runs SQL on the database there.
''' </summary>
Public Class TestDatabase
    ''' <summary>
    ''' A new database in a new folder, made from the shipped schema.
    ''' </summary>
    Public Sub New()
        Me.New(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
        Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "schema.sql")))
    End Sub

    Friend Sub New(folder As String)
        Directory.CreateDirectory(folder)
        AppDomain.CurrentDomain.SetData("DataDirectory", folder)
    End Sub

    Public Sub Execute(sql As String, ParamArray values() As Object)
        Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("CAS")
        Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(setting.ProviderName)
        Using connection As DbConnection = factory.CreateConnection()
            connection.ConnectionString = setting.ConnectionString
            connection.Open()
            Dim command As DbCommand = connection.CreateCommand()
            command.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = "@p" & i
                parameter.Value = values(i)
                command.Parameters.Add(parameter)
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub
End Class
