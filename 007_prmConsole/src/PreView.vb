Public Class PreView

    'PrintEdit・PrintFinalEditで作成した印刷データを表示
    Private Sub PreView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPreView.Text = PrintData
        txtPreView.Select(0, 0)
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
