' Stand-in for SQL Server Compact's System.Data.SqlServerCe, which no registry here serves.
' It holds only what Map.SetSqlCeCommand calls: a command whose Parameters collection keeps the
' parameters given to it by name.
Namespace System.Data.SqlServerCe

    Public Class SqlCeCommand
        Public ReadOnly Property Parameters As New SqlCeParameterCollection
    End Class

    Public Class SqlCeParameterCollection
        Inherits Collections.Generic.Dictionary(Of String, Object)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Add(parameterName, value)
        End Sub
    End Class

End Namespace
