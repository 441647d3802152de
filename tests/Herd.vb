<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: the SQL Server stand-in on a free port with a fresh copy of the sample herd, the
''' program's settings reset to their defaults, and a way to answer the program's dialogs.
''' </summary>
Public Class Herd
    Implements IDisposable

    Public ReadOnly ConnString As String
    Private ReadOnly server As Process
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        ParentSiblingMLBCalculation.My.MySettings.Default.Reset()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Directory.CreateDirectory(folder)
        Dim args() As String = {Path.Combine(root, "stubs", "SqlServerStandIn", "bin", "Debug", "net10.0", "SqlServerStandIn.dll"), port.ToString(),
            Path.Combine(folder, "herd.db"), Path.Combine(root, "src", "Schema.sql"), Path.Combine(root, "stubs", "SampleHerd.sql")}
        Dim info As New ProcessStartInfo("dotnet", """" & String.Join(""" """, args) & """")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        server = Process.Start(info)
        If server.StandardOutput.ReadLine() Is Nothing Then Throw New InvalidOperationException("The SQL Server stand-in did not start.")
        ConnString = "Server=127.0.0.1," & port & ";Database=Herd;User Id=sa;Password=sa"
    End Sub

    ''' <summary>
    ''' Shows the real main window handed this herd's connection and a BGC, as the start does.
    ''' </summary>
    Public Function Show(Optional ByVal bgc As String = "AUSWAG") As frmCalcMLB
        Dim main As New frmCalcMLB
        main.ConnString = ConnString
        main.BGC = bgc
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>
    ''' Reads one field of the animal with this tag.
    ''' </summary>
    Public Function Field(ByVal name As String, ByVal tag As String) As Object
        Using con As New SqlConnection(ConnString), cmd As New SqlCommand("select [" & name & "] from Animal_Animals where AnimalTag = @Tag", con)
            cmd.Parameters.AddWithValue("@Tag", tag)
            con.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Clicks Process and returns the report shown in the results dialog, which it closes.
    ''' </summary>
    Public Shared Function ProcessAndReadReport(ByVal main As frmCalcMLB) As String
        Dim report As String = Nothing
        Answer(Of frmResults)(Sub() main.btnProcess.PerformClick(),
                              Sub(results)
                                  report = results.tbResults.Text
                                  results.btnClose.PerformClick()
                              End Sub)
        Return report
    End Function

    ''' <summary>
    ''' Runs act; while it waits on a dialog, the first open form of type T other than the main
    ''' window is handed to answer. A dialog still open after 30 seconds is closed unanswered.
    ''' </summary>
    Public Shared Sub Answer(Of T As Form)(ByVal act As Action, ByVal answer As Action(Of T))
        Dim timer As New Timer With {.Interval = 100}
        Dim ticks As Integer = 0
        AddHandler timer.Tick, Sub()
                                   ticks += 1
                                   For Each open As Form In Application.OpenForms
                                       If TypeOf open IsNot frmCalcMLB AndAlso (TypeOf open Is T OrElse ticks > 300) Then
                                           timer.Stop()
                                           If ticks > 300 Then open.Close() Else answer(DirectCast(open, T))
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        act()
        timer.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        server.WaitForExit()
        SqlConnection.ClearAllPools()
        Directory.Delete(folder, True)
    End Sub
End Class
