Public Class frmBusyo
    Private SectionTbl() As ServerData.SectionInfo_STR   '部署ツリー用
    Private SectionCnt As Integer

    Private Sub frmBusyo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BusyoTreeMake()
    End Sub

    ''' <summary>
    ''' Draws the SectionInfo tree as frmMember does: sections with ParentSectionID 0 at the top,
    ''' each node's Tag holding its SectionID.
    ''' </summary>
    Private Sub BusyoTreeMake()
        Dim Rcnt As Integer = 0
        If DBOpen(cn1, DBName, DBPath, "701") = False Then
            End
        End If
        If RecordCountGet(cn1, cmd1, dr1, DBName, "SectionInfo", "", SectionCnt, "702") = False Then
            End
        End If
        ReDim SectionTbl(SectionCnt)
        For i As Integer = 1 To SectionCnt
            If RecordGet(cn1, cmd1, dr1, DBName, "SectionInfo", "", Rcnt, "703") = False Then
                End
            End If
            SectionTbl(i).SectionID = dr1.GetInt32(0)
            SectionTbl(i).SectionName = If(dr1.IsDBNull(1), "", dr1.GetString(1))
            SectionTbl(i).ParentSectionID = dr1.GetInt32(2)
        Next
        If DBClose(cn1, "704") = False Then
            End
        End If
        TVSection.Nodes.Clear()
        CheckNest(0, TVSection.Nodes)
    End Sub

    Private Sub CheckNest(ByVal ParentID As Integer, ByVal Nodes As TreeNodeCollection)
        For i As Integer = 1 To SectionCnt
            If SectionTbl(i).ParentSectionID = ParentID And SectionTbl(i).SectionID <> ParentID Then
                Dim Tn As TreeNode = Nodes.Add(SectionTbl(i).SectionName)
                Tn.Tag = SectionTbl(i).SectionID
                CheckNest(SectionTbl(i).SectionID, Tn.Nodes)
            End If
        Next
    End Sub

    '部署追加（選択した部署の下、選択がなければ最上位）
    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        Dim Count As Integer
        If txtName.Text = "" Then
            MsgBox(Msg15, MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        If DBOpen(cn1, DBName, DBPath, "711") = False Then
            End
        End If
        cmd1 = New OleDb.OleDbCommand("SELECT COUNT(*) FROM SectionInfo WHERE SectionName = ?", cn1)
        cmd1.Parameters.AddWithValue("SectionName", txtName.Text)
        Count = cmd1.ExecuteScalar()
        If Count = 0 Then
            cmd1 = New OleDb.OleDbCommand("INSERT INTO SectionInfo (SectionName, ParentSectionID, IR, BR, SR) VALUES (?, ?, 0, FALSE, NULL)", cn1)
            cmd1.Parameters.AddWithValue("SectionName", txtName.Text)
            cmd1.Parameters.AddWithValue("ParentSectionID", If(TVSection.SelectedNode Is Nothing, 0, TVSection.SelectedNode.Tag))
            cmd1.ExecuteNonQuery()
        End If
        If DBClose(cn1, "712") = False Then
            End
        End If
        If Count > 0 Then
            MsgBox(Msg14, MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        txtName.Text = ""
        BusyoTreeMake()
    End Sub

    '部署削除（下位部署のない部署のみ。所属ユーザ・マシンは無所属に戻す）
    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        If TVSection.SelectedNode Is Nothing OrElse TVSection.SelectedNode.Nodes.Count > 0 Then
            Exit Sub
        End If
        If MsgBox(Msg10, MsgBoxStyle.YesNo, Title) = MsgBoxResult.No Then
            Exit Sub
        End If
        If DBOpen(cn1, DBName, DBPath, "721") = False Then
            End
        End If
        For Each SqlText As String In {"DELETE FROM SectionInfo WHERE SectionID = ?", "UPDATE UserInfo SET SectionCode = 0 WHERE SectionCode = ?", "UPDATE MachineInfo SET SectionCode = 0 WHERE SectionCode = ?"}
            cmd1 = New OleDb.OleDbCommand(SqlText, cn1)
            cmd1.Parameters.AddWithValue("SectionID", TVSection.SelectedNode.Tag)
            cmd1.ExecuteNonQuery()
        Next
        If DBClose(cn1, "722") = False Then
            End
        End If
        BusyoTreeMake()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
