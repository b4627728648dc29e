' Stand-in for System.Data.OleDb, compiled into the program off Windows only: Mono's OleDbConnection throws
' NotImplementedException and there is no Access (Jet) engine here. It runs MyDatabase's own SQL
' (SELECT * FROM table; UPDATE table SET table.column=@parameter, ...) on the file that the connection string's
' Data Source names, kept as a DataSet XML file with its schema. Any other SQL is an error.
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Public Property ConnectionString As String

        Friend Tables As DataSet

        Public Sub Open()
            Tables = New DataSet()
            Tables.ReadXml(DataSourcePath())
        End Sub

        Public Sub Close()
            Tables = Nothing
        End Sub

        Friend Function DataSourcePath() As String
            Dim source As Match = Regex.Match(ConnectionString, "Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase)
            If Not source.Success Then
                Throw New InvalidOperationException("No Data Source in the connection string.")
            End If
            Return source.Groups(1).Value.Trim().Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        Friend Function Table(name As String) As DataTable
            If Tables Is Nothing Then
                Throw New InvalidOperationException("The connection is closed.")
            End If
            If Not Tables.Tables.Contains(name) Then
                Throw New InvalidOperationException("No table " & name & ".")
            End If
            Return Tables.Tables(name)
        End Function

    End Class

    Public Class OleDbParameterCollection

        Friend ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Public Sub Clear()
            Values.Clear()
        End Sub

        Public Sub AddWithValue(parameterName As String, value As Object)
            ' A repeated name replaces the earlier value here, whereas OleDb adds a further
            ' parameter and binds parameters by their order, not by their names.
            Values(parameterName) = value
        End Sub

    End Class

    Public Class OleDbCommand

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Function ExecuteNonQuery() As Integer
            Dim update As Match = Regex.Match(CommandText, "^\s*UPDATE\s+(\w+)\s+SET\s+(.+?)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not update.Success Then
                Throw New InvalidOperationException("Unsupported SQL: " & CommandText)
            End If
            Dim target As DataTable = Connection.Table(update.Groups(1).Value)
            For Each assignment As String In update.Groups(2).Value.Split(","c)
                Dim parts As Match = Regex.Match(assignment, "^\s*(?:(\w+)\.)?(\w+)\s*=\s*(@\w+)\s*$")
                If Not parts.Success OrElse Not target.Columns.Contains(parts.Groups(2).Value) OrElse Not Parameters.Values.ContainsKey(parts.Groups(3).Value) Then
                    Throw New InvalidOperationException("Unsupported assignment: " & assignment)
                End If
                Dim column As DataColumn = target.Columns(parts.Groups(2).Value)
                Dim value As Object = Convert.ChangeType(Parameters.Values(parts.Groups(3).Value), column.DataType)
                For Each row As DataRow In target.Rows
                    row(column) = value
                Next
            Next
            Connection.Tables.WriteXml(Connection.DataSourcePath(), XmlWriteMode.WriteSchema)
            Return target.Rows.Count
        End Function

    End Class

    Public Class OleDbDataAdapter

        Private ReadOnly _selectCommand As OleDbCommand

        Public Sub New(selectCommand As OleDbCommand)
            _selectCommand = selectCommand
        End Sub

        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            Dim query As Match = Regex.Match(_selectCommand.CommandText, "^\s*SELECT\s+\*\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase)
            If Not query.Success Then
                Throw New InvalidOperationException("Unsupported SQL: " & _selectCommand.CommandText)
            End If
            Dim result As DataTable = _selectCommand.Connection.Table(query.Groups(1).Value).Copy()
            result.TableName = srcTable
            ' This Add fails if dataSet already has a table named srcTable, whereas the real
            ' adapter fills the rows into that existing table.
            dataSet.Tables.Add(result)
            Return result.Rows.Count
        End Function

    End Class

End Namespace
