''' <summary>
''' Checks exports from the Export window into ISO 2709 files. Each test builds Data.csv, either by
''' importing CCF records through the Import window or by writing it directly, then drives the
''' window's text boxes and buttons on the Desktop thread. The Desktop timer closes message boxes
''' and keeps their text, and it accepts file dialogs with the name already set on their component.
''' ReadRecords re-parses each written file against its own leader and directory, so each field test
''' also checks the record structure.
''' </summary>
Public Class ExportTests
    Inherits DataCsvTests

    <Fact>
    Public Sub ExportWritesTheRangeAsIso2709Records()
        Dim target As String = Path.Combine(Scratch, "export.mrc")
        Dim ui As New Desktop
        ui.Run(Sub()
                   ' The first record gets RecID 1 and is later left out by the range 2 to 3. The
                   ' 500 fields are long enough that the last field starts past 9999.
                   Import(Record("200^aLeft out") &
                          Record("022^a2015-03-09", "040^aeng", "200^aA history of bridges^bfrom stone to steel", "400^aLondon^bBrick Press") &
                          Record("022^a09/03/2015", "101^a1234-5678", "101^a8765-4321", "200^aLes ponts", "500^a" & New String("x"c, 6000), "500^a" & New String("y"c, 6000), "620^aBridges^c0")).Close()
                   Dim form As New frmExport
                   form.Show()
                   ' PMAX shows the highest RecID in Data.csv, which is 3 after three good
                   ' records.
                   Assert.Equal("3", form.PMAX.Text)
                   form.SaveMARCFileDialog.FileName = target
                   ' Browse opens the save dialog, and the timer accepts it with the name set just
                   ' above.
                   form.btnBrowse.PerformClick()
                   Assert.Equal(target, form.txtMARCfile.Text)
                   form.txtstrtRecNo.Text = "2"
                   form.txtEndRecNo.Text = "3"
                   form.btnExport.PerformClick()
               End Sub)
        ' The import raised no message because no record was bad, so the only message is the
        ' export notice.
        Assert.Equal({"Record has been Exported"}, ui.Messages)

        Dim fields As List(Of String) = ReadRecords(target).SelectMany(Function(r) r).ToList()
        Assert.DoesNotContain(fields, Function(f) f.Contains("Left out"))
        Assert.Contains("041 0" & ChrW(31) & "aeng", fields)
        Assert.Contains("245 2" & ChrW(31) & "aA history of bridges /" & ChrW(31) & "cfrom stone to steel", fields)
        Assert.Contains("260   " & ChrW(31) & "aLondon:" & ChrW(31) & "bBrick Press", fields)
        ' Only the two CCF 101 values become 022 fields; the CCF 022 dates give none.
        Assert.Equal({"022   " & ChrW(31) & "a1234-5678", "022   " & ChrW(31) & "a8765-4321"}, fields.Where(Function(f) f.StartsWith("022")))
        ' Fields of 1000 characters and more, and starts past 9999, keep their directory widths.
        Assert.Equal({"500   " & ChrW(31) & "a" & New String("x"c, 6000) & ".", "500   " & ChrW(31) & "a" & New String("y"c, 6000) & "."}, fields.Where(Function(f) f.StartsWith("500")))
        ' CCF 620 ^a arrives as 650 with second indicator 4, and its ^c is dropped.
        Assert.Contains("650 4" & ChrW(31) & "aBridges", fields)
    End Sub

    <Fact>
    Public Sub ExportChecksPathAndRangeAndExportsNothingOnAFault()
        ' The cells are padded with spaces, and both readers trim them. RecID holds only whole
        ' numbers, so the text driver types it Integer, and Max(RecID) and BETWEEN compare
        ' numbers.
        File.WriteAllText(Desktop.DataCsv, "RowNo,RecID,TagSrNo,Tag,Ind,SbFldSrNo,SbFld,FValue" & vbCrLf &
                          "1,1,1 ,000 , ,1 , , 00000cam a2200000ua 4500" & vbCrLf &
                          "2,2,1 ,000 , ,1 , , 00000cam a2200000ua 4500" & vbCrLf)
        Dim target As String = Path.Combine(Scratch, "export.mrc")
        Dim ui As New Desktop
        ui.Run(Sub()
                   Dim form As New frmExport
                   form.Show()
                   form.txtstrtRecNo.Text = "1"
                   form.txtEndRecNo.Text = "2"
                   ' No MARC file has been chosen yet, so this click should give the first
                   ' message.
                   form.btnExport.PerformClick()

                   form.txtMARCfile.Text = target
                   form.txtstrtRecNo.Text = "one"
                   form.btnExport.PerformClick()
                   ' Non-digit input clears the starting number.
                   Assert.Equal("", form.txtstrtRecNo.Text)

                   ' 10 lies past the highest RecID 2 as a number, though not as text.
                   form.txtstrtRecNo.Text = "1"
                   form.txtEndRecNo.Text = "10"
                   form.btnExport.PerformClick()
                   ' An out-of-range request clears both boxes.
                   Assert.Equal("", form.txtstrtRecNo.Text & form.txtEndRecNo.Text)

                   form.txtstrtRecNo.Text = "2"
                   form.txtEndRecNo.Text = "1"
                   form.btnExport.PerformClick()
                   ' A start greater than the end clears only the start.
                   Assert.Equal("", form.txtstrtRecNo.Text)
               End Sub)
        Assert.Equal({"Please,Select a File", "Please,Enter Digits Only", "Range is not valid,Ending or Starting No. may be quite large", "Please,Make sure that  Starting No is not greater than Ending No "}, ui.Messages)
        ' Every click hit a fault, so no file may exist.
        Assert.False(File.Exists(target))
    End Sub

    <Fact>
    Public Sub SecondExportInTheSameWindowWritesOnlyItsOwnRange()
        Dim first As String = Path.Combine(Scratch, "first.mrc")
        Dim second As String = Path.Combine(Scratch, "second.mrc")
        Dim ui As New Desktop
        ui.Run(Sub()
                   Import(Record("200^aOne") & Record("200^aTwo") & Record("200^aThree") & Record("200^aFour")).Close()
                   Dim form As New frmExport
                   form.Show()
                   ' The third run picks a file that already exists. With the prompt off, no
                   ' overwrite question joins Messages, so the count of three holds.
                   form.SaveMARCFileDialog.OverwritePrompt = False
                   ' The last run writes one record over the longer first file.
                   For Each run As String() In {New String() {first, "1", "2"}, New String() {second, "3", "4"}, New String() {first, "2", "2"}}
                       form.SaveMARCFileDialog.FileName = run(0)
                       form.btnBrowse.PerformClick()
                       form.txtstrtRecNo.Text = run(1)
                       form.txtEndRecNo.Text = run(2)
                       form.btnExport.PerformClick()
                   Next
               End Sub)
        Assert.Equal(Enumerable.Repeat("Record has been Exported", 3), ui.Messages)
        ' Splitting "245 10", ChrW(31), "aTwo /" at the subfield delimiter leaves the first
        ' subfield with its code, "aTwo /".
        Dim titles = Function(target As String) ReadRecords(target).Select(Function(r) r.Single(Function(f) f.StartsWith("245")).Split(ChrW(31))(1))
        ' Only record 2 should remain, so the file must be rewritten whole rather than keep the
        ' tail of the earlier two-record export.
        Assert.Equal({"aTwo /"}, titles(first))
        Assert.Equal({"aThree /", "aFour /"}, titles(second))
    End Sub

    ''' <summary>
    ''' The records of an ISO 2709 file, each checked whole and given as its fields, "tag data".
    ''' </summary>
    Private Shared Function ReadRecords(ByVal target As String) As List(Of List(Of String))
        ' A file that ends with the record terminator leaves a trailing empty element after the
        ' split.
        Dim records() As String = File.ReadAllText(target).Split(ChrW(29))
        Assert.Equal("", records.Last())
        Dim result As New List(Of List(Of String))
        For Each record As String In records.Take(records.Length - 1)
            ' The split removed the terminator, so it is put back to make the length in the leader
            ' match.
            record &= ChrW(29)
            Assert.Equal(record.Length, CInt(record.Substring(0, 5)))
            ' Positions 12 to 16 of the leader hold the base address of the data. With two fields
            ' the base is 24+2*12+1 = 49.
            Dim base As Integer = CInt(record.Substring(12, 5))
            ' The directory ends with a field terminator, so the base lies one past the first
            ' ChrW(30).
            Assert.Equal(record.IndexOf(ChrW(30)) + 1, base)
            ' The entries cover the data part whole, one field after another.
            Dim fields As New List(Of String)
            Dim nextStart As Integer = 0
            ' The entries run from 24 up to the terminator at base-1, 12 characters each: tag,
            ' 4-digit length, 5-digit start.
            For entry As Integer = 24 To base - 2 Step 12
                Dim length As Integer = CInt(record.Substring(entry + 3, 4))
                Dim start As Integer = CInt(record.Substring(entry + 7, 5))
                Assert.Equal(nextStart, start)
                Dim field As String = record.Substring(base + start, length)
                Assert.Equal(ChrW(30), field.Last())
                ' The field terminator must appear only as the field's last character.
                Assert.Equal(length - 1, field.IndexOf(ChrW(30)))
                fields.Add(record.Substring(entry, 3) & " " & field.Substring(0, length - 1))
                nextStart = start + length
            Next
            ' For fields of lengths 10 and 20 with base 49, the data ends at 79, just before the
            ' terminator at the record's last index, 79.
            Assert.Equal(record.Length - 1, base + nextStart)
            result.Add(fields)
        Next
        Return result
    End Function
End Class
