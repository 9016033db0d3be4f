''' <summary>
''' Two tests drive the main MDI form inside the callback passed to Desktop.Run. Each one creates
''' and shows an ImportsRecord and clicks its menu items to open the import and export child
''' windows. The tests then check which windows remain open or have been disposed.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensImportAndExportAndExitClosesIt()
        Dim ui As New Desktop
        ui.Run(Sub()
                        Dim main As New ImportsRecord
                        main.Show()
                        Assert.True(main.IsMdiContainer)
                        ' Assert.Equal compares the sequences element by element, so the menu must
                        ' hold exactly these two texts in this order.
                        Assert.Equal({"Import/Export", "Exit"}, main.MainMenuStrip.Items.Cast(Of ToolStripItem)().Select(Function(item) item.Text))

                        main.ImportCCFToolStripMenuItem1.PerformClick()
                        main.ExportMARCToolStripMenuItem.PerformClick()
                        ' Single fails if the clicks opened no window of this type, or more than
                        ' one.
                        Assert.Single(main.MdiChildren.OfType(Of importCCFtoMARC)())
                        Assert.Single(main.MdiChildren.OfType(Of frmExport)())

                        main.ExitToolStripMenuItem1.PerformClick()
                        ' Exit must dispose the main form, not merely hide it.
                        Assert.True(main.IsDisposed)
                    End Sub)
    End Sub

    <Fact>
    Public Sub CloseButtonsCloseTheirWindowsOnly()
        Dim ui As New Desktop
        ui.Run(Sub()
                        Dim main As New ImportsRecord
                        main.Show()
                        main.ImportCCFToolStripMenuItem1.PerformClick()
                        main.ExportMARCToolStripMenuItem.PerformClick()

                        main.MdiChildren.OfType(Of importCCFtoMARC)().Single().btnExit.PerformClick()
                        main.MdiChildren.OfType(Of frmExport)().Single().btnExit.PerformClick()
                        ' Each child's btnExit closes only its own window, so both children are
                        ' gone while the main form stays alive.
                        Assert.Empty(main.MdiChildren)
                        Assert.False(main.IsDisposed)
                        main.Close()
                    End Sub)
    End Sub
End Class
