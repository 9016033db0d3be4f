' Stand-in for the Jet OLE DB 4.0 text driver (Provider=Microsoft.Jet.OLEDB.4.0 with
' Extended Properties=Text), which Mono lacks. It gives the members that Connection.CreateDS calls
' and runs the SQL the program sends against the comma-separated file named after FROM:
'   SELECT col, col, ... FROM file [WHERE col BETWEEN a AND b]
'   SELECT Max(col) FROM file
Imports System.Collections
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Data.OleDb

    Public Class OleDbConnection
        Public Sub New(ByVal connectionString As String)
        End Sub

        Public Sub Open()
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly CommandText As String

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private Shared ReadOnly SelectPattern As New Regex("^\s*select\s+(?<cols>.+?)\s+from\s+(?<file>.+?)(\s+where\s+(?<col>\w+)\s+between\s+(?<low>\S+)\s+and\s+(?<high>\S+))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly MaxPattern As New Regex("^max\s*\(\s*(?<col>\w+)\s*\)$", RegexOptions.IgnoreCase)

        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' Runs SelectCommand and appends its rows to the table srcTable of dataSet, making the
        ''' table and the columns it lacks. Rows of earlier calls stay. Returns the rows added.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim query As Match = SelectPattern.Match(SelectCommand.CommandText)
            If Not query.Success Then Throw New InvalidOperationException("Syntax error in query: " & SelectCommand.CommandText)
            Dim source As DataTable = ReadTextFile(query.Groups("file").Value)
            Dim rows As New List(Of DataRow)
            Dim between As DataColumn = If(query.Groups("col").Success, SourceColumn(source, query.Groups("col").Value), Nothing)
            For Each row As DataRow In source.Rows
                If between Is Nothing OrElse InRange(row(between), query.Groups("low").Value, query.Groups("high").Value) Then rows.Add(row)
            Next

            Dim table As DataTable = dataSet.Tables(srcTable)
            If table Is Nothing Then table = dataSet.Tables.Add(srcTable)
            Dim aggregate As Match = MaxPattern.Match(query.Groups("cols").Value.Trim())
            If aggregate.Success Then
                Dim column As DataColumn = SourceColumn(source, aggregate.Groups("col").Value)
                Dim max As Object = DBNull.Value
                For Each row As DataRow In rows
                    If Not row.IsNull(column) AndAlso (max Is DBNull.Value OrElse Comparer.Default.Compare(row(column), max) > 0) Then max = row(column)
                Next
                ' Jet names an unnamed expression Expr1000.
                AddColumn(table, "Expr1000", column.DataType)
                Dim result As DataRow = table.NewRow()
                result("Expr1000") = max
                table.Rows.Add(result)
                Return 1
            End If

            Dim names() As String = query.Groups("cols").Value.Split(","c)
            For i As Integer = 0 To names.Length - 1
                names(i) = names(i).Trim()
                AddColumn(table, names(i), SourceColumn(source, names(i)).DataType)
            Next
            For Each row As DataRow In rows
                Dim result As DataRow = table.NewRow()
                For Each name As String In names
                    result(name) = row(name)
                Next
                table.Rows.Add(result)
            Next
            Return rows.Count
        End Function

        Private Shared Sub AddColumn(ByVal table As DataTable, ByVal name As String, ByVal type As Type)
            If Not table.Columns.Contains(name) Then table.Columns.Add(name, type)
        End Sub

        Private Shared Function SourceColumn(ByVal source As DataTable, ByVal name As String) As DataColumn
            If Not source.Columns.Contains(name) Then Throw New InvalidOperationException("No value given for one or more required parameters: " & name)
            Return source.Columns(name)
        End Function

        ''' <summary>BETWEEN keeps both ends and compares numbers; a null value is never in range.</summary>
        Private Shared Function InRange(ByVal value As Object, ByVal low As String, ByVal high As String) As Boolean
            Return Not IsDBNull(value) AndAlso CDbl(value) >= CDbl(low) AndAlso CDbl(value) <= CDbl(high)
        End Function

        ''' <summary>
        ''' Reads a text file whose first line names the columns. Values are split at commas and
        ''' trimmed, an empty one is null, and a column whose values are all whole numbers (at least
        ''' one) is Integer, as the driver guesses it; any other column is text.
        ''' </summary>
        Private Shared Function ReadTextFile(ByVal path As String) As DataTable
            Dim lines() As String = File.ReadAllLines(path)
            Dim names() As String = lines(0).Split(","c)
            Dim cells As New List(Of String())
            For i As Integer = 1 To lines.Length - 1
                If lines(i).Trim() <> "" Then cells.Add(lines(i).Split(","c))
            Next

            Dim table As New DataTable
            For c As Integer = 0 To names.Length - 1
                Dim whole As Boolean = False
                For Each values As String() In cells
                    If Cell(values, c) <> "" Then
                        whole = Integer.TryParse(Cell(values, c), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, Nothing)
                        If Not whole Then Exit For
                    End If
                Next
                table.Columns.Add(names(c).Trim(), If(whole, GetType(Integer), GetType(String)))
            Next
            For Each values As String() In cells
                Dim row As DataRow = table.NewRow()
                For c As Integer = 0 To names.Length - 1
                    If Cell(values, c) <> "" Then row(c) = If(table.Columns(c).DataType Is GetType(Integer), CObj(Integer.Parse(Cell(values, c), CultureInfo.InvariantCulture)), Cell(values, c))
                Next
                table.Rows.Add(row)
            Next
            Return table
        End Function

        Private Shared Function Cell(ByVal values() As String, ByVal index As Integer) As String
            If index < values.Length Then Return values(index).Trim()
            Return ""
        End Function
    End Class
End Namespace
