Imports ImportCCF.GlobalModule

Partial Public Class importCCFtoMARC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one MARC 21 record from the CCF rows in CCFTable. Each source subfield is read
    ''' with GETTagVal into TagArr and written with FillBibRecAry. The first and fourth
    ''' arguments of FillBibRecAry are the slot counters MarcIdntfr and ColNum. Almost every
    ''' block sets both counters back to 1 before it starts, so the nth occurrence of a source
    ''' subfield lands in slot n whatever MARC tag it goes to. This keeps parallel subfields
    ''' aligned; for example, the nth 100 ^c sits in the same slot as the nth 100 ^a. The only
    ''' absent-value test used anywhere is the text "Tag Not Available" in the first slot of
    ''' TagArr.
    ''' </summary>
    Private Function MARCMaker(ByRef CCFTable As DataTable)
        ' Most of these locals start as Nothing and are assigned only on some paths. Examples
        ' are rc240Atl, rc240a1, rc240a4, rc201a2, strSrc100A1, rc480a2 and strSrc740_2. The
        ' "Is Nothing" tests below depend on that starting state. The loops over 240 ^a, 201 ^a
        ' and 490 ^c set their article flags back to Nothing at each occurrence; the other
        ' locals are not reset between loop passes or between blocks.
        Dim mrc000, mrc007, mfxfld022, mfxfld0008, mfxfld06, mfxfld440, mfxfld07to10, mfxfld11to14, mfxfld15to17, mfxfld460, mfxfld18to21, IllusCode As String
        ' These locals hold the 008 pieces until they are joined. The concatenation further down
        ' puts them back in 008 order, so adding or resizing a piece means changing both its
        ' assignment and every copy of that concatenation. IndexData and IndexFlag supply 008/31.
        ' IndexData is reused much later to carry each 500 note with its added full stop, so its
        ' 008 value does not survive to the end of the method.
        Dim mfxfld22, mfxfld23, mfxfld24to27, mfxfld28, mfxfld29, mfxfld200, mfxfld30, IndexData, IndexFlag, mfxfld32, mfxfld33, mfxfld34, mfxfld040, mfxfld35to37, mfxfld38, mfxfld39, mrc008 As String
        Dim rc110a, rc100a, rc100c, rc100b, rc101a, rc101b, rc101c, rc120a, rc102a, rc020b, rc020d, rc020l, rc040a, rc400d As String
        Dim rc610c, rc610a, rc610d, rc610aa, rc610dd, rc610al, rc610dl, rc600a, rc600d, rc125a, rc610b As String
        Dim rc300b, rc300a, rc300ab, rc300f, rc300b2, rc300a2, rc300ab2 As String
        Dim rc310a, rc310b, rc310c, rc310l, rc310a2, rc310b2, rc310c2, rc310l2 As String
        Dim rc320a, rc320b, rc320c, rc320d, rc320a2, rc320b2, rc320c2, rc320d2 As String
        ' rc240Atl, rc240a1 and rc240a4 act as markers for the current 240 ^a occurrence. A value
        ' other than Nothing means an article test has already written the 130 or 730 entry for
        ' that occurrence, and that stops the indicator-0 write. Their contents are never written
        ' as such except in the branch that set them.
        Dim rc240a, rc240aData, rc240Atl, rc240a1, rc240a4, rc240a0, rc240b, rc240c, rc240d, rc240e, rc240f As String
        Dim rc201b, rc201a, rc201a0, rc201a2, rc201a3, rc201a4 As String
        ' These serve the MARC 240 pass, which looks only at the first 240 ^a. rc240a9, rc240a8
        ' and rc240a10 play the marker role here that rc240Atl, rc240a1 and rc240a4 play for 130.
        ' If any of them is set, the indicator "00" entry is not written. rc240a7 holds the title
        ' text that the tests read.
        Dim rc240a7, rc240a8, rc240a9, rc240a10, rc240a11 As String
        ' strSrc100A1, strSrc100A2 and strSrc100A4 are the 245 markers. An article test sets one
        ' of them when it writes the title, and they are checked with Is Nothing before the
        ' article-free entry. All branches of the 245 block share them, and each run of this
        ' method takes only one of that block's two loops.
        Dim rc200a, rc200b, rc203a, rc210a, rc210b, rc210ab, strSrc100A1, strSrc100A2, strSrc100A4, rc200A10 As String
        Dim rc230a, rc230b, rc260a, rc260b, rc400a, rc400b, rc440a, rc410a, rc410b, rc400c, rc400d2 As String
        Dim rc460a, rc460b, rc460c, rc460d, rc490a, rc440a2, strSrc440, rc465a, rc465b, rc465c As String
        Dim rc480a, rc480a2, rc480a3, rc480a4, rc480A5, rc480b, rc480c, rc480d, rc440r As String
        Dim rc480b2, rc480a6, rc490a2, rc480cd, rc480c2, rc480d2, rc500a As String
        Dim rc510a, rc579, rc538, rc530a, rc530A4, rc460d2, rc530a9 As String
        Dim rc620c, rc620a As String
        Dim rc490c, strSrc740_2, strSrc740_3, strSrc740_4, strSrc7400_1 As String
        Dim rc480b3, rc020a, rc020a2 As String
        Dim rc610c2, strSrc852a, rc610k, rc610m, rc900p As String
        ' SubAEnum is shared by every article test in the method. Each test assigns it from the
        ' first character of its own value before reading it. The value an earlier block leaves
        ' behind therefore never decides a later block.
        Dim SubAEnum As Boolean
        ' These hold the occurrence count of 300 ^f. The first is compared with the 300 ^b count
        ' in the branch with ^b. The second is compared with the 300 ^a count in the branch
        ' without ^b.
        Dim arrcntrfield, arrcntrfield2 As Integer
        ' ChkBadBool is cleared here and set to True only on the last line of the method. It
        ' therefore ends True only when every block has run without an exception. Any throw on
        ' the way leaves it False, for example indexing TagArr past its end or taking the
        ' first character of an empty value.
        ChkBadBool = False
        ' Both counters start at 1 here. They are not reset again until the 100 ^a block, so the
        ' control fields and the 016 entries in between use whatever values the counters hold at
        ' that point.
        Dim MarcIdntfr As Integer = 1
        Dim ColNum As Integer
        ColNum = 1
        ' TagArr is refilled by every GETTagVal call. After a call it holds only the subfield
        ' most recently asked for. So when a loop reads another subfield in its body, the next
        ' pass has to fetch the original subfield again before indexing it. ArrLength is
        ' captured before each loop for the same reason.
        Dim TagArr(0) As String

        '--------------------------001 Record Identifier---------------------------------------
        Call GetMarcRecId()

        ' The leader is fixed. 05 "c", 06 "a" (language material), 07 "m" (monograph), 09 "a",
        ' 17 "u" and 18 "a" are set. Record length at 00-04 and base address at 12-16 are
        ' written as zeros here. The string must stay exactly 24 characters, because every
        ' leader position is read by offset.
        mrc000 = "00000cam a2200000ua 4500"
        ' The leader is passed with empty indicator and subfield-code arguments. Each data field
        ' further down passes a two-character indicator string and a one-letter subfield code
        ' instead.
        Call FillBibRecAry(MarcIdntfr, "000", "", ColNum, "", mrc000)

        ' 060 ^a decides 007/00. Only the exact value "100" gives "t". Anything else gives a
        ' blank, including an absent tag or "100" with surrounding spaces.
        Call GETTagVal(CCFTable, "060", "^a", TagArr)
        ' Only the first 060 ^a counts. Later occurrences have no effect on 007.
        mrc007 = TagArr(0)
        If mrc007 = "100" Then
            mrc007 = "t"
            ' Both branches make the same call apart from the value. An 007 entry is therefore
            ' passed on for every record, holding either "t" or a single blank.
            Call FillBibRecAry(MarcIdntfr, "007", "  ", ColNum, "", mrc007)
        Else
            mrc007 = " "
            Call FillBibRecAry(MarcIdntfr, "007", "  ", ColNum, "", mrc007)
        End If

        ' Positions 00-05 of the 008 come from 022 ^a, or from 023 ^a when 022 ^a is absent.
        ' When both are absent, GetMfxfld00to05 is given the text "Tag Not Available".
        Call GETTagVal(CCFTable, "022", "^a", TagArr)
        mfxfld022 = TagArr(0)
        If (mfxfld022 <> "Tag Not Available") Then
            ' mfxfld0008 is not assigned anywhere else in this method. Whatever GetMfxfld00to05
            ' leaves in it becomes 008/00-05 in the concatenation further down.
            Call GetMfxfld00to05(mfxfld022, mfxfld0008)
        Else
            ' The 023 fallback is read only when 022 ^a is absent, and only its first occurrence
            ' is used.
            Call GETTagVal(CCFTable, "023", "^a", TagArr)
            mfxfld022 = TagArr(0)
            Call GetMfxfld00to05(mfxfld022, mfxfld0008)
        End If

        ' 008/06 is always "t". The date fields after it come from 440 ^a.
        mfxfld06 = "t"

        ' Only the first 440 ^a feeds the 008. The later 260 $c and 362 blocks use every
        ' occurrence of 440 ^a.
        Call GETTagVal(CCFTable, "440", "^a", TagArr)
        mfxfld440 = TagArr(0)
        If (mfxfld440 <> "Tag Not Available") Then
            ' The whole value is taken and is not cut to four characters. "1998" fills exactly
            ' 008/07-10. "19982005" runs on into 008/11-14, and that is why the 008 step tests the
            ' length again.
            mfxfld07to10 = TagArr(0)
        Else
            ' Four blanks keep 008/07-10 at their width when there is no date. The "||||" filler
            ' for 11-14 still follows in that case.
            mfxfld07to10 = "    "
        End If

        ' This filler reaches the 008 only when the first 440 ^a is not exactly eight characters
        ' long, including when it is absent.
        mfxfld11to14 = "||||"

        ' 008/15-17 take the first 400 ^d as it stands, or "|||" when it is absent. The value
        ' is neither trimmed nor padded, so only a three-character value keeps the later 008
        ' positions in place.
        Call GETTagVal(CCFTable, "400", "^d", TagArr)
        mfxfld15to17 = TagArr(0)
        If (mfxfld15to17 <> "Tag Not Available") Then
            mfxfld15to17 = TagArr(0)
        Else
            mfxfld15to17 = "|||"
        End If

        ' 008/18-21 are built from keywords in the first 460 ^b. The searches are
        ' case-sensitive substring matches with no word boundary. "Ill." does not match "ill",
        ' but "illus." and "stillness" both do. Each keyword found makes its own
        ' GetMfxfld18t21 call, in the order written here.
        Call GETTagVal(CCFTable, "460", "^b", TagArr)
        ' Only the first 460 ^b is searched. A keyword that appears only in a later occurrence has
        ' no effect on 008/18-21.
        mfxfld460 = TagArr(0)

        If mfxfld460.IndexOf("ill") <> -1 Then
            ' mfxfld18to21 is passed to each of these calls and is assigned nowhere else in this
            ' method. Its content after the last call is what the illustration-code step measures
            ' and pads.
            Call GetMfxfld18t21(mfxfld18to21, "ill")
        End If
        If mfxfld460.IndexOf("map") <> -1 Then
            Call GetMfxfld18t21(mfxfld18to21, "map")
        End If
        If mfxfld460.IndexOf("chart") <> -1 Then
            Call GetMfxfld18t21(mfxfld18to21, "chart")
        End If
        If mfxfld460.IndexOf("plan") <> -1 Then
            Call GetMfxfld18t21(mfxfld18to21, "plan")
        End If
        If mfxfld460.IndexOf("plate") <> -1 Then
            Call GetMfxfld18t21(mfxfld18to21, "plate")
        End If
        If mfxfld460.IndexOf("music") <> -1 Then
            Call GetMfxfld18t21(mfxfld18to21, "music")
        End If
        If mfxfld460.IndexOf("facsimile") <> -1 Then
            Call GetMfxfld18t21(mfxfld18to21, "facsimile")
        End If
        If mfxfld460.IndexOf("table") <> -1 Then
            Call GetMfxfld18t21(mfxfld18to21, "table")
        End If

        ' An absent 460 ^b reads as "Tag Not Available". That text contains none of the
        ' keywords, so the "||||" path runs.
        If mfxfld460.IndexOf("table") = -1 And mfxfld460.IndexOf("facsimile") = -1 And mfxfld460.IndexOf("music") = -1 And mfxfld460.IndexOf("plate") = -1 And mfxfld460.IndexOf("plan") = -1 And mfxfld460.IndexOf("chart") = -1 And mfxfld460.IndexOf("ill") = -1 Then
            Call GetMfxfld18t21(mfxfld18to21, "||||")
        End If

        ' The illustration code is forced to exactly four characters. A short value is padded
        ' with "|" and a long one is cut. "ab" becomes "ab||" and "abcdef" becomes "abcd". An
        ' empty value matches no branch and leaves IllusCode Nothing, which adds nothing to the
        ' 008 string.
        If (mfxfld18to21.Length = 4) Then
            IllusCode = mfxfld18to21
        ElseIf (mfxfld18to21.Length = 3) Then
            IllusCode = mfxfld18to21.Substring(0, 3) + "|"
        ElseIf (mfxfld18to21.Length = 2) Then
            IllusCode = mfxfld18to21.Substring(0, 2) + "||"
        ElseIf (mfxfld18to21.Length = 1) Then
            IllusCode = mfxfld18to21.Substring(0, 1) + "|||"
        ElseIf (mfxfld18to21.Length > 4) Then
            IllusCode = mfxfld18to21.Substring(0, 4)
        End If

        ' 008/22, 23 and 24-27 are always blank.
        mfxfld22 = " "
        mfxfld23 = " "
        mfxfld24to27 = "    "

        ' 008/28 is "0" whenever 310 ^a exists and blank otherwise. Only presence is tested,
        ' not content.
        Call GETTagVal(CCFTable, "310", "^a", TagArr)
        mfxfld28 = TagArr(0)
        If (mfxfld28 <> "Tag Not Available") Then
            mfxfld28 = "0"
        Else
            mfxfld28 = " "
        End If

        ' 008/29 is "1" when 320 ^a exists and "0" otherwise.
        Call GETTagVal(CCFTable, "320", "^a", TagArr)
        mfxfld29 = TagArr(0)
        If (mfxfld29 <> "Tag Not Available") Then
            mfxfld29 = "1"
        Else
            mfxfld29 = "0"
        End If

        ' 008/30 is "1" when the first 200 ^a contains "Festschrift" or "Felicitation" with
        ' exactly that capitalisation. "festschrift" gives "0".
        Call GETTagVal(CCFTable, "200", "^a", TagArr)
        ' Only the first 200 ^a is searched, so a matching word in a later title does not set
        ' 008/30. The test is a substring search, so "Festschriften" counts as well.
        mfxfld200 = TagArr(0)
        If mfxfld200.IndexOf("Festschrift") = -1 And mfxfld200.IndexOf("Festschrift") = -1 And mfxfld200.IndexOf("Felicitation") = -1 And mfxfld200.IndexOf("Felicitation") = -1 Then
            mfxfld30 = "0"
        Else
            mfxfld30 = "1"
        End If

        ' 008/31 is "1" when the first 500 ^a contains "Index" or "index" and "0" when it
        ' contains neither or is absent.
        Call GETTagVal(CCFTable, "500", "^a", TagArr)
        IndexData = TagArr(0)
        Dim srch As String = "Index"
        Dim str As String = "index"
        ' Both positions are found before the absence check. String.IndexOf is case-sensitive, so
        ' "INDEX" matches neither search and gives "0". With "Includes index" the lower-case
        ' search finds a position, and IndexFlag becomes "1".
        Dim idxUpper As Integer = IndexData.IndexOf(srch)
        Dim idxLower As Integer = IndexData.IndexOf(str)
        If (IndexData <> "Tag Not Available") Then
            If (idxUpper = -1) And (idxLower = -1) Then
                IndexFlag = "0"
            Else
                IndexFlag = "1"
            End If
        Else
            IndexFlag = "0"
        End If

        ' 008/32-34 are fixed: a blank, then "|" and "|".
        mfxfld32 = " "
        mfxfld33 = "|"
        mfxfld34 = "|"

        ' 008/35-37 take the first 040 ^a whole, or "|||" when it is absent. Like 400 ^d, it
        ' has to be three characters to keep 38 and 39 in place.
        Call GETTagVal(CCFTable, "040", "^a", TagArr)
        ' Only the first 040 ^a decides 008/35-37. Every occurrence is written to 041 further
        ' down.
        mfxfld040 = TagArr(0)
        If (mfxfld040 <> "Tag Not Available") Then
            mfxfld35to37 = TagArr(0)
        Else
            mfxfld35to37 = "|||"
        End If

        ' 008/38 is blank and 008/39 is "c".
        mfxfld38 = " "
        mfxfld39 = "c"

        ' An 8-character 440 ^a fills both date fields, 008/07-14, by itself, so the "||||"
        ' filler is left out. A 440 ^a of any other length is followed by "||||". With
        ' "19982005" the date part is "19982005"; with "1998" it is "1998||||". Only the
        ' length is tested, not whether the characters are digits.
        Call GETTagVal(CCFTable, "440", "^a", TagArr)
        ' The reads in between have overwritten TagArr, so 440 ^a is fetched again. It returns the
        ' same first value used for 008/07-10.
        mfxfld440 = TagArr(0)
        If (mfxfld440 <> "Tag Not Available") Then
            If (mfxfld440.Length = 8) Then
                ' The order of concatenation is the 008 layout: 00-05, 06, 07-14, 15-17,
                ' 18-21, 22, 23, 24-27, 28, 29, 30, 31, 32, 33, 34, 35-37, 38, 39. The result
                ' is 40 characters with every code in place only when each piece has its
                ' expected width. A piece that is too long, too short or Nothing shifts every
                ' later position.
                mrc008 = mfxfld0008 + mfxfld06 + mfxfld07to10 + mfxfld15to17 + IllusCode + mfxfld22 + mfxfld23 + mfxfld24to27 + mfxfld28 + mfxfld29 + mfxfld30 + IndexFlag + mfxfld32 + mfxfld33 + mfxfld34 + mfxfld35to37 + mfxfld38 + mfxfld39
                Call FillBibRecAry(MarcIdntfr, "008", "  ", ColNum, "", mrc008)
            Else
                mrc008 = mfxfld0008 + mfxfld06 + mfxfld07to10 + mfxfld11to14 + mfxfld15to17 + IllusCode + mfxfld22 + mfxfld23 + mfxfld24to27 + mfxfld28 + mfxfld29 + mfxfld30 + IndexFlag + mfxfld32 + mfxfld33 + mfxfld34 + mfxfld35to37 + mfxfld38 + mfxfld39
                Call FillBibRecAry(MarcIdntfr, "008", "  ", ColNum, "", mrc008)
            End If
        Else
            ' When 440 ^a is absent, 008/07-10 were set to four blanks earlier. 008/07-14
            ' therefore read as four blanks followed by "||||".
            mrc008 = mfxfld0008 + mfxfld06 + mfxfld07to10 + mfxfld11to14 + mfxfld15to17 + IllusCode + mfxfld22 + mfxfld23 + mfxfld24to27 + mfxfld28 + mfxfld29 + mfxfld30 + IndexFlag + mfxfld32 + mfxfld33 + mfxfld34 + mfxfld35to37 + mfxfld38 + mfxfld39
            Call FillBibRecAry(MarcIdntfr, "008", "  ", ColNum, "", mrc008)
        End If

        ' Each 110 ^a becomes a 016 $a. This block does not reset the counters; it uses the
        ' values set at the top of the method.
        Call GETTagVal(CCFTable, "110", "^a", TagArr)
        rc110a = TagArr(0)
        If (rc110a <> "Tag Not Available") Then
            ' ArrLength is the number of 110 ^a occurrences. Each pass writes one 016 $a and moves
            ' both counters up one, so two occurrences take two consecutive slots.
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                ' Nothing else in this loop replaces TagArr, so each fetch returns the same array
                ' and TagArr(ArrayCount) walks through the occurrences in order.
                Call GETTagVal(CCFTable, "110", "^a", TagArr)
                rc110a = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "016", "  ", ColNum, "a", rc110a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' 100 ^a, ^c and ^b and 101 ^b and ^c all go into 020. Each block restarts at slot 1,
        ' so the nth $c, $z and $y share the slot of the nth $a. 100 ^b and 101 ^c both map to
        ' $z on the same slots.
        Call GETTagVal(CCFTable, "100", "^a", TagArr)
        rc100a = TagArr(0)
        ' This reset starts the 020 group. The 100 ^c, 100 ^b, 101 ^b and 101 ^c blocks reset
        ' again so that their entries line up with these $a entries.
        MarcIdntfr = 1
        ColNum = 1
        If (rc100a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "100", "^a", TagArr)
                rc100a = TagArr(ArrayCount)
                ' With 100 ^a values "Alpha" and "Beta", the 020 $a entries land in slots 1 and 2
                ' and both counters end at 3.
                Call FillBibRecAry(MarcIdntfr, "020", "  ", ColNum, "a", rc100a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        Call GETTagVal(CCFTable, "100", "^c", TagArr)
        rc100c = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc100c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "100", "^c", TagArr)
                rc100c = TagArr(ArrayCount)
                ' The nth 100 ^c goes to the nth slot however the source grouped it. Alignment
                ' depends only on occurrence order, not on which 100 the ^c came from.
                Call FillBibRecAry(MarcIdntfr, "020", "  ", ColNum, "c", rc100c)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        Else
            ' 465 ^a fills 020 $c only when 100 ^c is absent entirely. It does not fill gaps
            ' when 100 ^c has fewer occurrences than 100 ^a.
            Call GETTagVal(CCFTable, "465", "^a", TagArr)
            ' 465 ^a is read here for 020 $c and again later for 365 $a. Both uses take every
            ' occurrence.
            rc100c = TagArr(0)
            If (rc100c <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "465", "^a", TagArr)
                    rc100c = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "020", "  ", ColNum, "c", rc100c)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        End If

        Call GETTagVal(CCFTable, "100", "^b", TagArr)
        rc100b = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc100b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "100", "^b", TagArr)
                rc100b = TagArr(ArrayCount)
                ' Each 100 ^b becomes a $z on the slot of the matching 100 ^a. With two ^b values,
                ' slots 1 and 2 each receive one $z.
                Call FillBibRecAry(MarcIdntfr, "020", "  ", ColNum, "z", rc100b)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' 101 ^a goes to 022 $a, separately from the 020 entries.
        Call GETTagVal(CCFTable, "101", "^a", TagArr)
        rc101a = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc101a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "101", "^a", TagArr)
                rc101a = TagArr(ArrayCount)
                ' 101 ^a starts its own count at slot 1 in 022, so it does not line up with any
                ' 020 entry.
                Call FillBibRecAry(MarcIdntfr, "022", "  ", ColNum, "a", rc101a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        Call GETTagVal(CCFTable, "101", "^b", TagArr)
        rc101b = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc101b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "101", "^b", TagArr)
                rc101b = TagArr(ArrayCount)
                ' The nth 101 ^b becomes $y in slot n, beside the nth 100 ^a and its $c and $z.
                Call FillBibRecAry(MarcIdntfr, "020", "  ", ColNum, "y", rc101b)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        Call GETTagVal(CCFTable, "101", "^c", TagArr)
        rc101c = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc101c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "101", "^c", TagArr)
                rc101c = TagArr(ArrayCount)
                ' 101 ^c uses $z, as 100 ^b does. When both exist, slot n receives a $z from each.
                Call FillBibRecAry(MarcIdntfr, "020", "  ", ColNum, "z", rc101c)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        '---------------Geographic Studied Index
        Call GETTagVal(CCFTable, "120", "^a", TagArr)
        ' Every 120 ^a becomes its own 027 $a. Three occurrences give slots 1 to 3.
        rc120a = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc120a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "120", "^a", TagArr)
                rc120a = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "027", "  ", ColNum, "a", rc120a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Each 102 ^a becomes a 030 $a.
        Call GETTagVal(CCFTable, "102", "^a", TagArr)
        rc102a = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc102a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "102", "^a", TagArr)
                rc102a = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "030", "  ", ColNum, "a", rc102a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' 020 ^b, ^d and ^l fill 040 $a, $e and $b on matching slots.
        Call GETTagVal(CCFTable, "020", "^b", TagArr)
        rc020b = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc020b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "020", "^b", TagArr)
                rc020b = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "040", "  ", ColNum, "a", rc020b)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        Call GETTagVal(CCFTable, "020", "^d", TagArr)
        rc020d = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc020d <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "020", "^d", TagArr)
                rc020d = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "040", "  ", ColNum, "e", rc020d)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        Call GETTagVal(CCFTable, "020", "^l", TagArr)
        rc020l = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc020l <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "020", "^l", TagArr)
                rc020l = TagArr(ArrayCount)
                ' With one 020 ^b "Alpha" and one 020 ^l "Beta", slot 1 of 040 holds $a "Alpha"
                ' and $b "Beta". A ^d in the same position adds $e there.
                Call FillBibRecAry(MarcIdntfr, "040", "  ", ColNum, "b", rc020l)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' 040 ^a goes to 041 $a with first indicator 0. It also supplied 008/35-37 above.
        Call GETTagVal(CCFTable, "040", "^a", TagArr)
        rc040a = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc040a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "040", "^a", TagArr)
                rc040a = TagArr(ArrayCount)
                ' Each 040 ^a occurrence becomes its own 041 $a with "0 ", one slot per
                ' occurrence. Two language codes give 041 entries in slots 1 and 2.
                Call FillBibRecAry(MarcIdntfr, "041", "0 ", ColNum, "a", rc040a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' 400 ^d is used three times: for 008/15-17, here for 044 $a, and later for 270 $d.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "400", "^d", TagArr)
        ' The first 400 ^d already supplied 008/15-17. This pass starts again at slot 1 and writes
        ' every occurrence to 044.
        rc400d = TagArr(0)
        If (rc400d <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "400", "^d", TagArr)
                rc400d = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "044", "  ", ColNum, "a", rc400d)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' The first character of each 610 ^c picks the classification field. Asc 85 or 117,
        ' the codes of "U" and "u", selects 080. 68 or 100 ("D"/"d") selects 082. 76 or 108
        ' ("L"/"l") selects 050. Any other character selects 084. An empty ^c has no first
        ' character, and indexing it throws.
        Call GETTagVal(CCFTable, "610", "^c", TagArr)
        rc610c = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc610c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "610", "^c", TagArr)
                rc610c = TagArr(ArrayCount)
                ' With 610 ^c "U12", the first character is "U", code 85, and the entry goes to
                ' 080. With "D12" it is "D", code 68, and the entry goes to 082. With "L12" it
                ' goes to 050, and with "12" it falls through to 084.
                If (Asc(rc610c(0)) = 85) Or (Asc(rc610c(0)) = 117) Then
                    ' 610 ^a and ^d are read at the index of the current ^c. Each needs at
                    ' least as many occurrences as 610 ^c, or TagArr(ArrayCount) is out of
                    ' range.
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc610a = TagArr(ArrayCount)
                    If (rc610a <> "Tag Not Available") Then
                        ' In this branch both 610 ^a and 610 ^d go to 080 as $a on the same slot.
                        ' The 082, 050 and 084 branches put ^d in $b.
                        Call FillBibRecAry(MarcIdntfr, "080", "  ", ColNum, "a", rc610a)
                    End If
                    Call GETTagVal(CCFTable, "610", "^d", TagArr)
                    rc610d = TagArr(ArrayCount)
                    If (rc610d <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "080", "  ", ColNum, "a", rc610d)
                    End If
                ElseIf (Asc(rc610c(0)) = 68) Or (Asc(rc610c(0)) = 100) Then
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc610aa = TagArr(ArrayCount)
                    If (rc610aa <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "082", "1 ", ColNum, "a", rc610aa)
                    End If
                    Call GETTagVal(CCFTable, "610", "^d", TagArr)
                    rc610dd = TagArr(ArrayCount)
                    If (rc610dd <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "082", "  ", ColNum, "b", rc610dd)
                    End If
                ElseIf (Asc(rc610c(0)) = 76) Or (Asc(rc610c(0)) = 108) Then
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc610al = TagArr(ArrayCount)
                    If (rc610al <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "050", "1 ", ColNum, "a", rc610al)
                    End If
                    Call GETTagVal(CCFTable, "610", "^d", TagArr)
                    rc610dl = TagArr(ArrayCount)
                    If (rc610dl <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "050", "  ", ColNum, "b", rc610dl)
                    End If
                Else
                    ' Any first character other than U, D or L, in either case, lands here,
                    ' including digits and punctuation.
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc600a = TagArr(ArrayCount)
                    If (rc600a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "084", "  ", ColNum, "a", rc600a)
                    End If
                    Call GETTagVal(CCFTable, "610", "^d", TagArr)
                    rc600d = TagArr(ArrayCount)
                    If (rc600d <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "084", "  ", ColNum, "b", rc600d)
                    End If
                End If
                ' The counters move once per 610 ^c occurrence, whichever branch ran and even when
                ' that branch wrote nothing. The nth classification therefore stays in slot n.
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        Else
            ' When 610 ^c is absent, every 610 ^a goes to 084 $a.
            Call GETTagVal(CCFTable, "610", "^a", TagArr)
            rc600a = TagArr(0)
            If (rc600a <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc600a = TagArr(ArrayCount)
                    ' Each 610 ^a here takes the next slot, so two values fill 084 slots 1 and 2
                    ' and leave the counters at 3 for the ^d entry.
                    Call FillBibRecAry(MarcIdntfr, "084", "  ", ColNum, "a", rc600a)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If

            ' Only the first 610 ^d is written, as 084 $b. The counters are not reset after
            ' the ^a loop, so this entry takes the slot after the last ^a. With three 610 ^a
            ' values it goes to slot 4.
            Call GETTagVal(CCFTable, "610", "^d", TagArr)
            rc600d = TagArr(0)
            If (rc600d <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    If ArrayCount = 0 Then
                        Call GETTagVal(CCFTable, "610", "^d", TagArr)
                        rc600d = TagArr(ArrayCount)
                        Call FillBibRecAry(MarcIdntfr, "084", "  ", ColNum, "b", rc600d)
                        MarcIdntfr = MarcIdntfr + 1
                        ColNum = ColNum + 1
                    End If
                Next
            End If
        End If

        ' Each 125 ^a becomes an 088 $a.
        Call GETTagVal(CCFTable, "125", "^a", TagArr)
        rc125a = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc125a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "125", "^a", TagArr)
                rc125a = TagArr(ArrayCount)
                ' Every 125 ^a occurrence becomes its own 088 $a. Two values give slots 1 and 2.
                Call FillBibRecAry(MarcIdntfr, "088", "  ", ColNum, "a", rc125a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Each 610 ^b becomes a 090 $a.
        MarcIdntfr = 1
        ColNum = 1
        ' 610 ^b is read apart from the classification block. It reaches 090 whether or not 610 ^c
        ' exists and whatever letter ^c starts with.
        Call GETTagVal(CCFTable, "610", "^b", TagArr)
        rc610b = TagArr(0)
        If (rc610b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "610", "^b", TagArr)
                rc610b = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "090", "  ", ColNum, "a", rc610b)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Personal names come from 300. With 300 ^b present, the first occurrence may become
        ' the 100 main entry and the rest become 700 added entries. Each value is "^a, ^b";
        ' for example, ^a "Alpha" and ^b "Beta" give "Alpha, Beta". 300 ^a is read at the
        ' index of ^b, so it needs at least as many occurrences as ^b.
        Call GETTagVal(CCFTable, "300", "^b", TagArr)
        rc300b = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc300b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            ' ArrLength here is the 300 ^b count, so the loop makes one pass per name. The first
            ' pass decides between 100 and 700, and every later pass writes a 700.
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "300", "^f", TagArr)
                    ' Only the first ^f value is kept. Its occurrence count is taken from TagArr
                    ' on the next line, before any further fetch replaces TagArr.
                    rc300f = TagArr(0)
                    ' Whether the first person becomes a 100 main entry depends on 300 ^f. If
                    ' the ^f occurrence count differs from the ^b count, the first name goes
                    ' to 100 without looking at ^f. If the counts match and the first ^f
                    ' begins with "author" in any case, it also goes to 100. If ^f is absent,
                    ' its count is 1, so this test passes only for a single-name record, and
                    ' that name goes to 700 instead. If ^f exists, matches in count and does
                    ' not begin with "author", the first name is not written at all.
                    arrcntrfield = TagArr.Length
                    If (arrcntrfield = ArrLength) Then
                        If (rc300f <> "Tag Not Available") Then
                            If (rc300f.Length >= 6) Then
                                ' This is a letter-by-letter test for "author" that accepts
                                ' any mix of case. Only the first ^f value is examined, and it
                                ' decides the first name only.
                                If ((rc300f(0) = "a" Or rc300f(0) = "A") And (rc300f(1) = "u" Or rc300f(1) = "U") And (rc300f(2) = "t" Or rc300f(2) = "T") And (rc300f(3) = "h" Or rc300f(3) = "H") And (rc300f(4) = "o" Or rc300f(4) = "O") And (rc300f(5) = "r" Or rc300f(5) = "R")) Then
                                    ' TagArr holds 300 ^f at this point, so ^b is fetched again
                                    ' before indexing. ArrayCount is 0 in this branch, so these
                                    ' are the first ^b and ^a.
                                    Call GETTagVal(CCFTable, "300", "^b", TagArr)
                                    rc300b = TagArr(ArrayCount)
                                    Call GETTagVal(CCFTable, "300", "^a", TagArr)
                                    rc300a = TagArr(ArrayCount)
                                    rc300ab = rc300a & ", " & rc300b
                                    ' Writing the 100 entry does not advance the counters. The
                                    ' second name's 700 entry therefore also uses slot 1.
                                    Call FillBibRecAry(MarcIdntfr, "100", "0 ", ColNum, "a", rc300ab)
                                End If
                            End If
                        Else
                            ' This branch runs only when ^f is absent and its count still equals
                            ' the ^b count, which means there is one ^b. That single name becomes
                            ' a 700 with "02", and the counters move to slot 2.
                            Call GETTagVal(CCFTable, "300", "^b", TagArr)
                            rc300b2 = TagArr(ArrayCount)
                            Call GETTagVal(CCFTable, "300", "^a", TagArr)
                            rc300a2 = TagArr(ArrayCount)
                            rc300ab2 = rc300a2 & ", " & rc300b2
                            Call FillBibRecAry(MarcIdntfr, "700", "02", ColNum, "a", rc300ab2)
                            ColNum = ColNum + 1
                            MarcIdntfr = MarcIdntfr + 1
                        End If
                    Else
                        ArrLength = 1
                        Call GETTagVal(CCFTable, "300", "^b", TagArr)
                        ' With differing counts, the first name goes straight to 100. As in the
                        ' author branch, the counters stay at slot 1.
                        rc300b = TagArr(ArrayCount)
                        Call GETTagVal(CCFTable, "300", "^a", TagArr)
                        rc300a = TagArr(ArrayCount)
                        rc300ab = rc300a & ", " & rc300b
                        Call FillBibRecAry(MarcIdntfr, "100", "0 ", ColNum, "a", rc300ab)
                    End If
                Else
                    Call GETTagVal(CCFTable, "300", "^b", TagArr)
                    ' Each later name is read at its own index. With ^a "Alpha", "Gamma" and ^b
                    ' "Beta", "Delta", the second pass writes 700 $a "Gamma, Delta" in slot 1 when
                    ' a 100 was written, and the counters move to 2.
                    rc300b2 = TagArr(ArrayCount)
                    Call GETTagVal(CCFTable, "300", "^a", TagArr)
                    rc300a2 = TagArr(ArrayCount)
                    rc300ab2 = rc300a2 & ", " & rc300b2
                    Call FillBibRecAry(MarcIdntfr, "700", "02", ColNum, "a", rc300ab2)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                End If
            Next
        Else
            ' Without 300 ^b, the same ^f rules choose between 100 and 700 for the first 300
            ' ^a, which is written alone.
            Call GETTagVal(CCFTable, "300", "^a", TagArr)
            rc300a = TagArr(0)
            If (rc300a <> "Tag Not Available") Then
                ' ArrLength is now the 300 ^a count, and the ^f count is compared with it the same
                ' way the ^b branch compares it with the ^b count.
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    If (ArrayCount = 0) Then
                        Call GETTagVal(CCFTable, "300", "^f", TagArr)
                        rc300f = TagArr(0)
                        arrcntrfield2 = TagArr.Length
                        If (arrcntrfield2 = ArrLength) Then
                            If (rc300f <> "Tag Not Available") Then
                                If (rc300f.Length >= 6) Then
                                    If ((rc300f(0) = "a" Or rc300f(0) = "A") And (rc300f(1) = "u" Or rc300f(1) = "U") And (rc300f(2) = "t" Or rc300f(2) = "T") And (rc300f(3) = "h" Or rc300f(3) = "H") And (rc300f(4) = "o" Or rc300f(4) = "O") And (rc300f(5) = "r" Or rc300f(5) = "R")) Then
                                        Call GETTagVal(CCFTable, "300", "^a", TagArr)
                                        rc300a = TagArr(ArrayCount)
                                        ' The name goes to 100 as it stands, with no ", " part,
                                        ' because there is no ^b to join.
                                        rc300ab = rc300a
                                        Call FillBibRecAry(MarcIdntfr, "100", "0 ", ColNum, "a", rc300ab)
                                    End If
                                End If
                            Else
                                Call GETTagVal(CCFTable, "300", "^a", TagArr)
                                rc300a2 = TagArr(ArrayCount)
                                rc300ab2 = rc300a2
                                ' With a single 300 ^a "Alpha" and no ^f, this writes 700 $a
                                ' "Alpha" in slot 1 and moves the counters to 2.
                                Call FillBibRecAry(MarcIdntfr, "700", "02", ColNum, "a", rc300ab2)
                                ColNum = ColNum + 1
                                MarcIdntfr = MarcIdntfr + 1
                            End If
                        Else
                            ArrLength = 1
                            Call GETTagVal(CCFTable, "300", "^a", TagArr)
                            rc300a = TagArr(ArrayCount)
                            rc300ab = rc300a
                            Call FillBibRecAry(MarcIdntfr, "100", "0 ", ColNum, "a", rc300ab)
                        End If
                    Else
                        Call GETTagVal(CCFTable, "300", "^a", TagArr)
                        ' Names after the first carry one trailing space and no ", " part,
                        ' because no ^b exists in this branch.
                        rc300a2 = TagArr(ArrayCount) + " "
                        ' A second 300 ^a "Beta" is written as "Beta " with its trailing space, in
                        ' the slot after the previous 700.
                        Call FillBibRecAry(MarcIdntfr, "700", "02", ColNum, "a", rc300a2)
                        ColNum = ColNum + 1
                        MarcIdntfr = MarcIdntfr + 1
                    End If
                Next
            End If
        End If

        ' Corporate names come from 310. The first occurrence of each subfield goes to 110
        ' with first indicator 0, and later ones go to 710 with indicators "02". As with 100,
        ' the 110 entry leaves the counters alone, so the first 710 also uses slot 1.
        Call GETTagVal(CCFTable, "310", "^a", TagArr)
        rc310a = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc310a <> "Tag Not Available") Then
            ' Only the first 310 ^a is tested for presence before the loop. ArrLength is the total
            ' count of 310 ^a.
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "310", "^a", TagArr)
                    rc310a = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "110", "0 ", ColNum, "a", TagArr(ArrayCount))
                Else
                    Call GETTagVal(CCFTable, "310", "^a", TagArr)
                    rc310a2 = TagArr(ArrayCount)
                    ' With 310 ^a "Alpha", "Beta" and "Gamma", 110 $a is "Alpha" in slot 1. 710 $a
                    ' "Beta" and "Gamma" go to slots 1 and 2, and the counters end at 3.
                    Call FillBibRecAry(MarcIdntfr, "710", "02", ColNum, "a", TagArr(ArrayCount))
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                End If
            Next
        End If

        Call GETTagVal(CCFTable, "310", "^b", TagArr)
        rc310b = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc310b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "310", "^b", TagArr)
                    rc310b = TagArr(ArrayCount)
                    If (rc310b <> "Tag Not Available") Then
                        ' The nth 310 ^b follows the same pattern as ^a. The first goes to 110 $b,
                        ' and later ones go to 710 $b from slot 1 upward, so each lines up with
                        ' the 710 $a from the same occurrence position.
                        Call FillBibRecAry(MarcIdntfr, "110", "0 ", ColNum, "b", TagArr(ArrayCount))
                    End If
                Else
                    Call GETTagVal(CCFTable, "310", "^b", TagArr)
                    rc310b2 = TagArr(ArrayCount)
                    If (rc310b2 <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "710", "02", ColNum, "b", TagArr(ArrayCount))
                    End If
                    MarcIdntfr = MarcIdntfr + 1
                    ColNum = ColNum + 1
                End If
            Next
        End If

        Call GETTagVal(CCFTable, "310", "^c", TagArr)
        rc310c = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc310c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "310", "^c", TagArr)
                    rc310c = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "110", "0 ", ColNum, "c", TagArr(ArrayCount))
                Else
                    Call GETTagVal(CCFTable, "310", "^c", TagArr)
                    rc310c2 = TagArr(ArrayCount)
                    If (rc310c2 <> "Tag Not Available") Then
                        ' 310 ^c becomes $c on the same slot pattern. The first occurrence is
                        ' joined with the 110 and the rest with the 710 entries.
                        Call FillBibRecAry(MarcIdntfr, "710", "02", ColNum, "c", TagArr(ArrayCount))
                    End If
                    MarcIdntfr = MarcIdntfr + 1
                    ColNum = ColNum + 1
                End If
            Next
        End If

        Call GETTagVal(CCFTable, "310", "^l", TagArr)
        rc310l = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc310l <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "310", "^l", TagArr)
                    rc310l = TagArr(ArrayCount)
                    If (rc310l <> "Tag Not Available") Then
                        ' 310 ^l is passed with subfield code "l" in both 110 and 710, again on
                        ' the shared slot pattern.
                        Call FillBibRecAry(MarcIdntfr, "110", "0 ", ColNum, "l", TagArr(ArrayCount))
                    End If
                Else
                    Call GETTagVal(CCFTable, "310", "^l", TagArr)
                    rc310l2 = TagArr(ArrayCount)
                    If (rc310l2 <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "710", "02", ColNum, "l", TagArr(ArrayCount))
                    End If
                    MarcIdntfr = MarcIdntfr + 1
                    ColNum = ColNum + 1
                End If
            Next
        End If

        ' Meetings from 320 follow the same split into 111 "1 " and 711 "12". ^a goes to $a,
        ' ^b to $e, ^g to $c and ^h to $d.
        Call GETTagVal(CCFTable, "320", "^a", TagArr)
        rc320a = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc320a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "320", "^a", TagArr)
                    rc320a = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "111", "1 ", ColNum, "a", rc320a)
                Else
                    Call GETTagVal(CCFTable, "320", "^a", TagArr)
                    rc320a2 = TagArr(ArrayCount)
                    ' With 320 ^a "Alpha" and "Beta", 111 $a is "Alpha" in slot 1 and 711 $a
                    ' "Beta" is also in slot 1. 320 ^b, ^g and ^h then add $e, $c and $d to those
                    ' same slots.
                    Call FillBibRecAry(MarcIdntfr, "711", "12", ColNum, "a", rc320a2)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                End If
            Next
        End If

        Call GETTagVal(CCFTable, "320", "^b", TagArr)
        rc320b = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc320b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "320", "^b", TagArr)
                    rc320b = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "111", "1 ", ColNum, "e", rc320b)
                Else
                    Call GETTagVal(CCFTable, "320", "^b", TagArr)
                    rc320b2 = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "711", "12", ColNum, "e", rc320b2)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                End If
            Next
        End If

        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "320", "^g", TagArr)
        rc320c = TagArr(0)
        If (rc320c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "320", "^g", TagArr)
                    rc320c = TagArr(ArrayCount)
                    ' 320 ^g becomes $c, so the first ^g joins the 111 and later ones join the 711
                    ' entries in slot order.
                    Call FillBibRecAry(MarcIdntfr, "111", "1 ", ColNum, "c", rc320c)
                Else
                    Call GETTagVal(CCFTable, "320", "^g", TagArr)
                    rc320c2 = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "711", "12", ColNum, "c", rc320c2)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                End If
            Next
        End If

        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "320", "^h", TagArr)
        rc320d = TagArr(0)
        If (rc320d <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "320", "^h", TagArr)
                    rc320d = TagArr(ArrayCount)
                    ' 320 ^h becomes $d. The first joins the 111 and later ones join the 711
                    ' entries, on the same slots as ^a.
                    Call FillBibRecAry(MarcIdntfr, "111", "1 ", ColNum, "d", rc320d)
                Else
                    Call GETTagVal(CCFTable, "320", "^h", TagArr)
                    rc320d2 = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "711", "12", ColNum, "d", rc320d2)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                End If
            Next
        End If

        ' Uniform titles come from 240 ^a. The first occurrence becomes 130 and later ones
        ' become 730. The first indicator counts nonfiling characters: 2 for a leading "A", 3
        ' for "An", 4 for "The", 0 otherwise. The tests look only at the leading letters, not
        ' at a following space. So "Atlas" counts as starting with "A", and "theory" matches
        ' the three-letter test.
        Call GETTagVal(CCFTable, "240", "^a", TagArr)
        rc240a = TagArr(0)
        MarcIdntfr = 1
        ColNum = 1
        If (rc240a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                rc240Atl = Nothing
                rc240a1 = Nothing
                rc240a4 = Nothing
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "240", "^a", TagArr)
                    ' rc240aData holds the current occurrence for the article tests. The tests
                    ' read its characters, while each write fetches 240 ^a again, because TagArr
                    ' may hold another subfield by then.
                    rc240aData = TagArr(ArrayCount)
                    If (rc240aData <> "Tag Not Available") Then
                        If (rc240aData.Length >= 1) Then
                            If (rc240aData(0) = "A" Or rc240aData(0) = "a") Then
                                ' rc240Atl is set here only to record an initial "A" or "a".
                                ' Because it is set, a title such as "Apple" that gets indicator 2
                                ' does not also get the indicator-0 entry.
                                SubAEnum = True
                                Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                rc240Atl = TagArr(ArrayCount)
                            Else
                                SubAEnum = False
                            End If

                            If (SubAEnum = True) Then
                                If (rc240aData.Length >= 2) Then
                                    ' A second character of "N" or "n" after the "A" gives
                                    ' indicator 3 and sets rc240a1, which blocks the indicator-2
                                    ' write below. For "An atlas" only the "3 " entry is written.
                                    If (rc240aData(1) = "N" Or rc240aData(1) = "n") Then
                                        Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                        rc240a1 = TagArr(ArrayCount)
                                        Call FillBibRecAry(MarcIdntfr, "130", "3 ", ColNum, "a", rc240a1)
                                        ' 240 ^b to ^f are read at the same index as ^a and become
                                        ' $n, $p, $k, $c and $s, in that order. Each one is
                                        ' written only when its value is not the absence text.
                                        Call GETTagVal(CCFTable, "240", "^b", TagArr)
                                        rc240b = TagArr(ArrayCount)
                                        If (rc240b <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "130", "3 ", ColNum, "n", rc240b)
                                        End If
                                        Call GETTagVal(CCFTable, "240", "^c", TagArr)
                                        rc240c = TagArr(ArrayCount)
                                        If (rc240c <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "130", "3 ", ColNum, "p", rc240c)
                                        End If
                                        Call GETTagVal(CCFTable, "240", "^d", TagArr)
                                        rc240d = TagArr(ArrayCount)
                                        If (rc240d <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "130", "3 ", ColNum, "k", rc240d)
                                        End If
                                        Call GETTagVal(CCFTable, "240", "^e", TagArr)
                                        rc240e = TagArr(ArrayCount)
                                        If (rc240e <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "130", "3 ", ColNum, "c", rc240e)
                                        End If
                                        Call GETTagVal(CCFTable, "240", "^f", TagArr)
                                        rc240f = TagArr(ArrayCount)
                                        If (rc240f <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "130", "3 ", ColNum, "s", rc240f)
                                        End If
                                    End If
                                End If
                            End If

                            ' This test passes for an initial "A" that was not followed by "N" or
                            ' "n". For "Apple" it writes 130 $a "Apple" with "2 ".
                            If (rc240aData(0) = "A" Or rc240aData(0) = "a") And (rc240a1 Is Nothing) Then
                                SubAEnum = True
                                Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                rc240Atl = TagArr(ArrayCount)
                                Call FillBibRecAry(MarcIdntfr, "130", "2 ", ColNum, "a", rc240Atl)
                                Call GETTagVal(CCFTable, "240", "^b", TagArr)
                                rc240b = TagArr(ArrayCount)
                                If (rc240b <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "2 ", ColNum, "n", rc240b)
                                End If
                                Call GETTagVal(CCFTable, "240", "^c", TagArr)
                                rc240c = TagArr(ArrayCount)
                                If (rc240c <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "2 ", ColNum, "p", rc240c)
                                End If
                                Call GETTagVal(CCFTable, "240", "^d", TagArr)
                                rc240d = TagArr(ArrayCount)
                                If (rc240d <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "2 ", ColNum, "k", rc240d)
                                End If
                                Call GETTagVal(CCFTable, "240", "^e", TagArr)
                                rc240e = TagArr(ArrayCount)
                                If (rc240e <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "2 ", ColNum, "c", rc240e)
                                End If
                                Call GETTagVal(CCFTable, "240", "^f", TagArr)
                                rc240f = TagArr(ArrayCount)
                                If (rc240f <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "2", ColNum, "s", rc240f)
                                End If
                            End If
                        End If

                        ' The "The" test runs whatever the "A" tests found. A title cannot pass
                        ' both, because the first letters differ, so at most one article entry is
                        ' written for each occurrence.
                        If (rc240aData.Length >= 3) Then
                            ' The first three characters are compared with the six spellings
                            ' listed, each compared exactly. A spelling that is not in this
                            ' list does not match.
                            If ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "THE") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "the") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "THe") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "ThE") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "tHE") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "The") Then
                                Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                rc240a4 = TagArr(ArrayCount)
                                ' For "The map", 130 $a "The map" is written with "4 ". Setting
                                ' rc240a4 stops the indicator-0 entry.
                                Call FillBibRecAry(MarcIdntfr, "130", "4 ", ColNum, "a", rc240a4)
                                Call GETTagVal(CCFTable, "240", "^b", TagArr)
                                rc240b = TagArr(ArrayCount)
                                If (rc240b <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "4 ", ColNum, "n", rc240b)
                                End If
                                Call GETTagVal(CCFTable, "240", "^c", TagArr)
                                rc240c = TagArr(ArrayCount)
                                If (rc240c <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "4 ", ColNum, "p", rc240c)
                                End If
                                Call GETTagVal(CCFTable, "240", "^d", TagArr)
                                rc240d = TagArr(ArrayCount)
                                If (rc240d <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "4 ", ColNum, "k", rc240d)
                                End If
                                Call GETTagVal(CCFTable, "240", "^e", TagArr)
                                rc240e = TagArr(ArrayCount)
                                If (rc240e <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "4 ", ColNum, "c", rc240e)
                                End If
                                Call GETTagVal(CCFTable, "240", "^f", TagArr)
                                rc240f = TagArr(ArrayCount)
                                If (rc240f <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "130", "4 ", ColNum, "s", rc240f)
                                End If
                            End If
                        End If

                        ' The indicator-0 entry is written only while rc240Atl, rc240a1 and
                        ' rc240a4 are all still Nothing in this call.
                        If (rc240Atl Is Nothing) And (rc240a1 Is Nothing) And (rc240a4 Is Nothing) Then
                            Call GETTagVal(CCFTable, "240", "^a", TagArr)
                            rc240a0 = TagArr(ArrayCount)
                            ' For "Maps", none of the three markers is set, so 130 $a "Maps" goes
                            ' in with "0 " together with any ^b to ^f values.
                            Call FillBibRecAry(MarcIdntfr, "130", "0 ", ColNum, "a", rc240a0)
                            Call GETTagVal(CCFTable, "240", "^b", TagArr)
                            rc240b = TagArr(ArrayCount)
                            If (rc240b <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "130", "0 ", ColNum, "n", rc240b)
                            End If
                            Call GETTagVal(CCFTable, "240", "^c", TagArr)
                            rc240c = TagArr(ArrayCount)
                            If (rc240c <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "130", "0 ", ColNum, "p", rc240c)
                            End If
                            Call GETTagVal(CCFTable, "240", "^d", TagArr)
                            rc240d = TagArr(ArrayCount)
                            If (rc240d <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "130", "0 ", ColNum, "k", rc240d)
                            End If
                            Call GETTagVal(CCFTable, "240", "^e", TagArr)
                            rc240e = TagArr(ArrayCount)
                            If (rc240e <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "130", "0 ", ColNum, "c", rc240e)
                            End If
                            Call GETTagVal(CCFTable, "240", "^f", TagArr)
                            rc240f = TagArr(ArrayCount)
                            If (rc240f <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "130", "0 ", ColNum, "s", rc240f)
                            End If
                        End If
                    End If
                Else
                    ' Later occurrences run the same tests but write 730 with second indicator
                    ' 2. Only this branch advances the counters, so the first 730 uses slot 1,
                    ' the same slot as the 130.
                    Call GETTagVal(CCFTable, "240", "^a", TagArr)
                    ' Each later occurrence is tested on its own text. The markers were cleared at
                    ' the start of the pass, so one occurrence's article does not carry over to
                    ' the next.
                    rc240aData = TagArr(ArrayCount)
                    If (rc240aData <> "Tag Not Available") Then
                        If (rc240aData.Length >= 1) Then
                            If (rc240aData(0) = "A" Or rc240aData(0) = "a") Then
                                SubAEnum = True
                                Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                rc240Atl = TagArr(ArrayCount)
                            Else
                                SubAEnum = False
                            End If

                            If (SubAEnum = True) Then
                                If (rc240aData.Length >= 2) Then
                                    If (rc240aData(1) = "N" Or rc240aData(1) = "n") Then
                                        Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                        rc240a1 = TagArr(ArrayCount)
                                        ' For 730 the nonfiling count is the first indicator and
                                        ' "2" the second. "An atlas" as the second 240 ^a gives
                                        ' 730 "32".
                                        Call FillBibRecAry(MarcIdntfr, "730", "32", ColNum, "a", rc240a1)
                                        Call GETTagVal(CCFTable, "240", "^b", TagArr)
                                        rc240b = TagArr(ArrayCount)
                                        If (rc240b <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "730", "32", ColNum, "n", rc240b)
                                        End If
                                        Call GETTagVal(CCFTable, "240", "^c", TagArr)
                                        rc240c = TagArr(ArrayCount)
                                        If (rc240c <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "730", "32", ColNum, "p", rc240c)
                                        End If
                                        Call GETTagVal(CCFTable, "240", "^d", TagArr)
                                        rc240d = TagArr(ArrayCount)
                                        If (rc240d <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "730", "32", ColNum, "k", rc240d)
                                        End If
                                        Call GETTagVal(CCFTable, "240", "^e", TagArr)
                                        rc240e = TagArr(ArrayCount)
                                        If (rc240e <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "730", "32", ColNum, "c", rc240e)
                                        End If
                                        Call GETTagVal(CCFTable, "240", "^f", TagArr)
                                        rc240f = TagArr(ArrayCount)
                                        If (rc240f <> "Tag Not Available") Then
                                            Call FillBibRecAry(MarcIdntfr, "730", "32", ColNum, "s", rc240f)
                                        End If
                                    End If
                                End If
                            End If

                            If (rc240aData(0) = "A" Or rc240aData(0) = "a") And (rc240a1 Is Nothing) Then
                                SubAEnum = True
                                Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                rc240Atl = TagArr(ArrayCount)
                                ' "Apple" as a later 240 ^a gives 730 $a "Apple" with "22", plus
                                ' any ^b to ^f values at the same index.
                                Call FillBibRecAry(MarcIdntfr, "730", "22", ColNum, "a", rc240Atl)
                                Call GETTagVal(CCFTable, "240", "^b", TagArr)
                                rc240b = TagArr(ArrayCount)
                                If (rc240b <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "22", ColNum, "n", rc240b)
                                End If
                                Call GETTagVal(CCFTable, "240", "^c", TagArr)
                                rc240c = TagArr(ArrayCount)
                                If (rc240c <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "22", ColNum, "p", rc240c)
                                End If
                                Call GETTagVal(CCFTable, "240", "^d", TagArr)
                                rc240d = TagArr(ArrayCount)
                                If (rc240d <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "22", ColNum, "k", rc240d)
                                End If
                                Call GETTagVal(CCFTable, "240", "^e", TagArr)
                                rc240e = TagArr(ArrayCount)
                                If (rc240e <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "22", ColNum, "c", rc240e)
                                End If
                                Call GETTagVal(CCFTable, "240", "^f", TagArr)
                                rc240f = TagArr(ArrayCount)
                                If (rc240f <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "22", ColNum, "s", rc240f)
                                End If
                            End If
                        End If

                        If (rc240aData.Length >= 3) Then
                            If ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "THE") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "the") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "THe") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "ThE") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "tHE") Or ((rc240aData(0) + rc240aData(1) + rc240aData(2)) = "The") Then
                                Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                rc240a4 = TagArr(ArrayCount)
                                ' "The map" as a later 240 ^a gives 730 $a "The map" with "42".
                                Call FillBibRecAry(MarcIdntfr, "730", "42", ColNum, "a", rc240a4)
                                Call GETTagVal(CCFTable, "240", "^b", TagArr)
                                rc240b = TagArr(ArrayCount)
                                If (rc240b <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "42", ColNum, "n", rc240b)
                                End If
                                Call GETTagVal(CCFTable, "240", "^c", TagArr)
                                rc240c = TagArr(ArrayCount)
                                If (rc240c <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "42", ColNum, "p", rc240c)
                                End If
                                Call GETTagVal(CCFTable, "240", "^d", TagArr)
                                rc240d = TagArr(ArrayCount)
                                If (rc240d <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "42", ColNum, "k", rc240d)
                                End If
                                Call GETTagVal(CCFTable, "240", "^e", TagArr)
                                rc240e = TagArr(ArrayCount)
                                If (rc240e <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "42", ColNum, "c", rc240e)
                                End If
                                Call GETTagVal(CCFTable, "240", "^f", TagArr)
                                rc240f = TagArr(ArrayCount)
                                If (rc240f <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "730", "42", ColNum, "s", rc240f)
                                End If
                            End If
                        End If

                        If (rc240Atl Is Nothing) And (rc240a1 Is Nothing) And (rc240a4 Is Nothing) Then
                            Call GETTagVal(CCFTable, "240", "^a", TagArr)
                            rc240a0 = TagArr(ArrayCount)
                            ' A later 240 ^a with no leading article, such as "Maps", gives 730
                            ' "02".
                            Call FillBibRecAry(MarcIdntfr, "730", "02", ColNum, "a", rc240a0)
                            Call GETTagVal(CCFTable, "240", "^b", TagArr)
                            rc240b = TagArr(ArrayCount)
                            If (rc240b <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "730", "02", ColNum, "n", rc240b)
                            End If
                            Call GETTagVal(CCFTable, "240", "^c", TagArr)
                            rc240c = TagArr(ArrayCount)
                            If (rc240c <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "730", "02", ColNum, "p", rc240c)
                            End If
                            Call GETTagVal(CCFTable, "240", "^d", TagArr)
                            rc240d = TagArr(ArrayCount)
                            If (rc240d <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "730", "02", ColNum, "k", rc240d)
                            End If
                            Call GETTagVal(CCFTable, "240", "^e", TagArr)
                            rc240e = TagArr(ArrayCount)
                            If (rc240e <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "730", "02", ColNum, "c", rc240e)
                            End If
                            Call GETTagVal(CCFTable, "240", "^f", TagArr)
                            rc240f = TagArr(ArrayCount)
                            If (rc240f <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "730", "02", ColNum, "s", rc240f)
                            End If
                        End If
                        ' The counters move only after an occurrence whose ^a is present. The
                        ' second 240 ^a writes its 730 at slot 1, the third at slot 2, and so on.
                        ColNum = ColNum + 1
                        MarcIdntfr = MarcIdntfr + 1
                    End If
                End If
            Next
        End If

        ' Each 201 ^b becomes a 210 $a with first indicator 0.
        MarcIdntfr = 1
        ColNum = 1
        ' Every 201 ^b becomes its own 210 $a with "0 ". Two occurrences give slots 1 and 2.
        Call GETTagVal(CCFTable, "201", "^b", TagArr)
        rc201b = TagArr(0)
        If (rc201b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "201", "^b", TagArr)
                rc201b = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "210", "0 ", ColNum, "a", rc201b)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Key titles from 201 ^a go to 222. There the nonfiling count sits in the second
        ' indicator (" 2", " 3", " 4", " 0") instead of the first, using the same article
        ' tests as for 130.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "201", "^a", TagArr)
        rc201a = TagArr(0)
        If (rc201a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                rc201a2 = Nothing
                rc201a3 = Nothing
                rc201a4 = Nothing
                ' Each pass reads and tests its own occurrence of 201 ^a. The three markers were
                ' cleared just before this read.
                Call GETTagVal(CCFTable, "201", "^a", TagArr)
                rc201a = TagArr(ArrayCount)
                If (rc201a.Length >= 1) Then
                    If (rc201a(0) = "A" Or rc201a(0) = "a") Then
                        SubAEnum = True
                        Call GETTagVal(CCFTable, "201", "^a", TagArr)
                        rc201a2 = TagArr(ArrayCount)
                    Else
                        SubAEnum = False
                    End If

                    If (SubAEnum = True) Then
                        If (rc201a.Length >= 2) Then
                            If (rc201a(1) = "N" Or rc201a(1) = "n") Then
                                Call GETTagVal(CCFTable, "201", "^a", TagArr)
                                rc201a3 = TagArr(ArrayCount)
                                Call FillBibRecAry(14, "222", " 3", ColNum, "a", rc201a3)
                            End If
                        End If
                    End If
                    If (rc201a(0) = "A" Or rc201a(0) = "a") And (rc201a3 Is Nothing) Then
                        SubAEnum = True
                        Call GETTagVal(CCFTable, "201", "^a", TagArr)
                        rc201a2 = TagArr(ArrayCount)
                        ' For "A journal", the first letter sets rc201a2 and the second is a
                        ' blank, so this writes 222 $a "A journal" with " 2". The marker then
                        ' stops the " 0" entry.
                        Call FillBibRecAry(MarcIdntfr, "222", " 2", ColNum, "a", rc201a2)
                    End If
                End If

                If (rc201a.Length >= 3) Then
                    If (rc201a(0) + rc201a(1) + rc201a(2)) = "THE" Or (rc201a(0) + rc201a(1) + rc201a(2)) = "the" Or (rc201a(0) + rc201a(1) + rc201a(2)) = "THe" Or (rc201a(0) + rc201a(1) + rc201a(2)) = "ThE" Or (rc201a(0) + rc201a(1) + rc201a(2)) = "tHE" Or (rc201a(0) + rc201a(1) + rc201a(2)) = "The" Then
                        Call GETTagVal(CCFTable, "201", "^a", TagArr)
                        ' For "The review", this writes 222 $a "The review" with " 4".
                        rc201a4 = TagArr(ArrayCount)
                        Call FillBibRecAry(MarcIdntfr, "222", " 4", 1, "a", rc201a4)
                    End If
                End If
                If (rc201a2 Is Nothing) And (rc201a3 Is Nothing) And (rc201a4 Is Nothing) Then
                    Call GETTagVal(CCFTable, "201", "^a", TagArr)
                    rc201a0 = TagArr(ArrayCount)
                    If (rc201a2 <> "Tag Not Available") Then
                        ' For "Review", none of the markers is set, so 222 $a "Review" goes in
                        ' with " 0".
                        Call FillBibRecAry(MarcIdntfr, "222", " 0", ColNum, "a", rc201a0)
                    End If
                End If
                ' The counters move once per 201 ^a occurrence, so the nth key title sits in slot
                ' n.
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Only the first 240 ^a is mapped again here, into MARC 240, with the nonfiling count
        ' in the second indicator ("02", "03", "04", "00"). The body is skipped for every
        ' later occurrence, so the counters stay at 1.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "240", "^a", TagArr)
        rc240a7 = TagArr(0)
        If (rc240a7 <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "240", "^a", TagArr)
                    ' Only the first pass does any work. ArrLength still counts every 240 ^a, so
                    ' the later passes run without writing anything.
                    rc240a7 = TagArr(ArrayCount)
                    If (rc240a7.Length >= 1) Then
                        If (rc240a7(0) = "A" Or rc240a7(0) = "a") Then
                            SubAEnum = True
                            Call GETTagVal(CCFTable, "240", "^a", TagArr)
                            ' rc240a9 records the initial "A" and stops the "00" entry for titles
                            ' that get "02".
                            rc240a9 = TagArr(ArrayCount)
                        Else
                            SubAEnum = False
                        End If

                        If (SubAEnum = True) Then
                            If (rc240a7.Length >= 2) Then
                                If (rc240a7(1) = "N" Or rc240a7(1) = "n") Then
                                    Call GETTagVal(CCFTable, "240", "^a", TagArr)
                                    rc240a8 = TagArr(ArrayCount)
                                    ' For "An atlas", MARC 240 $a "An atlas" is written with "03",
                                    ' and rc240a8 blocks the "02" write.
                                    Call FillBibRecAry(MarcIdntfr, "240", "03", ColNum, "a", rc240a8)
                                End If
                            End If
                        End If

                        If (rc240a7(0) = "A" Or rc240a7(0) = "a") And (rc240a8 Is Nothing) Then
                            SubAEnum = True
                            Call GETTagVal(CCFTable, "240", "^a", TagArr)
                            rc240a9 = TagArr(ArrayCount)
                            ' For "Apple", MARC 240 $a "Apple" is written with "02".
                            Call FillBibRecAry(MarcIdntfr, "240", "02", ColNum, "a", rc240a9)
                        End If
                    End If

                    If (rc240a7.Length >= 3) Then
                        If (rc240a7(0) + rc240a7(1) + rc240a7(2)) = "THE" Or (rc240a7(0) + rc240a7(1) + rc240a7(2)) = "the" Or (rc240a7(0) + rc240a7(1) + rc240a7(2)) = "THe" Or (rc240a7(0) + rc240a7(1) + rc240a7(2)) = "ThE" Or (rc240a7(0) + rc240a7(1) + rc240a7(2)) = "tHE" Or (rc240a7(0) + rc240a7(1) + rc240a7(2)) = "The" Then
                            Call GETTagVal(CCFTable, "240", "^a", TagArr)
                            rc240a10 = TagArr(ArrayCount)
                            ' For "The map", MARC 240 $a "The map" is written with "04".
                            Call FillBibRecAry(MarcIdntfr, "240", "04", 1, "a", rc240a10)
                        End If
                    End If

                    If (rc240a9 Is Nothing) And (rc240a8 Is Nothing) And (rc240a10 Is Nothing) Then
                        Call GETTagVal(CCFTable, "240", "^a", TagArr)
                        rc240a11 = TagArr(ArrayCount)
                        If (rc240a11 <> "Tag Not Available") Then
                            ' For a title with no leading article, such as "Maps", MARC 240 $a is
                            ' written with "00".
                            Call FillBibRecAry(MarcIdntfr, "240", "00", ColNum, "a", rc240a11)
                        End If
                    End If
                End If
            Next
        End If

        ' The first indicator of 245 is "1" when any of 300 ^b, 310 ^a, 320 ^a or 240 ^a
        ' exists, which are the sources of the 1XX main entries above. Otherwise it is "0".
        ' The second indicator is the nonfiling count from the leading article of 200 ^a,
        ' chosen as for the 130 entries. The two branches differ only in that first indicator.
        If (rc300b <> "Tag Not Available") Or (rc310a <> "Tag Not Available") Or (rc320a <> "Tag Not Available") Or (rc240a <> "Tag Not Available") Then
            ' All five values that choose the 245 case are read here once, from the first
            ' occurrence of each subfield. Nothing inside the loop changes which case is taken.
            Call GETTagVal(CCFTable, "200", "^b", TagArr)
            rc200b = TagArr(0)
            Call GETTagVal(CCFTable, "203", "^a", TagArr)
            rc203a = TagArr(0)
            Call GETTagVal(CCFTable, "200", "^a", TagArr)
            rc200a = TagArr(0)
            ' ArrLength is captured right after the 200 ^a read, before the 210 reads replace
            ' TagArr. The loop therefore makes one pass per 200 ^a occurrence.
            ArrLength = TagArr.Length
            Call GETTagVal(CCFTable, "210", "^a", TagArr)
            rc210a = TagArr(0)
            Call GETTagVal(CCFTable, "210", "^b", TagArr)
            rc210b = TagArr(0)

            For ArrayCount = 0 To ArrLength - 1
                ' The 245 subfields written depend on which of four sources are present: 200
                ' ^a, a responsibility from 200 ^b or 203 ^a, 210 ^a, and 210 ^b. The cases
                ' are tried from the fullest down. All four give $a, $c, and $b as "210a /
                ' 210b". Without 210 ^b the result is $a, $b and $c. With 210 ^a but no
                ' responsibility the result is $a and $b. With a responsibility but no 210 ^a
                ' the result is $a and $c. 200 ^a alone gives $a only. The presence values
                ' used here were read once, before the loop.
                If (rc200a <> "Tag Not Available") And ((rc200b <> "Tag Not Available") Or (rc203a <> "Tag Not Available")) And (rc210a <> "Tag Not Available") And (rc210b <> "Tag Not Available") Then
                    ' With a main entry present and 200 ^a "The map", 200 ^b "Gamma", 210 ^a
                    ' "Beta" and 210 ^b "Delta", this case writes 245 "14" with $a "The map / ",
                    ' then $c "Gamma = " and $b "Beta / Delta".
                    If (rc200a.Length >= 1) Then
                        If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                            SubAEnum = True
                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                            ' strSrc100A2 is set here only to record an initial "A". It is
                            ' overwritten with the punctuated title if the indicator-2 write
                            ' happens.
                            strSrc100A2 = TagArr(ArrayCount)
                        Else
                            SubAEnum = False
                        End If
                        If (SubAEnum = True) Then
                            If (rc200a.Length >= 2) Then
                                If (rc200a(1) = "N" Or rc200a(1) = "n") Then
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    ' The title carries the punctuation for whatever follows
                                    ' it. " / " comes before a statement of responsibility;
                                    ' the branches where $b from 210 follows use " = ".
                                    strSrc100A1 = TagArr(0) + " / "
                                    ' For "An atlas" in this case, 245 $a is "An atlas / " with
                                    ' "13".
                                    Call FillBibRecAry(MarcIdntfr, "245", "13", ColNum, "a", strSrc100A1)
                                End If
                            End If
                        End If
                        If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                            SubAEnum = True
                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                            strSrc100A2 = TagArr(0) + " / "
                            Call FillBibRecAry(MarcIdntfr, "245", "12", ColNum, "a", strSrc100A2)
                        End If
                        If (rc200a.Length >= 3) Then
                            If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                ' For "The map" in this case, 245 $a is "The map / " with "14".
                                strSrc100A4 = TagArr(0) + " / "
                                Call FillBibRecAry(MarcIdntfr, "245", "14", 1, "a", strSrc100A4)
                            End If
                        End If
                        If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                            rc200A10 = TagArr(0) + " / "
                            ' For "Maps" in this case, 245 $a is "Maps / " with "10".
                            Call FillBibRecAry(MarcIdntfr, "245", "10", ColNum, "a", rc200A10)
                        End If
                    End If

                    Call GETTagVal(CCFTable, "200", "^b", TagArr)
                    rc200b = TagArr(0) + " = "
                    ' The absence test reads TagArr(0), not rc200b, because rc200b already has " =
                    ' " appended and no longer equals the absence text.
                    If (TagArr(0) <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                    Else
                        Call GETTagVal(CCFTable, "203", "^a", TagArr)
                        ' When 200 ^b is absent, 203 ^a supplies $c with the same " = " ending.
                        rc200b = TagArr(0) + " = "
                        If (TagArr(0) <> "Tag Not Available") Then
                            Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                        End If
                    End If

                    Call GETTagVal(CCFTable, "210", "^a", TagArr)
                    rc210a = TagArr(0)
                    Call GETTagVal(CCFTable, "210", "^b", TagArr)
                    rc210b = TagArr(0)
                    ' With 210 ^a "Beta" and 210 ^b "Delta", $b is "Beta / Delta".
                    rc210ab = rc210a & " / " & rc210b
                    Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "b", rc210ab)
                Else
                    If (rc200a <> "Tag Not Available") And ((rc200b <> "Tag Not Available") Or (rc203a <> "Tag Not Available")) And (rc210a <> "Tag Not Available") Then
                        If (rc200a.Length >= 1) Then
                            If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                                SubAEnum = True
                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                strSrc100A2 = TagArr(0)
                            Else
                                SubAEnum = False
                            End If
                            If (SubAEnum = True) Then
                                If (rc200a.Length >= 2) Then
                                    If (rc200a(1) = "N") Or (rc200a(1) = "n") Then
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        strSrc100A1 = TagArr(0) + " = "
                                        ' For "An atlas" in this case, 245 $a is "An atlas = "
                                        ' with "13", because $b from 210 ^a follows.
                                        Call FillBibRecAry(MarcIdntfr, "245", "13", ColNum, "a", strSrc100A1)
                                    End If
                                End If
                            End If
                            If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                                SubAEnum = True
                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                strSrc100A2 = TagArr(0) + " = "
                                Call FillBibRecAry(MarcIdntfr, "245", "12", ColNum, "a", strSrc100A2)
                            End If
                            If (rc200a.Length >= 3) Then
                                If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    strSrc100A4 = TagArr(0) + " = "
                                    Call FillBibRecAry(MarcIdntfr, "245", "14", 1, "a", strSrc100A4)
                                End If
                            End If
                            If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                rc200A10 = TagArr(0) + " = "
                                Call FillBibRecAry(MarcIdntfr, "245", "10", ColNum, "a", rc200A10)
                            End If
                        End If

                        ' In this case, with 200 ^a "Alpha", 210 ^a "Beta" and 200 ^b "Gamma",
                        ' the 245 is $a "Alpha = ", $b "Beta / ", $c "Gamma".
                        Call GETTagVal(CCFTable, "210", "^a", TagArr)
                        rc210a = TagArr(0) + " / "
                        Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "b", rc210a)

                        ' The responsibility comes from 200 ^b, or from 203 ^a when 200 ^b is
                        ' absent.
                        Call GETTagVal(CCFTable, "200", "^b", TagArr)
                        ' $c is written last in this case and gets no added punctuation. With 200
                        ' ^b "Gamma" it is just "Gamma".
                        rc200b = TagArr(0)
                        If (rc200b <> "Tag Not Available") Then
                            Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                        Else
                            Call GETTagVal(CCFTable, "203", "^a", TagArr)
                            rc200b = TagArr(0)
                            If (rc200b <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                            End If
                        End If
                    Else
                        If (rc200a <> "Tag Not Available") And (rc210a <> "Tag Not Available") Then
                            If (rc200a.Length >= 1) Then
                                If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                                    SubAEnum = True
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    strSrc100A2 = TagArr(ArrayCount)
                                Else
                                    SubAEnum = False
                                End If
                                If (SubAEnum = True) Then
                                    If (rc200a.Length >= 2) Then
                                        If (rc200a(1) = "N") Or (rc200a(1) = "n") Then
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            strSrc100A1 = TagArr(0) + " = "
                                            Call FillBibRecAry(MarcIdntfr, "245", "13", ColNum, "a", strSrc100A1)
                                        End If
                                    End If
                                End If
                                If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                                    SubAEnum = True
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    strSrc100A2 = TagArr(0) + " = "
                                    Call FillBibRecAry(MarcIdntfr, "245", "12", ColNum, "a", strSrc100A2)
                                End If
                                If (rc200a.Length >= 3) Then
                                    If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        strSrc100A4 = TagArr(0) + " = "
                                        Call FillBibRecAry(MarcIdntfr, "245", "14", 1, "a", strSrc100A4)
                                    End If
                                End If
                                If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    rc200A10 = TagArr(0) + " = "
                                    Call FillBibRecAry(MarcIdntfr, "245", "10", ColNum, "a", rc200A10)
                                End If
                            End If

                            ' With 200 ^a "Alpha" and 210 ^a "Beta" but no responsibility, 245
                            ' gets $a "Alpha = " with "10" and $b "Beta / ".
                            Call GETTagVal(CCFTable, "210", "^a", TagArr)
                            rc210a = TagArr(0) + " / "
                            Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "b", rc210a)
                        Else
                            If (rc200a <> "Tag Not Available") And ((rc200b <> "Tag Not Available") Or (rc203a <> "Tag Not Available")) Then
                                If (rc200a.Length >= 1) Then
                                    If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                                        SubAEnum = True
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        strSrc100A2 = TagArr(0)
                                    Else
                                        SubAEnum = False
                                    End If
                                    If (SubAEnum = True) Then
                                        If (rc200a.Length >= 2) Then
                                            If (rc200a(1) = "N") Or (rc200a(1) = "n") Then
                                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                                strSrc100A1 = TagArr(0) + " / "
                                                Call FillBibRecAry(MarcIdntfr, "245", "13", ColNum, "a", strSrc100A1)
                                            End If
                                        End If
                                    End If
                                    If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                                        SubAEnum = True
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        strSrc100A2 = TagArr(0) + " / "
                                        Call FillBibRecAry(MarcIdntfr, "245", "12", ColNum, "a", strSrc100A2)
                                    End If
                                    If (rc200a.Length >= 3) Then
                                        If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            strSrc100A4 = TagArr(0) + " / "
                                            Call FillBibRecAry(MarcIdntfr, "245", "14", 1, "a", strSrc100A4)
                                        End If
                                    End If
                                    If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        rc200A10 = TagArr(0) + " / "
                                        Call FillBibRecAry(MarcIdntfr, "245", "10", ColNum, "a", rc200A10)
                                    End If
                                End If

                                ' With 200 ^a "Alpha" and 203 ^a "Gamma" but no 200 ^b and no 210
                                ' ^a, 245 gets $a "Alpha / " with "10" and $c "Gamma".
                                Call GETTagVal(CCFTable, "200", "^b", TagArr)
                                rc200b = TagArr(0)
                                If (rc200b <> "Tag Not Available") Then
                                    Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                                Else
                                    Call GETTagVal(CCFTable, "203", "^a", TagArr)
                                    rc200b = TagArr(0)
                                    If (rc200b <> "Tag Not Available") Then
                                        Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                                    End If
                                End If
                            Else
                                If (rc200a <> "Tag Not Available") And ((rc200b = "Tag Not Available") Or (rc203a = "Tag Not Available")) And (rc210a = "Tag Not Available") And (rc210b = "Tag Not Available") Then
                                    If (rc200a.Length >= 1) Then
                                        If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                                            SubAEnum = True
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            strSrc100A2 = TagArr(0)
                                        Else
                                            SubAEnum = False
                                        End If
                                        If (SubAEnum = True) Then
                                            If (rc200a.Length >= 2) Then
                                                If (rc200a(1) = "N") Or (rc200a(1) = "n") Then
                                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                                    strSrc100A1 = TagArr(0) + " / "
                                                    Call FillBibRecAry(MarcIdntfr, "245", "13", ColNum, "a", strSrc100A1)
                                                End If
                                            End If
                                        End If
                                        If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                                            SubAEnum = True
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            strSrc100A2 = TagArr(0) + " / "
                                            Call FillBibRecAry(MarcIdntfr, "245", "12", ColNum, "a", strSrc100A2)
                                        End If
                                        If (rc200a.Length >= 3) Then
                                            If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                                strSrc100A4 = TagArr(0) + " / "
                                                Call FillBibRecAry(MarcIdntfr, "245", "14", 1, "a", strSrc100A4)
                                            End If
                                        End If
                                        If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            rc200A10 = TagArr(0) + " / "
                                            ' With only 200 ^a "Maps", 245 $a is "Maps / " with
                                            ' "10".
                                            Call FillBibRecAry(MarcIdntfr, "245", "10", ColNum, "a", rc200A10)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' The counters move once per 200 ^a pass, whichever case ran.
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        Else
            ' Without any 1XX source, the same five reads and the same cases follow. Only the
            ' first indicator changes to 0, so "The map" gives "04" and "Maps" gives "00".
            Call GETTagVal(CCFTable, "200", "^b", TagArr)
            rc200b = TagArr(0)
            Call GETTagVal(CCFTable, "203", "^a", TagArr)
            rc203a = TagArr(0)
            Call GETTagVal(CCFTable, "200", "^a", TagArr)
            rc200a = TagArr(0)
            ArrLength = TagArr.Length
            Call GETTagVal(CCFTable, "210", "^a", TagArr)
            rc210a = TagArr(0)
            Call GETTagVal(CCFTable, "210", "^b", TagArr)
            rc210b = TagArr(0)

            For ArrayCount = 0 To ArrLength - 1
                If (rc200a <> "Tag Not Available") And ((rc200b <> "Tag Not Available") Or (rc203a <> "Tag Not Available")) And (rc210a <> "Tag Not Available") And (rc210b <> "Tag Not Available") Then
                    If (rc200a.Length >= 1) Then
                        If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                            SubAEnum = True
                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                            strSrc100A2 = TagArr(0)
                        Else
                            SubAEnum = False
                        End If
                        If (SubAEnum = True) Then
                            If (rc200a.Length >= 2) Then
                                If (rc200a(1) = "N" Or rc200a(1) = "n") Then
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    strSrc100A1 = TagArr(0) + " / "
                                    ' For "An atlas" in the full case without a main entry, 245 $a
                                    ' is "An atlas / " with "03".
                                    Call FillBibRecAry(MarcIdntfr, "245", "03", ColNum, "a", strSrc100A1)
                                End If
                            End If
                        End If
                        If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                            SubAEnum = True
                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                            strSrc100A2 = TagArr(0) + " / "
                            Call FillBibRecAry(MarcIdntfr, "245", "02", ColNum, "a", strSrc100A2)
                        End If
                        If (rc200a.Length >= 3) Then
                            If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                strSrc100A4 = TagArr(0) + " / "
                                Call FillBibRecAry(MarcIdntfr, "245", "04", 1, "a", strSrc100A4)
                            End If
                        End If
                        If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                            rc200A10 = TagArr(0) + " / "
                            Call FillBibRecAry(MarcIdntfr, "245", "00", ColNum, "a", rc200A10)
                        End If
                    End If

                    Call GETTagVal(CCFTable, "200", "^b", TagArr)
                    rc200b = TagArr(0) + " = "
                    ' As in the branch with a main entry, TagArr(0) is tested because rc200b
                    ' already carries " = ".
                    If (TagArr(0) <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                    Else
                        Call GETTagVal(CCFTable, "203", "^a", TagArr)
                        rc200b = TagArr(0) + " = "
                        If (TagArr(0) <> "Tag Not Available") Then
                            Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                        End If
                    End If

                    Call GETTagVal(CCFTable, "210", "^a", TagArr)
                    rc210a = TagArr(0)
                    Call GETTagVal(CCFTable, "210", "^b", TagArr)
                    rc210b = TagArr(0)
                    rc210ab = rc210a & " / " & rc210b
                    ' With 210 ^a "Beta" and 210 ^b "Delta", $b is "Beta / Delta", the same as
                    ' with a main entry.
                    Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "b", rc210ab)
                Else
                    If (rc200a <> "Tag Not Available") And ((rc200b <> "Tag Not Available") Or (rc203a <> "Tag Not Available")) And (rc210a <> "Tag Not Available") Then
                        If (rc200a.Length >= 1) Then
                            If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                                SubAEnum = True
                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                strSrc100A2 = TagArr(0)
                            Else
                                SubAEnum = False
                            End If
                            If (SubAEnum = True) Then
                                If (rc200a.Length >= 2) Then
                                    If (rc200a(1) = "N") Or (rc200a(1) = "n") Then
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        strSrc100A1 = TagArr(0) + " = "
                                        Call FillBibRecAry(MarcIdntfr, "245", "03", ColNum, "a", strSrc100A1)
                                    End If
                                End If
                            End If
                            If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                                SubAEnum = True
                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                strSrc100A2 = TagArr(0) + " = "
                                Call FillBibRecAry(MarcIdntfr, "245", "02", ColNum, "a", strSrc100A2)
                            End If
                            If (rc200a.Length >= 3) Then
                                If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    strSrc100A4 = TagArr(0) + " = "
                                    Call FillBibRecAry(MarcIdntfr, "245", "04", 1, "a", strSrc100A4)
                                End If
                            End If
                            If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                rc200A10 = TagArr(0) + " = "
                                Call FillBibRecAry(MarcIdntfr, "245", "00", ColNum, "a", rc200A10)
                            End If
                        End If

                        Call GETTagVal(CCFTable, "210", "^a", TagArr)
                        rc210a = TagArr(0) + " / "
                        ' With 200 ^a "Alpha", 210 ^a "Beta" and 200 ^b "Gamma", 245 gets $a
                        ' "Alpha = " with "00", $b "Beta / " and $c "Gamma".
                        Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "b", rc210a)

                        Call GETTagVal(CCFTable, "200", "^b", TagArr)
                        rc200b = TagArr(0)
                        If (rc200b <> "Tag Not Available") Then
                            Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                        Else
                            Call GETTagVal(CCFTable, "203", "^a", TagArr)
                            rc200b = TagArr(0)
                            If (rc200b <> "Tag Not Available") Then
                                Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                            End If
                        End If
                    Else
                        If (rc200a <> "Tag Not Available") And (rc210a <> "Tag Not Available") Then
                            If (rc200a.Length >= 1) Then
                                If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                                    SubAEnum = True
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    strSrc100A2 = TagArr(0)
                                Else
                                    SubAEnum = False
                                End If
                                If (SubAEnum = True) Then
                                    If (rc200a.Length >= 2) Then
                                        If (rc200a(1) = "N") Or (rc200a(1) = "n") Then
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            strSrc100A1 = TagArr(0) + " = "
                                            Call FillBibRecAry(MarcIdntfr, "245", "03", ColNum, "a", strSrc100A1)
                                        End If
                                    End If
                                End If
                                If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                                    SubAEnum = True
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    strSrc100A2 = TagArr(0) + " = "
                                    Call FillBibRecAry(MarcIdntfr, "245", "02", ColNum, "a", strSrc100A2)
                                End If
                                If (rc200a.Length >= 3) Then
                                    If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        strSrc100A4 = TagArr(0) + " = "
                                        Call FillBibRecAry(MarcIdntfr, "245", "04", 1, "a", strSrc100A4)
                                    End If
                                End If
                                If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                    rc200A10 = TagArr(0) + " = "
                                    Call FillBibRecAry(MarcIdntfr, "245", "00", ColNum, "a", rc200A10)
                                End If
                            End If

                            Call GETTagVal(CCFTable, "210", "^a", TagArr)
                            rc210a = TagArr(0) + " / "
                            ' With 200 ^a "Alpha" and 210 ^a "Beta" only, 245 gets $a "Alpha = "
                            ' with "00" and $b "Beta / ".
                            Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "b", rc210a)
                        Else
                            If (rc200a <> "Tag Not Available") And ((rc200b <> "Tag Not Available") Or (rc203a <> "Tag Not Available")) Then
                                If (rc200a.Length >= 1) Then
                                    If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                                        SubAEnum = True
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        strSrc100A2 = TagArr(0)
                                    Else
                                        SubAEnum = False
                                    End If
                                    If (SubAEnum = True) Then
                                        If (rc200a.Length >= 2) Then
                                            If (rc200a(1) = "N") Or (rc200a(1) = "n") Then
                                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                                strSrc100A1 = TagArr(0) + " / "
                                                Call FillBibRecAry(MarcIdntfr, "245", "03", ColNum, "a", strSrc100A1)
                                            End If
                                        End If
                                    End If
                                    If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                                        SubAEnum = True
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        strSrc100A2 = TagArr(0) + " / "
                                        Call FillBibRecAry(MarcIdntfr, "245", "02", ColNum, "a", strSrc100A2)
                                    End If
                                    If (rc200a.Length >= 3) Then
                                        If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            strSrc100A4 = TagArr(0) + " / "
                                            Call FillBibRecAry(MarcIdntfr, "245", "04", 1, "a", strSrc100A4)
                                        End If
                                    End If
                                    If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                                        Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                        rc200A10 = TagArr(0) + " / "
                                        Call FillBibRecAry(MarcIdntfr, "245", "00", ColNum, "a", rc200A10)
                                    End If
                                End If

                                Call GETTagVal(CCFTable, "200", "^b", TagArr)
                                rc200b = TagArr(0)
                                If (rc200b <> "Tag Not Available") Then
                                    ' Here $c comes from 200 ^b, or from 203 ^a when 200 ^b is
                                    ' absent, with no punctuation added.
                                    Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                                Else
                                    Call GETTagVal(CCFTable, "203", "^a", TagArr)
                                    rc200b = TagArr(0)
                                    If (rc200b <> "Tag Not Available") Then
                                        Call FillBibRecAry(MarcIdntfr, "245", "  ", ColNum, "c", rc200b)
                                    End If
                                End If
                            Else
                                If (rc200a <> "Tag Not Available") And ((rc200b = "Tag Not Available") Or (rc203a = "Tag Not Available")) And (rc210a = "Tag Not Available") And (rc210b = "Tag Not Available") Then
                                    If (rc200a.Length >= 1) Then
                                        If (rc200a(0) = "A" Or rc200a(0) = "a") Then
                                            SubAEnum = True
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            strSrc100A2 = TagArr(0)
                                        Else
                                            SubAEnum = False
                                        End If
                                        If (SubAEnum = True) Then
                                            If (rc200a.Length >= 2) Then
                                                If (rc200a(1) = "N") Or (rc200a(1) = "n") Then
                                                    Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                                    strSrc100A1 = TagArr(0) + " / "
                                                    Call FillBibRecAry(MarcIdntfr, "245", "03", ColNum, "a", strSrc100A1)
                                                End If
                                            End If
                                        End If
                                        If (rc200a(0) = "A" Or rc200a(0) = "a") And (strSrc100A1 Is Nothing) Then
                                            SubAEnum = True
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            strSrc100A2 = TagArr(0) + " / "
                                            Call FillBibRecAry(MarcIdntfr, "245", "02", ColNum, "a", strSrc100A2)
                                        End If
                                        If (rc200a.Length >= 3) Then
                                            If (rc200a(0) + rc200a(1) + rc200a(2)) = "THE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "the" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "THe" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "ThE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "tHE" Or (rc200a(0) + rc200a(1) + rc200a(2)) = "The" Then
                                                Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                                strSrc100A4 = TagArr(0) + " / "
                                                Call FillBibRecAry(MarcIdntfr, "245", "04", 1, "a", strSrc100A4)
                                            End If
                                        End If
                                        If (strSrc100A2 Is Nothing) And (strSrc100A1 Is Nothing) And (strSrc100A4 Is Nothing) Then
                                            Call GETTagVal(CCFTable, "200", "^a", TagArr)
                                            rc200A10 = TagArr(0) + " / "
                                            ' With only 200 ^a "Maps" and no main entry, 245 $a is
                                            ' "Maps / " with "00".
                                            Call FillBibRecAry(MarcIdntfr, "245", "00", ColNum, "a", rc200A10)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' As in the other loop, the counters move once per 200 ^a pass.
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Variant titles come from 230. ^b picks the 246 indicators: "1" gives "10", "2" "18",
        ' "3" "14", "4" "15", "5" "17" and "0" "03". Any other ^b value writes nothing for
        ' that occurrence but still advances the counters.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "230", "^b", TagArr)
        rc230b = TagArr(0)
        If (rc230b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                ' 230 ^a is read at the index of the current ^b, so the nth ^b sets the indicators
                ' of the nth ^a. 230 ^a needs at least as many occurrences as ^b.
                Call GETTagVal(CCFTable, "230", "^b", TagArr)
                rc230b = TagArr(ArrayCount)
                If (rc230b = "1") Then
                    Call GETTagVal(CCFTable, "230", "^a", TagArr)
                    rc230a = TagArr(ArrayCount)
                    If (rc230a <> "Tag Not Available") Then
                        ' With 230 ^b "1" and 230 ^a "Alpha", this writes 246 $a "Alpha" with
                        ' "10".
                        Call FillBibRecAry(MarcIdntfr, "246", "10", ColNum, "a", rc230a)
                    End If
                ElseIf (rc230b = "2") Then
                    Call GETTagVal(CCFTable, "230", "^a", TagArr)
                    rc230a = TagArr(ArrayCount)
                    If (rc230a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "246", "18", ColNum, "a", rc230a)
                    End If
                ElseIf (rc230b = "3") Then
                    Call GETTagVal(CCFTable, "230", "^a", TagArr)
                    rc230a = TagArr(ArrayCount)
                    If (rc230a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "246", "14", ColNum, "a", rc230a)
                    End If
                ElseIf (rc230b = "4") Then
                    Call GETTagVal(CCFTable, "230", "^a", TagArr)
                    rc230a = TagArr(ArrayCount)
                    If (rc230a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "246", "15", ColNum, "a", rc230a)
                    End If
                ElseIf (rc230b = "5") Then
                    Call GETTagVal(CCFTable, "230", "^a", TagArr)
                    rc230a = TagArr(ArrayCount)
                    If (rc230a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "246", "17", ColNum, "a", rc230a)
                    End If
                ElseIf (rc230b = "0") Then
                    Call GETTagVal(CCFTable, "230", "^a", TagArr)
                    rc230a = TagArr(ArrayCount)
                    If (rc230a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "246", "03", ColNum, "a", rc230a)
                    End If
                End If
                ' The counters move whatever ^b held, so the nth 246 stays in slot n even when an
                ' earlier occurrence wrote nothing.
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        Else
            ' Without 230 ^b, every 230 occurrence becomes a 246 with indicators "03".
            Call GETTagVal(CCFTable, "230", "^a", TagArr)
            rc230a = TagArr(0)
            If (rc230a <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "230", "^a", TagArr)
                    rc230a = TagArr(ArrayCount)
                    ' Each 230 ^a goes in as it stands. Two values give 246 "03" entries in slots
                    ' 1 and 2.
                    Call FillBibRecAry(MarcIdntfr, "246", "03", ColNum, "a", rc230a)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        End If

        ' The 246 "21" entries from 210 ^a continue the counters from the 230 block instead of
        ' restarting at 1.
        Call GETTagVal(CCFTable, "210", "^a", TagArr)
        rc230a = TagArr(0)
        If (rc230a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                ' After two 230 values the counters stand at 3, so the first 210 ^a goes to 246
                ' "21" in slot 3. With no 230 values, the counters are still 1 from the reset
                ' before the 230 block.
                Call GETTagVal(CCFTable, "210", "^a", TagArr)
                rc230a = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "246", "21", ColNum, "a", rc230a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Edition statements: 260 ^a goes to 250 $a and 260 ^b to 250 $b.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "260", "^a", TagArr)
        rc260a = TagArr(0)
        If (rc260a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "260", "^a", TagArr)
                rc260a = TagArr(ArrayCount)
                ' Every 260 ^a becomes its own 250 $a, one slot per occurrence.
                Call FillBibRecAry(MarcIdntfr, "250", "  ", ColNum, "a", rc260a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "260", "^b", TagArr)
        rc260b = TagArr(0)
        If (rc260b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "260", "^b", TagArr)
                rc260b = TagArr(ArrayCount)
                ' 260 ^b starts again at slot 1, so the nth ^b joins the nth ^a in the same 250.
                Call FillBibRecAry(MarcIdntfr, "250", "  ", ColNum, "b", rc260b)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' The 260 imprint is built from three sources. The place comes from 400 ^a with ":"
        ' appended, or from 440 ^e when 400 ^a is absent. The publisher comes from 400 ^b with
        ' "," appended, and the date from 440 ^a with "." appended. Each block restarts at
        ' slot 1, so the nth place, publisher and date make up the nth 260.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "400", "^a", TagArr)
        rc400a = TagArr(0)
        If (rc400a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "400", "^a", TagArr)
                ' With 400 ^a "Alpha", 260 $a is "Alpha:".
                rc400a = TagArr(ArrayCount) & ":"
                Call FillBibRecAry(MarcIdntfr, "260", "  ", ColNum, "a", rc400a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        Else
            ' The 440 ^e fallback applies only when 400 ^a is absent entirely. Each of its
            ' occurrences also gets ":" appended.
            Call GETTagVal(CCFTable, "440", "^e", TagArr)
            rc400a = TagArr(0)
            If (rc400a <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "440", "^e", TagArr)
                    rc400a = TagArr(ArrayCount) & ":"
                    Call FillBibRecAry(MarcIdntfr, "260", "  ", ColNum, "a", rc400a)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        End If

        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "400", "^b", TagArr)
        rc400b = TagArr(0)
        If (rc400b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "400", "^b", TagArr)
                ' With 400 ^b "Beta", 260 $b is "Beta,".
                rc400b = TagArr(ArrayCount) & ","
                Call FillBibRecAry(MarcIdntfr, "260", "  ", ColNum, "b", rc400b)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "440", "^a", TagArr)
        rc440a = TagArr(0)
        If (rc440a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "440", "^a", TagArr)
                ' With 440 ^a "1998", 260 $c is "1998.". Every 440 ^a occurrence is used here, not
                ' only the first.
                rc440a = TagArr(ArrayCount) & "."
                Call FillBibRecAry(MarcIdntfr, "260", "  ", ColNum, "c", rc440a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' 410 ^a and ^b fill 260 $e and $f on the same slots as the imprint.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "410", "^a", TagArr)
        rc410a = TagArr(0)
        If (rc410a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "410", "^a", TagArr)
                rc410a = TagArr(ArrayCount)
                ' The nth 410 ^a becomes $e in slot n, so it joins the nth place, publisher and
                ' date.
                Call FillBibRecAry(MarcIdntfr, "260", "  ", ColNum, "e", rc410a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "410", "^b", TagArr)
        rc410b = TagArr(0)
        If (rc410b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "410", "^b", TagArr)
                rc410b = TagArr(ArrayCount)
                ' The nth 410 ^b becomes $f in slot n, beside the $e from the nth 410 ^a.
                Call FillBibRecAry(MarcIdntfr, "260", "  ", ColNum, "f", rc410b)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' 400 ^c goes to 270 $a and 400 ^d to 270 $d.
        ColNum = 1
        MarcIdntfr = 1
        Call GETTagVal(CCFTable, "400", "^c", TagArr)
        rc400c = TagArr(0)
        If (rc400c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "400", "^c", TagArr)
                rc400c = TagArr(ArrayCount)
                ' Every 400 ^c becomes its own 270 $a, one slot per occurrence.
                Call FillBibRecAry(MarcIdntfr, "270", "  ", ColNum, "a", rc400c)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ColNum = 1
        MarcIdntfr = 1
        Call GETTagVal(CCFTable, "400", "^d", TagArr)
        rc400d2 = TagArr(0)
        If (rc400d2 <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "400", "^d", TagArr)
                rc400d2 = TagArr(ArrayCount)
                ' This is the third use of 400 ^d. Here every occurrence goes to 270 $d, the nth
                ' in slot n beside the nth 400 ^c.
                Call FillBibRecAry(MarcIdntfr, "270", "  ", ColNum, "d", rc400d2)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        '-----300
        ColNum = 1
        ' For the physical description, only the first occurrence of each 460 subfield is
        ' used, and all four go to slot 1. 460 ^a gets "." appended. When ^b, ^c or ^d is
        ' absent, 461 ^a, 462 ^a or 463 ^a is used instead. 460 ^d becomes $e here and is
        ' written again to 530 below.
        MarcIdntfr = 1
        Call GETTagVal(CCFTable, "460", "^a", TagArr)
        rc460a = TagArr(0)
        If (rc460a <> "Tag Not Available") Then
            Call GETTagVal(CCFTable, "460", "^a", TagArr)
            ' With 460 ^a "250 p", 300 $a is "250 p.".
            rc460a = TagArr(0) + "."
            ArrayCount = TagArr.Length
            Call FillBibRecAry(MarcIdntfr, "300", "  ", ColNum, "a", rc460a)
        End If

        Call GETTagVal(CCFTable, "460", "^b", TagArr)
        ' Only TagArr(0) is written, so a second 460 ^b never reaches 300.
        rc460b = TagArr(0)
        ColNum = 1
        MarcIdntfr = 1
        If (rc460b <> "Tag Not Available") Then
            ArrayCount = TagArr.Length
            Call FillBibRecAry(MarcIdntfr, "300", "  ", ColNum, "b", rc460b)
        Else
            ' 461 ^a is tried only when 460 ^b is absent, and only its first occurrence becomes
            ' $b.
            Call GETTagVal(CCFTable, "461", "^a", TagArr)
            rc460b = TagArr(0)
            If (rc460b <> "Tag Not Available") Then
                ArrayCount = TagArr.Length
                Call FillBibRecAry(MarcIdntfr, "300", "  ", ColNum, "b", rc460b)
            End If
        End If

        ColNum = 1
        MarcIdntfr = 1
        Call GETTagVal(CCFTable, "460", "^c", TagArr)
        rc460c = TagArr(0)
        If (rc460c <> "Tag Not Available") Then
            ArrayCount = TagArr.Length
            Call FillBibRecAry(MarcIdntfr, "300", "  ", ColNum, "c", rc460c)
        Else
            ' 462 ^a is tried only when 460 ^c is absent, and only its first occurrence becomes
            ' $c.
            Call GETTagVal(CCFTable, "462", "^a", TagArr)
            rc460c = TagArr(0)
            If (rc460c <> "Tag Not Available") Then
                ArrayCount = TagArr.Length
                Call FillBibRecAry(MarcIdntfr, "300", "  ", ColNum, "c", rc460c)
            End If
        End If

        ColNum = 1
        MarcIdntfr = 1
        Call GETTagVal(CCFTable, "460", "^d", TagArr)
        rc460d = TagArr(0)
        If (rc460d <> "Tag Not Available") Then
            ArrayCount = TagArr.Length
            Call FillBibRecAry(MarcIdntfr, "300", "  ", ColNum, "e", rc460d)
        Else
            ' 463 ^a is tried only when 460 ^d is absent, and only its first occurrence becomes
            ' $e.
            Call GETTagVal(CCFTable, "463", "^a", TagArr)
            rc460d = TagArr(0)
            If (rc460d <> "Tag Not Available") Then
                ArrayCount = TagArr.Length
                Call FillBibRecAry(MarcIdntfr, "300", "  ", ColNum, "e", rc460d)
            End If
        End If

        ColNum = 1
        MarcIdntfr = 1
        ' When 490 ^a exists, each 440 ^a is placed in brackets after the first 490 ^a. For
        ' example, 490 ^a "Vol. 1" and 440 ^a "1998" give "Vol. 1 (1998).". Without 490 ^a,
        ' each 440 ^a stands alone with "." appended.
        Call GETTagVal(CCFTable, "490", "^a", TagArr)
        rc490a = TagArr(0)
        ' Only the first 490 ^a is used. Two 440 ^a values "1998" and "2005" give "Vol. 1 (1998)."
        ' in slot 1 and "Vol. 1 (2005)." in slot 2.
        If (rc490a <> "Tag Not Available") Then
            Call GETTagVal(CCFTable, "440", "^a", TagArr)
            rc440a2 = TagArr(0)
            If (rc440a2 <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "440", "^a", TagArr)
                    rc440a2 = TagArr(ArrayCount)
                    strSrc440 = rc490a & " (" & rc440a2 & ")."
                    Call FillBibRecAry(MarcIdntfr, "362", "1 ", ColNum, "a", strSrc440)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        Else
            Call GETTagVal(CCFTable, "440", "^a", TagArr)
            ' rc490a is reused here to hold the first 440 ^a. Only its presence is tested, and
            ' ArrLength is the 440 ^a count.
            rc490a = TagArr(0)
            ArrLength = TagArr.Length
            If (rc490a <> "Tag Not Available") Then
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "440", "^a", TagArr)
                    ' With 440 ^a "1998" and no 490 ^a, 362 $a is "1998." with "1 ".
                    rc440a2 = TagArr(ArrayCount) & "."
                    Call FillBibRecAry(MarcIdntfr, "362", "1 ", ColNum, "a", rc440a2)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        End If

        ' 365 is built from 465. 465 ^a goes to $a. 465 ^b goes to $e for its first occurrence
        ' only, with every 467 ^a as the fallback. 465 ^c goes to $f, with 468 ^a as the
        ' fallback.
        Call GETTagVal(CCFTable, "465", "^a", TagArr)
        rc465a = TagArr(0)
        ColNum = 1
        MarcIdntfr = 1
        If (rc465a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "465", "^a", TagArr)
                rc465a = TagArr(ArrayCount)
                ' Every 465 ^a becomes its own 365 $a, one slot per occurrence.
                Call FillBibRecAry(MarcIdntfr, "365", "  ", ColNum, "a", rc465a)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        Call GETTagVal(CCFTable, "465", "^b", TagArr)
        rc465b = TagArr(0)
        ColNum = 1
        MarcIdntfr = 1
        If (rc465b <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                If (ArrayCount = 0) Then
                    Call GETTagVal(CCFTable, "465", "^b", TagArr)
                    rc465b = TagArr(ArrayCount)
                    ' The loop runs over every 465 ^b but writes only on the first pass. One 365
                    ' $e reaches slot 1, and the counters stop at 2.
                    Call FillBibRecAry(MarcIdntfr, "365", "  ", ColNum, "e", rc465b)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                End If
            Next
        Else
            ' 467 ^a replaces 465 ^b only when 465 ^b is absent entirely. Unlike ^b, every
            ' occurrence of 467 ^a is written.
            Call GETTagVal(CCFTable, "467", "^a", TagArr)
            rc465b = TagArr(0)
            If (rc465b <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "467", "^a", TagArr)
                    rc465b = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "365", "  ", ColNum, "e", rc465b)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        End If

        Call GETTagVal(CCFTable, "465", "^c", TagArr)
        rc465c = TagArr(0)
        ColNum = 1
        MarcIdntfr = 1
        If (rc465c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "465", "^c", TagArr)
                rc465c = TagArr(ArrayCount)
                ' Every 465 ^c becomes $f in slot n, beside the nth 465 ^a.
                Call FillBibRecAry(MarcIdntfr, "365", "  ", ColNum, "f", rc465c)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        Else
            ' 468 ^a supplies $f only when 465 ^c is absent entirely, and all of its occurrences
            ' are written.
            Call GETTagVal(CCFTable, "468", "^a", TagArr)
            rc465c = TagArr(0)
            If (rc465c <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "468", "^a", TagArr)
                    rc465c = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "365", "  ", ColNum, "f", rc465c)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        End If

        ' Series from 480 go to 440. The second indicator is the nonfiling count from the
        ' leading article of the first 480 ^a. $a is "^a/^b" when ^b exists, for example
        ' "Alpha/Beta" with no spaces around the slash. $v comes from ^c and $x from ^d. Every
        ' test and value in this block uses the first occurrence of its subfield.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "480", "^a", TagArr)
        rc480a = TagArr(0)
        ' ArrLength is the 480 ^a count, taken before any other 480 subfield is read.
        ArrLength = TagArr.Length
        If (rc480a <> "Tag Not Available") Then
            For ArrayCount = 0 To ArrLength - 1
                If (rc480a.Length >= 1) Then
                    If (rc480a(0) = "A" Or rc480a(0) = "a") Then
                        SubAEnum = True
                        ' rc480a2 records an initial "A" and doubles as the marker that stops the
                        ' indicator-0 entry for titles that get " 2".
                        Call GETTagVal(CCFTable, "480", "^a", TagArr)
                        rc480a2 = TagArr(0)
                    Else
                        SubAEnum = False
                    End If

                    If (SubAEnum = True) Then
                        If (rc480a.Length >= 2) Then
                            If (rc480a(1) = "N") Or (rc480a(1) = "n") Then
                                Call GETTagVal(CCFTable, "480", "^b", TagArr)
                                rc480b = TagArr(0)
                                If (rc480b <> "Tag Not Available") Then
                                    ArrLength = TagArr.Length
                                    Call GETTagVal(CCFTable, "480", "^a", TagArr)
                                    rc480a3 = TagArr(0)
                                    ' With the first 480 ^a "An atlas" and 480 ^b "Beta", 440 $a
                                    ' is "An atlas/Beta" with " 3".
                                    rc440r = rc480a3 & "/" & rc480b
                                    Call FillBibRecAry(MarcIdntfr, "440", " 3", ColNum, "a", rc440r)
                                Else
                                    Call GETTagVal(CCFTable, "480", "^a", TagArr)
                                    rc480a3 = TagArr(0)
                                    Call FillBibRecAry(MarcIdntfr, "440", " 3", ColNum, "a", rc480a3)
                                End If

                                Call GETTagVal(CCFTable, "480", "^c", TagArr)
                                rc480c = TagArr(0)
                                If (rc480c <> "Tag Not Available") Then
                                    ArrLength = TagArr.Length
                                    Call FillBibRecAry(MarcIdntfr, "440", "  ", ColNum, "v", rc480c)
                                End If
                                Call GETTagVal(CCFTable, "480", "^d", TagArr)
                                rc480d = TagArr(0)
                                If (rc480d <> "Tag Not Available") Then
                                    ArrLength = TagArr.Length
                                    Call FillBibRecAry(MarcIdntfr, "440", "  ", ColNum, "x", rc480d)
                                End If
                            End If
                        End If
                    End If

                    If (rc480a(0) = "A" Or rc480a(0) = "a") And (rc480a3 Is Nothing) Then
                        SubAEnum = True
                        Call GETTagVal(CCFTable, "480", "^b", TagArr)
                        rc480b = TagArr(0)
                        If (rc480b <> "Tag Not Available") Then
                            ArrLength = TagArr.Length
                            Call GETTagVal(CCFTable, "480", "^a", TagArr)
                            rc480a2 = TagArr(0)
                            rc440r = rc480a2 & "/" & rc480b
                            ' With "Apple" and 480 ^b "Beta", 440 $a is "Apple/Beta" with " 2".
                            ' Without ^b it is just "Apple".
                            Call FillBibRecAry(MarcIdntfr, "440", " 2", ColNum, "a", rc440r)
                        Else
                            Call GETTagVal(CCFTable, "480", "^a", TagArr)
                            rc480a2 = TagArr(0)
                            Call FillBibRecAry(MarcIdntfr, "440", " 2", ColNum, "a", rc480a2)
                        End If
                        Call GETTagVal(CCFTable, "480", "^c", TagArr)
                        rc480c = TagArr(0)
                        If (rc480c <> "Tag Not Available") Then
                            ArrLength = TagArr.Length
                            Call FillBibRecAry(MarcIdntfr, "440", "  ", ColNum, "v", rc480c)
                        End If
                        Call GETTagVal(CCFTable, "480", "^d", TagArr)
                        rc480d = TagArr(0)
                        If (rc480d <> "Tag Not Available") Then
                            ArrLength = TagArr.Length
                            Call FillBibRecAry(MarcIdntfr, "440", "  ", ColNum, "x", rc480d)
                        End If
                    End If
                End If

                If (rc480a.Length >= 3) Then
                    If ((rc480a(0) + rc480a(1) + rc480a(2)) = "THE") Or ((rc480a(0) + rc480a(1) + rc480a(2)) = "the") Or ((rc480a(0) + rc480a(1) + rc480a(2)) = "THe") Or ((rc480a(0) + rc480a(1) + rc480a(2)) = "ThE") Or ((rc480a(0) + rc480a(1) + rc480a(2)) = "tHE") Or ((rc480a(0) + rc480a(1) + rc480a(2)) = "The") Then
                        Call GETTagVal(CCFTable, "480", "^b", TagArr)
                        rc480b = TagArr(0)
                        If (rc480b <> "Tag Not Available") Then
                            ArrLength = TagArr.Length
                            Call GETTagVal(CCFTable, "480", "^a", TagArr)
                            rc480a4 = TagArr(0)
                            rc440r = rc480a4 & "/" & rc480b
                            ' With "The map" and no ^b, 440 $a is "The map" with " 4".
                            Call FillBibRecAry(MarcIdntfr, "440", " 4", ColNum, "a", rc440r)
                        Else
                            Call GETTagVal(CCFTable, "480", "^a", TagArr)
                            rc480a4 = TagArr(0)
                            Call FillBibRecAry(MarcIdntfr, "440", " 4", ColNum, "a", rc480a4)
                        End If
                        Call GETTagVal(CCFTable, "480", "^c", TagArr)
                        rc480c = TagArr(0)
                        If (rc480c <> "Tag Not Available") Then
                            ArrLength = TagArr.Length
                            Call FillBibRecAry(MarcIdntfr, "440", "  ", ColNum, "v", rc480c)
                        End If
                        Call GETTagVal(CCFTable, "480", "^d", TagArr)
                        rc480d = TagArr(0)
                        If (rc480d <> "Tag Not Available") Then
                            ArrLength = TagArr.Length
                            Call FillBibRecAry(MarcIdntfr, "440", "  ", ColNum, "x", rc480d)
                        End If
                    End If
                End If

                If (rc480a2 Is Nothing) And (rc480a3 Is Nothing) And (rc480a4 Is Nothing) Then
                    Call GETTagVal(CCFTable, "480", "^b", TagArr)
                    rc480b = TagArr(0)
                    If (rc480b <> "Tag Not Available") Then
                        ArrLength = TagArr.Length
                        Call GETTagVal(CCFTable, "480", "^a", TagArr)
                        rc480A5 = TagArr(0)
                        rc440r = rc480A5 & "/" & rc480b
                        ' With "Maps" and ^b "Beta", 440 $a is "Maps/Beta" with " 0". 480 ^c and
                        ' ^d then add $v and $x on the same slot.
                        Call FillBibRecAry(MarcIdntfr, "440", " 0", ColNum, "a", rc440r)
                    Else
                        Call GETTagVal(CCFTable, "480", "^a", TagArr)
                        rc480A5 = TagArr(0)
                        Call FillBibRecAry(MarcIdntfr, "440", " 0", ColNum, "a", rc480A5)
                    End If
                    Call GETTagVal(CCFTable, "480", "^c", TagArr)
                    rc480c = TagArr(0)
                    If (rc480c <> "Tag Not Available") Then
                        ArrLength = TagArr.Length
                        Call FillBibRecAry(MarcIdntfr, "440", "  ", ColNum, "v", rc480c)
                    End If
                    Call GETTagVal(CCFTable, "480", "^d", TagArr)
                    rc480d = TagArr(0)
                    If (rc480d <> "Tag Not Available") Then
                        ArrLength = TagArr.Length
                        Call FillBibRecAry(MarcIdntfr, "440", "  ", ColNum, "x", rc480d)
                    End If
                End If
                ' The counters move once per pass, so each pass's 440 entry goes to the next slot.
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Each 480 ^a is joined to the first 480 ^b with "/" and written as 490 with
        ' indicators "0 ".
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "480", "^b", TagArr)
        rc480b2 = TagArr(0)
        If (rc480b2 <> "Tag Not Available") Then
            ' The loop runs over the 480 ^b count while reading 480 ^a at the same index, so 480
            ' ^a needs at least as many occurrences as ^b.
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "480", "^a", TagArr)
                rc480a6 = TagArr(ArrayCount)
                ' With 480 ^a "Alpha" and first 480 ^b "Beta", 490 $a is "Alpha/Beta" with "0 ".
                rc490a2 = rc480a6 & "/" & rc480b2
                Call FillBibRecAry(MarcIdntfr, "490", "0 ", ColNum, "a", rc490a2)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        Else
            Call GETTagVal(CCFTable, "480", "^a", TagArr)
            rc480a6 = TagArr(0)
            If (rc480a6 <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call FillBibRecAry(MarcIdntfr, "490", "0 ", ColNum, "a", rc480a6)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        End If

        MarcIdntfr = 1
        ColNum = 1
        ' 480 ^c goes to 490 $v and 480 ^d to 490 $x, on the same slots as the 490 $a entries.
        Call GETTagVal(CCFTable, "480", "^c", TagArr)
        rc480cd = TagArr(0)
        If (rc480cd <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "480", "^c", TagArr)
                ' Every 480 ^c becomes 490 $v in slot n. The 440 block above used only the first
                ' ^c.
                rc480c2 = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "490", "  ", ColNum, "v", rc480c2)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "480", "^d", TagArr)
        rc480cd = TagArr(0)
        If (rc480cd <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "480", "^d", TagArr)
                ' Every 480 ^d becomes 490 $x in slot n, beside the $v from the nth ^c.
                rc480d2 = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "490", "  ", ColNum, "x", rc480d2)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Each 500 ^a note gets "." appended. The first of these values also set 008/31.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "500", "^a", TagArr)
        rc500a = TagArr(0)
        If (rc500a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "500", "^a", TagArr)
                ' With 500 ^a "Includes index", the note is "Includes index.".
                IndexData = TagArr(ArrayCount) & "."
                Call FillBibRecAry(MarcIdntfr, "500", "  ", ColNum, "a", IndexData)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' A 510 ^a that starts with "with" in any case becomes a 501 note, unchanged. Anything
        ' else, including values shorter than four characters, becomes a 504 note with "."
        ' appended.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "510", "^a", TagArr)
        rc510a = TagArr(0)
        If (rc510a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "510", "^a", TagArr)
                rc510a = TagArr(ArrayCount)
                If (rc510a.Length >= 4) Then
                    ' As in the author test, the enclosing check that the length is at least four
                    ' keeps these character reads in range, because And evaluates every operand.
                    If (rc510a(0) = "w" Or rc510a(0) = "W") And (rc510a(1) = "i" Or rc510a(1) = "I") And (rc510a(2) = "t" Or rc510a(2) = "T") And (rc510a(3) = "h" Or rc510a(3) = "H") Then
                        Call GETTagVal(CCFTable, "510", "^a", TagArr)
                        rc579 = TagArr(ArrayCount)
                        ' With 510 ^a "With Alpha", 501 $a is "With Alpha" as it stands.
                        Call FillBibRecAry(MarcIdntfr, "501", "  ", ColNum, "a", rc579)
                    Else
                        Call GETTagVal(CCFTable, "510", "^a", TagArr)
                        rc538 = TagArr(ArrayCount) & "."
                        Call FillBibRecAry(MarcIdntfr, "504", "  ", ColNum, "a", rc538)
                    End If
                Else
                    Call GETTagVal(CCFTable, "510", "^a", TagArr)
                    ' With 510 ^a "See", which is shorter than four characters, 504 $a is "See.".
                    rc538 = TagArr(ArrayCount) & "."
                    Call FillBibRecAry(MarcIdntfr, "504", "  ", ColNum, "a", rc538)
                End If
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Each 530 ^a becomes a 505 with first indicator 8.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "530", "^a", TagArr)
        rc530a = TagArr(0)
        If (rc530a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "530", "^a", TagArr)
                rc530A4 = TagArr(ArrayCount)
                ' Each 530 ^a is passed as it stands. Two values give 505 entries in slots 1 and
                ' 2.
                Call FillBibRecAry(MarcIdntfr, "505", "8 ", ColNum, "a", rc530A4)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Each 460 ^d is written as a 530 $a as well as feeding 300 $e above.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "460", "^d", TagArr)
        rc460d2 = TagArr(0)
        If (rc460d2 <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "460", "^d", TagArr)
                ' Every 460 ^d occurrence is written here, whereas 300 $e took only the first.
                rc530a9 = TagArr(ArrayCount)
                Call FillBibRecAry(MarcIdntfr, "530", "  ", ColNum, "a", rc530a9)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' 620 ^c chooses the subject field by exact string match. "0" gives 650, "1" gives 651
        ' and "2" gives 648, all with second indicator 4. Any other code, including " 0",
        ' gives 653 with "0 ". 620 ^a is read at the index of ^c, so it needs at least as many
        ' occurrences.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "620", "^c", TagArr)
        rc620c = TagArr(0)
        If (rc620c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "620", "^c", TagArr)
                ' 620 ^c "0" with 620 ^a "Alpha" gives 650 $a "Alpha" with " 4". A ^c of "3" gives
                ' 653 "0 " for the same term.
                rc620c = TagArr(ArrayCount)
                If (rc620c = "0") Then
                    Call GETTagVal(CCFTable, "620", "^a", TagArr)
                    rc620a = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "650", " 4", ColNum, "a", rc620a)
                ElseIf (rc620c = "1") Then
                    Call GETTagVal(CCFTable, "620", "^a", TagArr)
                    rc620a = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "651", " 4", ColNum, "a", rc620a)
                ElseIf (rc620c = "2") Then
                    Call GETTagVal(CCFTable, "620", "^a", TagArr)
                    rc620a = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "648", " 4", ColNum, "a", rc620a)
                Else
                    Call GETTagVal(CCFTable, "620", "^a", TagArr)
                    rc620a = TagArr(ArrayCount)
                    Call FillBibRecAry(MarcIdntfr, "653", "0 ", ColNum, "a", rc620a)
                End If
                ' The counters move once per 620 ^c occurrence, so the nth subject stays in slot
                ' n.
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        Else
            ' When 620 ^c is absent, every 620 ^a becomes an uncontrolled 653 term.
            Call GETTagVal(CCFTable, "620", "^a", TagArr)
            rc620a = TagArr(0)
            If (rc620a <> "Tag Not Available") Then
                ArrLength = TagArr.Length
                For ArrayCount = 0 To ArrLength - 1
                    Call GETTagVal(CCFTable, "620", "^a", TagArr)
                    rc620a = TagArr(ArrayCount)
                    ' Every 620 ^a becomes its own 653 $a, one slot per occurrence.
                    Call FillBibRecAry(MarcIdntfr, "653", "0 ", ColNum, "a", rc620a)
                    ColNum = ColNum + 1
                    MarcIdntfr = MarcIdntfr + 1
                Next
            End If
        End If

        ' Each 490 ^c becomes a 740. The first indicator is the nonfiling count from its
        ' leading article, using the same "A", "An", "The" and fallback tests as for 130.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "490", "^c", TagArr)
        rc490c = TagArr(0)
        If (rc490c <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                strSrc740_2 = Nothing
                strSrc740_3 = Nothing
                strSrc740_4 = Nothing
                Call GETTagVal(CCFTable, "490", "^c", TagArr)
                ' Each pass reads and tests its own occurrence of 490 ^c. The markers were cleared
                ' just before this read.
                rc490c = TagArr(ArrayCount)
                If (rc490c.Length >= 1) Then
                    If (rc490c(0) = "A" Or rc490c(0) = "a") Then
                        SubAEnum = True
                        Call GETTagVal(CCFTable, "490", "^c", TagArr)
                        strSrc740_2 = TagArr(ArrayCount)
                    Else
                        SubAEnum = False
                    End If

                    If (SubAEnum = True) Then
                        If (rc490c.Length >= 2) Then
                            If (rc490c(1) = "N" Or rc490c(1) = "n") Then
                                Call GETTagVal(CCFTable, "490", "^c", TagArr)
                                strSrc740_3 = TagArr(ArrayCount)
                                Call FillBibRecAry(14, "740", "3 ", ColNum, "a", strSrc740_3)
                            End If
                        End If
                    End If

                    If (rc490c(0) = "A" Or rc490c(0) = "a") And (strSrc740_3 Is Nothing) Then
                        SubAEnum = True
                        Call GETTagVal(CCFTable, "490", "^c", TagArr)
                        strSrc740_2 = TagArr(ArrayCount)
                        ' With 490 ^c "A guide", this writes 740 $a "A guide" with "2 ".
                        Call FillBibRecAry(MarcIdntfr, "740", "2 ", ColNum, "a", strSrc740_2)
                    End If
                End If

                If (rc490c.Length >= 3) Then
                    If ((rc490c(0) + rc490c(1) + rc490c(2)) = "THE") Or ((rc490c(0) + rc490c(1) + rc490c(2)) = "the") Or ((rc490c(0) + rc490c(1) + rc490c(2)) = "THe") Or ((rc490c(0) + rc490c(1) + rc490c(2)) = "ThE") Or ((rc490c(0) + rc490c(1) + rc490c(2)) = "tHE") Or ((rc490c(0) + rc490c(1) + rc490c(2)) = "The") Then
                        Call GETTagVal(CCFTable, "490", "^c", TagArr)
                        strSrc740_4 = TagArr(ArrayCount)
                        ' With 490 ^c "The guide", this writes 740 $a "The guide" with "4 ".
                        Call FillBibRecAry(MarcIdntfr, "740", "4 ", ColNum, "a", strSrc740_4)
                    End If
                End If

                If (strSrc740_2 Is Nothing) And (strSrc740_3 Is Nothing) And (strSrc740_4 Is Nothing) Then
                    Call GETTagVal(CCFTable, "490", "^c", TagArr)
                    strSrc7400_1 = TagArr(ArrayCount)
                    ' With 490 ^c "Guide", none of the markers is set, so 740 $a "Guide" is
                    ' written with "0 ".
                    Call FillBibRecAry(MarcIdntfr, "740", "0 ", ColNum, "a", strSrc7400_1)
                End If

                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Each 480 ^b becomes an 800 $a with indicators "1 ".
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "480", "^b", TagArr)
        rc480b3 = TagArr(0)
        If (rc480b3 <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "480", "^b", TagArr)
                rc480b3 = TagArr(ArrayCount)
                ' Every 480 ^b occurrence gets its own 800 $a with "1 ", the nth in slot n.
                Call FillBibRecAry(MarcIdntfr, "800", "1 ", ColNum, "a", rc480b3)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' Every 020 ^a is written as an 850 $a.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "020", "^a", TagArr)
        rc020a = TagArr(0)
        If (rc020a <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "020", "^a", TagArr)
                rc020a2 = TagArr(ArrayCount)
                ' Each 020 ^a is written to 850 $a as it stands, one slot per occurrence.
                Call FillBibRecAry(MarcIdntfr, "850", "  ", ColNum, "a", rc020a2)
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' For the 852 holdings, the first letter of 610 ^c sets the first indicator, as in the
        ' classification block: U gives 8, D gives 1, L gives 0, and anything else gives a
        ' blank. $a is always the first 020 ^a. $k is 610 ^a, $m is 610 ^d and $p is 900 ^a,
        ' all read at the index of ^c. 900 ^a therefore needs at least as many occurrences as
        ' 610 ^c.
        MarcIdntfr = 1
        ColNum = 1
        Call GETTagVal(CCFTable, "610", "^c", TagArr)
        rc610c2 = TagArr(0)
        If (rc610c2 <> "Tag Not Available") Then
            ArrLength = TagArr.Length
            For ArrayCount = 0 To ArrLength - 1
                Call GETTagVal(CCFTable, "610", "^c", TagArr)
                rc610c2 = TagArr(ArrayCount)
                ' Chars(0) reads the same first character as the indexer in the classification
                ' block, so an empty 610 ^c throws here as well.
                If (Asc(rc610c2.Chars(0)) = 85) Or (Asc(rc610c2.Chars(0)) = 117) Then
                    Call GETTagVal(CCFTable, "020", "^a", TagArr)
                    ' Every 852 takes the first 020 ^a as $a. With 020 ^a "Alpha" and two 610 ^c
                    ' values, both 852 entries get $a "Alpha".
                    strSrc852a = TagArr(0)
                    If (strSrc852a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "8 ", ColNum, "a", strSrc852a)
                    End If
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc610k = TagArr(ArrayCount)
                    If (rc610k <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "8 ", ColNum, "k", rc610k)
                    End If
                    Call GETTagVal(CCFTable, "610", "^d", TagArr)
                    rc610m = TagArr(ArrayCount)
                    If (rc610m <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "8 ", ColNum, "m", rc610m)
                    End If
                    Call GETTagVal(CCFTable, "900", "^a", TagArr)
                    ' The nth 900 ^a supplies $p for the 852 built from the nth 610 ^c.
                    rc900p = TagArr(ArrayCount)
                    If (rc900p <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "8 ", ColNum, "p", rc900p)
                    End If
                ElseIf (Asc(rc610c2.Chars(0)) = 68) Or (Asc(rc610c2.Chars(0)) = 100) Then
                    Call GETTagVal(CCFTable, "020", "^a", TagArr)
                    strSrc852a = TagArr(0)
                    If (strSrc852a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "1 ", ColNum, "a", strSrc852a)
                    End If
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc610k = TagArr(ArrayCount)
                    If (rc610k <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "1", ColNum, "k", rc610k)
                    End If
                    Call GETTagVal(CCFTable, "610", "^d", TagArr)
                    rc610m = TagArr(ArrayCount)
                    If (rc610m <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "1", ColNum, "m", rc610m)
                    End If
                    Call GETTagVal(CCFTable, "900", "^a", TagArr)
                    rc900p = TagArr(ArrayCount)
                    If (rc900p <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "1", ColNum, "p", rc900p)
                    End If
                ElseIf (Asc(rc610c2.Chars(0)) = 76) Or (Asc(rc610c2.Chars(0)) = 108) Then
                    Call GETTagVal(CCFTable, "020", "^a", TagArr)
                    strSrc852a = TagArr(0)
                    If (strSrc852a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "0 ", ColNum, "a", strSrc852a)
                    End If
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc610k = TagArr(ArrayCount)
                    If (rc610k <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "0", ColNum, "k", rc610k)
                    End If
                    Call GETTagVal(CCFTable, "610", "^d", TagArr)
                    rc610m = TagArr(ArrayCount)
                    If (rc610m <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "0", ColNum, "m", rc610m)
                    End If
                    Call GETTagVal(CCFTable, "900", "^a", TagArr)
                    rc900p = TagArr(ArrayCount)
                    If (rc900p <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "0", ColNum, "p", rc900p)
                    End If
                Else
                    ' Any first letter other than U, D or L, in either case, lands here.
                    Call GETTagVal(CCFTable, "020", "^a", TagArr)
                    strSrc852a = TagArr(0)
                    If (strSrc852a <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "  ", ColNum, "a", strSrc852a)
                    End If
                    Call GETTagVal(CCFTable, "610", "^a", TagArr)
                    rc610k = TagArr(ArrayCount)
                    If (rc610k <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", " ", ColNum, "k", rc610k)
                    End If
                    Call GETTagVal(CCFTable, "610", "^d", TagArr)
                    rc610m = TagArr(ArrayCount)
                    If (rc610m <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "  ", ColNum, "m", rc610m)
                    End If
                    Call GETTagVal(CCFTable, "900", "^a", TagArr)
                    rc900p = TagArr(ArrayCount)
                    If (rc900p <> "Tag Not Available") Then
                        Call FillBibRecAry(MarcIdntfr, "852", "  ", ColNum, "p", rc900p)
                    End If
                End If
                ' The counters move once per 610 ^c occurrence, so the nth 852 stays in slot n.
                ColNum = ColNum + 1
                MarcIdntfr = MarcIdntfr + 1
            Next
        End If

        ' This line is reached only when no block above has thrown.
        ChkBadBool = True
    End Function

End Class
