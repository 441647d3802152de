Public Class frmExcludeList

    Private Sub frmExcludeList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' One dam tag a line, from the stored colon-separated list with its empty entries dropped.
        tbExcludeList.Lines = My.Settings.ExcludeList.Split(New Char() {":"c}, StringSplitOptions.RemoveEmptyEntries)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Stored in the form of the default list, "TAG::TAG::".
        Dim line As String = ""
        For Each entry As String In tbExcludeList.Lines
            If entry.Length > 0 Then line &= entry & "::"
        Next
        My.Settings.ExcludeList = line
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
