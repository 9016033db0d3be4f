' Helpers for a conversion form that write one comma-separated row per field value to Data.csv in
' the application's startup folder. They also rewrite date strings into a six-character yymmdd
' value and build a letter-code string from descriptive words. On load, the form reads the highest
' RecId already in that file and shows it. The shared fields tie these steps together:
' GetMarcRecId advances RecId, and FillBibRecAry then stamps every row it writes with that RecId
' and with a running rowNo. So a record's id must be advanced before its fields are written.
Partial Public Class importCCFtoMARC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each call starts a new record, and every row FillBibRecAry writes afterwards carries the new
    ''' RecId. Call it once per record, before that record's fields.
    ''' </summary>
    Private Sub GetMarcRecId()
        RecId = RecId + 1
    End Sub
    ''' <summary>
    ''' Writes nothing for an empty value, and in that case rowNo is not advanced. Otherwise it
    ''' writes exactly one row, creating the file with a header on first use. The Function declares
    ''' no return type and returns no value.
    ''' </summary>
    Private Function FillBibRecAry(ByVal TagSrNo As Integer, ByVal Tag As String, ByVal Ind As String, ByVal SbFldSrNo As Integer, ByVal SbFld As String, ByVal FValue As String)
        'Code to fill Bibrecord ary 
        If FValue <> "" Then
            ' rowNo keeps counting across records, so it numbers every row in the file rather than
            ' the rows within one record.
            rowNo = rowNo + 1
            ' Whether the file exists decides between appending a row and creating the file with a
            ' header line.
            If System.IO.File.Exists(Application.StartupPath & "\Data.csv") = True Then
                ' File number 2 is the handle the creating branch below opens and leaves open. It
                ' is closed here before the path is written through AppendAllText.
                FileClose(2)
                Dim CSVFilePath As String = Application.StartupPath & "\Data.csv"

                ' The row layout matches the header's eight columns, with extra spaces around some
                ' separators. For example, rowNo 5, RecId 2, TagSrNo 3, Tag "100", Ind "10",
                ' SbFldSrNo 1, SbFld "a" and a value of "Smith" become "5,2,3 ,100 ,10 ,1 , a,
                ' Smith". The value passes through dbcon.RemoveComa and is then trimmed.
                System.IO.File.AppendAllText(CSVFilePath, "" & rowNo & "," & RecId & "," & TagSrNo & " ," & Tag & " ," & Ind & " ," & SbFldSrNo & " , " & SbFld & ", " & Trim(dbcon.RemoveComa(FValue)) & vbNewLine)


            Else

                ' Binary mode creates the file, and handle 2 stays open after this call returns.
                FileOpen(2, Application.StartupPath & "\Data.csv", OpenMode.Binary)

                ' The header is written only when the file is created, so it appears once at the
                ' top of the file.
                FilePut(2, "RowNo,RecID,TagSrNo,Tag,Ind,SbFldSrNo,SbFld,FValue" + vbNewLine)
                FilePut(2, "" & rowNo & "," & RecId & "," & TagSrNo & " ," & Tag & " ," & Ind & " ," & SbFldSrNo & " , " & SbFld & ", " & Trim(dbcon.RemoveComa(FValue)) & vbNewLine)

            End If


        End If
    End Function
    ''' <summary>
    ''' Writes a yymmdd string into the ByRef output. It chooses a layout from the input's length
    ''' and from where its first and last separators sit. The sentinel "Tag Not Available", or an
    ''' input shorter than 6 characters, falls back to today's date. When a length is handled but no
    ''' separator layout matches, the output is left unchanged.
    ''' </summary>
    Private Sub GetMfxfld00to05(ByVal Mfxfld00to05 As String, ByRef Mfxfld0to5 As String)

        Dim slashindex As Integer
        Dim slash As String
        If Mfxfld00to05 <> "Tag Not Available" Then
            ' The separator is "/" if the value contains any slash, otherwise "-". If neither
            ' character is present, both indexes below come out as -1, and only the 8-character
            ' branch accepts that.
            slashindex = Mfxfld00to05.IndexOf("/")

            If slashindex <> -1 Then
                slash = "/"
            Else
                slash = "-"
            End If

            ' At 10 characters there are two layouts. Separators at 4 and 7 mean yyyy/mm/dd, and
            ' separators at 2 and 5 mean dd/mm/yyyy. Only the last two digits of the four-digit
            ' year are kept.
            If Mfxfld00to05.Length = 10 Then
                Dim firstindex As Integer
                Dim lastindex As Integer


                firstindex = Mfxfld00to05.IndexOf(slash)
                lastindex = Mfxfld00to05.LastIndexOf(slash)
                If firstindex = 4 And lastindex = 7 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    ' Index 2 skips the century, so the year keeps just its last two digits.
                    yy = Mfxfld00to05.Substring(2, 2)
                    mm = Mfxfld00to05.Substring(5, 2)
                    dd = Mfxfld00to05.Substring(8, 2)
                    Mfxfld0to5 = yy & mm & dd
                ElseIf firstindex = 2 And lastindex = 5 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    dd = Mfxfld00to05.Substring(0, 2)
                    mm = Mfxfld00to05.Substring(3, 2)
                    ' The four-digit year occupies indexes 6 to 9, so index 8 takes its last two
                    ' digits.
                    yy = Mfxfld00to05.Substring(8, 2)
                    Mfxfld0to5 = yy & mm & dd

                End If

            ElseIf Mfxfld00to05.Length = 9 Then

                Dim firstindex As Integer
                Dim lastindex As Integer


                firstindex = Mfxfld00to05.IndexOf(slash)
                lastindex = Mfxfld00to05.LastIndexOf(slash)
                ' At 9 characters, one part has a single digit and is padded with "0". With
                ' separators at 4 and 6 (yyyy/m/dd), the month comes from index 5 and the day from
                ' indexes 7 and 8.
                If firstindex = 4 And lastindex = 6 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    yy = Mfxfld00to05.Substring(2, 2)
                    mm = "0" & Mfxfld00to05.Substring(5, 1)
                    dd = Mfxfld00to05.Substring(7, 2)
                    Mfxfld0to5 = yy & mm & dd
                ElseIf firstindex = 4 And lastindex = 7 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    yy = Mfxfld00to05.Substring(2, 2)
                    mm = Mfxfld00to05.Substring(5, 2)
                    dd = "0" & Mfxfld00to05.Substring(8, 1)
                    Mfxfld0to5 = yy & mm & dd
                ElseIf firstindex = 1 And lastindex = 4 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    dd = "0" & Mfxfld00to05.Substring(0, 1)
                    mm = Mfxfld00to05.Substring(2, 2)
                    yy = Mfxfld00to05.Substring(7, 2)
                    Mfxfld0to5 = yy & mm & dd
                ElseIf firstindex = 2 And lastindex = 4 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    dd = Mfxfld00to05.Substring(0, 2)
                    mm = "0" & Mfxfld00to05.Substring(3, 1)
                    yy = Mfxfld00to05.Substring(7, 2)
                    Mfxfld0to5 = yy & mm & dd
                End If


            ElseIf Mfxfld00to05.Length = 8 Then
                Dim firstindex As Integer
                Dim lastindex As Integer


                firstindex = Mfxfld00to05.IndexOf(slash)
                lastindex = Mfxfld00to05.LastIndexOf(slash)
                ' At 8 characters with separators at 2 and 5 (dd/mm/yy), the two-digit year at
                ' index 6 is used as it stands.
                If firstindex = 2 And lastindex = 5 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    dd = Mfxfld00to05.Substring(0, 2)
                    mm = Mfxfld00to05.Substring(3, 2)
                    yy = Mfxfld00to05.Substring(6, 2)
                    Mfxfld0to5 = yy & mm & dd
                ElseIf firstindex = 4 And lastindex = 6 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    yy = Mfxfld00to05.Substring(2, 2)
                    mm = "0" & Mfxfld00to05.Substring(5, 1)
                    dd = "0" & Mfxfld00to05.Substring(7, 1)
                    Mfxfld0to5 = yy & mm & dd
                ElseIf firstindex = 1 And lastindex = 3 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    dd = "0" & Mfxfld00to05.Substring(0, 1)
                    mm = "0" & Mfxfld00to05.Substring(2, 1)
                    yy = Mfxfld00to05.Substring(6, 2)
                    Mfxfld0to5 = yy & mm & dd
                ElseIf firstindex = -1 And lastindex = -1 Then

                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    ' With no separator at all, the 8 digits are read as yyyymmdd, and the first
                    ' two are dropped.
                    yy = Mfxfld00to05.Substring(2, 2)
                    mm = Mfxfld00to05.Substring(4, 2)
                    dd = Mfxfld00to05.Substring(6, 2)
                    Mfxfld0to5 = yy & mm & dd

                End If


            ElseIf Mfxfld00to05.Length = 7 Then

                Dim firstindex As Integer
                Dim lastindex As Integer


                firstindex = Mfxfld00to05.IndexOf(slash)
                lastindex = Mfxfld00to05.LastIndexOf(slash)
                ' At 7 characters, separators at 2 and 4 mean dd/m/yy and separators at 1 and 4
                ' mean d/mm/yy. The two-digit year at index 5 is used as it stands.
                If firstindex = 2 And lastindex = 4 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    dd = Mfxfld00to05.Substring(0, 2)
                    mm = "0" & Mfxfld00to05.Substring(3, 1)
                    yy = Mfxfld00to05.Substring(5, 2)
                    Mfxfld0to5 = yy & mm & dd
                ElseIf firstindex = 1 And lastindex = 4 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    dd = "0" & Mfxfld00to05.Substring(0, 1)
                    mm = Mfxfld00to05.Substring(2, 2)
                    yy = Mfxfld00to05.Substring(5, 2)
                    Mfxfld0to5 = yy & mm & dd

                End If


            ElseIf Mfxfld00to05.Length = 6 Then
                Dim firstindex As Integer
                Dim lastindex As Integer


                firstindex = Mfxfld00to05.IndexOf(slash)
                lastindex = Mfxfld00to05.LastIndexOf(slash)
                ' At 6 characters only d/m/yy is accepted, and both single digits are padded.
                If firstindex = 1 And lastindex = 3 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    dd = "0" & Mfxfld00to05.Substring(0, 1)
                    mm = "0" & Mfxfld00to05.Substring(2, 1)
                    yy = Mfxfld00to05.Substring(4, 2)
                    Mfxfld0to5 = yy & mm & dd


                End If

            ElseIf Mfxfld00to05.Length > 10 Then

                Dim firstindex As Integer
                Dim lastindex As Integer


                firstindex = Mfxfld00to05.IndexOf(slash)
                lastindex = Mfxfld00to05.LastIndexOf(slash)
                ' Longer values are read month first, unlike the day-first reading at lengths 7 to
                ' 9. For example, separators at 1 and 4 give m/dd/yyyy here but d/mm/yyyy at
                ' length 9. Characters after the year are ignored unless they contain the
                ' separator, which would move lastindex.
                If firstindex = 1 And lastindex = 4 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    mm = "0" & Mfxfld00to05.Substring(0, 1)
                    dd = Mfxfld00to05.Substring(2, 2)
                    yy = Mfxfld00to05.Substring(7, 2)
                    Mfxfld0to5 = yy & mm & dd

                ElseIf firstindex = 1 And lastindex = 3 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    mm = "0" & Mfxfld00to05.Substring(0, 1)
                    dd = "0" & Mfxfld00to05.Substring(2, 1)
                    yy = Mfxfld00to05.Substring(6, 2)
                    Mfxfld0to5 = yy & mm & dd

                ElseIf firstindex = 2 And lastindex = 4 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    mm = Mfxfld00to05.Substring(0, 2)
                    dd = "0" & Mfxfld00to05.Substring(3, 1)
                    yy = Mfxfld00to05.Substring(7, 2)
                    Mfxfld0to5 = yy & mm & dd

                ElseIf firstindex = 2 And lastindex = 5 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    mm = Mfxfld00to05.Substring(0, 2)
                    dd = Mfxfld00to05.Substring(3, 2)
                    yy = Mfxfld00to05.Substring(8, 2)
                    Mfxfld0to5 = yy & mm & dd

                End If

            Else

                ' Inputs shorter than 6 characters are replaced by today's date. CStr gives the
                ' current culture's short date, which is then read with the same month-first
                ' layouts. A culture format matching none of them leaves the output unchanged.
                Dim RecCrDate As String = CStr(Date.Today)


                ' The separator is detected again because the date string comes from the culture,
                ' not from the input.
                slashindex = RecCrDate.IndexOf("/")

                If slashindex <> -1 Then
                    slash = "/"
                Else
                    slash = "-"
                End If

                Dim firstindex As Integer
                Dim lastindex As Integer

                firstindex = RecCrDate.IndexOf(slash)
                lastindex = RecCrDate.LastIndexOf(slash)
                If firstindex = 1 And lastindex = 4 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    mm = "0" & RecCrDate.Substring(0, 1)
                    dd = RecCrDate.Substring(2, 2)
                    yy = RecCrDate.Substring(7, 2)
                    Mfxfld0to5 = yy & mm & dd

                ElseIf firstindex = 1 And lastindex = 3 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    mm = "0" & RecCrDate.Substring(0, 1)
                    dd = "0" & RecCrDate.Substring(2, 1)
                    yy = RecCrDate.Substring(6, 2)
                    Mfxfld0to5 = yy & mm & dd

                ElseIf firstindex = 2 And lastindex = 4 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    mm = RecCrDate.Substring(0, 2)
                    dd = "0" & RecCrDate.Substring(3, 1)
                    yy = RecCrDate.Substring(7, 2)
                    Mfxfld0to5 = yy & mm & dd

                ElseIf firstindex = 2 And lastindex = 5 Then
                    Dim yy As String
                    Dim dd As String
                    Dim mm As String
                    mm = RecCrDate.Substring(0, 2)
                    dd = RecCrDate.Substring(3, 2)
                    yy = RecCrDate.Substring(8, 2)
                    Mfxfld0to5 = yy & mm & dd

                End If
            End If
        Else

            ' The sentinel value takes the same today's-date path as inputs that are too short.
            Dim RecCrDate As String = CStr(Date.Today)

            slashindex = RecCrDate.IndexOf("/")

            If slashindex <> -1 Then
                slash = "/"
            Else
                slash = "-"
            End If

            Dim firstindex As Integer
            Dim lastindex As Integer


            firstindex = RecCrDate.IndexOf(slash)
            lastindex = RecCrDate.LastIndexOf(slash)
            ' These month-first layouts mirror the short-input branch above: m/dd/yyyy, m/d/yyyy,
            ' mm/d/yyyy and mm/dd/yyyy.
            If firstindex = 1 And lastindex = 4 Then
                Dim yy As String
                Dim dd As String
                Dim mm As String
                mm = "0" & RecCrDate.Substring(0, 1)
                dd = RecCrDate.Substring(2, 2)
                yy = RecCrDate.Substring(7, 2)
                Mfxfld0to5 = yy & mm & dd

            ElseIf firstindex = 1 And lastindex = 3 Then
                Dim yy As String
                Dim dd As String
                Dim mm As String
                mm = "0" & RecCrDate.Substring(0, 1)
                dd = "0" & RecCrDate.Substring(2, 1)
                yy = RecCrDate.Substring(6, 2)
                Mfxfld0to5 = yy & mm & dd

            ElseIf firstindex = 2 And lastindex = 4 Then
                Dim yy As String
                Dim dd As String
                Dim mm As String
                mm = RecCrDate.Substring(0, 2)
                dd = "0" & RecCrDate.Substring(3, 1)
                yy = RecCrDate.Substring(7, 2)
                Mfxfld0to5 = yy & mm & dd

            ElseIf firstindex = 2 And lastindex = 5 Then
                Dim yy As String
                Dim dd As String
                Dim mm As String
                mm = RecCrDate.Substring(0, 2)
                dd = RecCrDate.Substring(3, 2)
                yy = RecCrDate.Substring(8, 2)
                Mfxfld0to5 = yy & mm & dd

            End If
        End If
    End Sub

    ''' <summary>
    ''' Called once per word, it appends one letter to the ByRef accumulator, so "ill" followed by
    ''' "map" builds "ab". Matching is exact and case-sensitive, and an unrecognized word leaves the
    ''' accumulator unchanged. An empty-string accumulator is not Nothing, so letters are appended
    ''' to it. The Function returns no value.
    ''' </summary>
    Private Function GetMfxfld18t21(ByRef M00818t21 As String, ByVal MFixFld18_21 As String)
        '"||||"
        Select Case MFixFld18_21
            Case "ill"
                If M00818t21 Is Nothing Then
                    M00818t21 = "a"
                Else
                    M00818t21 = M00818t21 & "a"
                End If
            Case "map"
                If M00818t21 Is Nothing Then
                    M00818t21 = "b"
                Else
                    M00818t21 = M00818t21 & "b"
                End If
            Case "portrait"
                If M00818t21 Is Nothing Then
                    M00818t21 = "c"
                Else
                    M00818t21 = M00818t21 & "c"
                End If
            Case "chart"
                If M00818t21 Is Nothing Then
                    M00818t21 = "d"
                Else
                    M00818t21 = M00818t21 & "d"
                End If
            Case "plan"
                If M00818t21 Is Nothing Then
                    M00818t21 = "e"
                Else
                    M00818t21 = M00818t21 & "e"
                End If
            Case "plate"
                If M00818t21 Is Nothing Then
                    M00818t21 = "f"
                Else
                    M00818t21 = M00818t21 & "f"
                End If
            Case "music"
                If M00818t21 Is Nothing Then
                    M00818t21 = "g"
                Else
                    M00818t21 = M00818t21 & "g"
                End If
            Case "facsimile"
                If M00818t21 Is Nothing Then
                    M00818t21 = "h"
                Else
                    M00818t21 = M00818t21 & "h"
                End If
            Case "table"
                If M00818t21 Is Nothing Then
                    M00818t21 = "j"
                Else
                    M00818t21 = M00818t21 & "j"
                End If
            ' The "||||" placeholder is stored only while nothing has been collected yet. If
            ' letters are already present, this word leaves them as they are.
            Case "||||"
                If M00818t21 Is Nothing Then
                    M00818t21 = "||||"
                End If


        End Select
    End Function
    ''' <summary>
    ''' Closes the conversion form.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Runs a Max(RecId) query through dbcon.CreateDS, using the CSV file's path as the table name,
    ''' and shows the result in PMAX.
    ''' </summary>
    Private Sub GetMaxRec()
        DataFilePath = Application.StartupPath & "\Data.csv"
        Dim dsMaxRecId As DataSet
        Dim sqlQry As String = "SELECT Max(RecId) FROM " & DataFilePath & ""

        Dim MaxRecId As String
        dsMaxRecId = dbcon.CreateDS(sqlQry)

        Try
            ' A file with no data rows yields a null maximum, which is shown as 1.
            If dsMaxRecId.Tables(0).Rows(0).IsNull(0) Then
                MaxRecId = 1
            Else
                MaxRecId = dsMaxRecId.Tables(0).Rows(0).Item(0)

            End If
        Catch ex As Exception
            ' If the result has no table or row, indexing into it throws, and 0 is shown instead.
            MaxRecId = 0
        End Try

        ' MaxRecId is a String, so the numeric fallbacks above are stored as their text.
        PMAX.Text = MaxRecId

    End Sub
    Private Sub CCFtoMARC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Running this on load means PMAX shows the highest existing RecId before any conversion
        ' starts.
        GetMaxRec()


    End Sub

    Private Sub SaveBadCCFFileDialog_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveBadCCFFileDialog.FileOk
        ' FileOk fires only when the user confirms the dialog, so BadFilePath stays as it was if
        ' the user cancels.
        BadFilePath = SaveBadCCFFileDialog.FileName

    End Sub

  
End Class
