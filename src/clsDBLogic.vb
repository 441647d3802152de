' Reads and updates animal records in a SQL Server database through ADO.NET, returning dams,
' females and offspring as DataTables keyed by animal GUID, or single values such as a dam's GUID,
' a dam's tag or the newest trait value. Each method opens its own connection from
' My.Settings.ConnectionStr, runs one command and closes and disposes the connection and command
' in Finally. No connection or other state is shared between calls, so they can be made in any
' order. Two overloads write a value into a caller-named column of one dam's row. On the caught
' exception types a message box is shown and the method returns whatever it had built so far.
Imports System.Data.SqlClient


Public Class clsDBLogic

#Region "Public Functions used by frmMain"

    Public Function DT_Dams() As DataTable

        'This will return a datatable that will contain dams with Animal Guid stored as GUIDs

        Dim dtDams As New DataTable
        dtDams.Columns.Add("DamTag")
        dtDams.Columns.Add("DamGUID", GetType(Guid))

        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        ' The self-join pairs each animal a with its dam d, so only animals recorded as some
        ' animal's dam appear. DISTINCT collapses a dam with three offspring into one row.
        Dim strCriteria As String = "select distinct d.AnimalTag, d.AnimalGUID from Animal_Animals a inner join Animal_Animals d on a.DamGUID = d.AnimalGUID"

        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)

        Try
            Poolcon.Open()
            Dim drSelect As SqlDataReader = cmdSelect.ExecuteReader

            While drSelect.Read = True
                Dim DamData(1) As Object
                DamData(0) = drSelect.Item(0).ToString
                DamData(1) = New Guid(drSelect.Item(1).ToString)
                ' A null tag arrives as "" through DBNull.ToString and is dropped here, so the
                ' table can hold fewer rows than the reader returned. DamData(0) is an Object, so
                ' Length is resolved late-bound.
                If DamData(0).length > 0 Then
                    dtDams.Rows.Add(DamData)
                End If
            End While

        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try

        ' If a caught exception ends the loop early, the rows added before it are still returned.
        Return dtDams

    End Function

    Public Function DT_Females() As DataTable

        'This will return a datatable that will contain females with Animal Guid stored as GUIDs

        Dim dtFemales As New DataTable
        dtFemales.Columns.Add("DamTag")
        dtFemales.Columns.Add("DamGUID", GetType(Guid))

        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        ' DateOfBirth is selected only because SQL Server requires ORDER BY columns to appear in a
        ' SELECT DISTINCT list. It is never copied into the table. Rows come newest-born first,
        ' with ties ordered by tag.
        Dim strCriteria As String = "Select distinct a.AnimalTag, a.AnimalGUID, a.DateofBirth " & _
                                    "from Animal_Animals a inner join Setup_Sex s " & _
                                    "on a.SexCode = s.SexCode " & _
                                    "where s.TypeNumber = 2 or s.TypeNumber = 3 " & _
                                    "order by a.DateOfBirth DESC, a.AnimalTag"
        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)

        Try
            Poolcon.Open()

            Dim drSelect As SqlDataReader = cmdSelect.ExecuteReader

            While drSelect.Read = True
                Dim FemaleData(1) As Object
                FemaleData(0) = drSelect.Item(0).ToString
                ' The reader's value is stored as it stands, not re-parsed from text as in
                ' DT_Dams, and must fit the Guid-typed column.
                FemaleData(1) = drSelect.Item(1)
                If FemaleData(0).length > 0 Then
                    dtFemales.Rows.Add(FemaleData)
                End If
            End While

        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try

        Return dtFemales

    End Function

    Public Function GetAnimalsDamTag(ByVal AnimalGUID As Guid) As String

        Dim strAnimalTag As String = ""
        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        Dim strCriteria As String = "Select d.AnimalTag from Animal_Animals a inner join Animal_Animals d on a.DamGUID = d.AnimalGUID " & _
                                    "where a.AnimalGUID = '" & AnimalGUID.ToString & "'"
        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)

        Try
            Poolcon.Open()
            Try
                ' With no matching row ExecuteScalar gives Nothing. A null dam tag gives DBNull,
                ' whose conversion to String throws. The empty inner Catch swallows that, so the
                ' initial "" is returned.
                strAnimalTag = cmdSelect.ExecuteScalar
            Catch ex As Exception
            End Try
        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try

        Return strAnimalTag

    End Function

    Public Function GetAnimalsDam(ByVal AnimalGUID As Guid) As Guid

        Dim DamGUID As Guid = Guid.Empty
        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        Dim strCriteria As String = "Select DamGUID from Animal_Animals " & _
                                    "where AnimalGUID = '" & AnimalGUID.ToString & "'"
        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)

        Try
            Poolcon.Open()
            Try
                ' No row makes ExecuteScalar return Nothing, and ToString then throws. A null
                ' DamGUID gives "", which New Guid rejects. Both errors are swallowed, so
                ' Guid.Empty is returned for an unknown animal or one without a dam.
                DamGUID = New Guid(cmdSelect.ExecuteScalar.ToString)
            Catch ex As Exception
            End Try
        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try

        Return DamGUID

    End Function

    Public Function DT_Siblings(ByVal DamGuid As Guid) As DataTable

        Dim dtSiblings As New DataTable
        dtSiblings.Columns.Add("SiblingGUID")

        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        ' Every animal whose dam is DamGuid is returned, oldest first. The column is untyped, so
        ' it holds GUID text. DateOfBirth is selected only to satisfy the DISTINCT and ORDER BY
        ' rule.
        Dim strCriteria As String = "Select DISTINCT AnimalGUID, DateOfBirth from Animal_Animals where DamGUID ='" & DamGuid.ToString & "' order by DateOfBirth"

        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)

        Try
            Poolcon.Open()

            Dim drSelect As SqlDataReader = cmdSelect.ExecuteReader

            While drSelect.Read = True
                Dim SiblingData(0) As Object
                Try
                    SiblingData(0) = drSelect.Item(0).ToString
                    ' The per-row Try means a row that fails to convert or add is skipped and
                    ' reading continues.
                    dtSiblings.Rows.Add(SiblingData)
                Catch ex As Exception
                End Try
            End While

        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try

        Return dtSiblings

    End Function

    Public Function DT_Prog(ByVal DamGUID As Guid) As DataTable

        Dim dtProg As New DataTable
        dtProg.Columns.Add("ProgenyGUID")

        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        ' Same query and loop as DT_Siblings. Only the table's column name differs.
        Dim strCriteria As String = "Select DISTINCT AnimalGUID, DateOfBirth from Animal_Animals where DamGUID ='" & DamGUID.ToString & "' order by DateOfBirth"

        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)

        Try
            Poolcon.Open()

            Dim drSelect As SqlDataReader = cmdSelect.ExecuteReader

            While drSelect.Read = True
                Dim ProgenyData(0) As Object
                Try
                    ProgenyData(0) = drSelect.Item(0).ToString
                    dtProg.Rows.Add(ProgenyData)
                Catch ex As Exception
                End Try
            End While

        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try

        Return dtProg

    End Function

    Public Function GetAnimalsMLBTraitValue(ByVal AnimalGUID As Guid, ByVal TraitCode As String) As String

        Dim MlbValue As String = ""
        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        ' Because the join is inner, putting TraitCode and BGC in its ON clause filters traits
        ' just as a WHERE would. TOP 1 with TraitDate DESC keeps the most recent value. For
        ' example, values dated earlier and later yield only the later one.
        Dim strCriteria As String = "select top 1 TraitValue from Animal_Traits inner join Setup_TraitCodes " & _
                                     "on Animal_Traits.TraitCodeGUID = Setup_TraitCodes.TraitCodeGUID and TraitCode = @TraitCode " & _
                                     "and BGC = @BGC " & _
                                     "where AnimalGUID = '" & AnimalGUID.ToString & "' order by TraitDate DESC"
        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)
        ' If(x, "") swaps Nothing for an empty string so each parameter always carries a value. An
        ' empty code then matches only trait codes stored as ''.
        cmdSelect.Parameters.AddWithValue("@TraitCode", If(TraitCode, ""))
        cmdSelect.Parameters.AddWithValue("@BGC", If(My.Settings.BGC, ""))

        Try
            Poolcon.Open()

            ' If the animal has no matching trait, ExecuteScalar gives Nothing and that is
            ' returned. A null TraitValue leaves the empty string.
            Dim TraitValue As Object = cmdSelect.ExecuteScalar
            If Not IsDBNull(TraitValue) Then MlbValue = TraitValue

        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try

        Return MlbValue

    End Function

    ''' <summary>
    ''' This overload is picked when the caller passes a number, and it returns no value. An
    ''' argument of 2.5 is written as the quoted literal '2.5', which SQL Server converts to the
    ''' target column's type.
    ''' </summary>
    Public Function UpdateDamsMLBcode(ByVal DamGUID As Guid, ByVal UpdatedMLBCode As Double, ByVal MatchField As String)


        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        ' The column name is bracket-quoted with any ] doubled, so MatchField stays one
        ' identifier. The Double is turned into text with the invariant culture, so 1.5 is
        ' written as '1.5' on any machine.
        Dim strCriteria As String = "Update Animal_Animals set [" & If(MatchField, "").Replace("]", "]]") & "] = '" & UpdatedMLBCode.ToString(Globalization.CultureInfo.InvariantCulture) & "' where AnimalGUID ='" & DamGUID.ToString & "'"
        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)

        Try
            Poolcon.Open()
            ' When no row has this AnimalGUID, nothing is changed and no error is raised.
            cmdSelect.ExecuteNonQuery()
        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try

    End Function

    ''' <summary>
    ''' This overload is picked for a String argument. The value travels as a parameter instead of
    ''' being pasted into the SQL text, so quotes inside it need no escaping.
    ''' </summary>
    Public Sub UpdateDamsMLBcode(ByVal DamGUID As Guid, ByVal UpdatedMLBCode As String, ByVal MatchField As String)


        Dim Poolcon As New SqlConnection(My.Settings.ConnectionStr)
        Dim strCriteria As String = "Update Animal_Animals set [" & If(MatchField, "").Replace("]", "]]") & "] = @MLBCode where AnimalGUID ='" & DamGUID.ToString & "'"
        Dim cmdSelect As SqlCommand = New SqlCommand(strCriteria, Poolcon)
        ' A Nothing code is stored as an empty string rather than NULL.
        cmdSelect.Parameters.AddWithValue("@MLBCode", If(UpdatedMLBCode, ""))

        Try
            Poolcon.Open()
            ' As with the numeric overload, a GUID that matches no row updates nothing and raises
            ' no error.
            cmdSelect.ExecuteNonQuery()
        Catch ex1 As OleDb.OleDbException
            MsgBox(ex1.Message)
        Catch ex2 As InvalidOperationException
            MsgBox(ex2.Message)
        Finally
            Poolcon.Close()
            cmdSelect.Dispose()
            cmdSelect = Nothing
            Poolcon.Dispose()
            Poolcon = Nothing
        End Try


    End Sub

#End Region


End Class
