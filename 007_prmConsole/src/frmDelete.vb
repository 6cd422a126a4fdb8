''' <summary>
''' Lets the user purge old access records. On load, the year and month spinners show the current
''' month. Delete asks for confirmation and, on Yes, removes every AccessInfo row dated before day 1
''' of the chosen month, then closes the form.
''' </summary>
Public Class frmDelete

    Private Sub frmDelete_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        nudYear.Value = Now.Year
        nudMonth.Value = Now.Month
    End Sub

    '指定年月の１日より前のデータを削除
    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        If MsgBox(Msg10, MsgBoxStyle.YesNo, Title) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' A failed open or close ends the whole program with End rather than returning to the
        ' form.
        If DBOpen(cn1, DBName, DBPath, "731") = False Then
            End
        End If
        cmd1 = New OleDb.OleDbCommand("DELETE FROM AccessInfo WHERE dbDateTime < ?", cn1)
        ' The cutoff is midnight on day 1. Choosing 2026 and 12 deletes a row at 2026-11-30 23:59
        ' but keeps one at 2026-12-01 00:00. AddWithValue turns the date into yyyy-MM-dd HH:mm:ss
        ' text.
        cmd1.Parameters.AddWithValue("dbDateTime", New Date(nudYear.Value, nudMonth.Value, 1))
        cmd1.ExecuteNonQuery()
        If DBClose(cn1, "732") = False Then
            End
        End If
        Me.Close()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
