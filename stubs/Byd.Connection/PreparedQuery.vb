' Stand-in for PreparedQuery of the outside data-access library Byd.Connection (see DataAccess.vb).
' SQL parameters are written :name. SetString and SetInt declare a parameter, optionally with its
' value; Insert runs the statement once for each row of a table, taking each declared parameter's
' value from the row's column of the same name.
Imports Mono.Data.Sqlite

Namespace Byd.Connection

    ''' <summary>
    ''' Keeps one SQL text with its declared parameters and, on each call, builds a new
    ''' SqliteCommand on the owning DataAccess connection and current transaction, binding each
    ''' parameter as :name. Fill and ExecuteNoQuery use the stored values, while Insert runs once
    ''' per table row with values from same-named columns.
    ''' </summary>
    Public Class PreparedQuery
        Implements IDisposable

        Private ReadOnly m_access As DataAccess
        Private ReadOnly m_sql As String
        Private ReadOnly m_parameters As New List(Of KeyValuePair(Of String, DbType))
        Private ReadOnly m_values As New Dictionary(Of String, Object)

        Friend Sub New(ByVal access As DataAccess, ByVal sql As String)
            m_access = access
            m_sql = sql
        End Sub

        Public Sub SetString(ByVal name As String, Optional ByVal value As Object = Nothing)
            AddParameter(name, DbType.String, value)
        End Sub

        Public Sub SetInt(ByVal name As String, Optional ByVal value As Object = Nothing)
            AddParameter(name, DbType.Int64, value)
        End Sub

        Private Sub AddParameter(ByVal name As String, ByVal type As DbType, ByVal value As Object)
            m_parameters.Add(New KeyValuePair(Of String, DbType)(name, type))
            m_values(name) = If(value, DBNull.Value)
        End Sub

        Public Sub Fill(ByVal table As DataTable)
            Using command As SqliteCommand = CreateCommand(m_values)
                Using adapter As New SqliteDataAdapter(command)
                    adapter.Fill(table)
                End Using
            End Using
        End Sub

        Public Function ExecuteNoQuery() As Integer
            Using command As SqliteCommand = CreateCommand(m_values)
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function Insert(ByVal table As DataTable) As Integer
            Dim count As Integer = 0
            For Each row As DataRow In table.Rows
                Dim values As New Dictionary(Of String, Object)
                For Each parameter As KeyValuePair(Of String, DbType) In m_parameters
                    values(parameter.Key) = row(parameter.Key)
                Next
                Using command As SqliteCommand = CreateCommand(values)
                    count += command.ExecuteNonQuery()
                End Using
            Next
            Return count
        End Function

        Private Function CreateCommand(ByVal values As Dictionary(Of String, Object)) As SqliteCommand
            Dim command As SqliteCommand = m_access.Connection.CreateCommand()
            command.CommandText = m_sql
            command.Transaction = m_access.Transaction
            For Each parameter As KeyValuePair(Of String, DbType) In m_parameters
                Dim p As SqliteParameter = command.CreateParameter()
                p.ParameterName = ":" & parameter.Key
                p.DbType = parameter.Value
                p.Value = values(parameter.Key)
                command.Parameters.Add(p)
            Next
            Return command
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_parameters.Clear()
            m_values.Clear()
        End Sub

    End Class

End Namespace
