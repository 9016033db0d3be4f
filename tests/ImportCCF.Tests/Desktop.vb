Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

' The tests share Data.csv beside the host, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test's form work on a thread of its own, as the program runs its forms, with a timer
''' that answers each modal dialog the forms open: a message box is closed and its text kept in
''' Messages; a file dialog is accepted with the name its component already holds.
''' </summary>
Public Class Desktop
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Data.csv where FillBibRecAry writes it and Connection.CreateDS reads it.</summary>
    Public Shared ReadOnly DataCsv As String = Path.Combine(Application.StartupPath, "Data.csv")

    Public Sub Run(ByVal work As Action)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Dim answerer As New System.Windows.Forms.Timer With {.Interval = 100}
                                 AddHandler answerer.Tick, AddressOf Answer
                                 answerer.Start()
                                 Try
                                     work()
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                                 answerer.Dispose()
                             End Sub)
        ui.IsBackground = True
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        Assert.True(ui.Join(60000), "the form work did not end")
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each open As Form In Application.OpenForms
            If open.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                open.Close()
                Exit For
            ElseIf open.GetType().Name = "DialogForm" Then
                open.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" OrElse b.Text = "Open").PerformClick()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>The rows of Data.csv as trimmed cells, header left out.</summary>
    Public Shared Function DataRows() As List(Of String())
        Return File.ReadAllLines(DataCsv).Skip(1).Select(Function(line) line.Split(","c).Select(Function(cell) cell.Trim()).ToArray()).ToList()
    End Function
End Class

''' <summary>
''' Each test starts with no Data.csv and an empty Scratch folder for its own files, and leaves
''' neither behind.
''' </summary>
Public MustInherit Class DataCsvTests
    Implements IDisposable

    Public Shared ReadOnly Scratch As String = Path.Combine(Path.GetTempPath(), "ImportCCF.Tests")

    Protected Sub New()
        Dispose()
        Directory.CreateDirectory(Scratch)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(Desktop.DataCsv)
        If Directory.Exists(Scratch) Then Directory.Delete(Scratch, True)
    End Sub
End Class
