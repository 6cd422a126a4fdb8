' Lets the operator choose whom an assignment applies to: a single user, all users of one section,
' or all users of a section and every section below it. On load the SectionInfo rows are read into
' SectionTreeTbl and shown as a tree. Picking a node records the section in ConsoleData, and
' btnPick fills the user list from UserInfo, optionally filtered to that section. ButtonOK writes
' the result into either the ServerData tables or the ConsoleData OP tables, chosen by
' ConsoleData.OPFlag, and sets the matching assign-kind to 1, 2 or 3. Every DB access goes through
' the shared DBFunctionPrm connection, command and reader, opened and closed around each batch of
' reads, and any DB failure ends the whole program.
Imports System.Data.OleDb

Public Class frmUserAssign
    ''' <summary>
    ''' Number of SectionInfo rows loaded when the form opens; it is also the upper bound for every
    ''' loop over SectionTreeTbl.
    ''' </summary>
    Dim SectionTreeCnt As Integer
    ''' <summary>
    ''' Section rows are held 1-based with index 0 unused, since ReDim of SectionTreeCnt gives
    ''' elements 0 to SectionTreeCnt. The tree, the name lookups and the descendant search all read
    ''' from this one table.
    ''' </summary>
    Dim SectionTreeTbl() As ServerData.SectionInfo_STR
    ''' <summary>
    ''' Count of users from the last btnPick search; ButtonOK's single-user lookup scans only this
    ''' many entries of the work array.
    ''' </summary>
    Dim UserLBCnt As Integer

    Private Sub ButtonReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReturn.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' All sections are read once here, so the tree and the later section searches in ButtonOK work
    ''' from the same snapshot taken when the form opened.
    ''' </summary>
    Private Sub frmUserAssign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RCnt As Integer
        Dim RRCnt As Integer

        '選択値初期化
        ConsoleData.SectionAssign = ""
        ' Clearing both selections makes ButtonOK return without closing in the user and section
        ' modes until the operator picks something in this session.
        ConsoleData.MemberAssign = ""
        SectionTreeCnt = 0
        UserLBCnt = 0

        'DB Open 
        If Not DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, ServerData.DBName, ServerData.DBPath, "101") Then
            End
        End If

        'レコード数を取得する
        If Not DBFunctionPrm.RecordCountGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "SectionInfo", "", SectionTreeCnt, "102") Then
            End
        End If

        ' The rows are counted first so the array can be sized exactly. RCnt starts at 0 and is
        ' handed to RecordGet on every pass, and SectionInfoSet then copies the reader's current
        ' row into slot RRCnt.
        If SectionTreeCnt > 0 Then
            ReDim SectionTreeTbl(SectionTreeCnt)

            'SectionInfoのレコードをすべて取得する
            RCnt = 0
            For RRCnt = 1 To SectionTreeCnt
                'レコードを取得する
                If Not DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "SectionInfo", "", RCnt, "103") Then
                    End
                End If

                'SectionInfoのテーブルへセットする
                SectionInfoSet(RRCnt)
            Next
        End If

        'DB Close
        If Not DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "104") Then
            End
        End If

        ' With no sections, the three section-based options are disabled, so only the options left
        ' enabled can be chosen.
        If SectionTreeCnt > 0 Then
            '部署ツリー作成
            BusyoTreeMake2()
        Else
            RBSectionEach.Enabled = False
            RBSectionAll.Enabled = False
            RBPickSection.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Builds the tree from the top: every row whose ParentSectionID is 0 becomes a root, and
    ''' CheckNest hangs its descendants under it. Each node's Tag holds its index in SectionTreeTbl.
    ''' The whole table is scanned once per node, so the work grows with the square of the section
    ''' count.
    ''' </summary>
    Private Sub BusyoTreeMake2()

        Dim tn1 As TreeNode
        Dim CCnt As Integer

        TVSection.Nodes.Clear()

        For CCnt = 1 To SectionTreeCnt
            Dim k As Integer = CCnt
            If SectionTreeTbl(k).ParentSectionID = 0 Then
                tn1 = New TreeNode(SectionTreeTbl(k).SectionName)
                tn1.Tag = CCnt

                TVSection.Nodes.Add(tn1)
                CheckNest(CCnt, SectionTreeTbl(k).SectionID, tn1)
            End If
        Next CCnt
    End Sub

    ''' <summary>
    ''' Adds as children of Tn every row whose ParentSectionID equals SNodeCode, then recurses into
    ''' each one. CheckArk is the index of the row being expanded; skipping it keeps a row whose
    ''' parent ID equals its own ID from being added under itself. Example: rows (ID 10, parent 0),
    ''' (ID 20, parent 10) and (ID 30, parent 20) produce the chain 10 &gt; 20 &gt; 30.
    ''' </summary>
    Private Sub CheckNest(ByVal CheckArk As Integer, ByVal SNodeCode As Integer, ByVal Tn As TreeNode)
        Dim CCnt As Integer
        Dim tn1 As TreeNode

        For CCnt = 1 To SectionTreeCnt
            Dim k As Integer = CCnt
            If CCnt <> CheckArk AndAlso SectionTreeTbl(k).ParentSectionID = SNodeCode Then
                tn1 = New TreeNode(SectionTreeTbl(k).SectionName)
                tn1.Tag = CCnt

                Tn.Nodes.Add(tn1)
                CheckNest(CCnt, SectionTreeTbl(k).SectionID, tn1)
            End If
        Next CCnt
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into SectionTreeTbl(i). Column 0 is the section ID, column 1
    ''' the name (NULL becomes an empty string) and column 2 the parent ID. It relies on RecordGet
    ''' having just positioned DBFunctionPrm.dr1 on a row. IR, BR and SR are given fixed starting
    ''' values.
    ''' </summary>
    Private Sub SectionInfoSet(ByVal i As Integer)
        Dim j As Integer

        j = i
        '部署コードを取得
        SectionTreeTbl(j).SectionID = DBFunctionPrm.dr1.GetInt32(0)
        '部署名を取得
        If Not (DBFunctionPrm.dr1.IsDBNull(1)) Then
            SectionTreeTbl(j).SectionName = DBFunctionPrm.dr1.GetString(1)
        Else
            SectionTreeTbl(j).SectionName = ""
        End If
        '親部署コードを取得
        SectionTreeTbl(j).ParentSectionID = DBFunctionPrm.dr1.GetInt32(2)
        SectionTreeTbl(j).IR = 0
        SectionTreeTbl(j).BR = False
        SectionTreeTbl(j).SR = ""
    End Sub

    ''' <summary>
    ''' Fills the user list box. In pick-by-section mode a section must already be chosen in the
    ''' tree, and the filter for section ID 12 becomes "SectionCode = 12". In the other modes the
    ''' filter is empty and all UserInfo rows are listed.
    ''' </summary>
    Private Sub btnPick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPick.Click
        Dim cCnt, rCnt As Integer
        Dim strUserInfo As String
        Dim UtilityString, UtilityString2 As String

        '検索文字編集
        If RBPickSection.Checked Then
            If ConsoleData.SectionAssign <> "" Then
                strUserInfo = ("SectionCode" + " = " + ConsoleData.SelectSectionID.ToString)
            Else
                MsgBox(Msg5, MsgBoxStyle.OkOnly, Title)
                Exit Sub
            End If
        Else
            strUserInfo = ""
        End If

        'ユーザリストボックスをクリア
        LBUser.Items.Clear()

        'DB Open 
        If Not DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, ServerData.DBName, ServerData.DBPath, "111") Then
            End
        End If

        'レコード数を取得する
        If Not DBFunctionPrm.RecordCountGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "UserInfo", strUserInfo, UserLBCnt, "112") Then
            End
        End If

        'UserInfoテーブルの内容を配列及び変数にセットする
        If UserLBCnt > 0 Then
            ' OPFlag decides which ConsoleData work array receives the rows; either one is sized 0
            ' to UserLBCnt and filled from index 1 by userInfoSet. When the count is 0, neither
            ' array is resized and its old contents stay, but a UserLBCnt of 0 keeps the later
            ' loops from reading them.
            If Not ConsoleData.OPFlag Then
                'UserInfo_STR配列の再定義
                ReDim ConsoleData.UserInfoTblWork(UserLBCnt)
            Else
                'UserInfo_STR配列の再定義
                ReDim ConsoleData.OPUserInfoTblWork(UserLBCnt)
            End If

            'UserInfoのレコードをすべて取得する
            rCnt = 0
            For cCnt = 1 To UserLBCnt
                'レコードを取得する
                If Not DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "UserInfo", strUserInfo, rCnt, "113") Then
                    End
                End If
                '取得したユーザレコードから、テーブル形式(UserInfo_STR)へセット
                userInfoSet(cCnt, ConsoleData.OPFlag)
            Next
        End If

        'DB Close
        If Not DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "114") Then
            End
        End If

        '画面表示
        If UserLBCnt > 0 Then
            ' Each list entry is "UserName(UserRealName)". ButtonOK finds the chosen user again by
            ' rebuilding this same string, so the two formats must stay identical.
            For cCnt = 1 To UserLBCnt
                If Not ConsoleData.OPFlag Then
                    Dim k As Integer = cCnt
                    UtilityString = CStr(ConsoleData.UserInfoTblWork(k).UserName) + "(" + CStr(ConsoleData.UserInfoTblWork(k).UserRealName) + ")"
                    LBUser.Items.Add(UtilityString)
                Else
                    Dim k As Integer = cCnt
                    UtilityString2 = CStr(ConsoleData.OPUserInfoTblWork(k).UserName) + "(" + CStr(ConsoleData.OPUserInfoTblWork(k).UserRealName) + ")"
                    LBUser.Items.Add(UtilityString2)
                End If
            Next
        End If

        '指定ユーザ表示クリア
        Label2.Text = "指定ユーザ："
        ' The list was rebuilt, so any earlier user choice is dropped and must be picked again.
        ConsoleData.MemberAssign = ""
    End Sub

    ''' <summary>
    ''' Copies the reader's current row into the work array chosen by OPFlag, either UserInfoTblWork
    ''' or OPUserInfoTblWork. Column 0 is the user ID, 1 the user name, 2 the section code and 3 the
    ''' real name; NULL names become empty strings. IR, BR and SR start at fixed values.
    ''' </summary>
    Private Sub userInfoSet(ByVal i As Integer, ByVal OPFlag As Boolean)
        Dim j As Integer

        If Not OPFlag Then
            j = i
            'ユーザコードを取得
            ConsoleData.UserInfoTblWork(j).UserID = DBFunctionPrm.dr1.GetInt32(0)
            'ユーザ名を取得
            If Not (DBFunctionPrm.dr1.IsDBNull(1)) Then
                ConsoleData.UserInfoTblWork(j).UserName = DBFunctionPrm.dr1.GetString(1)
            Else
                ConsoleData.UserInfoTblWork(j).UserName = ""
            End If
            '部署コードを取得
            ConsoleData.UserInfoTblWork(j).SectionCode = DBFunctionPrm.dr1.GetInt32(2)
            'ユーザ実名を取得
            If Not (DBFunctionPrm.dr1.IsDBNull(3)) Then
                ConsoleData.UserInfoTblWork(j).UserRealName = DBFunctionPrm.dr1.GetString(3)
            Else
                ConsoleData.UserInfoTblWork(j).UserRealName = ""
            End If
            ConsoleData.UserInfoTblWork(j).IR = 0
            ConsoleData.UserInfoTblWork(j).BR = False
            ConsoleData.UserInfoTblWork(j).SR = ""
        Else
            j = i
            'ユーザコードを取得
            ConsoleData.OPUserInfoTblWork(j).UserID = DBFunctionPrm.dr1.GetInt32(0)
            'ユーザ名を取得
            If Not (DBFunctionPrm.dr1.IsDBNull(1)) Then
                ConsoleData.OPUserInfoTblWork(j).UserName = DBFunctionPrm.dr1.GetString(1)
            Else
                ConsoleData.OPUserInfoTblWork(j).UserName = ""
            End If
            '部署コードを取得
            ConsoleData.OPUserInfoTblWork(j).SectionCode = DBFunctionPrm.dr1.GetInt32(2)
            'ユーザ実名を取得
            If Not (DBFunctionPrm.dr1.IsDBNull(3)) Then
                ConsoleData.OPUserInfoTblWork(j).UserRealName = DBFunctionPrm.dr1.GetString(3)
            Else
                ConsoleData.OPUserInfoTblWork(j).UserRealName = ""
            End If
            ConsoleData.OPUserInfoTblWork(j).IR = 0
            ConsoleData.OPUserInfoTblWork(j).BR = False
            ConsoleData.OPUserInfoTblWork(j).SR = ""
        End If
    End Sub

    ''' <summary>
    ''' Maps the clicked node back to a section by its name and takes the first row in table order
    ''' with that text, so sections that share a name all resolve to the first one. The ID and name
    ''' stored in ConsoleData feed btnPick's filter and ButtonOK's section modes.
    ''' </summary>
    Private Sub TVSection_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVSection.AfterSelect
        Dim CCnt As Integer

        If TVSection.SelectedNode.Text = "" Then
            Exit Sub
        End If

        If SectionTreeCnt > 0 Then
            For CCnt = 1 To SectionTreeCnt
                Dim k As Integer = CCnt
                If TVSection.SelectedNode.Text = SectionTreeTbl(k).SectionName Then
                    lblSection.Text = "指定部署：" + SectionTreeTbl(k).SectionName
                    ConsoleData.SectionAssign = SectionTreeTbl(k).SectionName
                    ConsoleData.SelectSection = SectionTreeTbl(k).SectionName
                    ConsoleData.SelectSectionID = SectionTreeTbl(k).SectionID
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The stored value is the display text, not an index or ID; ButtonOK matches it back against
    ''' the work array.
    ''' </summary>
    Private Sub LBUser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBUser.SelectedIndexChanged
        If LBUser.SelectedIndex >= 0 Then
            ConsoleData.MemberAssign = LBUser.SelectedItem
            Label2.Text = "指定ユーザ：" & LBUser.SelectedItem
        End If
    End Sub

    ''' <summary>
    ''' Turns the current choice into result tables and closes the form. RBUser yields one user and
    ''' assign-kind 1. RBSectionEach yields one section and all of its users, kind 2. RBSectionAll
    ''' yields the section, all of its descendants and their users, kind 3. OPFlag decides whether
    ''' the ServerData tables or the ConsoleData OP tables are written. If the needed selection is
    ''' empty it returns without closing; if no option is checked, the form simply closes.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim cCnt, dCnt, ccount As Integer
        Dim strSectionInfo As String
        Dim Flag As Boolean

        If RBUser.Checked Then
            If ConsoleData.MemberAssign = "" Then
                Exit Sub
            End If

            If UserLBCnt > 0 Then
                For cCnt = 1 To UserLBCnt
                    If Not ConsoleData.OPFlag Then
                        Dim k As Integer = cCnt
                        ' Rebuilds the list-box text for each entry and takes the first exact
                        ' match, so two users with the same name and real name resolve to the
                        ' earlier one.
                        If CStr(ConsoleData.UserInfoTblWork(k).UserName) + "(" + CStr(ConsoleData.UserInfoTblWork(k).UserRealName) + ")" = ConsoleData.MemberAssign Then
                            ServerData.UserInfowk = ConsoleData.UserInfoTblWork(cCnt)
                            Exit For
                        End If
                    Else
                        Dim k As Integer = cCnt
                        If CStr(ConsoleData.OPUserInfoTblWork(k).UserName) + "(" + CStr(ConsoleData.OPUserInfoTblWork(k).UserRealName) + ")" = ConsoleData.MemberAssign Then
                            ServerData.UserInfowk = ConsoleData.OPUserInfoTblWork(cCnt)
                            Exit For
                        End If
                    End If
                Next
            End If

            ' The result is a one-entry table held at index 1, following the 1-based layout of the
            ' other tables; the section count is also set to 1 in this mode.
            If Not ConsoleData.OPFlag Then
                '選択結果をテーブルにセットする(通常)
                ServerData.UserInfoCnt = 1
                ReDim ServerData.UserInfoTbl(ServerData.UserInfoCnt)
                ServerData.UserInfoTbl(ServerData.UserInfoCnt) = ServerData.UserInfowk

                ConsoleData.UserAssignKind = 1

                ServerData.SectionInfoCnt = 1
            Else
                '選択結果をテーブルにセットする(OP)
                ConsoleData.OPUserInfoCnt = 1
                ReDim ConsoleData.OPUserInfoTbl(ConsoleData.OPUserInfoCnt)
                ConsoleData.OPUserInfoTbl(ConsoleData.OPUserInfoCnt) = ServerData.UserInfowk

                ConsoleData.OPUserAssignKind = 1

                ConsoleData.OPSectionInfoCnt = 1
            End If
        ElseIf RBSectionEach.Checked Then
            If ConsoleData.SectionAssign = "" Then
                Exit Sub
            End If

            ' The chosen section is found again by name, as in TVSection_AfterSelect, and copied
            ' into SectionInfoWk.
            For cCnt = 1 To SectionTreeCnt
                Dim k As Integer = cCnt
                If SectionTreeTbl(k).SectionName = ConsoleData.SectionAssign Then
                    ServerData.SectionInfoWk = SectionTreeTbl(cCnt)
                    Exit For
                End If
            Next

            If Not ConsoleData.OPFlag Then
                'SectionInfoテーブルへセットする(通常)
                ServerData.SectionInfoCnt = 1
                ReDim ServerData.SectionInfoTbl(ServerData.SectionInfoCnt)
                ServerData.SectionInfoTbl(ServerData.SectionInfoCnt) = ServerData.SectionInfoWk
            Else
                'SectionInfoテーブルへセットする(OP)
                ConsoleData.OPSectionInfoCnt = 1
                ReDim ConsoleData.OPSectionInfoTbl(ConsoleData.OPSectionInfoCnt)
                ConsoleData.OPSectionInfoTbl(ConsoleData.OPSectionInfoCnt) = ServerData.SectionInfoWk
            End If

            ' Users are then read for this one section only, for example "SectionCode = 12" for
            ' section ID 12.
            strSectionInfo = "SectionCode" + " = " + ServerData.SectionInfoWk.SectionID.ToString

            'DB Open 
            If Not DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, ServerData.DBName, ServerData.DBPath, "121") Then
                End
            End If

            'レコード数を取得する
            If Not DBFunctionPrm.RecordCountGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "UserInfo", strSectionInfo, ccount, "122") Then
                End
            End If

            'UserInfoテーブルの内容を配列及び変数にセットする
            If ccount > 0 Then
                ' userInfoSet2 writes straight into the result table at index cCnt, which ReDim
                ' has sized to the record count. The count variable starts at 0 and is passed to
                ' RecordGet on each read.
                If Not ConsoleData.OPFlag Then
                    'UserInfo_STR配列の再定義
                    ReDim ServerData.UserInfoTbl(ccount)
                    ServerData.UserInfoCnt = 0

                    'UserInfoのレコードをすべて取得する
                    For cCnt = 1 To ccount
                        'レコードを取得する
                        If Not DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "UserInfo", strSectionInfo, ServerData.UserInfoCnt, "123") Then
                            End
                        End If
                        '取得したユーザレコードから、テーブル形式(UserInfo_STR)へセット
                        userInfoSet2(cCnt, ConsoleData.OPFlag)
                    Next
                Else
                    'UserInfo_STR配列の再定義
                    ReDim ConsoleData.OPUserInfoTbl(ccount)
                    ConsoleData.OPUserInfoCnt = 0

                    'UserInfoのレコードをすべて取得する
                    For cCnt = 1 To ccount
                        'レコードを取得する
                        If Not DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "UserInfo", strSectionInfo, ConsoleData.OPUserInfoCnt, "123") Then
                            End
                        End If
                        '取得したユーザレコードから、テーブル形式(UserInfo_STR)へセット
                        userInfoSet2(cCnt, ConsoleData.OPFlag)
                    Next
                End If
            ElseIf Not ConsoleData.OPFlag Then
                ' Only the count is set to 0 when no user matches; the table itself is not resized
                ' here.
                ServerData.UserInfoCnt = 0
            Else
                ConsoleData.OPUserInfoCnt = 0
            End If

            'DB Close
            If Not DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "124") Then
                End
            End If

            ' Kind 2 marks a result built from one section's users.
            If Not ConsoleData.OPFlag Then
                ConsoleData.UserAssignKind = 2
            Else
                ConsoleData.OPUserAssignKind = 2
            End If
        ElseIf RBSectionAll.Checked Then
            If ConsoleData.SectionAssign = "" Then
                Exit Sub
            End If

            For cCnt = 1 To SectionTreeCnt
                Dim k As Integer = cCnt
                If SectionTreeTbl(k).SectionName = ConsoleData.SectionAssign Then
                    ServerData.SectionInfoWk = SectionTreeTbl(cCnt)
                    Exit For
                End If
            Next

            If Not ConsoleData.OPFlag Then
                'SectionInfoテーブルへセットする(通常)
                ServerData.SectionInfoCnt = 1
                ReDim ServerData.SectionInfoTbl(ServerData.SectionInfoCnt)
                ServerData.SectionInfoTbl(ServerData.SectionInfoCnt) = ServerData.SectionInfoWk
            Else
                'SectionInfoテーブルへセットする(OP)
                ConsoleData.OPSectionInfoCnt = 1
                ReDim ConsoleData.OPSectionInfoTbl(ConsoleData.OPSectionInfoCnt)
                ConsoleData.OPSectionInfoTbl(ConsoleData.OPSectionInfoCnt) = ServerData.SectionInfoWk
            End If

            ' Grows the selection to every descendant through repeated passes. A row is appended
            ' when it is not yet in the table, its parent ID is not 0, and its parent ID equals
            ' the ID of some row already in the table. The loop ends after a pass that appends
            ' nothing. Example: choosing ID 5 with rows 7 (parent 5) and 9 (parent 7) grows the
            ' table to 5, 7, 9. BusyoExist stops any ID from joining twice, so the number of
            ' appends is bounded and the loop ends.
            Do
                Flag = False
                'SectionInfoのレコードをすべて取得する
                For cCnt = 1 To SectionTreeCnt
                    If Not ConsoleData.OPFlag Then
                        For dCnt = 1 To ServerData.SectionInfoCnt
                            'SectionInfoに所属するものであり、親部署コードが指定された部署コードになっているものを探索する。
                            If Not BusyoExist(cCnt, ConsoleData.OPFlag) AndAlso SectionTreeTbl(cCnt).ParentSectionID <> 0 AndAlso SectionTreeTbl(cCnt).ParentSectionID = ServerData.SectionInfoTbl(dCnt).SectionID Then
                                ServerData.SectionInfoCnt = ServerData.SectionInfoCnt + 1
                                ReDim Preserve ServerData.SectionInfoTbl(ServerData.SectionInfoCnt)
                                ServerData.SectionInfoTbl(ServerData.SectionInfoCnt) = SectionTreeTbl(cCnt)

                                Flag = True
                                ' Once a row has been appended, the inner scan stops checking it
                                ' against the remaining table entries for this pass.
                                Exit For
                            End If
                        Next dCnt
                    Else
                        For dCnt = 1 To ConsoleData.OPSectionInfoCnt
                            'SectionInfoに所属するものであり、親部署コードが指定された部署コードになっているものを探索する。
                            If Not BusyoExist(cCnt, ConsoleData.OPFlag) AndAlso SectionTreeTbl(cCnt).ParentSectionID <> 0 AndAlso SectionTreeTbl(cCnt).ParentSectionID = ConsoleData.OPSectionInfoTbl(dCnt).SectionID Then
                                ConsoleData.OPSectionInfoCnt = ConsoleData.OPSectionInfoCnt + 1
                                ReDim Preserve ConsoleData.OPSectionInfoTbl(ConsoleData.OPSectionInfoCnt)
                                ConsoleData.OPSectionInfoTbl(ConsoleData.OPSectionInfoCnt) = SectionTreeTbl(cCnt)

                                Flag = True
                                Exit For
                            End If
                        Next dCnt
                    End If
                Next cCnt
            Loop While Flag

            '検索部署の選択
            strSectionInfo = ""
            ' Joins the IDs into one OR filter, so IDs 5, 7 and 9 give "SectionCode = 5 OR
            ' SectionCode = 7 OR SectionCode = 9". The separator goes only between terms, never
            ' after the last one.
            If Not ConsoleData.OPFlag Then
                For cCnt = 1 To ServerData.SectionInfoCnt
                    strSectionInfo = strSectionInfo + "SectionCode" + " = " + ServerData.SectionInfoTbl(cCnt).SectionID.ToString
                    If cCnt <> ServerData.SectionInfoCnt Then
                        strSectionInfo = strSectionInfo + " OR "
                    End If
                Next cCnt
            Else
                For cCnt = 1 To ConsoleData.OPSectionInfoCnt
                    strSectionInfo = strSectionInfo + "SectionCode" + " = " + ConsoleData.OPSectionInfoTbl(cCnt).SectionID.ToString
                    If cCnt <> ConsoleData.OPSectionInfoCnt Then
                        strSectionInfo = strSectionInfo + " OR "
                    End If
                Next cCnt
            End If

            'DB Open
            If Not DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, ServerData.DBName, ServerData.DBPath, "131") Then
                End
            End If

            'レコード数の取得
            If Not DBFunctionPrm.RecordCountGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "UserInfo", strSectionInfo, ccount, "132") Then
                End
            End If

            ' Users of all the listed sections are loaded the same way as in the single-section
            ' mode.
            If ccount > 0 Then
                If Not ConsoleData.OPFlag Then
                    'UserInfo_STR配列の再定義
                    ReDim ServerData.UserInfoTbl(ccount)
                    ServerData.UserInfoCnt = 0

                    'UserInfoのレコードをすべて取得する
                    For cCnt = 1 To ccount
                        'レコードを取得する
                        If Not DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "UserInfo", strSectionInfo, ServerData.UserInfoCnt, "133") Then
                            End
                        End If
                        '取得したユーザレコードから、テーブル形式(UserInfo_STR)へセット
                        userInfoSet2(cCnt, ConsoleData.OPFlag)
                    Next
                Else
                    'UserInfo_STR配列の再定義
                    ReDim ConsoleData.OPUserInfoTbl(ccount)
                    ConsoleData.OPUserInfoCnt = 0

                    'UserInfoのレコードをすべて取得する
                    For cCnt = 1 To ccount
                        'レコードを取得する
                        If Not DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "UserInfo", strSectionInfo, ConsoleData.OPUserInfoCnt, "133") Then
                            End
                        End If
                        '取得したユーザレコードから、テーブル形式(UserInfo_STR)へセット
                        userInfoSet2(cCnt, ConsoleData.OPFlag)
                    Next
                End If
            ElseIf Not ConsoleData.OPFlag Then
                ServerData.UserInfoCnt = 0
            Else
                ConsoleData.OPUserInfoCnt = 0
            End If

            ' Kind 3 marks a result built from a section together with all of its descendants.
            If Not ConsoleData.OPFlag Then
                ConsoleData.UserAssignKind = 3
            Else
                ConsoleData.OPUserAssignKind = 3
            End If
            'DB Close
            If Not DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "134") Then
                End
            End If
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Like userInfoSet, but it writes into the result tables ServerData.UserInfoTbl or
    ''' ConsoleData.OPUserInfoTbl, which ButtonOK has just sized to the record count. The argument i
    ''' is the 1-based position of the record being read.
    ''' </summary>
    Private Sub userInfoSet2(ByVal i As Integer, ByVal OPFlag As Boolean)
        Dim j As Integer

        If Not OPFlag Then
            j = i
            'ユーザコードを取得
            ServerData.UserInfoTbl(j).UserID = DBFunctionPrm.dr1.GetInt32(0)
            'ユーザ名を取得
            If Not (DBFunctionPrm.dr1.IsDBNull(1)) Then
                ServerData.UserInfoTbl(j).UserName = DBFunctionPrm.dr1.GetString(1)
            Else
                ServerData.UserInfoTbl(j).UserName = ""
            End If
            '部署コードを取得
            ServerData.UserInfoTbl(j).SectionCode = DBFunctionPrm.dr1.GetInt32(2)
            'ユーザ実名を取得
            If Not (DBFunctionPrm.dr1.IsDBNull(3)) Then
                ServerData.UserInfoTbl(j).UserRealName = DBFunctionPrm.dr1.GetString(3)
            Else
                ServerData.UserInfoTbl(j).UserRealName = ""
            End If
            ServerData.UserInfoTbl(j).IR = 0
            ServerData.UserInfoTbl(j).BR = False
            ServerData.UserInfoTbl(j).SR = ""
        Else
            j = i
            'ユーザコードを取得
            ConsoleData.OPUserInfoTbl(j).UserID = DBFunctionPrm.dr1.GetInt32(0)
            'ユーザ名を取得
            If Not (DBFunctionPrm.dr1.IsDBNull(1)) Then
                ConsoleData.OPUserInfoTbl(j).UserName = DBFunctionPrm.dr1.GetString(1)
            Else
                ConsoleData.OPUserInfoTbl(j).UserName = ""
            End If
            '部署コードを取得
            ConsoleData.OPUserInfoTbl(j).SectionCode = DBFunctionPrm.dr1.GetInt32(2)
            'ユーザ実名を取得
            If Not (DBFunctionPrm.dr1.IsDBNull(3)) Then
                ConsoleData.OPUserInfoTbl(j).UserRealName = DBFunctionPrm.dr1.GetString(3)
            Else
                ConsoleData.OPUserInfoTbl(j).UserRealName = ""
            End If
            ConsoleData.OPUserInfoTbl(j).IR = 0
            ConsoleData.OPUserInfoTbl(j).BR = False
            ConsoleData.OPUserInfoTbl(j).SR = ""
        End If
    End Sub

    ''' <summary>
    ''' Reports whether row i of SectionTreeTbl already has its section ID in the result section
    ''' table that OPFlag selects, scanning linearly from index 1 to the current count. ButtonOK's
    ''' descendant search relies on it so that no section is appended twice.
    ''' </summary>
    Private Function BusyoExist(ByVal i As Integer, ByVal OPFlag As Boolean) As Boolean
        Dim aCnt As Integer
        Dim flag As Boolean

        flag = False
        If Not OPFlag Then
            For aCnt = 1 To ServerData.SectionInfoCnt
                If SectionTreeTbl(i).SectionID = ServerData.SectionInfoTbl(aCnt).SectionID Then
                    flag = True
                    Exit For
                End If
            Next aCnt
        Else
            For aCnt = 1 To ConsoleData.OPSectionInfoCnt
                If SectionTreeTbl(i).SectionID = ConsoleData.OPSectionInfoTbl(aCnt).SectionID Then
                    flag = True
                    Exit For
                End If
            Next aCnt
        End If

        BusyoExist = flag
    End Function

End Class
