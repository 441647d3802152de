''' <summary>
''' Shows the caller's report, put in Results before the form loads, in tbResults until Close is
''' clicked.
''' </summary>
Public Class frmResults
    Public Results As String

    Private Sub frmResults_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbResults.Text = Results
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
