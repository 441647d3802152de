Public Class MainWindowTests

    <Fact>
    Public Sub StartShowsSavedOptionsAndGivenBgcWithOptionsLocked()
        Using herd As New Herd
            ' The options are saved before the window is shown, so the test checks what the window
            ' reads at start.
            ParentSiblingMLBCalculation.My.MySettings.Default.CodePrefix = "ML:"
            ParentSiblingMLBCalculation.My.MySettings.Default.BGC = "SAVED"
            ParentSiblingMLBCalculation.My.MySettings.Default.Save()
            ' The BGC handed in, as the start does with the second command-line argument, must win
            ' over the saved "SAVED".
            Dim main As frmCalcMLB = herd.Show("GIVEN")
            Assert.Equal("ML:", main.tbCodePrefix.Text)
            Assert.Equal("GIVEN", main.tbBGC.Text)
            Assert.False(main.cbEnableChanging.Checked)
            Assert.False(main.GroupBox1.Enabled)
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutConnectionSaysSoAndCloses()
        ' No ConnString is set, so no Herd is needed.
        Dim main As New frmCalcMLB
        Dim answered As Boolean = False
        ' Answer(Of Form) accepts whatever form opens other than the main window.
        Herd.Answer(Of Form)(Sub() main.Show(),
                             Sub(box)
                                 answered = True
                                 box.Close()
                             End Sub)
        ' Pumps pending messages so that the window's closing is handled before IsDisposed is
        ' checked.
        Application.DoEvents()
        Assert.True(answered)
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub EnableConfigurationChangesUnlocksAndLocksOptions()
        Using herd As New Herd
            Dim main As frmCalcMLB = herd.Show()
            main.cbEnableChanging.Checked = True
            Assert.True(main.GroupBox1.Enabled)
            main.cbEnableChanging.Checked = False
            Assert.False(main.GroupBox1.Enabled)
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ExcludeListDialogStoresEditedListAndProcessSkipsItsDams()
        Using herd As New Herd
            Dim main As frmCalcMLB = herd.Show()
            main.cbEnableChanging.Checked = True
            Dim shown() As String = Nothing
            Herd.Answer(Of frmExcludeList)(Sub() main.btnExcludeList.PerformClick(),
                                           Sub(dialog)
                                               shown = dialog.tbExcludeList.Lines
                                               ' OK drops the empty middle line, so three lines
                                               ' give "RED 101::RED 102::".
                                               dialog.tbExcludeList.Lines = {"RED 101", "", "RED 102"}
                                               dialog.btnOK.PerformClick()
                                           End Sub)
            ' Herd reset the settings, so "MG - DAM" comes from the default list.
            Assert.Contains("MG - DAM", shown)
            Assert.Equal("RED 101::RED 102::", ParentSiblingMLBCalculation.My.MySettings.Default.ExcludeList)

            ' Cancel leaves the stored list as it is.
            Herd.Answer(Of frmExcludeList)(Sub() main.btnExcludeList.PerformClick(),
                                           Sub(dialog)
                                               dialog.tbExcludeList.Lines = {"MG - DAM"}
                                               dialog.btnCancel.PerformClick()
                                           End Sub)
            Assert.Equal("RED 101::RED 102::", ParentSiblingMLBCalculation.My.MySettings.Default.ExcludeList)

            ' With the saved list, RED 101 is now skipped and keeps null, while "MG - DAM", no
            ' longer listed, gets "MB-3-5".
            Herd.ProcessAndReadReport(main)
            Assert.Equal(DBNull.Value, herd.Field("ProgenyMLBScores", "RED 101"))
            Assert.Equal("MB-3-5", herd.Field("ProgenyMLBScores", "MG - DAM"))
        End Using
    End Sub
End Class
