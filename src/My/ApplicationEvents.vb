Namespace My

    ' The start: the first command-line argument is the connection string, the second the BGC.
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If e.CommandLine.Count > 0 Then My.Forms.frmCalcMLB.ConnString = e.CommandLine(0)
            If e.CommandLine.Count > 1 Then My.Forms.frmCalcMLB.BGC = e.CommandLine(1)
        End Sub

    End Class

End Namespace
