' Stand-in for the bank's data-access library, which is not to be had: the members the SG grid
' calls. Execute runs the stored procedure on PostgreSQL through Npgsql.
Namespace Pelravia.Bank
    Public Class AdDataAccessOptions
        Public Property StoredProcedureName As String
        Public Property StoredProcedureParamList As Dictionary(Of String, Object)
        Public Property ConnectionInfo As AdConnectionInfo
    End Class

    Public Class AdConnectionInfo
        Public ReadOnly ConnectionString As String

        Public Sub New(ByVal name As String)
            ConnectionString = System.Configuration.ConfigurationManager.ConnectionStrings(name).ConnectionString
        End Sub
    End Class

    Public Class AdDataAccessComponent
        Public Shared Function Execute(ByVal options As AdDataAccessOptions) As DataSet
            Dim ds As New DataSet
            Using conn As New Npgsql.NpgsqlConnection(options.ConnectionInfo.ConnectionString)
                Dim cmd As New Npgsql.NpgsqlCommand(options.StoredProcedureName, conn)
                cmd.CommandType = CommandType.StoredProcedure
                For Each param As KeyValuePair(Of String, Object) In options.StoredProcedureParamList
                    cmd.Parameters.AddWithValue(param.Key, param.Value)
                Next
                Dim adapter As New Npgsql.NpgsqlDataAdapter(cmd)
                adapter.Fill(ds)
            End Using
            Return ds
        End Function
    End Class

    Public Class SessionHelper
        ' The name of the branch's connection string, kept in the session by the host page.
        Public Shared ReadOnly Property BranchConnectionStringName() As String
            Get
                Return System.Web.HttpContext.Current.Session("BranchConnectionStringName")
            End Get
        End Property
    End Class
End Namespace
