' Lets the operator assign machines as a single machine, the machines of one section, or the
' machines of a section and every section below it. On load the section rows are read into
' SectionTreeTbl and shown as a tree. btnPick fills a work table and the list box with machines,
' and the tree and list selections are kept as display strings in ConsoleData. ButtonOK then
' rebuilds either the MachineInfo/MSectionInfo tables or their OP counterparts, chosen by the
' shared OPFlag, and records the choice as kind 1, 2 or 3. Any failed database step ends the whole
' application with End.
Option Explicit On

Public Class frmMachineAssign

    ''' <summary>
    ''' Number of section rows read at load. SectionTreeTbl uses indices 1 to this count, and 0
    ''' leaves the tree empty and disables the section radio buttons.
    ''' </summary>
    Private SectionTreeCnt As Integer                               'SectionTreeTblの配列数（部署数）
    ''' <summary>
    ''' Section rows in database read order, 1-based with slot 0 left unused. The tree nodes, the
    ''' name lookups and the descendant search in ButtonOK all index into it.
    ''' </summary>
    Private SectionTreeTbl() As ServerData.SectionInfo_STR          '部署ツリー用テーブル
    ''' <summary>
    ''' Machine count from the last btnPick query. ButtonOK searches only entries 1 to this count of
    ''' the work table, so it has to match the last fill.
    ''' </summary>
    Private MachineLBCnt As Integer                                 'LBMachine.Itemsの配列数（マシン数）

    '################################################################
    'コマンドボタン(Return)処理                                     #
    '################################################################
    Private Sub ButtonReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReturn.Click

        ' Closing here leaves the MachineInfo and section tables untouched; only ButtonOK rebuilds
        ' them.
        Me.Close()

    End Sub

    '################################################################
    'フォームロード                                                 #
    '################################################################
    Private Sub frmMachineAssign_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both selections start empty each time the form opens, so ButtonOK does nothing in a mode
        ' until the user picks in the tree or the list.
        ConsoleData.SectionAssign = ""
        ConsoleData.MemberAssign = ""

        Dim i As Integer                                            'ループカウンタ

        SectionTreeCnt = 0                                          'SectionTreeTblの配列数（部署数）
        MachineLBCnt = 0                                            'LBMachine.Itemsの配列数（マシン数）

        ' A failure calls End, which stops the whole application, not just this form. Each call
        ' site passes its own code string, from "201" to "234".
        If Not DBOpen(cn1, DBName, DBPath, "201") Then
            End
        End If

        If Not RecordCountGet(cn1, cmd1, dr1, DBName, "SectionInfo", "", SectionTreeCnt, "202") Then
            End
        End If

        If SectionTreeCnt > 0 Then

            ' ReDim to the count gives indices 0 to SectionTreeCnt, so 5 sections give 6 slots.
            ' The loop fills slots 1 to 5, and slot 0 is never used.
            ReDim SectionTreeTbl(SectionTreeCnt)                    'SectionTreeTblの配列数を再定義

            Dim GetCnt As Integer                                   '読み込みレコードカウンタ

            ' GetCnt starts at 0 and is handed to each RecordGet call as its read counter.
            ' SectionInfoSet then copies from dr1, so it has to run right after each RecordGet and
            ' before the next one.
            GetCnt = 0

            For i = 1 To SectionTreeCnt

                If Not RecordGet(cn1, cmd1, dr1, DBName, "SectionInfo", "", GetCnt, "203") Then
                    End
                End If

                Call SectionInfoSet(i)                              'テーブルにデータをセット

            Next

        End If

        ' The connection is closed before the tree is built, because BusyoTreeMake2 works only
        ' from SectionTreeTbl.
        If Not DBClose(cn1, "204") Then
            End
        End If

        If SectionTreeCnt > 0 Then
            Call BusyoTreeMake2()                                   '部署ツリーを作成する
        Else                                                        'ない場合
            ' With no sections, the three section-based options are disabled, which leaves only
            ' machine selection.
            RBSectionEach.Enabled = False                           '各ラジオボタンをグレーにする
            RBSectionAll.Enabled = False
            RBPickSection.Enabled = False
        End If

    End Sub

    '################################################################
    '部署ツリー作成                                                 #
    '################################################################
    Private Sub BusyoTreeMake2()

        ' Builds the tree from the table. Each section with ParentSectionID 0 becomes a root, and
        ' CheckNest hangs its descendants below it in table order. Each node's Tag holds the table
        ' index of its row.
        Dim i As Integer
        Dim Tn As TreeNode

        TVSection.Nodes.Clear()

        For i = 1 To SectionTreeCnt

            ' A row whose nonzero parent ID matches no section is neither a root nor anyone's
            ' child, so it never appears in the tree.
            If SectionTreeTbl(i).ParentSectionID = 0 Then           '最上位の部署
                Tn = New TreeNode(SectionTreeTbl(i).SectionName)
                Tn.Tag = i
                TVSection.Nodes.Add(Tn)
                Call CheckNest(i, SectionTreeTbl(i).SectionID, Tn)  '下位の部署を追加する
            End If

        Next

    End Sub

    '################################################################
    '下位部署の追加                                                 #
    '################################################################
    Private Sub CheckNest(ByVal CheckArk As Integer, ByVal SNodeCode As Integer, ByVal Tn As TreeNode)

        ' Scans the whole table for rows whose ParentSectionID equals SNodeCode and adds each one
        ' as a child of Tn. It then recurses with that row's own SectionID, so the tree is built
        ' depth first. CheckArk skips the row whose children are being sought, so a section that
        ' names itself as parent is not added under itself. Each level rescans all rows.
        Dim i As Integer
        Dim ChildNode As TreeNode

        For i = 1 To SectionTreeCnt

            If i <> CheckArk AndAlso SectionTreeTbl(i).ParentSectionID = SNodeCode Then
                ChildNode = New TreeNode(SectionTreeTbl(i).SectionName)
                ChildNode.Tag = i
                Tn.Nodes.Add(ChildNode)
                Call CheckNest(i, SectionTreeTbl(i).SectionID, ChildNode)
            End If

        Next

    End Sub

    '################################################################
    '部署テーブルにデータをセット                                   #
    '################################################################
    Private Sub SectionInfoSet(ByVal i As Integer)

        ' Copies the current dr1 row into slot i. Column 0 is the section ID, column 1 the name
        ' (null becomes an empty string) and column 2 the parent ID. IR, BR and SR are reset.
        ' Columns 0 and 2 are read with GetInt32 without a null check.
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

    '################################################################
    'マシン抽出ボタン（一覧にセット）                               #
    '################################################################
    Private Sub btnPick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPick.Click

        Dim Cnt As Integer                                          'レコードループカウンタ
        Dim GetCnt As Integer                                       '読み込みレコードカウンタ
        Dim WKSC As String

        ' With the pick-section option, a section must first be chosen in the tree, and the filter
        ' uses its ID: ID 12 gives "SectionCode = 12". Any other option passes an empty filter
        ' string to the count and read calls.
        If RBPickSection.Checked = True Then                        '指定部署から抽出
            If ConsoleData.SectionAssign <> "" Then
                WKSC = "SectionCode = " & ConsoleData.SelectSectionID.ToString
            Else
                MsgBox(Msg5, , Title)
                Exit Sub
            End If
        Else
            WKSC = ""
        End If

        ' The list is cleared before the query, so it stays empty when the count is 0.
        LBMachine.Items.Clear()

        If Not DBOpen(cn1, DBName, DBPath, "211") Then
            End
        End If

        ' MachineLBCnt is overwritten here, and the work table below is resized to it, which drops
        ' the previous pick.
        If Not RecordCountGet(cn1, cmd1, dr1, DBName, "MachineInfo", WKSC, MachineLBCnt, "212") Then
            End
        End If

        If MachineLBCnt > 0 Then

            ' OPFlag decides which work table is filled. ButtonOK reads the table that matches the
            ' flag at that time, so if the flag changes between the pick and OK, it searches the
            ' other table.
            If OPFlag = False Then
                ReDim MachineInfoTblWork(MachineLBCnt)              'MachineInfoTbl作業用テーブルの配列数を再定義（マシン数+1)
            Else
                ReDim OPMachineInfoTblWork(MachineLBCnt)            'OPMachineInfoTbl作業用テーブルの配列数を再定義（マシン数+1)
            End If

            GetCnt = 0

            For Cnt = 1 To MachineLBCnt

                If Not RecordGet(cn1, cmd1, dr1, DBName, "MachineInfo", WKSC, GetCnt, "213") Then
                    End
                End If

                ' MachineInfoSet reads the row that RecordGet has just made current in dr1, so
                ' this call has to follow it directly.
                Call MachineInfoSet(Cnt, OPFlag)                    'テーブルにデータをセット

            Next

        End If

        If Not DBClose(cn1, "214") Then
            End
        End If

        If MachineLBCnt > 0 Then
            Dim Wkmac As String
            Dim WKOPmac As String
            For Cnt = 1 To MachineLBCnt
                If OPFlag = False Then
                    ' The display text is MachineName(MachineRealName): name PC01 with real name
                    ' HOST01 gives "PC01(HOST01)". ButtonOK rebuilds this same string to find the
                    ' row, so the format has to stay the same in both places.
                    Wkmac = MachineInfoTblWork(Cnt).MachineName & "(" & MachineInfoTblWork(Cnt).MachineRealName & ")"
                    LBMachine.Items.Add(Wkmac)
                Else
                    WKOPmac = OPMachineInfoTblWork(Cnt).MachineName & "(" & OPMachineInfoTblWork(Cnt).MachineRealName & ")"
                    LBMachine.Items.Add(WKOPmac)
                End If
            Next
        End If

        ' The list was rebuilt, so the shown machine and MemberAssign are reset.
        Label2.Text = "指定マシン："
        ConsoleData.MemberAssign = ""

    End Sub

    '################################################################
    '作業用テーブルにデータをセット                                 #
    '################################################################
    Private Sub MachineInfoSet(ByVal i As Integer, ByVal OPFlag As Boolean)

        ' Column layout: 0 machine ID, 1 name, 2 section code, 3 real name. The two nullable text
        ' columns become empty strings. The OPFlag parameter chooses which of the two work tables
        ' receives the row.
        If OPFlag = False Then                                      'ログ表示状態の場合(MachineInfoTblWork)
            MachineInfoTblWork(i).MachineID = dr1.GetInt32(0)
            If dr1.IsDBNull(1) = False Then
                MachineInfoTblWork(i).MachineName = dr1.GetString(1)
            Else
                MachineInfoTblWork(i).MachineName = ""
            End If
            MachineInfoTblWork(i).SectionCode = dr1.GetInt32(2)
            If dr1.IsDBNull(3) = False Then
                MachineInfoTblWork(i).MachineRealName = dr1.GetString(3)
            Else
                MachineInfoTblWork(i).MachineRealName = ""
            End If
            MachineInfoTblWork(i).IR = 0
            MachineInfoTblWork(i).BR = False
            MachineInfoTblWork(i).SR = ""
        Else                                                        'ログ非表示状態の場合(OPMachineInfoTblWork)
            OPMachineInfoTblWork(i).MachineID = dr1.GetInt32(0)
            If dr1.IsDBNull(1) = False Then
                OPMachineInfoTblWork(i).MachineName = dr1.GetString(1)
            Else
                OPMachineInfoTblWork(i).MachineName = ""
            End If
            OPMachineInfoTblWork(i).SectionCode = dr1.GetInt32(2)
            If dr1.IsDBNull(3) = False Then
                OPMachineInfoTblWork(i).MachineRealName = dr1.GetString(3)
            Else
                OPMachineInfoTblWork(i).MachineRealName = ""
            End If
            OPMachineInfoTblWork(i).IR = 0
            OPMachineInfoTblWork(i).BR = False
            OPMachineInfoTblWork(i).SR = ""
        End If

    End Sub

    '################################################################
    '部署ツリー選択                                                 #
    '################################################################
    Private Sub TVSection_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVSection.AfterSelect

        Dim i As Integer

        ' A node whose section name is empty is ignored, so such a section cannot be chosen.
        If TVSection.SelectedNode.Text = "" Then                    'ノードの選択を外した場合は戻る
            Exit Sub
        End If

        If SectionTreeCnt > 0 Then

            For i = 1 To SectionTreeCnt

                ' The row is found by comparing names rather than through the node's Tag. When two
                ' sections share a name, the first one in table order is taken, whichever node was
                ' clicked.
                If TVSection.SelectedNode.Text = SectionTreeTbl(i).SectionName Then
                    lblSection.Text = "指定部署：" & SectionTreeTbl(i).SectionName

                    ' SectionAssign holds the name that ButtonOK looks up again, and
                    ' SelectSectionID holds the ID that btnPick filters on.
                    ConsoleData.SectionAssign = SectionTreeTbl(i).SectionName
                    ConsoleData.SelectSection = SectionTreeTbl(i).SectionName
                    ConsoleData.SelectSectionID = SectionTreeTbl(i).SectionID

                    Exit For
                End If

            Next

        End If

    End Sub

    '################################################################
    'マシンリストボックス選択                                       #
    '################################################################
    Private Sub LBmachine_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBMachine.SelectedIndexChanged

        ' A negative index means nothing is selected, and MemberAssign is then left unchanged.
        If LBMachine.SelectedIndex >= 0 Then

            ' The stored value is the display string, which ButtonOK matches against rebuilt
            ' MachineName(MachineRealName) strings.
            ConsoleData.MemberAssign = LBMachine.SelectedItem
            Label2.Text = "指定マシン：" & LBMachine.SelectedItem

        End If

    End Sub

    '################################################################
    'OKボタン押下                                                   #
    '################################################################
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        Dim i As Integer                                            'ループカウンタ（一般用）
        Dim j As Integer                                            'ループカウンタ（一般用）
        Dim wSql As String                                          'SQL文
        Dim ExistFlag As Boolean                                    '追加部署の配下の部署が追加済みかどうか
        Dim RecCntWk As Integer

        ' Only the first checked option is handled, and with none checked the form just closes.
        ' Each branch returns without closing the form when its selection is empty.
        If RBMachine.Checked = True Then                            'マシン指定を選んだ場合

            'マシンのテーブルを作る　作成後終了

            If ConsoleData.MemberAssign = "" Then                   'マシンを選択していない場合
                Exit Sub                                            'スルーする
            End If

            If MachineLBCnt > 0 Then                                'マシン数が1以上の場合

                ' Finds the work-table row whose rebuilt display string equals MemberAssign; if
                ' two machines give the same string, the first wins. MachineInfowk is assigned
                ' only on a match.
                For i = 1 To MachineLBCnt

                    If OPFlag = False Then                          'ログ表示状態の場合

                        If MachineInfoTblWork(i).MachineName & "(" & MachineInfoTblWork(i).MachineRealName & ")" = ConsoleData.MemberAssign Then
                            MachineInfowk = MachineInfoTblWork(i)
                            Exit For
                        Else
                            Continue For                            'マシンが一致していなければ次のループへ
                        End If

                    Else                                            'ログ非表示状態の場合

                        If OPMachineInfoTblWork(i).MachineName & "(" & OPMachineInfoTblWork(i).MachineRealName & ")" = ConsoleData.MemberAssign Then

                            MachineInfowk = OPMachineInfoTblWork(i)
                            Exit For

                        End If

                    End If

                Next

            End If

            ' Kind 1 means a single machine. The final table is reduced to that one row at index
            ' 1, and the section count is set to 1 without rebuilding the section table.
            If OPFlag = False Then                                  'ログ表示状態の場合
                MachineAssignKind = 1
                MachineInfoCnt = 1                                  'MachineInfoTblの配列数を1にする
                ReDim MachineInfoTbl(1)                             'MachineInfoTblの配列数を再定義する（空に近い状態で）
                MachineInfoTbl(1) = MachineInfowk                   '配列1に上記で見つかったマシンデータを注入
                MSectionInfoCnt = 1                                 'MSectionInfotblの配列数を1にする
            Else                                                    'ログ非表示状態の場合
                OPMachineAssignKind = 1
                OPMachineInfoCnt = 1                                'OPMachineInfoTblの配列数を1にする
                ReDim OPMachineInfoTbl(1)                           'OPMachineInfoTblの配列数を再定義する
                OPMachineInfoTbl(1) = MachineInfowk                 '配列1に上記で見つかったマシンデータを注入
                OPMSectionInfoCnt = 1                               'OPMSectionInfotblの配列数（追加部署数）を1にする
            End If

        ElseIf RBSectionEach.Checked = True Then                    '部署（個別）指定を選んだ場合

            If ConsoleData.SectionAssign = "" Then                  '部署を選択していない場合
                Exit Sub                                            'スルーする
            End If

            ' Looks the section up again by name, so a duplicate name resolves to the first row,
            ' as in the tree selection.
            For i = 1 To SectionTreeCnt

                If SectionTreeTbl(i).SectionName = ConsoleData.SectionAssign Then
                    SectionInfoWk = SectionTreeTbl(i)
                    Exit For
                End If

            Next

            ' In this mode the section table holds only the chosen section.
            If OPFlag = False Then                                  'ログ表示状態の場合
                MSectionInfoCnt = 1                                 'MSectionInfotblの配列数を1にする
                ReDim MSectionInfotbl(1)                            'MSectionInfotblの配列数を再定義する
                MSectionInfotbl(1) = SectionInfoWk
            Else                                                    'ログ非表示状態の場合
                OPMSectionInfoCnt = 1                               'OPMSectionInfotblの配列数を1にする
                ReDim OPMSectionInfoTbl(1)                          'OPMSectionInfotblの配列数を再定義する
                OPMSectionInfoTbl(1) = SectionInfoWk
            End If

            ' Only machines whose SectionCode equals this one ID are loaded, for example
            ' "SectionCode = 7"; subsections are not included in this mode.
            wSql = "SectionCode = " & SectionInfoWk.SectionID.ToString()

            If Not DBOpen(cn1, DBName, DBPath, "221") Then
                End
            End If

            If Not RecordCountGet(cn1, cmd1, dr1, DBName, "MachineInfo", wSql, RecCntWk, "222") Then
                End
            End If

            If RecCntWk > 0 Then

                If OPFlag = False Then
                    ' The final table is sized to the count and filled from index 1.
                    ' MachineInfoCnt is reset to 0 and handed to RecordGet as its read counter,
                    ' the way GetCnt is at load.
                    ReDim MachineInfoTbl(RecCntWk)                      'MachineInfoTbl作業用テーブルの配列数を再定義（マシン数+1)
                    MachineInfoCnt = 0                                  '読み込みレコードカウンタをリセット
                    For i = 1 To RecCntWk
                        If Not RecordGet(cn1, cmd1, dr1, DBName, "MachineInfo", wSql, MachineInfoCnt, "223") Then
                            End
                        End If
                        Call Me.MachineInfoSet2(i, OPFlag)              'MachineInfoTblにデータセット
                    Next
                Else
                    ReDim OPMachineInfoTbl(RecCntWk)                    'MachineInfoTbl作業用テーブルの配列数を再定義（マシン数+1)
                    OPMachineInfoCnt = 0
                    For i = 1 To RecCntWk
                        If Not RecordGet(cn1, cmd1, dr1, DBName, "MachineInfo", wSql, OPMachineInfoCnt, "223") Then
                            End
                        End If
                        Call Me.MachineInfoSet2(i, OPFlag)              'OPMachineInfoTblにデータセット
                    Next

                End If

            ElseIf OPFlag = False Then
                ' With no matching machines the count becomes 0 and the table array is left as it
                ' was.
                MachineInfoCnt = 0
            Else
                OPMachineInfoCnt = 0
            End If

            If Not DBClose(cn1, "224") Then
                End
            End If

            If OPFlag = False Then
                ' Kind 2 marks a single-section assignment.
                MachineAssignKind = 2
            Else
                OPMachineAssignKind = 2
            End If

        ElseIf RBSectionAll.Checked = True Then                     '部署（下部全体）指定を選んだ場合

            If ConsoleData.SectionAssign = "" Then                  '部署を選択していない場合
                Exit Sub                                            'スルーする
            End If

            For i = 1 To SectionTreeCnt

                If SectionTreeTbl(i).SectionName = ConsoleData.SectionAssign Then
                    SectionInfoWk = SectionTreeTbl(i)
                    Exit For
                End If

            Next

            If OPFlag = False Then                                  'ログ表示状態の場合
                MSectionInfoCnt = 1                                 'MSectionInfotblの配列数を1にする
                ReDim MSectionInfotbl(1)                            'MSectionInfotblの配列数を再定義する
                MSectionInfotbl(1) = SectionInfoWk
            Else                                                    'ログ非表示状態の場合
                OPMSectionInfoCnt = 1                               'OPMSectionInfotblの配列数を1にする
                ReDim OPMSectionInfoTbl(1)                          'OPMSectionInfotblの配列数を再定義する
                OPMSectionInfoTbl(1) = SectionInfoWk
            End If

            ' Grows the section table to the chosen section plus all its descendants. Each pass
            ' adds every row not yet in the table whose parent is, and the loop repeats until a
            ' pass adds nothing. Example: chosen A (ID 10), B (ID 20, parent 10), C (ID 30, parent
            ' 20), with C before B in the table. Pass 1 adds B, pass 2 adds C, and pass 3 adds
            ' nothing and stops. Rows added earlier in a pass are already visible to later rows of
            ' that pass.
            Do

                ExistFlag = False                                   '存在しないでセット

                For i = 1 To SectionTreeCnt

                    If OPFlag = False Then                          'ログ表示状態の場合

                        For j = 1 To MSectionInfoCnt

                            If BusyoExist(i, OPFlag) = False Then
                                ' BusyoExist skips a row already in the table, so each section is
                                ' added once and the table never exceeds SectionTreeCnt rows. Rows
                                ' with parent 0 are never added as descendants.
                                If SectionTreeTbl(i).ParentSectionID <> 0 AndAlso SectionTreeTbl(i).ParentSectionID = MSectionInfotbl(j).SectionID Then
                                    MSectionInfoCnt = MSectionInfoCnt + 1                                           '上位部署を持っているならインクリメントしてテーブルに追加
                                    ReDim Preserve MSectionInfotbl(MSectionInfoCnt)
                                    MSectionInfotbl(MSectionInfoCnt) = SectionTreeTbl(i)
                                    ExistFlag = True
                                    ' Exit For ends the j scan once the row is added, so it is not
                                    ' matched against further parents.
                                    Exit For
                                End If
                            End If

                        Next

                    Else

                        For j = 1 To OPMSectionInfoCnt

                            If BusyoExist(i, OPFlag) = False Then
                                If SectionTreeTbl(i).ParentSectionID <> 0 AndAlso SectionTreeTbl(i).ParentSectionID = OPMSectionInfoTbl(j).SectionID Then
                                    OPMSectionInfoCnt = OPMSectionInfoCnt + 1                                           '上位部署を持っているならインクリメントしてテーブル追加
                                    ReDim Preserve OPMSectionInfoTbl(OPMSectionInfoCnt)
                                    OPMSectionInfoTbl(OPMSectionInfoCnt) = SectionTreeTbl(i)
                                    ExistFlag = True
                                    Exit For
                                End If
                            End If

                        Next

                    End If

                Next

            Loop While ExistFlag = True

            ' Joins every collected ID into one filter with OR: IDs 10, 20 and 30 give
            ' "SectionCode = 10 OR SectionCode = 20 OR SectionCode = 30". No OR follows the last
            ' term.
            wSql = ""

            If OPFlag = False Then                                       'ログ表示状態の場合

                For i = 1 To MSectionInfoCnt

                    wSql = wSql & "SectionCode = " & MSectionInfotbl(i).SectionID.ToString
                    If i <> MSectionInfoCnt Then
                        wSql = wSql & " OR "
                    End If

                Next

            Else

                For i = 1 To OPMSectionInfoCnt

                    wSql = wSql & "SectionCode = " & OPMSectionInfoTbl(i).SectionID.ToString
                    If i <> OPMSectionInfoCnt Then
                        wSql = wSql & " OR "
                    End If

                Next

            End If

            If Not DBOpen(cn1, DBName, DBPath, "231") Then
                End
            End If

            If Not RecordCountGet(cn1, cmd1, dr1, DBName, "MachineInfo", wSql, RecCntWk, "232") Then
                End
            End If

            If RecCntWk > 0 Then

                If OPFlag = False Then                              'ログ表示状態の場合

                    ' Filled the same way as in the single-section mode, but with the combined
                    ' filter.
                    ReDim MachineInfoTbl(RecCntWk)                  'MachineInfoTbl作業用テーブルの配列数を再定義（マシン数+1)
                    MachineInfoCnt = 0                              '読み込みレコードカウンタをリセット

                    For i = 1 To RecCntWk

                        If Not RecordGet(cn1, cmd1, dr1, DBName, "MachineInfo", wSql, MachineInfoCnt, "233") Then
                            End
                        End If

                        Call Me.MachineInfoSet2(i, OPFlag)          'MachineInfoTblにデータセット

                    Next

                Else

                    ReDim OPMachineInfoTbl(RecCntWk)                'MachineInfoTbl作業用テーブルの配列数を再定義（マシン数+1)
                    OPMachineInfoCnt = 0

                    For i = 1 To RecCntWk

                        If Not RecordGet(cn1, cmd1, dr1, DBName, "MachineInfo", wSql, OPMachineInfoCnt, "233") Then
                            End
                        End If

                        Call Me.MachineInfoSet2(i, OPFlag)          'OPMachineInfoTblにデータセット

                    Next

                End If

            ElseIf OPFlag = False Then
                MachineInfoCnt = 0
            Else
                OPMachineInfoCnt = 0
            End If

            If OPFlag = False Then
                ' Kind 3 marks a section together with every section below it.
                MachineAssignKind = 3
            Else
                OPMachineAssignKind = 3
            End If

            If Not DBClose(cn1, "234") Then
                End
            End If

        End If

        ' Reached only when no branch returned early; the chosen tables, counts and kind stay in
        ' the shared variables.
        Me.Close()

    End Sub

    '################################################################
    'テーブルにデータをセット                                       #
    '################################################################
    Private Sub MachineInfoSet2(ByVal i As Integer, ByVal OPFlag As Boolean)

        ' Same column mapping as MachineInfoSet, but it writes to the final MachineInfoTbl or
        ' OPMachineInfoTbl instead of the work tables. It reads the row that RecordGet has just
        ' made current in dr1.
        If OPFlag = False Then                                      'ログ表示状態の場合(MachineInfoTbl)
            MachineInfoTbl(i).MachineID = dr1.GetInt32(0)
            If dr1.IsDBNull(1) = False Then
                MachineInfoTbl(i).MachineName = dr1.GetString(1)
            Else
                MachineInfoTbl(i).MachineName = ""
            End If
            MachineInfoTbl(i).SectionCode = dr1.GetInt32(2)
            If dr1.IsDBNull(3) = False Then
                MachineInfoTbl(i).MachineRealName = dr1.GetString(3)
            Else
                MachineInfoTbl(i).MachineRealName = ""
            End If
            MachineInfoTbl(i).IR = 0
            MachineInfoTbl(i).BR = False
            MachineInfoTbl(i).SR = ""
        Else                                                        'ログ非表示状態の場合(OPMachineInfoTbl)
            OPMachineInfoTbl(i).MachineID = dr1.GetInt32(0)
            If dr1.IsDBNull(1) = False Then
                OPMachineInfoTbl(i).MachineName = dr1.GetString(1)
            Else
                OPMachineInfoTbl(i).MachineName = ""
            End If
            OPMachineInfoTbl(i).SectionCode = dr1.GetInt32(2)
            If dr1.IsDBNull(3) = False Then
                OPMachineInfoTbl(i).MachineRealName = dr1.GetString(3)
            Else
                OPMachineInfoTbl(i).MachineRealName = ""
            End If
            OPMachineInfoTbl(i).IR = 0
            OPMachineInfoTbl(i).BR = False
            OPMachineInfoTbl(i).SR = ""
        End If

    End Sub

    '################################################################
    '追加部署の既存検索                                             #
    '################################################################
    Private Function BusyoExist(ByVal i As Integer, ByVal OPFlag As Boolean) As Boolean

        ' Linear search that returns True when the ID of section row i is already in the collected
        ' section table for the given flag, so the descendant loop never adds a section twice.
        Dim ExistFlag As Boolean                                    '追加部署の配下の部署が追加済みかどうか
        Dim j As Integer

        ExistFlag = False

        If OPFlag = False Then
            For j = 1 To MSectionInfoCnt
                If SectionTreeTbl(i).SectionID = MSectionInfotbl(j).SectionID Then
                    ExistFlag = True                                '該当部署が存在していたら抜ける
                    Exit For
                End If
            Next
        Else
            For j = 1 To OPMSectionInfoCnt
                If SectionTreeTbl(i).SectionID = OPMSectionInfoTbl(j).SectionID Then
                    ExistFlag = True                                '該当部署が存在していたら抜ける
                    Exit For
                End If
            Next
        End If

        Return ExistFlag

    End Function

End Class
