' Runs SQL text through the Jet OLE DB text driver and returns the rows as a DataSet, and strips
' commas from strings. CreateDS also keeps its latest result in the public objDataset1 field.
Imports System.Data.OleDb

Public Class Connection
    Dim strText As String

    Public objDataset1 As New DataSet
    Public Function CreateDS(ByVal Str As String) As dataset
        ' Any exception is swallowed, so on failure the function returns Nothing.
        Try
            Dim da1 As Data.OleDb.OleDbDataAdapter
            Dim Cmd1 As Data.OleDb.OleDbCommand
            Dim con1 As Data.OleDb.OleDbConnection
            Dim cnn1 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\;Extended Properties=Text;"
            con1 = New Data.OleDb.OleDbConnection(cnn1)
            con1.Open()
            Cmd1 = New Data.OleDb.OleDbCommand(Str, con1)
            da1 = New Data.OleDb.OleDbDataAdapter
            da1.SelectCommand = Cmd1
            ' A new DataSet is made on each call, so rows from an earlier query are not merged
            ' into table "test".
            objDataset1 = New DataSet
            da1.Fill(objDataset1, "test")
            con1.Close()
            Return objDataset1
        Catch ex As Exception
        End Try
    End Function

    Public Function RemoveComa(ByVal InString As String) As String
        Dim cToReplace As Char = Chr(44)
        Dim Index1 As Integer
        Dim Index2 As Integer
        Dim RetVal As String
        ' Deletes the first comma again and again until none is left, so "1,234,5" becomes
        ' "12345". A string with no comma comes back unchanged.
        Index1 = InString.IndexOf(cToReplace)
        Index2 = InString.LastIndexOf(cToReplace)

        If Index1 <> -1 And Index2 <> -1 Then
            While (Index1 <= Index2 And Index1 <> -1)
                RetVal = InString.Remove(Index1, 1)
                InString = RetVal
                Index2 = InString.LastIndexOf(cToReplace)
                Index1 = InString.IndexOf(cToReplace)
            End While
        Else
            RetVal = InString
        End If
        Return RetVal
    End Function
End Class
