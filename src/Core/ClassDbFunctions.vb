Namespace Cylaza.Sysatro.CAS.Core
    'Database access for the business classes; the connection string is "CAS" in web.config
    Public Class ClassDbFunctions

        ''' <summary>
        ''' Hands the work to GenFunction.ConvertToDate, which does an exact, culture-invariant
        ''' parse, so callers of the data layer need no second reference.
        ''' </summary>
        Public Function ConvertToDate(ByVal value As String, ByRef result As DateTime, ByVal format As String) As Boolean
            Return (New GenFunction).ConvertToDate(value, result, format)
        End Function

        'Runs a query whose values are the parameters @p0, @p1, ... in order
        Public Function GetDataTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            ' CreateCommand gives the command its own new connection, which Fill opens and closes
            ' around the query.
            Using cmd As NpgsqlCommand = CreateCommand(sql, values)
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                ' Disposing the command does not dispose its connection, so the one made in
                ' CreateCommand is released here.
                cmd.Connection.Dispose()
            End Using
            Return dt
        End Function

        Public Function ExecuteNonQuery(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            Using cmd As NpgsqlCommand = CreateCommand(sql, values)
                cmd.Connection.Open()
                Try
                    ' The Finally block runs after the count is taken and also when the statement
                    ' throws, so the connection is released on both paths. The count is the number
                    ' of rows affected.
                    Return cmd.ExecuteNonQuery()
                Finally
                    cmd.Connection.Dispose()
                End Try
            End Using
        End Function

        Private Function CreateCommand(ByVal sql As String, ByVal values() As Object) As NpgsqlCommand
            ' Each call builds a fresh connection from the "CAS" connection string, and the caller
            ' must dispose it.
            Dim cmd As New NpgsqlCommand(sql, New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString))
            For i As Integer = 0 To values.Length - 1
                ' The name "p" & i pairs values(0) with @p0, values(1) with @p1, and so on. A
                ' Nothing value is sent as DBNull, so it is stored as SQL NULL.
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function
    End Class
End Namespace
