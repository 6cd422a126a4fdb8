''' <summary>
''' Form that shows either the registered users or the registered machines in the grid DGV,
''' depending on ConsoleData.ListSw at load time. On load it opens the database, counts the records
''' in the chosen table, and reads them one by one into grid rows. For each record it looks up a
''' section name in SectionInfo through the integer in the record's third field. Any failed database
''' call stops the whole program with End, and Button1 closes the form.
''' </summary>
Public Class frmList
    ''' <summary>
    ''' Set on load to "UserInfo" or "MachineInfo" and used as the table for both the count and the
    ''' record reads.
    ''' </summary>
    Dim TBName As String                         'テーブル名

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        '     *** 終了ボタンが押されると閉じる ***
        Me.Close()
    End Sub

    Private Sub frmList_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim i, j, ID, cnt As Integer
        Dim i2, cnt2 As Integer
        Dim TBName2 As String
        '        *** 初期設定 ***
        If ConsoleData.ListSw = True Then
            Me.Text = "登録ユーザ一覧"
            TBName = "UserInfo"
        Else
            Me.Text = "登録マシン一覧"
            TBName = "MachineInfo"
        End If
        '        *** データベースのオープン ***
        If DBOpen(cn1, ServerData.DBName, ServerData.DBPath, "1001") = False Then
            End
        End If
        '        *** レコード数の取得 ***
        If RecordCountGet(cn1, cmd1, dr1, ServerData.DBName, TBName, "", cnt, "1002") = False Then
            End
        End If

        If cnt > 0 Then
            With DGV
                i = 0
                .RowCount = 1

                For j = 1 To cnt
                    '                *** 情報の読込み ***
                    If RecordGet(cn1, cmd1, dr1, ServerData.DBName, TBName, "", i, "1003") = False Then
                        End
                    End If
                    '                *** 行の追加 ***
                    .Rows.Add()
                    ' Record field 1 goes to column 0 and field 3 goes to column 2; column 1
                    ' receives the section name resolved below.
                    .Item(0, j - 1).Value = dr1.GetString(1)
                    .Item(2, j - 1).Value = dr1.GetString(3)
                    TBName2 = ""
                    ' An ID of 0 means no section lookup, so column 1 stays empty; for example, ID
                    ' 5 queries SectionInfo with the condition "SectionID = 5".
                    ID = dr1.GetInt32(2)
                    If ID <> 0 Then
                        If RecordCountGet(cn1, cmd2, dr2, ServerData.DBName, "SectionInfo", "SectionID = " & ID.ToString, cnt2, "1005") = False Then
                            End
                        End If
                        If cnt2 > 0 Then
                            i2 = 0
                            If RecordGet(cn1, cmd2, dr2, ServerData.DBName, "SectionInfo", "SectionID = " & ID.ToString, i2, "1006") = False Then
                                End
                            End If
                            ' Only the first matching SectionInfo record is read, and its field 1
                            ' becomes the section name.
                            TBName2 = dr2.GetString(1)
                        End If
                    End If
                    .Item(1, j - 1).Value = TBName2
                Next j
            End With
        End If
        '    *** データベースのクローズ ***
        If DBClose(cn1, "1004") = False Then
            End
        End If
    End Sub

End Class
