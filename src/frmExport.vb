''' <summary>
''' Exports a chosen range of rows from Data.csv into a binary file of records in the ISO 2709
''' layout: a leader, then a directory, then data fields separated by characters 30 (field), 31
''' (subfield) and 29 (record). btnExport_Click resets the state shared between exports and calls
''' Export. Export validates the path and range, opens file number 1 and hands off to
''' addFvaluesTogather. That method walks the rows in order, building each record's data area in
''' strFvalues, while GetDirectory appends a 12-character directory entry for every finished field.
''' Rows must arrive grouped by record, then by tag occurrence, with the "000" leader row first,
''' because field and record boundaries are found only by comparing each row with its neighbour.
''' </summary>
Public Class frmExport
    ''' <summary>
    ''' Set to the Data.csv path beside the executable and used as the table name in every query.
    ''' </summary>
    Dim DataFilePath As String
    Dim bibliDs As New DataSet
    Dim DBcon As New Connection
    ''' <summary>
    ''' Row index shared by the For loop and the inner Do loop, which advances it itself to consume
    ''' the rows of one field.
    ''' </summary>
    Dim longBibliDsRowIteration As Long
    ''' <summary>
    ''' Data area of the record being built; it is cleared when a "000" row starts a record and
    ''' after each record is written.
    ''' </summary>
    Dim strFvalues As String
    ''' <summary>
    ''' Indicators of the field being built; they default to two spaces when the row has none.
    ''' </summary>
    Dim strIndicator As String
    Dim strSbfld As String
    ''' <summary>
    ''' Number of subfields of the current field already appended; zero means the next subfield must
    ''' carry the indicators.
    ''' </summary>
    Dim sbfldCount As Long
    ''' <summary>
    ''' Five-digit start offset of the previous directory entry, which GetDirectory uses as the base
    ''' for the next one.
    ''' </summary>
    Dim strStartingPosOfPrevTag As String
    ''' <summary>
    ''' Concatenated 12-character directory entries of the current record.
    ''' </summary>
    Dim strDirStructure As String
    ''' <summary>
    ''' Value of the last "000" row, used as the leader template for the record.
    ''' </summary>
    Dim strLeader As String
    ''' <summary>
    ''' Record assembled with the unpatched leader, kept only so CreateLeader and the Seek can use
    ''' its length.
    ''' </summary>
    Dim strSingleRecord As String
    Dim FinalRecord As String
    ''' <summary>
    ''' Total bytes written so far, used to position the next write.
    ''' </summary>
    Dim prevFileLen As Long
    Dim LongIter As Long = 1
    Dim Library_Name As String
    Dim Lib_CD As String
    Dim recCounter As Long
    Dim GetMaxID_DS As New DataSet()
    Dim RecordCount As Long = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Loads the requested RecID range and writes records while walking the rows once. Field
    ''' lengths come from the growth of strFvalues: prevSbfldLen holds its length after the last
    ''' finished piece, so Len(strFvalues) - prevSbfldLen is what was just appended. prevTagLen
    ''' carries the previous field's length into GetDirectory so the start offset of the next entry
    ''' can be computed.
    ''' </summary>
    Private Function addFvaluesTogather()
        DataFilePath = Application.StartupPath & "\Data.csv"
        ' The two range text boxes are spliced into the query; Export has already checked that
        ' both are numeric.
        Dim strSQL As String = "select RecID,TagSrNo,Tag,Ind,SbFldSrNo,SbFld,FValue FROM " & DataFilePath & " where RecID between " & txtstrtRecNo.Text & " and " & txtEndRecNo.Text & " "
        bibliDs = DBcon.CreateDS(strSQL)
        Dim strLeaderCode As String

        Dim sbfldLen As Long
        Dim prevSbfldLen As Long
        Dim recID As Long
        Dim TagLen As Long
        Dim prevTagLen As Long

        For longBibliDsRowIteration = 0 To bibliDs.Tables(0).Rows.Count - 1
            ' Rows with no tag are skipped entirely.
            If bibliDs.Tables(0).Rows(longBibliDsRowIteration).IsNull("Tag") = False Then
                ' A "000" row starts a new record: its value becomes the leader and the data area
                ' is emptied.
                If (bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("Tag")) = "000" Then
                    strLeader = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("Fvalue")
                    strFvalues = ""
                Else

                    ' A missing subfield code is turned into "" so the test below treats the row
                    ' as a field without subfields.
                    If bibliDs.Tables(0).Rows(longBibliDsRowIteration).IsNull("sbfld") = True Then
                        bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld") = ""
                    End If

                    ' A row with no subfield code is written as its bare value plus a field
                    ' terminator, with no indicators or delimiter. For example, value "ABC" gives
                    ' a field length of 4.
                    If (bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld")) = "" Then
                        strFvalues = strFvalues & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue") & Chr(30)
                        sbfldLen = Len(strFvalues) - prevSbfldLen

                        GetDirectory(bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag"), sbfldLen, prevTagLen)


                        prevSbfldLen = Len(strFvalues)
                        prevTagLen = sbfldLen
                    Else
                        'jab bhi tag change ho ga
                        'loop aik number sai shro hoa takh loop lisa bhi record ha yaa nahi ha
                        Do
                            ' The last row of the result is handled completely here. The record is
                            ' written and the For loop is left, so no Seek or state reset follows.
                            If longBibliDsRowIteration + 1 = bibliDs.Tables(0).Rows.Count Then
                                ' Same tag and tagsrno as the previous row means this row closes
                                ' the field already open, so its length is added to TagLen.
                                If (bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag") = bibliDs.Tables(0).Rows(longBibliDsRowIteration - 1).Item("tag")) And (bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tagsrno") = bibliDs.Tables(0).Rows(longBibliDsRowIteration - 1).Item("tagsrno")) Then
                                    strSbfld = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld")
                                    strFvalues = strFvalues & strIndicator & Chr(31) & strSbfld & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue") & Chr(30)
                                    TagLen = TagLen + Len(strFvalues) - prevSbfldLen
                                    sbfldLen = TagLen

                                    GetDirectory(bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag"), sbfldLen, prevTagLen)

                                    prevSbfldLen = Len(strFvalues)
                                    recID = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("RecID")
                                    ' Lengths match between strSingleRecord and FinalRecord
                                    ' because CreateLeader replaces two five-character leader
                                    ' segments with five-digit strings, as long as the length fits
                                    ' in five digits.
                                    strSingleRecord = strLeader & strDirStructure & Chr(30) & strFvalues & Chr(29)
                                    strLeaderCode = CreateLeader()
                                    strFvalues = strFvalues & Chr(29)
                                    FinalRecord = strLeaderCode & strDirStructure & Chr(30) & strFvalues
                                    RecordCount += 1
                                    pnlcount.Text = RecordCount & " Records are exported"

                                    ' With False, FilePut writes the string's characters at the
                                    ' current position without a length prefix.
                                    FilePut(1, FinalRecord, , False)
                                    Exit For
                                Else
                                    If bibliDs.Tables(0).Rows(longBibliDsRowIteration).IsNull("ind") = False Then
                                        strIndicator = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("ind")
                                    Else
                                        strIndicator = ""
                                    End If

                                    ' Empty or missing indicators become two spaces, so every
                                    ' field that has subfields starts with two indicator
                                    ' characters.
                                    If strIndicator = "" Then
                                        strIndicator = "  "
                                    End If

                                    strSbfld = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld")
                                    strFvalues = strFvalues & strIndicator & Chr(31) & strSbfld & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue") & Chr(30)
                                    sbfldLen = Len(strFvalues) - prevSbfldLen

                                    GetDirectory(bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag"), sbfldLen, prevTagLen)

                                    recID = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("RecID")
                                    strSingleRecord = strLeader & strDirStructure & Chr(30) & strFvalues & Chr(29)
                                    strLeaderCode = CreateLeader()
                                    strFvalues = strFvalues & Chr(29)
                                    FinalRecord = strLeaderCode & strDirStructure & Chr(30) & strFvalues
                                    RecordCount += 1
                                    pnlcount.Text = RecordCount & " Records are exported"

                                    FilePut(1, FinalRecord, , False)
                                    Exit For
                                End If
                            End If

                            ' A different tag on the next row means the current field ends with
                            ' this row.
                            If bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag") <> bibliDs.Tables(0).Rows(longBibliDsRowIteration + 1).Item("tag") Then
                                ' No subfield appended yet, so this row is a one-subfield field
                                ' and supplies the indicators itself.
                                If sbfldCount = 0 Then
                                    If bibliDs.Tables(0).Rows(longBibliDsRowIteration).IsNull("ind") = False Then
                                        strIndicator = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("ind")
                                    Else
                                        strIndicator = ""
                                    End If

                                    If strIndicator = "" Then
                                        strIndicator = "  "
                                    End If

                                    strSbfld = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld")
                                    strFvalues = strFvalues & strIndicator & Chr(31) & strSbfld & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue") & Chr(30)
                                    sbfldLen = Len(strFvalues) - prevSbfldLen

                                    GetDirectory(bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag"), sbfldLen, prevTagLen)

                                    prevSbfldLen = Len(strFvalues)
                                    prevTagLen = sbfldLen
                                    sbfldCount = 0
                                    Exit Do
                                Else
                                    ' This is the closing subfield of a multi-subfield field;
                                    ' TagLen already holds the earlier pieces. Example with a
                                    ' one-character sbfld: "10"+chr31+"a"+"Title" gave 9, then
                                    ' chr31+"b"+"Sub"+chr30 adds 6, giving 15.
                                    strSbfld = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld")
                                    strFvalues = strFvalues & Chr(31) & strSbfld & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue") & Chr(30)
                                    TagLen = TagLen + Len(strFvalues) - prevSbfldLen
                                    sbfldLen = TagLen
                                    prevSbfldLen = Len(strFvalues)

                                    GetDirectory(bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag"), sbfldLen, prevTagLen)

                                    prevTagLen = sbfldLen
                                    sbfldCount = 0
                                    Exit Do
                                End If
                            Else
                                If sbfldCount = 0 Then
                                    If bibliDs.Tables(0).Rows(longBibliDsRowIteration).IsNull("ind") = False Then
                                        strIndicator = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("ind")
                                    Else
                                        strIndicator = ""
                                    End If

                                    If strIndicator = "" Then
                                        strIndicator = "  "
                                    End If

                                    strSbfld = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld")
                                    ' The next row belongs to the same occurrence, so no
                                    ' terminator or directory entry is written yet. TagLen starts
                                    ' with this piece, and the index advances so the loop reads
                                    ' the next row.
                                    If bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tagsrno") = bibliDs.Tables(0).Rows(longBibliDsRowIteration + 1).Item("tagsrno") Then
                                        strFvalues = strFvalues & strIndicator & Chr(31) & strSbfld & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue")
                                        TagLen = Len(strFvalues) - prevSbfldLen
                                        prevSbfldLen = Len(strFvalues)
                                        longBibliDsRowIteration = longBibliDsRowIteration + 1
                                        sbfldCount = sbfldCount + 1
                                    Else
                                        ' The next row is a repeat of the same tag, so this
                                        ' occurrence closes here. The loop does not exit, so the
                                        ' repeat is handled in the same Do with sbfldCount at
                                        ' zero.
                                        strFvalues = strFvalues & strIndicator & Chr(31) & strSbfld & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue") & Chr(30)
                                        sbfldLen = Len(strFvalues) - prevSbfldLen
                                        prevSbfldLen = Len(strFvalues)

                                        GetDirectory(bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag"), sbfldLen, prevTagLen)

                                        longBibliDsRowIteration = longBibliDsRowIteration + 1
                                        prevTagLen = sbfldLen
                                        sbfldCount = 0
                                    End If
                                Else
                                    ' This is a middle subfield: it is appended without a
                                    ' terminator, and its length is added to TagLen.
                                    If bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tagsrno") = bibliDs.Tables(0).Rows(longBibliDsRowIteration + 1).Item("tagsrno") Then
                                        strSbfld = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld")
                                        strFvalues = strFvalues & Chr(31) & strSbfld & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue")
                                        TagLen = TagLen + Len(strFvalues) - prevSbfldLen
                                        prevSbfldLen = Len(strFvalues)
                                        longBibliDsRowIteration = longBibliDsRowIteration + 1
                                        sbfldCount = sbfldCount + 1
                                    Else
                                        strSbfld = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("sbfld")
                                        strFvalues = strFvalues & Chr(31) & strSbfld & bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("fvalue") & Chr(30)
                                        ' TagLen is not updated here; the field's total is formed
                                        ' directly as TagLen plus this final piece.
                                        sbfldLen = TagLen + Len(strFvalues) - prevSbfldLen
                                        prevSbfldLen = Len(strFvalues)

                                        GetDirectory(bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("tag"), sbfldLen, prevTagLen)

                                        prevTagLen = sbfldLen
                                        sbfldCount = 0
                                        Exit Do
                                    End If
                                End If
                            End If

                        Loop
                        ' The next leader row is looked for only after a field with subfields. The
                        ' record is written when the following row is "000".
                        If bibliDs.Tables(0).Rows(longBibliDsRowIteration + 1).Item("tag") = "000" Then
                            recID = bibliDs.Tables(0).Rows(longBibliDsRowIteration).Item("RecID")
                            strSingleRecord = strLeader & strDirStructure & Chr(30) & strFvalues & Chr(29)
                            strLeaderCode = CreateLeader()
                            strFvalues = strFvalues & Chr(29)
                            FinalRecord = strLeaderCode & strDirStructure & Chr(30) & strFvalues
                            RecordCount += 1
                            pnlcount.Text = RecordCount & " Records are exported"

                            FilePut(1, FinalRecord, , False)
                            'move file pointer according to dir. structure
                            Seek(1, prevFileLen + Len(strSingleRecord) + 1)
                            ' prevFileLen accumulates the record lengths, so the Seek above puts
                            ' the next write (positions are 1-based) just past this record.
                            prevFileLen = prevFileLen + Len(strSingleRecord)
                            ' Per-record state is cleared. prevTagLen at 0 makes the next record's
                            ' first directory entry start at 00000.
                            strSingleRecord = ""
                            strFvalues = ""
                            sbfldLen = 0
                            prevTagLen = 0
                            strDirStructure = ""
                            strStartingPosOfPrevTag = ""
                            prevSbfldLen = 0
                            TagLen = 0
                        End If

                    End If
                End If
            End If

        Next
        ' Closes the file Export opened, whether the loop ran out of rows or left through Exit For
        ' on the last row.
        FileClose(1)
        pnlcount.Text = "Total Exported Records : " & RecordCount
        MsgBox("Record has been Exported", MsgBoxStyle.Information, "SOUL 2.0")
        Me.Enabled = True
        ' Reset so the next export counts from zero.
        RecordCount = 0


    End Function

    ''' <summary>
    ''' Returns strLeader with its first five characters replaced by the record length and
    ''' characters 12 to 16 replaced by the base address, both as five-digit numbers. It returns
    ''' Nothing if no "000" row has been read. Example: an 857-character record gives "00857".
    ''' Lengths of 100000 or more are written with all their digits.
    ''' </summary>
    Private Function CreateLeader() As String
        Dim leadercode As String
        Dim strSingleRecLen As Long
        Dim strSingleRecLen_Char As String
        Dim strLeaderLen As String
        Dim leader As String

        ''appendin position of zeros on  single record length
        If strLeader Is Nothing Then

        Else
            strSingleRecLen = Len(strSingleRecord)
            If strSingleRecLen < 10 Then
                strSingleRecLen_Char = "0000" & strSingleRecLen
            ElseIf strSingleRecLen < 100 Then
                strSingleRecLen_Char = "000" & strSingleRecLen
            ElseIf strSingleRecLen < 1000 Then
                strSingleRecLen_Char = "00" & strSingleRecLen
            ElseIf strSingleRecLen < 10000 Then
                strSingleRecLen_Char = "0" & strSingleRecLen
            Else
                strSingleRecLen_Char = strSingleRecLen
            End If

            ''appeding base address of data on leader length
            strLeaderLen = Len(strLeader) + Len(strDirStructure) + 1
            ' The base address is leader plus directory plus the field terminator that closes the
            ' directory. Example: a 24-character leader with two 12-character entries gives "00049".
            If strLeaderLen < 10 Then
                strLeaderLen = "0000" & strLeaderLen
            ElseIf strLeaderLen < 100 Then
                strLeaderLen = "000" & strLeaderLen
            ElseIf strLeaderLen < 1000 Then
                strLeaderLen = "00" & strLeaderLen
            ElseIf strLeaderLen < 10000 Then
                strLeaderLen = "0" & strLeaderLen
            End If

            ''concatinating just to check either jum address and length of collection  is ok
            ''now concaatinate the jum address if fined ok at the start of leader
            leader = strSingleRecLen_Char & strLeader.Remove(0, 5)
            leadercode = leader.Remove(12, 5).Insert(12, strLeaderLen)
            ' Counts built leaders; btnExport_Click sets it back to 1.
            LongIter = LongIter + 1

            Return leadercode
        End If
    End Function

    ''' <summary>
    ''' Appends one 12-character entry to strDirStructure: the tag as 3 characters, the length as 4
    ''' digits and the start as 5 digits. Each start is the previous start plus the previous length.
    ''' Example: fields of 20 and 15 characters get starts 00000 and 00020, and the next field gets
    ''' 00035.
    ''' </summary>
    Private Function GetDirectory(ByVal tag As String, ByVal currentTagLen As Long, ByVal previousTagLen As Long)
        Dim TagLen As String
        Dim TagStart As String
        Dim strDir As String
        ' Short tags are zero-padded to three characters, for example "45" becomes "045".
        If tag.Length = 1 Then
            tag = "00" & tag
        ElseIf tag.Length = 2 Then
            tag = "0" & tag
        End If
        ' Pads the length to four digits for values up to 9999.
        If currentTagLen < 10 Then
            TagLen = "000" & (currentTagLen)
        ElseIf currentTagLen < 100 Then
            TagLen = "00" & (currentTagLen)
        ElseIf currentTagLen < 1000 Then
            TagLen = "0" & (currentTagLen)
        Else
            TagLen = currentTagLen
        End If
        ' previousTagLen is 0 for the first field of each record. This branch also keeps CLng from
        ' reading strStartingPosOfPrevTag, which is empty at that point.
        If previousTagLen = 0 Then
            TagStart = "0000" & previousTagLen
        ElseIf (previousTagLen + CLng(strStartingPosOfPrevTag)) < 10 Then
            TagStart = "0000" & (previousTagLen + CLng(strStartingPosOfPrevTag))
        ElseIf (previousTagLen + CLng(strStartingPosOfPrevTag)) < 100 Then
            TagStart = "000" & (previousTagLen + CLng(strStartingPosOfPrevTag))
        ElseIf (previousTagLen + CLng(strStartingPosOfPrevTag)) < 1000 Then
            TagStart = "00" & (previousTagLen + CLng(strStartingPosOfPrevTag))
        ElseIf (previousTagLen + CLng(strStartingPosOfPrevTag)) < 10000 Then
            TagStart = "0" & (previousTagLen + CLng(strStartingPosOfPrevTag))
        Else
            TagStart = (previousTagLen + CLng(strStartingPosOfPrevTag))
        End If
        strDir = tag & TagLen & TagStart
        strDirStructure = strDirStructure & strDir
        ' The start just written becomes the base for the next entry of this record.
        strStartingPosOfPrevTag = TagStart
    End Function

    ''' <summary>
    ''' Only the chosen path is copied; Export later checks only that it is not empty.
    ''' </summary>
    Private Sub SaveMARCFileDialog_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveMARCFileDialog.FileOk
        txtMARCfile.Text = SaveMARCFileDialog.FileName
    End Sub

    ''' <summary>
    ''' Choosing a destination unlocks and clears the range boxes, enables export and resets the
    ''' count.
    ''' </summary>
    Private Sub btnBrowse_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        SaveMARCFileDialog.ShowDialog()
        txtstrtRecNo.Enabled = True
        txtEndRecNo.Enabled = True
        txtstrtRecNo.Clear()
        txtEndRecNo.Clear()
        btnExport.Enabled = True
        RecordCount = 0
    End Sub

    ''' <summary>
    ''' Validates the path and range, opens file number 1 in binary mode and runs the export; the
    ''' file is closed only at the end of addFvaluesTogather. It reads DataFilePath, which
    ''' btnExport_Click sets before calling.
    ''' </summary>
    Private Sub Export()
        BackgroundWorker1.WorkerSupportsCancellation = False

        If txtMARCfile.Text = "" Then
            MessageBox.Show("Please,Select a File")
            btnBrowse.Focus()
        Else
            If IsNumeric(txtstrtRecNo.Text) = True And IsNumeric(txtEndRecNo.Text) = True Then
                Dim MaxID_DS As DataSet
                ' The highest RecID bounds both ends of the range.
                MaxID_DS = DBcon.CreateDS("SELECT Max(RecID) FROM " & DataFilePath & "")
                If txtEndRecNo.Text > MaxID_DS.Tables(0).Rows(0).Item(0) Or txtstrtRecNo.Text > MaxID_DS.Tables(0).Rows(0).Item(0) Then
                    MessageBox.Show("Range is not valid,Ending or Starting No. may be quite large", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtEndRecNo.Text = ""
                    txtstrtRecNo.Text = ""
                    txtstrtRecNo.Focus()
                    Exit Sub
                End If
                ' Int converts both texts, so the order check is numeric.
                If Int(txtstrtRecNo.Text) > Int(txtEndRecNo.Text) Then
                    MessageBox.Show("Please,Make sure that  Starting No is not greater than Ending No ", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtstrtRecNo.Clear()
                    txtstrtRecNo.Focus()
                    Exit Sub
                End If

            Else

                MessageBox.Show("Please,Enter Digits Only", "Export", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If IsNumeric(txtstrtRecNo.Text) = False Then
                    txtstrtRecNo.Clear()
                    txtstrtRecNo.Focus()
                Else
                    txtEndRecNo.Clear()
                    txtEndRecNo.Focus()
                End If
                Exit Sub
            End If

            ' The range boxes stay locked until a new destination is chosen.
            txtstrtRecNo.Enabled = False
            txtEndRecNo.Enabled = False
            recCounter = txtstrtRecNo.Text
            tmrProcRec.Enabled = True
            ' Binary mode keeps the bytes of an existing file, so it is deleted first. A file left
            ' open by an export that failed is closed.
            FileClose(1)
            System.IO.File.Delete(txtMARCfile.Text)
            FileOpen(1, txtMARCfile.Text, OpenMode.Binary)
            ' The export runs to completion before this handler returns.
            addFvaluesTogather()
        End If
    End Sub

    ''' <summary>
    ''' Shows the highest RecID in PMAX: 1 when the query returns null, and 0 if reading the result
    ''' throws. It also sets DataFilePath, which Export's range query needs.
    ''' </summary>
    Private Sub GetMaxRec()
        DataFilePath = Application.StartupPath & "\Data.csv"
        Dim ExportMaxID_DS As DataSet
        Dim strSQL As String = "SELECT Max(RecId) FROM " & DataFilePath & ""
        Dim EndRecNo As String
        ExportMaxID_DS = DBcon.CreateDS(strSQL)

        Try
            If ExportMaxID_DS.Tables(0).Rows(0).IsNull(0) Then
                EndRecNo = 1
            Else
                EndRecNo = ExportMaxID_DS.Tables(0).Rows(0).Item(0)
            End If
        Catch Err As Exception
            EndRecNo = 0
        End Try
        PMAX.Text = EndRecNo
    End Sub

    ''' <summary>
    ''' Resets the state carried between exports before calling Export. strStartingPosOfPrevTag is
    ''' not reset because GetDirectory ignores it for a record's first entry.
    ''' </summary>
    Private Sub btnExport_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        DataFilePath = Application.StartupPath & "\Data.csv"
        GetMaxRec()
        LongIter = 1
        prevFileLen = 0
        strDirStructure = ""
        sbfldCount = 0
        Export()
    End Sub

    Private Sub btnExit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub CloseIt()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the highest RecID so the user can choose a range, and keeps the timer off until an
    ''' export starts.
    ''' </summary>
    Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetMaxRec()
        btnBrowse.Focus()
        tmrProcRec.Enabled = False

    End Sub


    Private Sub tmrProcRec_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrProcRec.Tick
    End Sub

    Private Sub lblProcessingRecNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub txtEndRecNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEndRecNo.TextChanged

    End Sub

End Class
