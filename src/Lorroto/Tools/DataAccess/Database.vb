' Runs ADO.NET work through a DbProviderFactory, so one code path serves any provider. Query fills
' a DataTable named after the first table in its SQL, and Update saves a table to the database
' table matching its TableName, so a queried table can be written back. Neither method opens the
' connection; the data adapter opens and closes it around Fill and Update.
Imports System.Data
Imports System.Data.Common
Imports System.Text
Namespace Lorroto.Tools.DataAccess
Public Class Database
    Public Shared Sub Update(ByVal factory As DbProviderFactory, ByVal connectionString As String, ByVal table As DataTable)

        Using connection = factory.CreateConnection()
            connection.ConnectionString = connectionString
            Dim command = factory.CreateCommand
            Dim adapter = factory.CreateDataAdapter
            Dim builder = factory.CreateCommandBuilder
            ' Use a select that returns no records to define the table schema:
            Dim select_sql = New StringBuilder()
            select_sql.Append("SELECT * FROM ")
            select_sql.Append(table.TableName)
            ' WHERE 0=1 matches no row, so the select returns only the column schema the command
            ' builder needs.
            select_sql.Append(" WHERE 0=1")

            command.Connection = connection
            command.CommandType = CommandType.Text
            command.CommandText = select_sql.ToString()

            adapter.SelectCommand = command
            ' Rows that are saved become Unchanged, so a second Update call does not write them
            ' again.
            adapter.AcceptChangesDuringUpdate = True

            'Avoid concurrency conflicts
            builder.ConflictOption = ConflictOption.CompareAllSearchableValues

            ' The builder generates the insert, update and delete commands from that select; with
            ' the conflict option above, a row changed in the database in the meantime raises a
            ' concurrency exception.
            builder.DataAdapter = adapter
            adapter.Update(table)

        End Using
    End Sub
    Public Shared Function Query(ByVal factory As DbProviderFactory, ByVal connectionString As String, ByVal queryText As String, ByVal parameters As IList(Of DbParameter)) As DataTable

        ' For example, "SELECT * FROM Players WHERE id=@id" gives a table named "Players", ready
        ' to pass to Update.
        Dim table_name = GetTableNameFromQuery(queryText)
        Dim result = New DataTable(table_name)

        Using connection = factory.CreateConnection()
            connection.ConnectionString = connectionString
            Dim command = factory.CreateCommand
            Dim adapter = factory.CreateDataAdapter

            command.Connection = connection
            command.CommandType = CommandType.Text
            command.CommandText = queryText

            ' A Nothing list means the query runs without parameters; otherwise each parameter is
            ' added as given.
            If parameters IsNot Nothing Then
                For Each parameter As DbParameter In parameters
                    command.Parameters.Add(parameter)
                Next
            End If
            adapter.SelectCommand = command
            adapter.Fill(result)
        End Using
        Return result

    End Function
    Public Shared Function GetTableNameFromQuery(ByVal query As String) As String

        ' Splits on spaces only and compares case-insensitively; "select a from Players,Teams"
        ' yields "Players", the part of the next word before its first comma.
        Dim words() = query.Split(New Char() {" "c})
        For i As Integer = 0 To words.Length - 1
            If words(i).ToLower() = "from" Then
                Return words(i + 1).Split(New Char() {","c})(0)
            End If
        Next
        ' Fallback when no space-separated word is "from".
        Return "Table"

    End Function
    Public Shared Function CreateParameter(ByVal factory As DbProviderFactory, ByVal name As String, ByVal type As DbType, ByVal size As Integer, ByVal direction As ParameterDirection, ByVal value As Object) As DbParameter

        Dim parameter = factory.CreateParameter
        parameter.ParameterName = name
        parameter.DbType = type
        parameter.Size = size
        parameter.Direction = direction
        parameter.Value = value
        Return parameter

    End Function
    ''' <summary>
    ''' Overloads forward to the full version, using size 0 when no size is given and DBNull.Value
    ''' when no value is given.
    ''' </summary>
    Public Shared Function CreateParameter(ByVal factory As DbProviderFactory, ByVal name As String, ByVal type As DbType, ByVal direction As ParameterDirection, ByVal value As Object) As DbParameter
        Return CreateParameter(factory, name, type, 0, direction, value)
    End Function
    Public Shared Function CreateParameter(ByVal factory As DbProviderFactory, ByVal name As String, ByVal type As DbType, ByVal direction As ParameterDirection) As DbParameter
        Return CreateParameter(factory, name, type, 0, direction, DBNull.Value)
    End Function

    Public Shared Function CreateParameter(ByVal factory As DbProviderFactory, ByVal name As String, ByVal type As DbType, ByVal size As Integer, ByVal direction As ParameterDirection) As DbParameter
        Return CreateParameter(factory, name, type, size, direction, DBNull.Value)
    End Function
End Class
End Namespace
