''' <summary>
''' Handles the menu of a parent window. The two items that open forms each create a new child form,
''' make this form its MDI parent and show it, so repeated clicks open more copies. The exit item
''' closes this form.
''' </summary>
Public Class ImportsRecord
    Private Sub ImportCCFToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportCCFToolStripMenuItem1.Click
        Dim objform As New importCCFtoMARC
        objform.MdiParent = Me
        objform.Show()

    End Sub

    Private Sub ExportMARCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportMARCToolStripMenuItem.Click

        Dim objform As New frmExport
        objform.MdiParent = Me
        objform.Show()


    End Sub

    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        Me.Close()
    End Sub
    Dim objDataset1 As DataSet = New DataSet
End Class
