Option Compare Text

Imports System.Data.OleDb
Imports System.Runtime.InteropServices  'API関連宣言
Imports System.Drawing.Printing

Partial Public Class frmConsole
    Inherits System.Windows.Forms.Form

    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Builds PrintData, the text used for printing or CSV, from the grid of the list chosen by
    ''' DispDataS (1 to 6). Sw goes between fields and Sw2 goes between the third and fourth cells,
    ''' so the caller can give that one gap its own separator.
    ''' </summary>
    Private Sub CSVEdit(ByVal Sw As String, ByVal Sw2 As String)
        Dim j As Integer
        Dim I As Integer
        Dim DGV As DataGridView
        ' PrintData is cleared before the Select, so DispDataS = 0 or an empty list leaves it as
        ' "" rather than holding the previous list.
        PrintData = ""

        Select Case DispDataS
            Case 0      '表示一覧区分=0なら何もしない
                Exit Sub
            Case 1      '稼動プログラム一覧
                DGV = dgvIchiran
                ' The row count comes from DispCountI, which the last search on this tab stored,
                ' not from DGV.Rows.Count. Rows past that count are not output.
                I = DispCountI
                For j = 1 To I       '行ループ
                    ' Each row gives five cells in the form c0 Sw c1 Sw c2 Sw2 c3 Sw c4 Sw. The
                    ' last field also gets Sw, so with Sw = "," a row looks like "a,b,c,d,e,".
                    PrintData = PrintData & DGV.Rows(j - 1).Cells(0).Value.ToString & Sw & DGV.Rows(j - 1).Cells(1).Value.ToString & Sw & DGV.Rows(j - 1).Cells(2).Value.ToString & Sw2 & DGV.Rows(j - 1).Cells(3).Value.ToString & Sw & DGV.Rows(j - 1).Cells(4).Value.ToString & Sw
                    ' A line break is added between rows only, so the text has no trailing vbCrLf.
                    ' With 3 rows it holds 2 breaks.
                    If j <> I Then
                        PrintData = PrintData & vbCrLf
                    End If
                Next
                DGV = Nothing
            Case 2      'ユーザ別稼動プログラム一覧
                DGV = dgvUser
                ' This works the same way as the list above, using dgvUser and DispCountU. The
                ' machine, process, program and other lists below use their own grid and count.
                I = DispCountU
                For j = 1 To I       '行ループ
                    PrintData = PrintData & DGV.Rows(j - 1).Cells(0).Value.ToString & Sw & DGV.Rows(j - 1).Cells(1).Value.ToString & Sw & DGV.Rows(j - 1).Cells(2).Value.ToString & Sw2 & DGV.Rows(j - 1).Cells(3).Value.ToString & Sw & DGV.Rows(j - 1).Cells(4).Value.ToString & Sw
                    If j <> I Then
                        PrintData = PrintData & vbCrLf
                    End If
                Next
                DGV = Nothing
            Case 3      'マシン別稼動プログラム一覧
                DGV = dgvMachine
                I = DispCountM
                For j = 1 To I       '行ループ
                    PrintData = PrintData & DGV.Rows(j - 1).Cells(0).Value.ToString & Sw & DGV.Rows(j - 1).Cells(1).Value.ToString & Sw & DGV.Rows(j - 1).Cells(2).Value.ToString & Sw2 & DGV.Rows(j - 1).Cells(3).Value.ToString & Sw & DGV.Rows(j - 1).Cells(4).Value.ToString & Sw
                    If j <> I Then
                        PrintData = PrintData & vbCrLf
                    End If
                Next
                DGV = Nothing
            Case 4      'プロセス名検索
                DGV = dgvFile
                I = DispCountF
                For j = 1 To I       '行ループ
                    PrintData = PrintData & DGV.Rows(j - 1).Cells(0).Value.ToString & Sw & DGV.Rows(j - 1).Cells(1).Value.ToString & Sw & DGV.Rows(j - 1).Cells(2).Value.ToString & Sw2 & DGV.Rows(j - 1).Cells(3).Value.ToString & Sw & DGV.Rows(j - 1).Cells(4).Value.ToString & Sw
                    If j <> I Then
                        PrintData = PrintData & vbCrLf
                    End If
                Next
                DGV = Nothing
            Case 5      'プログラム名検索
                DGV = dgvProgram
                I = DispCountP
                For j = 1 To I       '行ループ
                    PrintData = PrintData & DGV.Rows(j - 1).Cells(0).Value.ToString & Sw & DGV.Rows(j - 1).Cells(1).Value.ToString & Sw & DGV.Rows(j - 1).Cells(2).Value.ToString & Sw2 & DGV.Rows(j - 1).Cells(3).Value.ToString & Sw & DGV.Rows(j - 1).Cells(4).Value.ToString & Sw
                    If j <> I Then
                        PrintData = PrintData & vbCrLf
                    End If
                Next
                DGV = Nothing
            Case 6      'その他
                DGV = dgvOther
                I = DispCountO
                For j = 1 To I       '行ループ
                    PrintData = PrintData & DGV.Rows(j - 1).Cells(0).Value.ToString & Sw & DGV.Rows(j - 1).Cells(1).Value.ToString & Sw & DGV.Rows(j - 1).Cells(2).Value.ToString & Sw2 & DGV.Rows(j - 1).Cells(3).Value.ToString & Sw & DGV.Rows(j - 1).Cells(4).Value.ToString & Sw
                    If j <> I Then
                        PrintData = PrintData & vbCrLf
                    End If
                Next
                DGV = Nothing
        End Select
    End Sub

    Private Sub MenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDelete.Click
        ' Each menu dialog is modal, so the console waits here until the dialog is dismissed.
        frmDelete.ShowDialog()
        frmDelete.Close()
    End Sub

    Private Sub MenuItemWNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemWNo.Click
        frmWno.ShowDialog()
        frmWno.Close()
    End Sub

    Private Sub MenuItemDeleteCondition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDeleteCondition.Click
        frmTimerSetting.ShowDialog()
        frmTimerSetting.Close()
    End Sub

    Private Sub MenuItemBusyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemBusyo.Click
        frmBusyo.ShowDialog()
        frmBusyo.Close()
    End Sub

    Private Sub MenuItemMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemMember.Click
        ' frmMember is shown with MemberEntryF = 1. The machine menu item opens the same form with
        ' 2.
        MemberEntryF = 1
        frmMember.ShowDialog()
        frmMember.Close()
    End Sub

    Private Sub バージョン情報AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報AToolStripMenuItem.Click
        frmVersion.ShowDialog()
        frmVersion.Close()
    End Sub

    Private Sub マシン登録ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles マシン登録ToolStripMenuItem.Click
        ' This is the same form as the member menu, but opened with MemberEntryF = 2.
        MemberEntryF = 2
        frmMember.ShowDialog()
        frmMember.Close()
    End Sub

    '印字する文字列の何文字目のデータを印刷中かを表す(文字列をどこまで印刷したか)
    Dim currentChar As Integer
    ''' <summary>
    ''' Prints PrintData across as many pages as it needs. currentChar keeps the position between
    ''' PrintPage calls and goes back to 0 after the last page, so the next print job starts from
    ''' the beginning. Mid is 1-based, so each page draws from currentChar + 1.
    ''' </summary>
    Private Sub pdoc_PrintPage(ByVal sender As System.Object, _
            ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The page capacity is measured with this font, so changing its size changes how much text
        ' fits on each page.
        Dim printFont As System.Drawing.Font = New Font("ＭＳ ゴシック", 10.5) '印刷するフォント
        Dim charactersOnPage As Integer  '１ページの文字数
        Dim linesPerPage As Integer      '１ページの行数
        Dim ps As System.Drawing.Printing.PageSettings
        Dim marginBounds As Integer
        Dim printableHeight As Integer
        Dim printableWidth As Integer
        Dim leftMargin As Integer
        Dim topMargin As Integer
        Dim textLayoutRectP As RectangleF
        Dim sf As StringFormat
        Dim tmp As Integer

        '描画する領域の印刷可能な範囲を取得
        '(すべての余白を除いた領域)
        ps = PrintDocument1.DefaultPageSettings
        ' PaperSize and Margins are in hundredths of an inch. For example, a height of 1169 with
        ' margins of 100 each leaves 969 printable.
        printableHeight = ps.PaperSize.Height - ps.Margins.Top - ps.Margins.Bottom
        printableWidth = ps.PaperSize.Width - ps.Margins.Left - ps.Margins.Right
        '描画の開始位置を求める
        leftMargin = ps.Margins.Left
        topMargin = ps.Margins.Top
        ps = Nothing

        '用紙の向きを考慮する
        If PrintDocument1.DefaultPageSettings.Landscape Then
            '幅と高さを入れ替える
            tmp = printableHeight
            ' The printable width and height are swapped only when the default page settings are
            ' landscape, so the text area matches the turned sheet.
            printableHeight = printableWidth
            printableWidth = tmp
        End If

        '１ページの行数を計算する
        '1行の高さは、フォントの高さとする
        linesPerPage = CInt(printableHeight / printFont.Height)

        '印刷する文字領域を作成
        textLayoutRectP = New RectangleF(leftMargin, topMargin, _
            printableWidth, printableHeight)

        'StringFormatを作成
        '改行を許可する
        sf = New StringFormat(StringFormatFlags.LineLimit)

        '１ページに入る文字数を調べる
        e.Graphics.MeasureString(Mid(PrintData, currentChar + 1), printFont, _
            New SizeF(printableWidth, printableHeight), _
            sf, charactersOnPage, marginBounds)

        '印刷する
        e.Graphics.DrawString(Mid(PrintData, currentChar + 1), printFont, _
            System.Drawing.Brushes.Black, textLayoutRectP, sf)
        printFont.Dispose()
        sf.Dispose()

        '次の開始位置を決定
        currentChar = currentChar + charactersOnPage

        '次のページがあるか調べる
        If currentChar < PrintData.Length Then
            'まだある
            e.HasMorePages = True

        Else
            '全部印刷した
            e.HasMorePages = False

            '印刷開始位置を初期化
            currentChar = 0
        End If
    End Sub

    ''' <summary>
    ''' Imports real user names from a CSV file chosen by the user, with lines of the form
    ''' UserName,RealName. Lines that are empty, have fewer than two fields, or have either field
    ''' empty are skipped, and fields after the second are ignored. A plain comma split means a
    ''' comma inside a name moves the field boundary.
    ''' </summary>
    Private Sub MenuUserRealName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUserRealName.Click
        Dim Dir As String
        Dim FN As String
        Dim FNo As Integer
        Dim strsql As String
        Dim Userid As String
        Dim dWrk As Integer
        Dim dRow1 As Integer
        Dim bufDec() As String
        Dim buf As String
        Dim Where As String
        Dim Update As String
        Dim i As Integer
        Dim ProcessRealName As String
        Dim ProRealName As String
        Dim err As Exception

        With OFD
            .Title = "ユーザ情報本名登録"
            .FileName = ""
            .InitialDirectory = ApPath
        End With
        If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            FN = OFD.FileName
            Dir = Mid(FN, 1, InStr(FN, New System.IO.DirectoryInfo(OFD.FileName).Name) - 1)
            FNo = FreeFile()
            FileOpen(FNo, FN, OpenMode.Input)
            ' The database is opened after the file. When a DBFunctionPrm call fails, End stops
            ' the whole program at once, and the file and connection are not closed here.
            If DBOpen(DBFunctionPrm.cn1, DBName, DBPath, "881") = False Then
                End
            End If
            Try
                Do Until EOF(FNo)
                    ' Read one line.
                    buf = LineInput(FNo)
                    If buf <> "" Then
                        bufDec = Split(buf, ",")
                        If bufDec.Length >= 2 Then
                            If bufDec(0) <> "" And bufDec(1) <> "" Then
                                ' A real name is cut to 64 as measured by LenB, using MidB.
                                If LenB(bufDec(1)) > 64 Then
                                    bufDec(1) = MidB(bufDec(1), 1, 64)
                                End If
                                ' Single quotes in the user name are doubled because the value is
                                ' placed inside a quoted SQL literal.
                                Where = "UserName = '" & bufDec(0).Replace("'", "''") & "'"
                                If DBFunctionPrm.RecordCountGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, DBName, "UserInfo", Where, dWrk, "882") = False Then
                                    End
                                End If
                                ' Only names already in UserInfo are updated. An unknown name is
                                ' skipped and no row is added.
                                If dWrk > 0 Then
                                    i = 0
                                    ' Passing i = 0 reads the first matching row. Column 0 of that
                                    ' row is taken as the UserID key for the update.
                                    If DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, DBName, "UserInfo", Where, i, "883") = False Then
                                        End
                                    End If
                                    Userid = DBFunctionPrm.dr1.GetInt32(0)
                                    Where = "UserID = " & Userid.ToString()
                                    If LenB(bufDec(1)) > 64 Then
                                        bufDec(1) = MidB(bufDec(1), 1, 64)
                                    End If
                                    ProcessRealName = ""
                                    ' Apostrophes are removed from the real name character by
                                    ' character. Because of that, the Replace in the Update has no
                                    ' quotes left to double. For example, O'Neil is stored as
                                    ' ONeil.
                                    If bufDec(1).Length > 0 Then
                                        For dRow1 = 1 To bufDec(1).Length
                                            ProRealName = Mid(bufDec(1), dRow1, 1)
                                            If ProRealName <> "'" Then
                                                ProcessRealName = ProcessRealName & Mid(bufDec(1), dRow1, 1)
                                            End If
                                        Next dRow1
                                    End If
                                    Update = "UserRealName = '" & ProcessRealName.Replace("'", "''") & "'"
                                    If DBFunctionPrm.RecordUpdate(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, DBName, "UserInfo", Where, Update, "", "884") = False Then
                                        End
                                    End If
                                End If
                            End If
                        End If
                    End If
                Loop
                ' This message appears only if every line was read. An exception leaves the loop
                ' through the Catch, which tells the user; the lines read before it stay updated.
                MsgBox(Msg16, MsgBoxStyle.OkOnly, Title)
            Catch err
                MsgBox(Msg22, MsgBoxStyle.OkOnly, Title)
            End Try
            ' This runs after the Try whether or not the loop finished. It closes the connection
            ' and then the file.
            If DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "885") = False Then
                End
            End If
            FileClose(FNo)
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the user import, but uses MachineInfo. The key is MachineName, the ID
    ''' is MachineID, and the value written is MachineRealName.
    ''' </summary>
    Private Sub MenuMachineRealName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMachineRealName.Click
        Dim Dir As String
        Dim FN As String
        Dim FNo As Integer
        Dim strsql As String
        Dim Userid As String
        Dim dWrk As Integer
        Dim dRow1 As Integer
        Dim bufDec() As String
        Dim buf As String
        Dim Where As String
        Dim Update As String
        Dim i As Integer
        Dim ProcessRealName As String
        Dim ProRealName As String
        Dim err As Exception

        With OFD
            .Title = "マシン管理名称登録"
            .FileName = ""
            .InitialDirectory = ApPath
        End With
        If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            FN = OFD.FileName
            Dir = Mid(FN, 1, InStr(FN, New System.IO.DirectoryInfo(OFD.FileName).Name) - 1)
            FNo = FreeFile()
            FileOpen(FNo, FN, OpenMode.Input)
            If DBOpen(DBFunctionPrm.cn1, DBName, DBPath, "891") = False Then
                End
            End If
            Try
                Do Until EOF(FNo)
                    ' Read one line.
                    buf = LineInput(FNo)
                    If buf <> "" Then
                        bufDec = Split(buf, ",")
                        If bufDec.Length >= 2 Then
                            If bufDec(0) <> "" And bufDec(1) <> "" Then
                                If LenB(bufDec(1)) > 64 Then
                                    bufDec(1) = MidB(bufDec(1), 1, 64)
                                End If
                                Where = "MachineName = '" & bufDec(0).Replace("'", "''") & "'"
                                If DBFunctionPrm.RecordCountGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, DBName, "MachineInfo", Where, dWrk, "892") = False Then
                                    End
                                End If
                                If dWrk > 0 Then
                                    i = 0
                                    If DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, DBName, "MachineInfo", Where, i, "893") = False Then
                                        End
                                    End If
                                    Userid = DBFunctionPrm.dr1.GetInt32(0)
                                    Where = "MachineID = " & Userid.ToString()
                                    If LenB(bufDec(1)) > 64 Then
                                        bufDec(1) = MidB(bufDec(1), 1, 64)
                                    End If
                                    ProcessRealName = ""
                                    If bufDec(1).Length > 0 Then
                                        For dRow1 = 1 To bufDec(1).Length
                                            ProRealName = Mid(bufDec(1), dRow1, 1)
                                            If ProRealName <> "'" Then
                                                ProcessRealName = ProcessRealName & Mid(bufDec(1), dRow1, 1)
                                            End If
                                        Next dRow1
                                    End If
                                    Update = "MachineRealName = '" & ProcessRealName.Replace("'", "''") & "'"
                                    If DBFunctionPrm.RecordUpdate(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, DBName, "MachineInfo", Where, Update, "", "894") = False Then
                                        End
                                    End If
                                End If
                            End If
                        End If
                    End If
                Loop
                MsgBox(Msg16, MsgBoxStyle.OkOnly, Title)
            Catch err
                MsgBox(Msg22, MsgBoxStyle.OkOnly, Title)
            End Try
            If DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "895") = False Then
                End
            End If
            FileClose(FNo)
        End If
    End Sub

    Private Sub DriveSensorManagementのヘルプToolStripMenuItem_Click(ByVal sender As System.Object, _
                                                           ByVal e As System.EventArgs) Handles DriveSensorManagementのヘルプToolStripMenuItem.Click
        Dim CSIDL_APPDATA As String
        Dim ShellReturn As Integer

        ' The help files live under the common application data folder, in the
        ' ProcessRunningMonitor folder.
        CSIDL_APPDATA = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\ProcessRunningMonitor"
        ' When ClientInstall is "Y", the page is taken from the Console\Help subfolder. Otherwise
        ' it comes from Help directly under that folder. ShellExecute opens the HTML file with
        ' whatever program is registered for it.
        If ClientInstall = "Y" Then
            '現状対応なし
            ShellReturn = ShellExecute(Me.Handle.ToInt32, vbNullString, CSIDL_APPDATA & "\Console\Help\prmHelp.html", _
                                        vbNullString, "c:\", 1)
        Else
            ShellReturn = ShellExecute(Me.Handle.ToInt32, vbNullString, CSIDL_APPDATA & "\Help\prmHelp.html", _
                                        vbNullString, "c:\", 1)
        End If


    End Sub

    Private Sub MenuUserList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuUserList.Click
        ' ListSw chooses which list frmList shows: True from the user menu, False from the machine
        ' menu.
        ListSw = True
        frmList.ShowDialog()
        frmList.Close()
    End Sub

    Private Sub MenuMachineList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMachineList.Click
        ListSw = False
        frmList.ShowDialog()
        frmList.Close()
    End Sub

    ''' <summary>
    ''' Runs the search for the tab that is currently selected. It stores the hit count in that
    ''' tab's DispCount value, which CSVEdit later uses as its row limit, and reports the count.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer
        Dim ix As Integer
        Dim AccessDate As String
        Dim SectionInfoCntBk As Integer
        Dim Where As String
        Dim SQLOKSw As String
        Dim UserSW As Boolean
        Dim ix2 As Integer
        Dim Section As String
        Dim Section2 As String
        Dim err As Exception
        Dim SwWork As Boolean
        Dim WR4 As String
        Dim MDsp As Integer

        Where = ""
        ' StopSw starts out False on every click. A branch sets it to True only when it actually
        ' goes on to run a search.
        StopSw = False
        '今の区分で動作
        Select Case Tab.SelectedIndex
            Case Disp.DispD.Ichiran
                StopSw = True
                DateSQL(Where)
                SQLOKSw = "010"
                ' The count is reset before DataEdit, so the number shown covers only this search.
                AccessInfoTblCount = 0
                IMSort = chkIMS.Checked
                IUSort = chkIUS.Checked
                SelectSection = ""
                DataEdit(Where, SQLOKSw, IchiranDisp)
                DispCountI = AccessInfoTblCount
                ' For example, "#,###,##0" shows 12345 as 12,345 and 0 as 0.
                MsgBox("稼動プログラム一覧" & vbCrLf & _
                        "該当データ数=" & Format(AccessInfoTblCount, "#,###,##0"), _
                        MsgBoxStyle.OkOnly, Title)
            Case Disp.DispD.Users
                ' When UserAssignKind is 0, no users were chosen and no search runs. Kind 1
                ' searches every user in UserInfoTbl. Kind 2 and above keep only users whose
                ' SectionCode matches the section at ix2.
                If UserAssignKind <> 0 Then
                    StopSw = True
                    'ユーザ指定
                    IMSort = chkUIMS.Checked
                    IUSort = chkUIUS.Checked
                    ' The count is reset once, before the loops. DataEdit runs once per user, so
                    ' the number reported covers all users searched.
                    AccessInfoTblCount = 0
                    SelectSection = ""
                    ix = 1
                    ' Kind 3 goes through every section from 1 to SectionInfoCnt. For other kinds
                    ' the loop runs once with ix2 = 1. No user is searched while SectionInfoCnt is
                    ' 0.
                    If UserAssignKind = 3 Then
                        ix = SectionInfoCnt
                    End If
                    If ix > 0 Then
                        For ix2 = 1 To ix
                            'Section別ユーザでの検索
                            If SectionInfoCnt > 0 Then
                                For i = 1 To UserInfoCnt
                                    UserSW = False
                                    If UserAssignKind >= 2 Then
                                        If UserInfoTbl(i).SectionCode = SectionInfoTbl(ix2).SectionID Then
                                            UserSW = True
                                        End If
                                    Else
                                        UserSW = True
                                    End If
                                    If UserSW = True Then
                                        SQLUser = UserInfoTbl(i).UserName
                                        If SQLUser <> "" Then
                                            SQLOKSw = "020"
                                            DateSQL(Where)
                                            ' The user condition is added only after DateSQL has
                                            ' filled Where on each pass. The user name has its
                                            ' quotes doubled.
                                            Where = Where & " AND UU = " & "'" & SQLUser.Replace("'", "''") & "'"

                                            If UserAssignKind >= 2 Then
                                                'Section指定
                                                SelectSection = SectionInfoTbl(ix2).SectionName
                                            End If
                                            DataEdit(Where, SQLOKSw, UserIchiranDisp)
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                    DispCountU = AccessInfoTblCount
                    MsgBox("ユーザ別稼動プログラム一覧" & vbCrLf & _
                            "該当データ数=" & Format(AccessInfoTblCount, "#,###,##0"), _
                            MsgBoxStyle.OkOnly, Title)
                Else
                    MsgBox(Msg17, _
                             MsgBoxStyle.OkOnly, Title)
                End If
            Case Disp.DispD.Machine
                ' The kinds mean the same here as for users, applied to MachineInfoTbl and
                ' MSectionInfotbl.
                If MachineAssignKind <> 0 Then
                    StopSw = True
                    'マシン指定
                    IMSort = chkMIMS.Checked
                    IUSort = chkMIUS.Checked
                    AccessInfoTblCount = 0
                    SelectSection = ""
                    ix = 1
                    If MachineAssignKind = 3 Then
                        ix = MSectionInfoCnt
                    End If
                    If ix > 0 Then
                        For ix2 = 1 To ix
                            'Section別マシンでの検索
                            If MachineInfoCnt > 0 Then
                                For i = 1 To MachineInfoCnt
                                    UserSW = False
                                    If MachineAssignKind >= 2 Then
                                        If MachineInfoTbl(i).SectionCode = MSectionInfotbl(ix2).SectionID Then
                                            UserSW = True
                                        End If
                                    Else
                                        UserSW = True
                                    End If
                                    If UserSW = True Then
                                        SQLMachine = MachineInfoTbl(i).MachineName
                                        If SQLMachine <> "" Then
                                            SQLOKSw = "030"
                                            DateSQL(Where)
                                            Where = Where & " AND MM = " & "'" & SQLMachine.Replace("'", "''") & "'"
                                            If MachineAssignKind >= 2 Then
                                                'Section指定
                                                SelectSection = MSectionInfotbl(ix2).SectionName
                                            End If
                                            DataEdit(Where, SQLOKSw, MachineIchiranDisp)
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                    DispCountM = AccessInfoTblCount
                    MsgBox("マシン別稼動プログラム一覧" & vbCrLf & _
                            "該当データ数=" & Format(AccessInfoTblCount, "#,###,##0"), _
                            MsgBoxStyle.OkOnly, Title)
                Else
                    MsgBox(Msg18, _
                             MsgBoxStyle.OkOnly, Title)
                End If
            Case Disp.DispD.Files
                If txtFName.Text <> "" Then
                    StopSw = True
                    DateSQL(Where)
                    ' The process name matches anywhere in PRM. A % or _ typed in the box still
                    ' acts as a wildcard, and only single quotes are escaped.
                    Where = Where & " AND PRM like " & "'%" & txtFName.Text.Replace("'", "''") & "%'"
                    SQLOKSw = "60"
                    AccessInfoTblCount = 0
                    IMSort = chkFMS.Checked
                    IUSort = chkFUS.Checked
                    SelectSection = ""
                    DataEdit(Where, SQLOKSw, Fdisp)
                    DispCountF = AccessInfoTblCount
                    MsgBox("プロセス名指定" & vbCrLf & _
                            "該当データ数=" & Format(AccessInfoTblCount, "#,###,##0"), _
                            MsgBoxStyle.OkOnly, Title)
                Else
                    MsgBox(Msg19, _
                             MsgBoxStyle.OkOnly, Title)
                End If
            Case Disp.DispD.Program
                If txtPName.Text <> "" Then
                    SwWork = False
                    WR4 = ""
                    ' ProcessInfoCnt and ProcessInfoTbl are read only after ProcessInfoGet has
                    ' run.
                    ProcessInfoGet()
                    If ProcessInfoCnt > 0 Then
                        For ix2 = 1 To ProcessInfoCnt
                            MDsp = ix2
                            ' Both sides are upper-cased before Contains, so the match on the real
                            ' name ignores case.
                            If UCase(ProcessInfoTbl(MDsp).ProcessRealName).Contains(UCase(txtPName.Text)) = True Then
                                If SwWork = False Then
                                    WR4 = WR4 & "("
                                    ' The matching process names are joined into one condition.
                                    ' For example, two hits give "(PRM = 'a.exe' OR PRM =
                                    ' 'b.exe')".
                                    WR4 = WR4 & "PRM = '" & ProcessInfoTbl(MDsp).ProcessName.Replace("'", "''") & "'"
                                    SwWork = True
                                Else
                                    WR4 = WR4 & " OR " & "PRM = '" & ProcessInfoTbl(MDsp).ProcessName.Replace("'", "''") & "'"
                                End If
                            End If
                        Next
                        If SwWork = True Then
                            WR4 = WR4 & ")"
                        End If
                    End If
                    '検索条件あり
                    If SwWork = True Then
                        DateSQL(Where)
                        Where = Where & " AND " & WR4
                        SQLOKSw = "80"
                        AccessInfoTblCount = 0
                        IMSort = chkPMS.Checked
                        IUSort = chkPUS.Checked
                        SelectSection = ""
                        DataEdit(Where, SQLOKSw, Pdisp)
                        DispCountP = AccessInfoTblCount
                        MsgBox("プログラム名指定" & vbCrLf & _
                                "該当データ数=" & Format(AccessInfoTblCount, "#,###,##0"), _
                                MsgBoxStyle.OkOnly, Title)
                    Else
                        ' No process real name contained the text, so no search runs.
                        MsgBox(Msg21, _
                              MsgBoxStyle.OkOnly, Title)
                    End If
                Else
                    MsgBox(Msg20, _
                             MsgBoxStyle.OkOnly, Title)
                End If
            Case Disp.DispD.Other
                StopSw = True
                DateSQL(Where)
                ' This list keeps only rows whose JobID is not '0'.
                Where = Where & "AND JobID <> '0'"
                SQLOKSw = "070"
                AccessInfoTblCount = 0
                IMSort = chkOMS.Checked
                IUSort = chkOUS.Checked
                SelectSection = ""
                DataEdit(Where, SQLOKSw, Odisp)
                DispCountO = AccessInfoTblCount
                MsgBox("その他" & vbCrLf & _
                        "該当データ数=" & Format(AccessInfoTblCount, "#,###,##0"), _
                        MsgBoxStyle.OkOnly, Title)
        End Select
    End Sub


End Class
