Public Class ProcessTests

    <Fact>
    Public Sub ProgenyCodesAndAveragesAreStoredForDams()
        Using herd As New Herd
            Dim main As frmCalcMLB = herd.Show()
            ' With a limit of 4, a dam with exactly four progeny gets no code, as RED 102 shows
            ' below.
            main.maxProgeny.Value = 4
            Dim report As String = Herd.ProcessAndReadReport(main)
            ' RED 101: 5 and 7 under AUSWAG (not the later 2 under another BGC); "n/a" left out.
            Assert.Equal("MB-5-7", herd.Field("ProgenyMLBScores", "RED 101"))
            ' 6.0 is the mean of 5 and 7.
            Assert.Equal(6.0, herd.Field("ProgenyMLBAvg", "RED 101"))
            ' The report carries this line even though a code was stored; the message has two
            ' spaces after the tag.
            Assert.Contains("Skipped Progeny Marbling Code of Dam RED 101  because one of the progeny MB scores was not a number", report)
            ' RED 102 has exactly the threshold of 4 progeny; MG - DAM is on the exclude list.
            Assert.Equal(DBNull.Value, herd.Field("ProgenyMLBScores", "RED 102"))
            Assert.Contains("Skipped Progeny Marbling Code of Dam RED 102  due to amount of Progeny", report)
            Assert.Equal(DBNull.Value, herd.Field("ProgenyMLBScores", "MG - DAM"))
        End Using
    End Sub

    <Fact>
    Public Sub SiblingCodesLeaveTheFemaleHerselfOut()
        ' The culture is kept so that it can be restored below.
        Dim culture As Globalization.CultureInfo = Globalization.CultureInfo.CurrentCulture
        Using herd As New Herd
            ' On a machine that writes decimals with a comma, averages are still stored as numbers.
            Globalization.CultureInfo.CurrentCulture = New Globalization.CultureInfo("de-DE")
            ' The Finally restores the culture even if Process throws, so later tests run under
            ' the machine's own culture.
            Try
                Herd.ProcessAndReadReport(herd.Show())
            Finally
                Globalization.CultureInfo.CurrentCulture = culture
            End Try
            Assert.Equal("MB-7", herd.Field("SiblingMLBScores", "RED 1901"))
            Assert.Equal(7.0, herd.Field("SiblingMLBAvg", "RED 1901"))
            ' Averages are compared as numbers; a value written with a de-DE comma would not equal
            ' 7.67.
            Assert.Equal(7.67, herd.Field("SiblingMLBAvg", "RED 1902"))
            Assert.Equal("MB-4-6-8", herd.Field("SiblingMLBScores", "RED 2102"))
            ' A female with no dam, and one whose dam is excluded, get none.
            Assert.Equal(DBNull.Value, herd.Field("SiblingMLBScores", "RED 101"))
            Assert.Equal(DBNull.Value, herd.Field("SiblingMLBScores", "MG 2001"))
        End Using
    End Sub

    <Fact>
    Public Sub ReportIsShownThenMainWindowCloses()
        Using herd As New Herd
            Dim main As frmCalcMLB = herd.Show()
            ' With sibling codes off, the report has no sibling lines and RED 1901 stays null.
            main.cbCalcSibling.Checked = False
            Dim report As String = Herd.ProcessAndReadReport(main)
            Assert.Contains("Updated Progeny Marbling Code of Dam RED 101  to  MB-5-7", report)
            Assert.DoesNotContain("Sibling", report)
            Assert.Equal(DBNull.Value, herd.Field("SiblingMLBScores", "RED 1901"))
            ' The main window closes once the results dialog is closed.
            Assert.True(main.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsAreSavedOnProcessAndShownAtNextStart()
        Using herd As New Herd
            Dim main As frmCalcMLB = herd.Show()
            main.cbEnableChanging.Checked = True
            main.tbCodePrefix.Text = "ML:"
            Herd.ProcessAndReadReport(main)
            ' The prefix "ML:" replaces the default "MB-", so scores 5 and 7 give "ML:5-7".
            Assert.Equal("ML:5-7", herd.Field("ProgenyMLBScores", "RED 101"))
            ' Reload reads the stored settings back, so the next window shows what Process saved
            ' and not the in-memory value.
            ParentSiblingMLBCalculation.My.MySettings.Default.Reload()
            Dim again As frmCalcMLB = herd.Show()
            Assert.Equal("ML:", again.tbCodePrefix.Text)
            again.Close()
        End Using
    End Sub

    <Fact>
    Public Sub StoreFieldThatIsNotThereStopsWithAnError()
        Using herd As New Herd
            Dim main As frmCalcMLB = herd.Show()
            main.tbProgenyStoreField.Text = "NoSuchField"
            Dim answered As Boolean = False
            Herd.Answer(Of Form)(Sub() main.btnProcess.PerformClick(),
                                 Sub(box)
                                     ' Only a dialog other than frmResults counts, so this passes
                                     ' only if an error box opens.
                                     answered = TypeOf box IsNot frmResults
                                     box.Close()
                                 End Sub)
            Assert.True(answered)
            ' After the error the window stays open and its status label reports the failure.
            Assert.Equal("Finished with errors", main.lblCurrentActivity.Text)
            Assert.False(main.IsDisposed)
            main.Close()
        End Using
    End Sub
End Class
