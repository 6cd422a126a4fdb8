''' <summary>
''' Lets the user assign users, or machines when MemberEntryF is 2, to sections shown as a tree.
''' Load reads the SectionInfo rows into a table indexed from 1 and builds the tree from their
''' parent IDs. It then reads every row of the chosen table into a working table and lists the rows
''' with section code 0 as unassigned. Selecting a node lists that section's members, and the join
''' and withdraw buttons move one picked entry between the two lists, changing its section code in
''' memory and marking the row. Only the entry button writes marked rows back, and any failed
''' database call ends the program.
''' </summary>
Public Class frmMember
    ''' <summary>
    ''' Indexed 1 to SectionTreeCnt; ReDim also allocates element 0, which is never filled.
    ''' </summary>
    Private SectionTreeTbl() As ServerData.SectionInfo_STR           '部署情報
    Private SectionTreeCnt As Integer                                '部署レコード数
    ''' <summary>
    ''' 0 means no section has been picked yet, and join does nothing while it is 0.
    ''' </summary>
    Private SelectSectionTblNo As Integer                            '部員登録時に選択されたテーブル番号
    Private SelectSectionName As String                              '部員登録探時に選択された部署名
    Private Rcnt As Integer                                          '取得レコード数
    Private UCnt As Integer                                          'ユーザのレコード数
    ''' <summary>
    ''' Shared loop counter used by Load, AfterSelect and the button handlers; the tree builders
    ''' declare their own local i instead.
    ''' </summary>
    Private i As Integer                                             'カウンタ
    Private j As Integer                                             'カウンタ
    ''' <summary>
    ''' Working copy of every row of TableName, indexed 1 to UCnt; section changes are made here
    ''' first and written to the database by the entry button.
    ''' </summary>
    Private UserInfoWkTbl() As ServerData.UserInfo_STR               'ユーザ情報テーブル
    ''' <summary>
    ''' Parallel to UserInfoWkTbl: True for rows whose SectionCode changed since load or since the
    ''' last save.
    ''' </summary>
    Private UserInfoWkMark() As Boolean                              'データ変更マーク
    Private UserInfoWkCnt As Integer

    Private TableName As String
    Private Where As String

    ''' <summary>
    ''' Display text "UserName(UserRealName)" of the entry picked in lbFree, or empty when none is
    ''' picked; the buttons find the row by comparing this text.
    ''' </summary>
    Private FreeAssignMember As String                              '未指定部員
    Private SectionAssignMember As String                           '該当部員

    Private FreeAssignMemberIndex As Integer                        '未指定部員のIndex
    Private SectionAssignMemberIndex As Integer                     '該当部員のIndex

    '**********************************************************************************
    '　機能：閉じるボタンの処理
    '　入力：
    '　出力：
    '　備考：
    '**********************************************************************************
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
    '**********************************************************************************
    '　機能：フォーム読込み処理
    '　入力：
    '　出力：
    '　備考：
    '**********************************************************************************
    Private Sub frmMember_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' TableName is kept for the save in ButtonEntry_Click, which checks MemberEntryF again to
        ' pick the key column.
        TableName = "UserInfo"
        If MemberEntryF = 2 Then
            Me.Text = "マシン登録"
            lblMember.Text = "所属マシン"
            TableName = "MachineInfo"
        End If

        ' The database is opened and closed around each read phase, and a failed open, count, read
        ' or close stops the program with End.
        If DBOpen(cn1, DBName, DBPath, "501") = False Then
            End
        End If

        'SectionInfoテーブルのレコード数検索
        If RecordCountGet(cn1, cmd1, dr1, DBName, "SectionInfo", "", SectionTreeCnt, "502") = False Then
            End
        End If

        If SectionTreeCnt > 0 Then
            ' Sized to the count so that slots 1 to count can be filled; slot 0 keeps default
            ' values.
            ReDim SectionTreeTbl(SectionTreeCnt)

            Rcnt = 0
            For i = 1 To SectionTreeCnt
                ' Each pass reads one record through dr1, and SectionInfoSet then copies it into
                ' slot i.
                If RecordGet(cn1, cmd1, dr1, DBName, "SectionInfo", "", Rcnt, "503") = False Then
                    End
                End If

                Call SectionInfoSet(i)
            Next
        End If

        If DBClose(cn1, "504") = False Then
            End
        End If
        '部署ツリー作成
        If SectionTreeCnt > 0 Then
            ' The tree is built only from the in-memory table, so it can run after the connection
            ' is closed.
            Call BusyoTreeMake2()
        End If

        SelectSectionTblNo = 0
        SelectSectionName = ""

        FreeAssignMember = ""       'SP15091204
        SectionAssignMember = ""    'SP15091204

        ' -1 marks that no list index is picked, which matches the ListBox value for no selection.
        FreeAssignMemberIndex = -1
        SectionAssignMemberIndex = -1

        '情報クリア
        lbFree.Items.Clear()
        lbMember.Items.Clear()

        If DBOpen(cn1, DBName, DBPath, "511") = False Then
            End
        End If

        If RecordCountGet(cn1, cmd1, dr1, DBName, TableName, "", UCnt, "512") = False Then
            End
        End If

        If UCnt > 0 Then
            ReDim UserInfoWkTbl(UCnt)
            ReDim UserInfoWkMark(UCnt)

            Rcnt = 0
            For i = 1 To UCnt
                If RecordGet(cn1, cmd1, dr1, DBName, TableName, "", Rcnt, "513") = False Then
                    End
                End If

                '情報登録
                Call UserInfoSet(UserInfoWkTbl(i))

                UserInfoWkMark(i) = False

                '無所属リストセット
                If UserInfoWkTbl(i).SectionCode = 0 Then
                    lbFree.Items.Add(UserInfoWkTbl(i).UserName & "(" & UserInfoWkTbl(i).UserRealName & ")")
                End If
            Next
        End If

        If DBClose(cn1, "514") = False Then
            End
        End If

    End Sub
    Private Sub SectionInfoSet(ByVal i As Integer)

        ' Columns are read by position: 0 is the ID, 1 is the name (NULL becomes empty) and 2 is
        ' the parent ID, where a parent of 0 marks a top-level section.
        SectionTreeTbl(i).SectionID = dr1.GetInt32(0)
        If dr1.IsDBNull(1) = False Then
            SectionTreeTbl(i).SectionName = dr1.GetString(1)
        Else
            SectionTreeTbl(i).SectionName = ""
        End If
        SectionTreeTbl(i).ParentSectionID = dr1.GetInt32(2)
        SectionTreeTbl(i).IR = 0
        SectionTreeTbl(i).BR = False
        SectionTreeTbl(i).SR = ""

    End Sub
    Private Sub BusyoTreeMake2()

        Dim Tn2 As TreeNode

        TVSection.Nodes.Clear()

        ' Only sections with parent 0 become roots, and each node's Tag holds its table index. A
        ' section whose parent ID matches no section is never reached, so it does not appear.
        For i As Integer = 1 To SectionTreeCnt

            If SectionTreeTbl(i).ParentSectionID = 0 Then
                Tn2 = New TreeNode(SectionTreeTbl(i).SectionName)
                Tn2.Tag = i

                TVSection.Nodes.Add(Tn2)

                'Ｎｅｓｔ
                CheckNest(i, SectionTreeTbl(i).SectionID, Tn2)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Adds under Tn every section whose ParentSectionID equals SNodeCode and recurses into each
    ''' one. CheckArk is the index of Tn's own section, so a row that names itself as its parent is
    ''' not nested under itself.
    ''' </summary>
    Private Sub CheckNest(ByVal CheckArk As Integer, ByVal SNodeCode As Integer, ByVal Tn As TreeNode)

        Dim Tn2 As TreeNode

        For i As Integer = 1 To SectionTreeCnt

            If i <> CheckArk Then
                If SectionTreeTbl(i).ParentSectionID = SNodeCode Then
                    Tn2 = New TreeNode(SectionTreeTbl(i).SectionName)
                    Tn2.Tag = i

                    Tn.Nodes.Add(Tn2)
                    CheckNest(i, SectionTreeTbl(i).SectionID, Tn2)
                End If
            End If

        Next

    End Sub
    Private Sub UserInfoSet(ByRef UserInfoTbl As ServerData.UserInfo_STR)

        ' Column positions: 0 is the ID, 1 the name, 2 the section code and 3 the real name; NULL
        ' text columns become empty strings.
        UserInfoTbl.UserID = dr1.GetInt32(0)
        '新規のときブランクが入るので、
        If dr1.IsDBNull(1) = False Then
            UserInfoTbl.UserName = dr1.GetString(1)
        Else
            UserInfoTbl.UserName = ""
        End If
        UserInfoTbl.SectionCode = dr1.GetInt32(2)
        '新規のときブランクが入るので、
        If dr1.IsDBNull(3) = False Then
            UserInfoTbl.UserRealName = dr1.GetString(3)
        Else
            UserInfoTbl.UserRealName = ""
        End If
        UserInfoTbl.IR = 0
        UserInfoTbl.BR = False
        UserInfoTbl.SR = ""
    End Sub
    Private Sub TVSection_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVSection.AfterSelect
        Dim Wstr As String
        Dim ContinueF As Boolean                                          '連続処理フラグ
        Dim Pstr As Integer

        If TVSection.SelectedNode.Text = "" Then
            Exit Sub
        End If

        If SectionTreeCnt > 0 Then
            For i = 1 To SectionTreeCnt
                ' The row is found by name rather than by the node's Tag, so when two sections
                ' share a name, the first one in table order is used.
                If TVSection.SelectedNode.Text = SectionTreeTbl(i).SectionName Then
                    SelectSectionName = SectionTreeTbl(i).SectionName
                    SelectSectionTblNo = i

                    'リストからのデーター表示
                    Wstr = SectionTreeTbl(i).SectionName
                    ' Walks up the parents to build a path, e.g. A(ID 1, parent 0), B(ID 2, parent
                    ' 1), C(ID 3, parent 2): selecting C gives "C", then "B->C", then "A->B->C",
                    ' and the walk stops when the parent is 0.
                    Pstr = SectionTreeTbl(i).ParentSectionID
                    Do
                        ContinueF = False
                        If Pstr <> 0 Then
                            For j = 1 To SectionTreeCnt
                                If SectionTreeTbl(j).SectionID = Pstr Then
                                    Wstr = SectionTreeTbl(j).SectionName & "->" & Wstr
                                    Pstr = SectionTreeTbl(j).ParentSectionID
                                    ContinueF = True
                                    Exit For
                                End If
                            Next
                        End If
                    Loop While (ContinueF = True)
                    GBSection.Text = Wstr

                    Exit For
                End If
            Next

            ' Members are matched on SectionCode equal to the selected section's ID, so only
            ' direct members are listed, not members of child sections.
            lbMember.Items.Clear()
            If UCnt > 0 Then
                For i = 1 To UCnt
                    If UserInfoWkTbl(i).SectionCode = SectionTreeTbl(SelectSectionTblNo).SectionID Then
                        lbMember.Items.Add(UserInfoWkTbl(i).UserName & "(" & UserInfoWkTbl(i).UserRealName & ")")
                    End If
                Next
            End If

            ' Pending picks are cleared because the member list has just been rebuilt.
            FreeAssignMember = ""
            SectionAssignMember = ""

            FreeAssignMemberIndex = -1
            SectionAssignMemberIndex = -1
        End If

    End Sub

    Private Sub ButtonJoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonJoin.Click

        If FreeAssignMember = "" Then
            Exit Sub
        End If

        '部署未選択
        If SelectSectionTblNo = 0 Then
            Exit Sub
        End If

        If UCnt > 0 Then
            For i = 1 To UCnt
                ' The row is found by its display text. If two rows share both name and real name,
                ' the first one in table order is changed.
                If UserInfoWkTbl(i).UserName & "(" & UserInfoWkTbl(i).UserRealName & ")" = FreeAssignMember Then
                    '情報更新
                    UserInfoWkTbl(i).SectionCode = SectionTreeTbl(SelectSectionTblNo).SectionID
                    ' The mark makes ButtonEntry_Click write this row; nothing reaches the
                    ' database before then.
                    UserInfoWkMark(i) = True

                    lbFree.Items.Remove(FreeAssignMember)
                    lbMember.Items.Add(FreeAssignMember)

                    FreeAssignMember = ""
                    FreeAssignMemberIndex = -1

                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub ButtonWithDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWithDraw.Click

        ' Withdraw needs no selected section because it only resets the code to 0.
        If SectionAssignMember = "" Then
            Exit Sub
        End If

        If UCnt > 0 Then
            For i = 1 To UCnt
                If UserInfoWkTbl(i).UserName & "(" & UserInfoWkTbl(i).UserRealName & ")" = SectionAssignMember Then
                    '情報更新
                    UserInfoWkTbl(i).SectionCode = 0
                    UserInfoWkMark(i) = True

                    lbMember.Items.Remove(SectionAssignMember)
                    lbFree.Items.Add(SectionAssignMember)

                    SectionAssignMember = ""
                    SectionAssignMemberIndex = -1

                    Exit For
                End If
            Next
        End If
    End Sub

    Private Sub lbFree_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbFree.SelectedIndexChanged
        Dim Tstr As String

        ' SelectedIndex is -1 when nothing is selected, and in that case the previously stored
        ' pick is kept.
        If lbFree.SelectedIndex >= 0 Then
            Tstr = CStr(lbFree.Items(lbFree.SelectedIndex))

            FreeAssignMember = Tstr
            FreeAssignMemberIndex = lbFree.SelectedIndex
        End If
    End Sub

    Private Sub lbMember_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbMember.SelectedIndexChanged
        Dim Tstr As String

        If lbMember.SelectedIndex >= 0 Then
            Tstr = CStr(lbMember.Items(lbMember.SelectedIndex))

            SectionAssignMember = Tstr
            SectionAssignMemberIndex = lbMember.SelectedIndex
        End If
    End Sub

    Private Sub ButtonEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEntry.Click

        ' When the table was empty nothing is opened, but the completion message is still shown.
        If UCnt > 0 Then

            If DBOpen(cn1, DBName, DBPath, "521") = False Then
                End
            End If

            'ユーザ情報変更
            For i = 1 To UCnt
                If UserInfoWkMark(i) = True Then
                    ' The key column follows MemberEntryF as in Load: 2 uses MachineID, any other
                    ' value uses UserID. The ID is kept in UserID for both tables.
                    If MemberEntryF <> 2 Then                   '登録画面からの呼び出し
                        Where = "UserID = " & UserInfoWkTbl(i).UserID.ToString
                    Else
                        Where = "MachineID = " & UserInfoWkTbl(i).UserID.ToString
                    End If
                    ' Only SectionCode is written, and the other columns keep their stored values.
                    Dim Wset As String = "SectionCode = " & UserInfoWkTbl(i).SectionCode.ToString
                    ' The row is counted first and updated only when it still exists, so a row
                    ' that is no longer in the table is skipped without stopping the program.
                    If RecordCountGet(cn1, cmd1, dr1, DBName, TableName, Where, Rcnt, "522") = False Then
                        End
                    End If

                    If Rcnt > 0 Then
                        If RecordUpdate(cn1, cmd1, dr1, DBName, TableName, Where, Wset, "", "523") = False Then
                            End
                        End If
                    End If

                    ' The mark is cleared so that pressing the button again does not rewrite the
                    ' row.
                    UserInfoWkMark(i) = False
                End If
            Next

            If DBClose(cn1, "524") = False Then
                End
            End If
        End If

        MsgBox(Msg16, MsgBoxStyle.OkOnly, Title)
    End Sub

End Class
