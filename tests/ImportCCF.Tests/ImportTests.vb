''' <summary>
''' Checks what the Import CCF window writes to Data.csv for given CCF records, and how it treats
''' records it cannot read or convert. Records are built with Ccf.Record and imported either through
''' a visible window or through ImportRows. Data.csv rows are then picked by RecID, tag and subfield
''' with Values. The assertions fix the CCF-to-MARC mapping: the 008 date and illustration
''' positions, personal names, repeated tags, subfields, and nonfiling indicators taken from leading
''' articles. Message boxes raised during an import are collected by Desktop and compared at the
''' end.
''' </summary>
Public Class ImportTests
    Inherits DataCsvTests

    <Fact>
    Public Sub ImportWritesEachGoodRecordAndSavesTheBadOne()
        ' The directory entry of the bad record points past its data.
        Dim bad As String = "00000nam  2200000   4500200009900000#^aShort##"
        ' The good records carry a 022 date and 440 years, which feed 008.
        Dim text As String = Record("022^a2015-03-09", "040^aeng", "200^aA history of bridges^bfrom stone to steel", "300^aSmith^bJohn", "400^aLondon^bBrick Press^dgbr", "440^a1998", "460^a230 p.^bill., maps") &
            bad & Record("022^a09/03/2015", "040^afre", "200^aLes ponts", "440^a19982005")
        ' Exports wrap their lines; the breaks are not part of a record.
        Dim wrapped As String = String.Join(vbCrLf, Enumerable.Range(0, (text.Length + 69) \ 70).Select(Function(i) text.Substring(i * 70, Math.Min(70, text.Length - i * 70))))
        Dim ui As New Desktop
        ui.Run(Sub()
                   Dim form As importCCFtoMARC = Import(wrapped)
                   ' The bad record is not counted, so only the two good ones appear.
                   Assert.Equal("2 Records are imported", form.pnlcount.Text)
                   Assert.Equal("2", form.PMAX.Text)
                   ' The saved bad record matches its original text, so the line breaks added
                   ' above were removed before saving.
                   Assert.Equal(bad, File.ReadAllText(form.SaveBadCCFFileDialog.FileName))
                   ' A second import in the same window goes on from the last RecID.
                   File.Delete(form.SaveBadCCFFileDialog.FileName)
                   ' Importing the same file again adds the two good records as RecIDs 3 and 4. It
                   ' also saves the bad one again, which is why the message appears twice.
                   form.btnImport.PerformClick()
                   Assert.Equal("4", form.PMAX.Text)
               End Sub)
        Assert.Equal(Enumerable.Repeat("1 Records are not imported, Please,Save them to a file", 2), ui.Messages)

        Dim rows As List(Of String()) = Desktop.DataRows()
        ' No RecID is spent on the bad record.
        Assert.Equal({"1", "2", "3", "4"}, rows.Select(Function(r) r(1)).Distinct())
        Assert.Equal({"00000cam a2200000ua 4500"}, Values(rows, 1, "000"))
        ' 008 begins with yymmdd from 022, then "t" and the first year from 440 ^a.
        Assert.StartsWith("150309t1998", Values(rows, 1, "008").Single())
        Assert.Equal({"A history of bridges /"}, Values(rows, 1, "245", "a"))
        ' With no ^f role, 300 ^a and ^b are joined by a space under 700.
        Assert.Equal({"Smith John"}, Values(rows, 1, "700", "a"))
        ' Commas are dropped from values.
        Assert.Equal({"ill. maps"}, Values(rows, 1, "300", "b"))
        ' The eight digits of 440 ^a fill both 008 dates.
        Assert.StartsWith("150309t19982005", Values(rows, 2, "008").Single())
        Assert.Equal({"Les ponts /"}, Values(rows, 2, "245", "a"))
    End Sub

    <Fact>
    Public Sub ImportWithoutAFileSaysSoAndWritesNothing()
        Dim ui As New Desktop
        ui.Run(Sub()
                   Dim form As New importCCFtoMARC
                   form.Show()
                   form.btnImport.PerformClick()
                   ' The count label keeps its starting text when nothing is imported.
                   Assert.Equal("Imported :", form.pnlcount.Text)
               End Sub)
        Assert.Equal({"Please,Select a File"}, ui.Messages)
        Assert.False(File.Exists(Desktop.DataCsv))
    End Sub

    <Fact>
    Public Sub RecordThatMARCMakerCannotConvertIsBadToo()
        ' 300 ^a is read at the index of ^b, so a second ^b without its ^a throws in MARCMaker.
        Dim bad As String = Record("300^bJohn", "300^bJane", "300^aSmith")
        Dim ui As New Desktop
        ui.Run(Sub()
                   Dim form As importCCFtoMARC = Import(Record("200^aGood") & bad)
                   ' The good record is still imported beside the one that fails conversion.
                   Assert.Equal("1 Records are imported", form.pnlcount.Text)
                   Assert.Equal(bad, File.ReadAllText(form.SaveBadCCFFileDialog.FileName))
               End Sub)
        Assert.Equal({"1 Records are not imported, Please,Save them to a file"}, ui.Messages)
    End Sub

    <Fact>
    Public Sub Date008ComesFrom022ElseFrom023InEachLayout()
        ' Every layout is expected to give 150309, including two-digit years, single-digit parts
        ' and a trailing time.
        Dim layouts() As String = {"2015-03-09", "09/03/2015", "2015/3/09", "2015/03/9", "9/03/2015", "09/3/2015", "09/03/15", "2015/3/9", "9/3/2015", "20150309", "09/3/15", "9/03/15", "9/3/15", "3/09/2015 10:22"}
        Dim records As List(Of String) = layouts.Select(Function(d) Record("022^a" & d)).ToList()
        ' The last record has no 022, so its date must come from 023.
        records.Add(Record("023^a2015-03-09"))
        Dim rows As List(Of String()) = ImportRows(records.ToArray())
        ' Positions 0 to 5 of each record's 008 hold the date.
        Assert.Equal(Enumerable.Repeat("150309", records.Count), Enumerable.Range(1, records.Count).Select(Function(recId) Values(rows, recId, "008").Single().Substring(0, 6)))
        ' Without 440 ^a and 500 ^a the dates are blank and 008/31 is "0", so every position stays.
        Assert.Equal("150309t    |||||||||||       000 ||||| c", Values(rows, 1, "008").Single())
    End Sub

    <Fact>
    Public Sub Illustrations008ComeFromKeywordsIn460b()
        Dim rows As List(Of String()) = ImportRows(
            Record("022^a2015-03-09", "440^a1998", "460^bill., maps"),
            Record("022^a2015-03-09", "440^a1998", "460^bill., maps, charts, plans, plates, tables"),
            Record("022^a2015-03-09", "440^a1998", "460^bmaps"),
            Record("022^a2015-03-09", "440^a1998", "460^bIll."),
            Record("022^a2015-03-09", "440^a1998"))
        ' 008/18-21 holds four codes. The six keywords of record 2 fill all four, and capitalized
        ' "Ill." matches nothing. A record without 460 keeps every position filled with "|".
        Assert.Equal({"ab||", "abde", "b|||", "||||", "||||"}, Enumerable.Range(1, 5).Select(Function(recId) Values(rows, recId, "008").Single().Substring(18, 4)))
    End Sub

    <Fact>
    Public Sub PersonalNamesGoTo100Or700By300Subfields()
        Dim rows As List(Of String()) = ImportRows(
            Record("300^aSmith^bJohn^fAuthor"),
            Record("300^aSmith^bJohn^feditor"),
            Record("300^aSmith^bJohn"),
            Record("300^aSmith^bJohn", "300^aDoe^bJane"),
            Record("300^aHomer"))
        ' A ^f of "Author" makes the name a 100.
        Assert.Equal({"Smith John"}, Values(rows, 1, "100", "a"))
        Assert.Empty(Values(rows, 1, "700", "a"))
        ' The "editor" role sends the name to neither 100 nor 700.
        Assert.Empty(Values(rows, 2, "100", "a").Concat(Values(rows, 2, "700", "a")))
        Assert.Empty(Values(rows, 3, "100", "a"))
        Assert.Equal({"Smith John"}, Values(rows, 3, "700", "a"))
        ' With two 300 fields and no role, the first becomes 100 and the second 700.
        Assert.Equal({"Smith John"}, Values(rows, 4, "100", "a"))
        Assert.Equal({"Doe Jane"}, Values(rows, 4, "700", "a"))
        ' A name with only ^a is kept as it is.
        Assert.Equal({"Homer"}, Values(rows, 5, "700", "a"))
    End Sub

    <Fact>
    Public Sub RepeatedTagKeepsEachOccurrenceInItsOwnSlot()
        Dim rows As List(Of String()) = ImportRows(Record("101^a1234-5678", "101^a8765-4321", "040^aeng", "040^afre", "400^cOne", "400^cTwo", "230^aVariant one", "230^aVariant two", "210^aParallel"))
        ' Each 101 becomes its own 022, with tag serial number 1 or 2 and a matching subfield
        ' serial number.
        Assert.Equal({"1|1|1234-5678", "2|2|8765-4321"}, rows.Where(Function(r) r(3) = "022").Select(Function(r) r(2) & "|" & r(5) & "|" & r(7)))
        Assert.Equal({"eng", "fre"}, Values(rows, 1, "041", "a"))
        ' Each CCF 400 ^c becomes a 270 ^a, in order.
        Assert.Equal({"One", "Two"}, Values(rows, 1, "270", "a"))
        ' Without 230 ^b each 230 ^a is a 246 "03"; 210 ^a adds a 246 "21".
        Assert.Equal({"03|Variant one", "03|Variant two", "21|Parallel"}, rows.Where(Function(r) r(3) = "246").Select(Function(r) r(4) & "|" & r(7)))
    End Sub

    <Fact>
    Public Sub EverySubfieldOfAFieldReachesItsTarget()
        ' A trailing "^" and an empty ^a are allowed without losing the subfields that follow.
        Dim rows As List(Of String()) = ImportRows(Record("200^aBridges^", "260^a^b2nd rev.", "310^aUnesco^cSection^lParis"))
        Assert.Equal({"Bridges /"}, Values(rows, 1, "245", "a"))
        Assert.Equal({"2nd rev."}, Values(rows, 1, "250", "b"))
        Assert.Equal({"Section"}, Values(rows, 1, "110", "c"))
        Assert.Equal({"Paris"}, Values(rows, 1, "110", "l"))
    End Sub

    <Fact>
    Public Sub LeadingArticleSetsTheNonfilingIndicatorOfEachTitle()
        Dim uniform = Function(title As String) "240^a" & title & "^b1^cp^dk^ec^fs"
        Dim rows As List(Of String()) = ImportRows(
            Record("200^aAn atlas of bridges", uniform("An atlas"), uniform("The world"), uniform("Maps")),
            Record("200^aThe bridges", "203^aJohn Smith", "210^aParallel", "210^bOther"),
            Record("200^aIntroduction", "240^aAtlas", "300^aSmith^bJohn", "203^aJohn Smith", "210^aParallel", "210^bOther"),
            Record("201^aAn annual", "480^aAn old series", "490^cAn added title", "490^cThe next", "490^cZebra"))
        ' Each result is "indicators|value" for subfield a of one tag in one record.
        Dim entries = Function(recId As Integer, tag As String) rows.Where(Function(r) r(1) = CStr(recId) AndAlso r(3) = tag AndAlso r(6) = "a").Select(Function(r) r(4) & "|" & r(7))
        ' "An " is 3 characters, so 130 takes 3 as its first indicator.
        Assert.Equal({"3|An atlas"}, entries(1, "130"))
        ' "The " gives 4 and "Maps", with no article, gives 0, followed by the second indicator 2.
        Assert.Equal({"42|The world", "02|Maps"}, entries(1, "730"))
        Assert.Equal({"03|An atlas"}, entries(1, "240"))
        ' The first indicator is 1 when a 1XX entry exists, as in records 1 and 3, and 0 when none
        ' does, as in record 2. The second indicator is the article length.
        Assert.Equal({"13|An atlas of bridges /"}, entries(1, "245"))
        Assert.Equal({"04|The bridges /"}, entries(2, "245"))
        ' Without 200 ^b the responsibility comes from 203 ^a, with or without a 1XX source.
        Assert.Equal({"John Smith ="}, Values(rows, 2, "245", "c"))
        Assert.Equal({"10|Introduction /"}, entries(3, "245"))
        Assert.Equal({"John Smith ="}, Values(rows, 3, "245", "c"))
        Assert.Equal({"3|An annual"}, entries(4, "222"))
        Assert.Equal({"3|An old series"}, entries(4, "440"))
        ' An article length of 3 or 4 sets the single indicator, and 0 is used without an article.
        Assert.Equal({"3|An added title", "4|The next", "0|Zebra"}, entries(4, "740"))
    End Sub
End Class
