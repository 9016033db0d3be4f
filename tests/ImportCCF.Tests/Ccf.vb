Imports System.Text

''' <summary>Builds CCF input in the layout the Import CCF window reads.</summary>
Public Module Ccf
    ''' <summary>
    ''' One record: a 24-character leader, a 12-character directory entry per field (tag, length
    ''' with the closing "#", start), "#", the fields each closed by "#", and the closing "#".
    ''' Each field is given as its tag followed by its data, e.g. "200^aTitle".
    ''' </summary>
    Public Function Record(ByVal ParamArray fields() As String) As String
        Dim directory As New StringBuilder
        Dim data As New StringBuilder
        For Each field As String In fields
            Dim value As String = field.Substring(3) & "#"
            directory.Append(field.Substring(0, 3) & value.Length.ToString("0000") & data.Length.ToString("00000"))
            data.Append(value)
        Next
        Return "00000nam  2200000   4500" & directory.ToString() & "#" & data.ToString() & "#"
    End Function

    ''' <summary>
    ''' Writes the text to a file in the Scratch folder and imports it through a new Import CCF
    ''' window. Bad records are saved beside it, in the file that SaveBadCCFFileDialog names.
    ''' </summary>
    Public Function Import(ByVal ccfText As String) As importCCFtoMARC
        Dim ccfFile As String = Path.Combine(DataCsvTests.Scratch, "import.txt")
        File.WriteAllText(ccfFile, ccfText)
        Dim form As New importCCFtoMARC
        form.Show()
        form.txtFileToImport.Text = ccfFile
        form.SaveBadCCFFileDialog.FileName = ccfFile & ".bad"
        form.btnImport.PerformClick()
        Return form
    End Function

    ''' <summary>Imports the records and returns the rows of Data.csv.</summary>
    Public Function ImportRows(ByVal ParamArray records() As String) As List(Of String())
        Dim ui As New Desktop
        ui.Run(Sub() Import(String.Concat(records)).Close())
        Return Desktop.DataRows()
    End Function

    ''' <summary>The values of one MARC tag and subfield of one record in Data.csv rows.</summary>
    Public Function Values(ByVal rows As List(Of String()), ByVal recId As Integer, ByVal tag As String, Optional ByVal subfield As String = "") As String()
        Return rows.Where(Function(r) r(1) = CStr(recId) AndAlso r(3) = tag AndAlso r(6) = subfield).Select(Function(r) r(7)).ToArray()
    End Function
End Module
