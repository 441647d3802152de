''' <summary>
''' Builds marbling codes from trait scores and stores them. For each dam it joins her progeny's
''' scores into one code, adding a prefix and a separator, and stores that code with the average
''' score; for each female it does the same with her siblings' scores. On load the settings are
''' copied from My.Settings into the controls, and they are written back before every run. The
''' calculations then read the text boxes directly, but they take the progeny limit from
''' My.Settings. btnProcess runs the progeny pass and then the sibling pass, collects a report in
''' ResultsStr, shows it in frmResults and closes the form. ConnString must be set before the form
''' loads, or the form closes at once.
''' </summary>
Public Class frmCalcMLB
    ''' <summary>
    ''' The caller must set this before Show; when it is Nothing or empty, Load closes the form.
    ''' </summary>
    Public ConnString As String
    Public BGC As String
    Dim clsLogic As New clsDBLogic
    ''' <summary>
    ''' Report text built up by both calculation passes and handed to frmResults; btnProcess resets
    ''' it at the start of each run.
    ''' </summary>
    Dim ResultsStr As String = ""
    ''' <summary>
    ''' Dam tags read from My.Settings.ExcludeList, with empty entries removed.
    ''' </summary>
    Dim ExcludeList() As String
    ''' <summary>
    ''' Set to True only after a run has finished and its results dialog has closed.
    ''' </summary>
    Dim ranImport As Boolean = False
    Dim cancelationPending As Boolean = False

    Private Sub frmCalcMLB_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmCalcMLB_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The connection string is copied into My.Settings before anything else runs, so
        ' everything that reads that setting uses the string the caller passed in.
        If Not IsNothing(ConnString) AndAlso ConnString.Length > 0 Then
            My.Settings.ConnectionStr = ConnString
            ' Set before LoadSettings, so tbBGC shows the BGC given at start and SaveSettings
            ' keeps it.
            My.Settings.BGC = BGC
            LoadSettings()
            InitExcludeList()


            ' Setting Checked to False raises CheckedChanged only when it was True, so the group
            ' box is also disabled directly and the options always start locked.
            cbEnableChanging.Checked = False
            GroupBox1.Enabled = False
        Else
            MsgBox("Connection not initialised, shutting down")
            Me.Close()
        End If


    End Sub
    ''' <summary>
    ''' Copies each stored setting into the control that edits it; SaveSettings reverses this field
    ''' by field, so the two must be changed together.
    ''' </summary>
    Private Sub LoadSettings()
        cbCalcProgeny.Checked = My.Settings.EnableCalcProgeny
        cbCalcSibling.Checked = My.Settings.EnableCalcSibling
        cmbSiblingMatchField.Text = My.Settings.SiblingMatchField

        tbCodePrefix.Text = My.Settings.CodePrefix
        tbValueSep.Text = My.Settings.ValueSeperator
        tbMLBTraitCode.Text = My.Settings.MLBTrait

        tbProgenyStoreField.Text = My.Settings.ProgenyStoreField
        tbSiblingStoreField.Text = My.Settings.SiblingStoreField

        maxProgeny.Value = My.Settings.ProgenyLimit
        tbBGC.Text = My.Settings.BGC
    End Sub
    Private Sub SaveSettings()
        My.Settings.EnableCalcProgeny = cbCalcProgeny.Checked
        My.Settings.EnableCalcSibling = cbCalcSibling.Checked
        My.Settings.SiblingMatchField = cmbSiblingMatchField.Text

        My.Settings.CodePrefix = tbCodePrefix.Text
        My.Settings.ValueSeperator = tbValueSep.Text
        My.Settings.MLBTrait = tbMLBTraitCode.Text

        My.Settings.ProgenyStoreField = tbProgenyStoreField.Text
        My.Settings.SiblingStoreField = tbSiblingStoreField.Text

        ' The calculations read ProgenyLimit from My.Settings rather than from maxProgeny, so the
        ' spinner's value takes effect only through this save.
        My.Settings.ProgenyLimit = maxProgeny.Value
        My.Settings.BGC = tbBGC.Text


        My.Settings.Save()
    End Sub
    Private Sub EnableConfigurationOptions()
        GroupBox1.Enabled = True
    End Sub
    Private Sub DisableConfigurationOptions()
        GroupBox1.Enabled = False
    End Sub
    Private Sub InitExcludeList()
        Dim line As String = My.Settings.ExcludeList

        ' Empty entries from doubled or trailing colons are dropped. For example, "A::B:" splits
        ' into "A", "", "B" and "" and gives the two-item array {"A","B"}.
        Dim splitList() As String = line.Split(":")
        Dim ListCount As Integer = 0
        For Each entry As String In splitList
            If entry.Length > 0 Then ListCount += 1
        Next

        ' A count of zero makes ReDim create an empty array, so the exclude check then simply
        ' finds no match.
        ReDim ExcludeList(ListCount - 1)
        ListCount = 0
        For Each entry As String In splitList
            If entry.Length > 0 Then
                ExcludeList(ListCount) = entry
                ListCount += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' The only check is that the settings save without an exception; a failure stops the run
    ''' before any database update.
    ''' </summary>
    Private Function ConfigurationOptionsValidate() As Boolean

        Dim Validate As Boolean = True
        Try
            SaveSettings()
        Catch ex As Exception
            MsgBox("Failed to save application settings")
            Validate = False
        End Try
        Return Validate

    End Function

    ''' <summary>
    ''' The match is exact and case-sensitive on the tag; any exception while scanning counts as not
    ''' excluded.
    ''' </summary>
    Private Function DamIsInExcludeList(ByVal DamTag As String) As Boolean


        Try
            For Each ExcludeAnimal As String In ExcludeList
                If ExcludeAnimal = DamTag Then Return True

            Next
            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click
        Dim CurrentCursor As Cursor = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        Try

            btnCancel.Enabled = True
            ResultsStr = ""

            'Validate config options
            lblCurrentActivity.Text = "Validating Configuration Options"

            ' The overall bar has three steps: validation, the progeny pass and the sibling pass.
            pbOverall.Maximum = 3
            pbOverall.Value = 0

            ' DoEvents lets the label and the bars repaint, and lets clicks such as Cancel be
            ' handled, while this handler is still running.
            System.Windows.Forms.Application.DoEvents()

            If ConfigurationOptionsValidate() Then


                lblCurrentActivity.Text = "Preparing to Calculate Progeny Scores"
                pbOverall.Value = 1
                System.Windows.Forms.Application.DoEvents()

                ' Each pass runs only when its checkbox is ticked, but the stage label and the
                ' overall bar still move forward for a skipped pass.
                If cbCalcProgeny.Checked Then CalculateProgenyMLBCodes()

                ResultsStr += vbCrLf & vbCrLf

                lblCurrentActivity.Text = "Preparing to Calculate Sibling Scores"
                pbOverall.Value = 2
                System.Windows.Forms.Application.DoEvents()

                If cbCalcSibling.Checked Then CalculateSiblingMLBCodes()

                lblCurrentActivity.Text = "Cleaning Up"
                pbOverall.Value = 3
                System.Windows.Forms.Application.DoEvents()
                pbCurrent.Value = 0
                pbOverall.Value = 0
                Cursor.Current = CurrentCursor

                Dim ResultsScreen As New frmResults
                ResultsScreen.Results = ResultsStr
                ' The results dialog is modal, so the form closes only after the user dismisses
                ' the report; if validation fails, the form stays open.
                ResultsScreen.ShowDialog()
                ranImport = True
                Me.Close()
            End If
        Catch ex As Exception
            ' An exception from either pass ends the run; any database updates already made stay
            ' in place, and the Finally block resets the bars and the cursor.
            MsgBox(ex.Message)
            lblCurrentActivity.Text = "Finished with errors"

        Finally
            pbCurrent.Value = 0
            pbOverall.Value = 0
            Cursor.Current = CurrentCursor

        End Try

    End Sub

    Private Sub cbEnableChanging_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEnableChanging.CheckedChanged
        If cbEnableChanging.Checked Then
            EnableConfigurationOptions()
        Else
            DisableConfigurationOptions()
        End If
    End Sub

    Private Sub btnExcludeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcludeList.Click

        Dim NewForm As New frmExcludeList
        NewForm.ShowDialog()
        ' ExcludeList is read again from My.Settings once the modal editor closes, so the next run
        ' uses whatever is stored there then.
        InitExcludeList()
    End Sub

    Private Sub CalculateProgenyMLBCodes()
        'All Dams
        'For each dam, calculate new marbling code and new average
        Dim dtDams As DataTable
        Dim CurrentDam As Integer = 0

        ' Each row of DT_Dams must provide the columns DamTag and DamGUID.
        dtDams = clsLogic.DT_Dams


        CurrentDam = 0
        Dim amount As Integer = dtDams.Rows.Count
        pbCurrent.Maximum = amount
        For Each dr As DataRow In dtDams.Rows
            Dim sDamTag As String = dr("DamTag")
            Dim DamGUID As Guid = dr("DamGUID")
            Dim total As Double = 0
            Dim scoreCount As Integer = 0
            lblCurrentActivity.Text = "Updating Dam - " + sDamTag

            'Loop through all progeny
            Dim creatingCode As String
            ' The code starts as the prefix alone; the length check further down uses that to tell
            ' whether any score was added.
            creatingCode = tbCodePrefix.Text

            Dim ProgenyTable As DataTable
            ProgenyTable = clsLogic.DT_Prog(DamGUID)

            If Not DamIsInExcludeList(sDamTag) Then
                ' A dam is skipped when her progeny count reaches the limit, not only when it
                ' exceeds it; with a limit of 20, a dam with 20 progeny gets no code.
                If ProgenyTable.Rows.Count >= My.Settings.ProgenyLimit Then
                    ResultsStr &= "Skipped Progeny Marbling Code of Dam " & sDamTag & "  due to amount of Progeny; it is recommended you add this Dam to the exclude list. " & vbCrLf
                Else
                    ' A score counts only when it is non-empty and numeric. A non-numeric score is
                    ' noted in the report and the loop carries on with the other progeny, and an
                    ' error on a row is swallowed so that row adds nothing.
                    For Each drprogeny As DataRow In ProgenyTable.Rows
                        Try
                            Dim currentScore As String
                            currentScore = clsLogic.GetAnimalsMLBTraitValue(New Guid(drprogeny("ProgenyGUID").ToString), tbMLBTraitCode.Text)
                            If Not currentScore Is Nothing AndAlso currentScore.Length > 0 Then

                                Try
                                    If IsNumeric(currentScore) Then
                                        creatingCode &= currentScore & tbValueSep.Text
                                        total += CType(currentScore, Double)
                                        scoreCount += 1
                                    Else
                                        ResultsStr &= "Skipped Progeny Marbling Code of Dam " & sDamTag & "  because one of the progeny MB scores was not a number " & vbCrLf

                                    End If
                                Catch cx As Exception
                                    ResultsStr &= "Skipped Progeny Marbling Code of Dam " & sDamTag & "  because one of the progeny MB scores was not a number " & vbCrLf

                                End Try
                            End If
                        Catch exdr As Exception

                        End Try

                    Next
                End If
            End If

            ' A code longer than the prefix means at least one numeric score was added, so
            ' scoreCount is at least 1 and the average below cannot divide by zero. For excluded
            ' or over-limit dams the code is still just the prefix, so nothing is written.
            If creatingCode.Length > tbCodePrefix.Text.Length Then

                ' Example: prefix "MB", separator "," and scores 5, 6 and 6 give "MB5,6,6," before
                ' the trailing separator is trimmed; the stored average is 17/3 rounded to "5.67".
                If creatingCode.EndsWith(tbValueSep.Text) Then creatingCode = creatingCode.Substring(0, creatingCode.Length - tbValueSep.Text.Length)
                clsLogic.UpdateDamsMLBcode(DamGUID, creatingCode, tbProgenyStoreField.Text)
                'Write the average MLB score to the database
                clsLogic.UpdateDamsMLBcode(DamGUID, Math.Round(total / scoreCount, 2).ToString(Globalization.CultureInfo.InvariantCulture), "ProgenyMLBAvg")
                ResultsStr &= "Updated Progeny Marbling Code of Dam " & sDamTag & "  to  " & creatingCode & vbCrLf
            End If

            CurrentDam += 1
            If CurrentDam <= amount Then
                pbCurrent.Value = CurrentDam
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

    End Sub

    Private Sub CalculateSiblingMLBCodes()
        Dim dtFemales As DataTable
        Dim CurrentAnimal As Integer = 0

        ' DT_Females rows are read through the same DamTag and DamGUID columns, but here they
        ' identify the female herself.
        dtFemales = clsLogic.DT_Females
        CurrentAnimal = 0
        Dim amount As Integer = dtFemales.Rows.Count
        pbCurrent.Maximum = amount
        For Each dr As DataRow In dtFemales.Rows
            Dim DamGUID As Guid
            Dim sAnimalTag As String
            Dim AnimalGUID As Guid

            sAnimalTag = dr("DamTag")
            AnimalGUID = dr("DamGUID")

            lblCurrentActivity.Text = "Updating Animal - " + sAnimalTag

            'Loop through all siblings
            Dim total As Double = 0
            Dim scoreCount As Integer = 0

            Dim creatingCode As String
            creatingCode = tbCodePrefix.Text
            DamGUID = clsLogic.GetAnimalsDam(AnimalGUID)

            ' A female whose GetAnimalsDam result is Guid.Empty gets nothing; otherwise the
            ' exclude check uses her dam's tag, not her own.
            If DamGUID <> Guid.Empty Then
                Dim DamTag As String = clsLogic.GetAnimalsDamTag(AnimalGUID)


                If Not DamIsInExcludeList(DamTag) Then
                    Dim SiblingsTable As DataTable
                    SiblingsTable = clsLogic.DT_Siblings(DamGUID)

                    If SiblingsTable.Rows.Count >= My.Settings.ProgenyLimit Then
                        ResultsStr &= "Skipped Sibling Marbling Code of animal " & sAnimalTag & "  due to amount of Siblings (Dam:" & DamTag & "); it is recommended you add this Dam to the exclude list. " & vbCrLf
                    Else

                        For Each dr_Sib As DataRow In SiblingsTable.Rows
                            Try
                                ' The row whose first column equals the female's own GUID text is
                                ' skipped, so her own score does not go into her sibling code.
                                If Not dr_Sib(0) = AnimalGUID.ToString Then
                                    Dim currentScore As String

                                    currentScore = clsLogic.GetAnimalsMLBTraitValue(New Guid(dr_Sib("SiblingGUID").ToString), tbMLBTraitCode.Text)

                                    If Not currentScore Is Nothing AndAlso currentScore.Length > 0 Then
                                        Try
                                            If IsNumeric(currentScore) Then
                                                creatingCode &= currentScore & tbValueSep.Text
                                                total += CType(currentScore, Double)
                                                scoreCount += 1

                                            Else
                                                ResultsStr &= "Skipped Sibling Marbling Code of Dam " & sAnimalTag & "  because one of the progeny MB scores was not a number " & vbCrLf

                                            End If

                                        Catch cx As Exception
                                            ResultsStr &= "Skipped Sibling Marbling Code of Dam " & sAnimalTag & "  because one of the progeny MB scores was not a number " & vbCrLf
                                        End Try
                                    End If
                                End If
                            Catch exdr As Exception

                            End Try
                        Next
                    End If
                End If

                ' This follows the same rules as the progeny pass: a write happens only when a
                ' numeric score was added, so scoreCount is non-zero. The code and its average are
                ' stored on the female herself, not on her dam.
                If creatingCode.Length > tbCodePrefix.Text.Length Then

                    If creatingCode.EndsWith(tbValueSep.Text) Then creatingCode = creatingCode.Substring(0, creatingCode.Length - tbValueSep.Text.Length)
                    clsLogic.UpdateDamsMLBcode(AnimalGUID, creatingCode, tbSiblingStoreField.Text)
                    clsLogic.UpdateDamsMLBcode(AnimalGUID, Math.Round(total / scoreCount, 2).ToString(Globalization.CultureInfo.InvariantCulture), "SiblingMLBAvg")
                    ResultsStr &= "Updated Sibling Marbling Code of Animal  " & sAnimalTag & " to " & creatingCode & vbCrLf
                End If
            End If
            ' This moves the current bar forward once per female, including skipped ones, and
            ' DoEvents keeps the form repainting during the loop.
            CurrentAnimal += 1
            If CurrentAnimal <= amount Then
                pbCurrent.Value = CurrentAnimal
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Sets the pending flag and disables the button until the next run, because btnProcess
        ' enables it again.
        cancelationPending = True
        btnCancel.Enabled = False
    End Sub
End Class
