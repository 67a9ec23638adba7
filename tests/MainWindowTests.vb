''' <summary>
''' Checks that the main window, opened with nSprds at 0, starts with cmdPlotTD and cmdRunSIP
''' disabled, and that Data Entry opens frmInput with six tab pages.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub DataEntryOpensFromTheMainWindow()
        nSprds = 0
        Using main As New frmMain
            main.Show()
            Assert.False(main.cmdPlotTD.Enabled)
            Assert.False(main.cmdRunSIP.Enabled)
            Answering(Sub() main.cmdDataEntry.PerformClick(),
                      Expect(Of frmInput)(Sub(f)
                                              Assert.Equal(6, f.tabInput.TabPages.Count)
                                              f.Close()
                                          End Sub))
        End Using
    End Sub
End Class
