''' <summary>
''' Fills the grid DGV with the first two columns of the ProcessInfo table when the form loads. It
''' opens the database, gets the row count from RecordCountGet, calls RecordGet once per counted row
''' and closes again; the button only closes the form.
''' </summary>
Public Class frmProcessList

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    'ProcessInfoのプロセス名とプログラム名
    Private Sub frmProcessList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer = 0
        Dim cnt As Integer
        ' Any failing database step ends the program with End.
        If DBOpen(cn1, ServerData.DBName, ServerData.DBPath, "1011") = False Then
            End
        End If
        If RecordCountGet(cn1, cmd1, dr1, ServerData.DBName, "ProcessInfo", "", cnt, "1012") = False Then
            End
        End If
        For j As Integer = 1 To cnt
            If RecordGet(cn1, cmd1, dr1, ServerData.DBName, "ProcessInfo", "", i, "1013") = False Then
                End
            End If
            ' Null columns are shown as empty text instead of being read with GetString.
            DGV.Rows.Add(If(dr1.IsDBNull(0), "", dr1.GetString(0)), If(dr1.IsDBNull(1), "", dr1.GetString(1)))
        Next
        If DBClose(cn1, "1014") = False Then
            End
        End If
    End Sub
End Class
