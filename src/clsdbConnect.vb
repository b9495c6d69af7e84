' Runs queries on the SQL Server of the connection string "Trader" in App.config.
Public Class clsdbConnect
    Dim strConnection As String

    Public Sub New(ByVal strDatabase As String)
        Dim builder As New SqlConnectionStringBuilder(ConfigurationManager.ConnectionStrings("Trader").ConnectionString)
        ' An empty name keeps the configured catalog; any other name replaces it.
        If strDatabase <> "" Then builder.InitialCatalog = strDatabase
        strConnection = builder.ConnectionString
    End Sub

    Public Function ExcuteSelectQuery(ByVal strQuery As String, ByVal blnIsProcedure As Boolean) As DataSet
        Dim ds As New DataSet
        ' Fill opens and closes the connection itself; each result set becomes one table in the
        ' returned DataSet, and all three objects are disposed at block end.
        Using con As New SqlConnection(strConnection), cmd As New SqlCommand(strQuery, con), da As New SqlDataAdapter(cmd)
            If blnIsProcedure Then cmd.CommandType = CommandType.StoredProcedure
            da.Fill(ds)
        End Using
        Return ds
    End Function
End Class
