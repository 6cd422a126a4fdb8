''' <summary>
''' Edits the shared warning count. Load shows the current WarningCount, and Set accepts only an
''' integer of 1 or more; for example, 0 or abc brings up Msg11 and keeps the form open.
''' </summary>
Public Class frmWno

    Private Sub frmWno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtCount.Text = WarningCount.ToString
    End Sub

    Private Sub ButtonSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSet.Click
        Dim Count As Integer
        If Not Integer.TryParse(txtCount.Text, Count) OrElse Count < 1 Then
            MsgBox(Msg11, MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        SetReg(RegConsoleKey, RegWarningCount, Count.ToString)
        ' Updating the in-memory WarningCount as well as the registry lets the running console use
        ' the new value without rereading the registry.
        WarningCount = Count
        MsgBox(Msg13, MsgBoxStyle.OkOnly, Title)
        Me.Close()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
