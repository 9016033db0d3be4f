' A form that imports a text file of bibliographic records, split at "##", into a DataTable per
' record, which it passes to MARCMaker. The user picks the file with Browse, whose dialog fills
' the path box through its FileOk handler, and then presses Import. For each record, the directory
' part after a 24-character leader is read as 12-character entries, and each entry cuts one field
' out of the data part. Each field is broken at "^" into subfield rows. A record counts as bad
' unless MARCMaker sets ChkBadBool, and bad records can be saved for another try.
' longRecordCounter is reset by Browse and advanced per record, and it feeds the status bar.
Imports System.IO

Partial Public Class importCCFtoMARC
  Inherits System.Windows.Forms.Form
  Private RecId As Integer = 0
  Dim dbcon As New Connection
  Dim reccounter As Long
  ' Counter for the number of records processed
  Dim longRecordCounter As Long = 1
  Dim ArrLength As Integer
  Dim ArrayCount As Integer
  Dim MarcRecID As Long = 1
  Dim rowNo As Integer = 0
  Dim strdirstruct As String
  Dim strdatastruct As String
  Dim csvFile As String
  Dim csvFile2 As String
  ''' <summary>
  ''' Cleared at the start of each import. Each failed record is appended with its "##" restored, so
  ''' the saved text splits the same way when it is imported again.
  ''' </summary>
  Dim BadRecord As String = ""
  Dim BadFilePath As String
  Dim outFile As StreamWriter
  Dim outFile2 As StreamWriter
  Dim Bool As Boolean = False
  Dim ChkBadBool As Boolean = False
  Dim DataFilePath As String

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

  End Sub

#Region " Windows Form Designer generated code "

  'Form overrides dispose to clean up the component list.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents btnSelectFile As System.Windows.Forms.Button
  Friend WithEvents txtFileToImport As System.Windows.Forms.TextBox
  Friend WithEvents lblFile As System.Windows.Forms.Label
  Friend WithEvents btnImport As System.Windows.Forms.Button
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents OpenccfFileDialog As System.Windows.Forms.OpenFileDialog
  Friend WithEvents btnExit As System.Windows.Forms.Button

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.btnSelectFile = New System.Windows.Forms.Button
    Me.txtFileToImport = New System.Windows.Forms.TextBox
    Me.lblFile = New System.Windows.Forms.Label
    Me.btnImport = New System.Windows.Forms.Button
    Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
    Me.btnExit = New System.Windows.Forms.Button
    Me.sbsearch = New System.Windows.Forms.StatusBar
    Me.pnldatabase = New System.Windows.Forms.StatusBarPanel
    Me.PMAX = New System.Windows.Forms.StatusBarPanel
    Me.pnlcount = New System.Windows.Forms.StatusBarPanel
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.lblimfs = New System.Windows.Forms.Label
    Me.SaveBadCCFFileDialog = New System.Windows.Forms.SaveFileDialog
    CType(Me.pnldatabase, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PMAX, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.pnlcount, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnSelectFile
    '
    Me.btnSelectFile.BackColor = System.Drawing.Color.Transparent
    Me.btnSelectFile.FlatAppearance.BorderSize = 0
    Me.btnSelectFile.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnSelectFile.Location = New System.Drawing.Point(430, 52)
    Me.btnSelectFile.Name = "btnSelectFile"
    Me.btnSelectFile.Size = New System.Drawing.Size(86, 25)
    Me.btnSelectFile.TabIndex = 0
    Me.btnSelectFile.Text = "Browse"
    Me.btnSelectFile.UseVisualStyleBackColor = False
    '
    'txtFileToImport
    '
    Me.txtFileToImport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtFileToImport.Location = New System.Drawing.Point(190, 52)
    Me.txtFileToImport.Multiline = True
    Me.txtFileToImport.Name = "txtFileToImport"
    Me.txtFileToImport.Size = New System.Drawing.Size(234, 24)
    Me.txtFileToImport.TabIndex = 1
    '
    'lblFile
    '
    Me.lblFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.lblFile.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblFile.Location = New System.Drawing.Point(6, 52)
    Me.lblFile.Name = "lblFile"
    Me.lblFile.Size = New System.Drawing.Size(178, 23)
    Me.lblFile.TabIndex = 2
    Me.lblFile.Text = "Select CCF file for Import"
    Me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'btnImport
    '
    Me.btnImport.BackColor = System.Drawing.Color.Transparent
    Me.btnImport.FlatAppearance.BorderSize = 0
    Me.btnImport.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnImport.Location = New System.Drawing.Point(516, 52)
    Me.btnImport.Name = "btnImport"
    Me.btnImport.Size = New System.Drawing.Size(86, 25)
    Me.btnImport.TabIndex = 3
    Me.btnImport.Text = "Import"
    Me.btnImport.UseVisualStyleBackColor = False
    '
    'OpenFileDialog1
    '
    '
    'btnExit
    '
    Me.btnExit.BackColor = System.Drawing.Color.Transparent
    Me.btnExit.FlatAppearance.BorderSize = 0
    Me.btnExit.Font = New System.Drawing.Font("Arial Unicode MS", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnExit.Location = New System.Drawing.Point(602, 52)
    Me.btnExit.Name = "btnExit"
    Me.btnExit.Size = New System.Drawing.Size(86, 25)
    Me.btnExit.TabIndex = 11
    Me.btnExit.Text = "Close"
    Me.btnExit.UseVisualStyleBackColor = False
    '
    'sbsearch
    '
    Me.sbsearch.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sbsearch.Location = New System.Drawing.Point(0, 106)
    Me.sbsearch.Name = "sbsearch"
    Me.sbsearch.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.pnldatabase, Me.PMAX, Me.pnlcount})
    Me.sbsearch.ShowPanels = True
    Me.sbsearch.Size = New System.Drawing.Size(773, 24)
    Me.sbsearch.TabIndex = 21
    '
    'pnldatabase
    '
    Me.pnldatabase.Name = "pnldatabase"
    Me.pnldatabase.Text = "Total Records"
    Me.pnldatabase.Width = 90
    '
    'PMAX
    '
    Me.PMAX.Name = "PMAX"
    Me.PMAX.Width = 75
    '
    'pnlcount
    '
    Me.pnlcount.Name = "pnlcount"
    Me.pnlcount.Text = "Imported :"
    Me.pnlcount.Width = 250
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.lblimfs)
    Me.GroupBox1.Controls.Add(Me.lblFile)
    Me.GroupBox1.Controls.Add(Me.btnSelectFile)
    Me.GroupBox1.Controls.Add(Me.txtFileToImport)
    Me.GroupBox1.Controls.Add(Me.btnExit)
    Me.GroupBox1.Controls.Add(Me.btnImport)
    Me.GroupBox1.Location = New System.Drawing.Point(27, 5)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(729, 95)
    Me.GroupBox1.TabIndex = 23
    Me.GroupBox1.TabStop = False
    '
    'lblimfs
    '
    Me.lblimfs.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.lblimfs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblimfs.Location = New System.Drawing.Point(187, 16)
    Me.lblimfs.Name = "lblimfs"
    Me.lblimfs.Size = New System.Drawing.Size(437, 22)
    Me.lblimfs.TabIndex = 12
    Me.lblimfs.Text = "Note: field Saparater= # , Record Saparater= ##  , Subfiels Saparater = ^"
    Me.lblimfs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'SaveBadCCFFileDialog
    '
    Me.SaveBadCCFFileDialog.Filter = "All Files |*.*|Text Files *.txt|*.txt"
    '
    'importCCFtoMARC
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(209, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(773, 130)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.sbsearch)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Name = "importCCFtoMARC"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Import CCF Records"
    CType(Me.pnldatabase, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PMAX, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.pnlcount, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents sbsearch As System.Windows.Forms.StatusBar
  Friend WithEvents pnldatabase As System.Windows.Forms.StatusBarPanel
  Friend WithEvents PMAX As System.Windows.Forms.StatusBarPanel
  Friend WithEvents pnlcount As System.Windows.Forms.StatusBarPanel
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents lblimfs As System.Windows.Forms.Label
  Friend WithEvents SaveBadCCFFileDialog As System.Windows.Forms.SaveFileDialog

#End Region

#Region "Start Import"
  Private Sub btnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click
    ' If the dialog is cancelled, the box stays empty and Import stops at its empty-path check.
    txtFileToImport.Clear()
    Me.OpenFileDialog1.FilterIndex = 1
    Me.OpenFileDialog1.Filter = "Text Files(*.txt)|*.txt| All Files(*.*)|*.*"
    Me.OpenFileDialog1.ShowDialog()
    btnImport.Enabled = True
    ' The counter starts at 1 and the status text shows it minus 1, so a new file's count starts
    ' from zero.
    longRecordCounter = 1
  End Sub
  ''' <summary>
  ''' Imports every record of the chosen file. Line breaks are dropped and the text is split at
  ''' the record separator "##". A record that throws on the way is kept in BadRecord, and the
  ''' user may save those records to a file, mend them and import them again.
  ''' </summary>
  Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
    Dim strRecord As String
    Dim BadCount As Integer = 0
    If txtFileToImport.Text = "" Then
      MessageBox.Show("Please,Select a File")
      btnSelectFile.Focus()
      Exit Sub
    End If
    BadRecord = ""
    ' RemoveEmptyEntries means a trailing "##" at the end of the file adds no empty record. Line
    ' breaks are removed before splitting, so a field that wraps across lines is joined without a
    ' space.
    For Each strRecord In File.ReadAllText(txtFileToImport.Text).Replace(vbCr, "").Replace(vbLf, "").Split(New String() {"##"}, StringSplitOptions.RemoveEmptyEntries)
      ' MARCMaker sets ChkBadBool only on its last line, so a throw before or inside it leaves
      ' the record marked bad.
      ChkBadBool = False
      Try
        ' The data part keeps the "#" that closes the directory, since CCFSplitter reads each
        ' field at its stored start + 1.
        strdirstruct = strRecord.Substring(0, strRecord.IndexOf("#"))
        strdatastruct = strRecord.Substring(strdirstruct.Length)
        CCFSplitter(strdirstruct, strdatastruct, "#")
      Catch ex As Exception
      End Try
      If ChkBadBool = False Then
        BadRecord = BadRecord & strRecord & "##"
        BadCount = BadCount + 1
      End If
    Next
    ' The dialog is only offered when at least one record failed.
    If BadRecord <> "" Then
      MessageBox.Show(BadCount & " Records are not imported, Please,Save them to a file", "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
      If SaveBadCCFFileDialog.ShowDialog() = DialogResult.OK Then
        outFile = New StreamWriter(BadFilePath)
        outFile.Write(BadRecord)
        outFile.Close()
      End If
    End If
    GetMaxRec()
  End Sub
  Private Sub OpenFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
    txtFileToImport.Text = OpenFileDialog1.FileName
  End Sub
  Private Function CCFSplitter(ByVal StrDirStruct As String, ByVal StrDataStruct As String, ByVal StrFieldSep As String)
    Dim i As Long
    Dim offset As Long
    Dim lEntry As String
    Dim lTag As String
    Dim lData As String
    Dim DirEntries As String
    Dim DirStrCount As Long
    Dim Strvalue As String
    Dim CCFTable As DataTable
    Dim obColumn As DataColumn
    Dim CCFDS As DataSet
    Dim lintSrNo As Long
    Dim strSubField As String
    Dim obSubField As DataColumn
    Dim obTag As DataColumn
    Dim obvalue As DataColumn

    StrDirStruct = Trim(StrDirStruct)
    StrDirStruct = RemoveNewLine(StrDirStruct)
    StrDataStruct = RemoveNewLine(StrDataStruct)
    ' Mid is 1-based, so position 25 skips the 24-character leader. What remains should be a run
    ' of 12-character directory entries.
    DirEntries = Mid(StrDirStruct, 25, StrDirStruct.Length)
    DirEntries = Trim(DirEntries)

    ' The Double quotient is rounded when stored in a Long. For example, 36 characters give 3
    ' entries.
    DirStrCount = (DirEntries.Length / 12)
    CCFTable = New DataTable("CCFBibliDetail")
    Try

      obColumn = New DataColumn("SrNo")
      obColumn.DataType = System.Type.GetType("System.String")
      CCFTable.Columns.Add("SrNo")

      obTag = New DataColumn("Tag")
      obTag.DataType = System.Type.GetType("System.String")
      CCFTable.Columns.Add(obTag)

      obSubField = New DataColumn("SubField")
      obSubField.DataType = System.Type.GetType("System.String")
      CCFTable.Columns.Add(obSubField)

      obvalue = New DataColumn("value")
      obvalue.DataType = System.Type.GetType("System.String")
      CCFTable.Columns.Add(obvalue)

    Catch
      ' Error accessing data in a collection.
    End Try

    CCFDS = New DataSet
    CCFDS.Tables.Add(CCFTable)

    For i = 0 To DirStrCount - 1
      ' Each entry holds the tag in characters 0 to 2, the field length in 3 to 6 and the field
      ' start in 7 to 11.
      lEntry = DirEntries.Substring(offset, 12)
      lTag = lEntry.Substring(0, 3)
      ' For example, the entry "200001500003" gives tag "200" and Substring(3 + 1, 15 - 1), so 14
      ' characters starting at index 4. Non-numeric digits make CLng throw, and the record is then
      ' counted as bad by the caller.
      lData = StrDataStruct.Substring(CLng(lEntry.Substring(7, 5)) + 1, CLng(lEntry.Substring(3, 4)) - 1)
      ' Serial numbers start at 0, one per directory entry. The subfield and value arguments are
      ' only placeholders, because FillCCFTable overwrites its own copies.
      FillCCFTable(CCFTable, lintSrNo, lTag, strSubField, Strvalue, lData)
      lintSrNo = lintSrNo + 1
      offset = offset + 12
    Next
    Call MARCMaker(CCFTable)
    longRecordCounter = longRecordCounter + 1
    ' After the first good record the counter is 2, so the panel reads "1 Records are imported".
    pnlcount.Text = longRecordCounter - 1 & " Records are imported"
  End Function
  ''' <summary>
  ''' Adds one row per subfield of a field, all sharing SrNo and Tag. Trace for "^aTitle^bSub": the
  ''' subfield is "^a", the value is "Title" and the remainder is "^bSub". Then the subfield is "^b"
  ''' and the value is "Sub". No "^" is left, so the loop ends.
  ''' </summary>
  Private Function FillCCFTable(ByVal CCFTable As DataTable, ByVal TSrNo As String, ByVal strTag As String, ByVal strSubfield As String, ByVal strvalue As String, ByVal StrTagRecord As String)
    Dim CCFRow As DataRow
    Dim i As Integer
    Dim value As Integer
    Dim FieldStr As String
    Dim RecordStr As String
    Dim FieldLen As Integer
    Dim FieldSeparator As Char = "^"

    i = 0

    Do
      CCFRow = CCFTable.NewRow()
      CCFRow("SrNo") = TSrNo
      CCFRow("Tag") = strTag
      value = -1
      Try
        ' A field, or a remainder, shorter than two characters throws here and its row is not
        ' added. The loop then ends, since value is still -1.
        strSubfield = StrTagRecord.Substring(0, 2)
        CCFRow("Subfield") = strSubfield
        FieldLen = Len(StrTagRecord)
        RecordStr = StrTagRecord.Substring(2, FieldLen - 2)
        value = RecordStr.IndexOf(FieldSeparator)
        If value < 0 Then
          CCFRow("value") = RecordStr
        Else

          FieldStr = RecordStr.Substring(0, value)
          CCFRow("value") = FieldStr
          ' The remainder keeps its leading "^" so that the next pass takes it as the first
          ' character of the two-character subfield code.
          StrTagRecord = RecordStr.Substring(value, Len(RecordStr) - value)

        End If
        i = i + 1
        CCFTable.Rows.Add(CCFRow)
      Catch
        ' Error accessing data in a collection.
      End Try
    Loop Until value < 0
  End Function
  ''' <summary>
  ''' Removes every carriage return, Chr(13), by deleting the first one and searching again until
  ''' none is left. Line feeds are kept. A string without a carriage return is returned unchanged.
  ''' </summary>
  Private Function RemoveNewLine(ByVal InString As String)
    Dim NewString As String
    Dim Location As Integer
    Dim substringlocation As Integer
    Const NewLine As Char = Chr(13)
    Location = InString.IndexOf(NewLine)
    substringlocation = InString.LastIndexOf(NewLine)
    If Location <> -1 And substringlocation <> -1 Then
      While Location <= substringlocation And Location <> -1
        NewString = InString.Remove(Location, 1)
        InString = NewString
        substringlocation = InString.LastIndexOf(NewLine)
        Location = InString.IndexOf(NewLine)
      End While
      Return NewString
    Else
      NewString = InString
      Return NewString
    End If
  End Function
  ''' <summary>
  ''' Fills CCFVal with the values of all rows matching both tag and subfield, in row order. With no
  ''' match, CCFVal holds only "Tag Not Available".
  ''' </summary>
  Private Function GETTagVal(ByRef CCFTable As DataTable, ByVal strTag As String, ByVal strSubfield As String, ByRef CCFVal() As String)
    Dim StrTagval(1) As String
    Dim i As Integer = 0
    Dim j As Integer
    Dim strSubfield2 As String
    StrTagval(0) = "Tag Not Available"

    Dim arraystart As Integer
    Dim arrayend As Integer
    For j = 0 To CCFTable.Rows.Count - 1 'Collect values of repeated Tags
      Tag = CCFTable.Rows(j)("Tag")
      strSubfield2 = CCFTable.Rows(j)("SubField")
      If Tag = strTag And strSubfield2 = strSubfield Then
        ' The array is always kept one slot longer than the matches found, so its last element is
        ' never a value. Two matches give an upper bound of 2.
        ReDim Preserve StrTagval(i + 1)
        StrTagval(i) = CCFTable.Rows(j)("Value")
        i = i + 1
      End If
    Next
    arraystart = LBound(StrTagval)
    arrayend = UBound(StrTagval)
    ' Copies all but that spare last slot. No match copies only index 0, the "Tag Not Available"
    ' text.
    For j = arraystart To arrayend - 1
      ReDim Preserve CCFVal(j)
      CCFVal(j) = StrTagval(j)
    Next
  End Function
#End Region

End Class
