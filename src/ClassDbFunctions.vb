Imports System.Configuration
Imports System.Data.Common

''' <summary>
''' Database access for the report pages. The provider and the connection come from the
''' "HospitalDb" connection string in Web.config; its providerName is resolved through
''' DbProviderFactories, so no database product is named here.
''' </summary>
Public Class ClassDbFunctions

    ''' <summary>
    ''' Runs sSql and fills a table named TableName in a new DataSet. erstring is cleared first;
    ''' when the database fails it receives the provider's message and the DataSet comes back
    ''' without that table.
    ''' </summary>
    Public Function DatasetFill(ByVal TableName As String, ByVal sSql As String, ByRef erstring As String) As DataSet
        Dim ds As New DataSet
        erstring = ""
        Try
            Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("HospitalDb")
            Dim factory As DbProviderFactory = DbProviderFactories.GetFactory(setting.ProviderName)
            Using con As DbConnection = factory.CreateConnection()
                con.ConnectionString = setting.ConnectionString
                Dim cmd As DbCommand = con.CreateCommand()
                cmd.CommandText = sSql
                Dim da As DbDataAdapter = factory.CreateDataAdapter()
                da.SelectCommand = cmd
                da.Fill(ds, TableName)
            End Using
        Catch ex As Exception
            erstring = ex.Message
        End Try
        Return ds
    End Function
End Class
