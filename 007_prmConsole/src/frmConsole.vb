' Drives the console window that browses recorded process runs. The period controls and CB1 set a
' From/To month range, and DataEdit turns it into a dbDateTime condition, loads AccessInfo rows
' into ServerData.AccessInfoTbl, sorts them with TBLSort and fills the selected tab's grid with
' program names looked up from ProcessInfoTbl. Each search stores its period per tab in the Fp
' arrays and sets DispDataS, and preview, print and text export build PrintData from that tab's
' grid and prepend a header with PrintFinalEdit. The period fields are shared by all handlers,
' DispToY stays 0 until the Load handler sets it, and any failed database call ends the
' application with End.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class frmConsole
    Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナで生成されたコード "
    ''' <summary>
    ''' InitializeComponent must run before any handler here touches the grids, labels or CB1.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Disposes the designer's component container only on an explicit dispose (disposing True),
    ''' then lets the base form release its own resources.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Designer container for non-visual components; Dispose releases it together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''ＣＳＶ出力追加

#Region "コントロール宣言(Control Declare)"
    Friend WithEvents 監視対象除外プロセス登録EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A separate dialog from OFD, used only to pick the process exclusion list.
    ''' </summary>
    Friend WithEvents OFDE As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataGridViewTextBoxColumn22 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn23 As System.Windows.Forms.DataGridViewTextBoxColumn

#End Region
#End Region
#Region "Class宣言(class Declare)"
    'タブの並び
    Private Class Disp
        ''' <summary>
        ''' Values 0 to 5 follow Tab.SelectedIndex; the code here adds 1 to get TabNo, which indexes
        ''' the Fp arrays and picks the PrintEdit and PrintFinalEdit case.
        ''' </summary>
        Public Enum DispD
            Ichiran = 0
            Users = 1
            Machine = 2
            Files = 3
            Program = 4
            Other = 5
        End Enum
    End Class

    '警告表示数の確認を検索中に行ったか
    Private WarningAsked As Boolean
#End Region
#Region "定数定義(Constant Define)"

#End Region
#Region "独自関数(User's Function)"
    ''' <summary>
    ''' From DispIndex (0 to 10: 1 to 11 months, 11: one year, 12: two years, 13: all) sets the
    ''' From year and month so that From to To spans that many months, and the four labels.
    ''' </summary>
    Private Sub CB1Edit()
        ' Months(k) is the span in months for CB1 index k: indexes 0 to 11 give 1 to 12 and index
        ' 12 gives 24. Index 13 has no entry and is handled by the branch below before the array
        ' is read.
        Dim Months() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 24}
        '期間の設定前（フォーム作成中）
        If DispToY = 0 Then
            Exit Sub
        End If
        lbToY.Text = DispToY.ToString
        lbToM.Text = DispToM.ToString
        ' For すべて only the labels are blanked; DispFromY and DispFromM keep their earlier values,
        ' which DateSQL and PrintFinalEdit skip for this index.
        If DispIndex = 13 Then
            lbFromY.Text = ""
            lbFromM.Text = ""
        Else
            ' AddMonths(1 - span) steps back so that From and To together cover span months,
            ' counting both end months. For To month 3 and index 2 (three months) this is
            ' AddMonths(-2), giving From month 1 of the same year; for To month 1 and index 11 it
            ' is AddMonths(-11), giving From month 2 of the previous year. Day 1 keeps AddMonths
            ' from clipping the day.
            Dim FromDate As Date = New Date(DispToY, DispToM, 1).AddMonths(1 - Months(DispIndex))
            DispFromY = FromDate.Year
            DispFromM = FromDate.Month
            lbFromY.Text = DispFromY.ToString
            lbFromM.Text = DispFromM.ToString
        End If
    End Sub

    ''' <summary>
    ''' The condition on dbDateTime for the period: from the first day of From's month to before
    ''' the first day of the month after To (only the upper bound for すべて).
    ''' </summary>
    Private Sub DateSQL(ByRef Where As String)
        ' Where is rebuilt from scratch, so any value passed in is discarded.
        Where = ""
        If DispIndex <> 13 Then
            Where = "dbDateTime >= #" & Format(New Date(DispFromY, DispFromM, 1)) & "# AND "
        End If
        ' The upper bound is the first day of the month after To and is exclusive, so every time
        ' on To's last day is included. Example: From month 1 and To month 3 of one year give
        ' dbDateTime >= first of month 1 AND dbDateTime < first of month 4. Format without a
        ' pattern writes the general date form between the # delimiters.
        Where = Where & "dbDateTime < #" & Format(New Date(DispToY, DispToM, 1).AddMonths(1)) & "# "
    End Sub

    ''' <summary>
    ''' Reads the AccessInfo rows for Where after those already in AccessInfoTbl, sorts them and
    ''' shows the whole table in the selected tab's grid. Past WarningCount it asks once in a
    ''' search (a search starts with AccessInfoTblCount = 0) whether to go on.
    ''' </summary>
    Private Sub DataEdit(ByVal Where As String, ByVal SQLOKSw As String, ByRef DispCount As Integer)
        Dim RecCount As Integer
        Dim RecCnt As Integer = 0
        Dim i As Integer
        ' Tab pages are 0-based; TabNo is 1-based to match the Fp arrays and the cases of
        ' PrintEdit.
        Dim TabNo As Integer = Tab.SelectedIndex + 1

        '検索の開始（プログラム名は検索ごとに1回読む）
        If AccessInfoTblCount = 0 Then
            ' Only a call with an empty table counts as a new search, so StopFlag and WarningAsked
            ' reset and the program names are reloaded. On later calls a No given earlier in the
            ' same search stays in force, so the database is skipped and the existing rows are
            ' only redisplayed.
            StopFlag = False
            WarningAsked = False
            ProcessInfoGet()
        End If
        If Not StopFlag Then
            If DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, ServerData.DBName, ServerData.DBPath, SQLOKSw) = False Then
                End
            End If
            If DBFunctionPrm.RecordCountGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "AccessInfo", Where, RecCount, SQLOKSw) = False Then
                End
            End If
            ' The check compares the total after this read, existing rows plus RecCount, with
            ' WarningCount. WarningAsked limits the question to once per search, so after a Yes
            ' later calls in the same search grow past the limit without asking again.
            If WarningAsked = False And AccessInfoTblCount + RecCount > WarningCount Then
                WarningAsked = True
                If MsgBox(Msg2, MsgBoxStyle.YesNo, Title) = MsgBoxResult.No Then
                    StopFlag = True
                    MsgBox(Msg4, MsgBoxStyle.OkOnly, Title)
                End If
            End If
            ' After a No the table stays as it was; the connection is still closed below.
            If Not StopFlag And RecCount > 0 Then
                ' The table is 1-based with slot 0 unused, so the upper bound equals the new
                ' count; Preserve keeps the rows already read.
                ReDim Preserve AccessInfoTbl(AccessInfoTblCount + RecCount)
                For i = 1 To RecCount
                    ' RecordGet is called once per counted row and AccessInfoSet copies the row it
                    ' leaves in dr1; the count is raised first so the row lands in the next free
                    ' slot.
                    If DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "AccessInfo", Where, RecCnt, SQLOKSw) = False Then
                        End
                    End If
                    AccessInfoTblCount = AccessInfoTblCount + 1
                    AccessInfoSet(AccessInfoTblCount)
                Next
            End If
            If DBFunctionPrm.DBClose(DBFunctionPrm.cn1, SQLOKSw) = False Then
                End
            End If
        End If
        ' Sorting runs even when the read was stopped, so the grid always shows the table in the
        ' order chosen by IMSort and IUSort.
        TBLSort(0)

        '表示（日時、ユーザ、マシン、プロセス、プログラム名）
        Dim DGV As DataGridView = {dgvIchiran, dgvUser, dgvMachine, dgvFile, dgvProgram, dgvOther}(TabNo - 1)
        ' The grid is cleared and refilled from the whole table, not only from the rows added by
        ' this call.
        DGV.Rows.Clear()
        For i = 1 To AccessInfoTblCount
            Dim ProgramName As String = ""
            ' Linear search of the names loaded by ProcessInfoGet; a process with no entry shows
            ' an empty program name. Under Option Compare Text the match ignores case.
            For j As Integer = 1 To ProcessInfoCnt
                If ProcessInfoTbl(j).ProcessName = AccessInfoTbl(i).ProcessName Then
                    ProgramName = ProcessInfoTbl(j).ProcessRealName
                    Exit For
                End If
            Next
            With AccessInfoTbl(i)
                ' The cell order (date, user, machine, process, program) is the order PrintEdit
                ' reads back by cell index; the date text is 19 characters, which PrintEdit pads
                ' to 20.
                DGV.Rows.Add(Format(.wDate, "yyyy/MM/dd HH:mm:ss"), .UserName, .MachineName, .ProcessName, ProgramName)
            End With
        Next
        ' Returns the number of grid rows just filled through the ByRef parameter.
        DispCount = AccessInfoTblCount

        '検索した期間（プレビュー・印刷・テキスト出力用）
        DispIndexFp(TabNo) = DispIndex
        DispFromYFp(TabNo) = DispFromY
        DispFromMFp(TabNo) = DispFromM
        DispToYFp(TabNo) = DispToY
        DispToMFp(TabNo) = DispToM
        ' DispDataS names the tab whose grid and stored period preview, print and export use;
        ' Tab_Click also sets it.
        DispDataS = TabNo
    End Sub

    ''' <summary>
    ''' Every ProcessInfo row into ServerData.ProcessInfoTbl(1 to ProcessInfoCnt).
    ''' </summary>
    Private Sub ProcessInfoGet()
        Dim RecCnt As Integer = 0
        If DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, ServerData.DBName, ServerData.DBPath, "090") = False Then
            End
        End If
        ' An empty Where covers the whole ProcessInfo table; ProcessInfoCnt receives its row count
        ' through the ByRef argument.
        If DBFunctionPrm.RecordCountGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "ProcessInfo", "", ProcessInfoCnt, "091") = False Then
            End
        End If
        ' Without Preserve the ReDim drops the previous names, so each search reloads them in
        ' full; slot 0 is unused.
        ReDim ProcessInfoTbl(ProcessInfoCnt)
        For i As Integer = 1 To ProcessInfoCnt
            If DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "ProcessInfo", "", RecCnt, "092") = False Then
                End
            End If
            With ProcessInfoTbl(i)
                ' A null column becomes an empty string, so the lookup in DataEdit never compares
                ' against Nothing.
                .ProcessName = If(DBFunctionPrm.dr1.IsDBNull(0), "", DBFunctionPrm.dr1.GetString(0))
                .ProcessRealName = If(DBFunctionPrm.dr1.IsDBNull(1), "", DBFunctionPrm.dr1.GetString(1))
            End With
        Next
        If DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "093") = False Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Shows the period that the selected tab was last searched with, when it has been.
    ''' </summary>
    Private Sub ReDraw()
        Dim TabNo As Integer = Tab.SelectedIndex + 1
        ' A To year of 0 in the Fp arrays means this tab has not been searched yet, so the period
        ' controls are left as they are.
        If DispToYFp(TabNo) = 0 Then
            Exit Sub
        End If
        DispToY = DispToYFp(TabNo)
        DispToM = DispToMFp(TabNo)
        DispIndex = DispIndexFp(TabNo)
        ' Assigning SelectedIndex raises CB1_SelectedIndexChanged only when the index changes, and
        ' that handler already calls CB1Edit; the explicit call covers an unchanged index. From is
        ' recomputed from To and the span instead of being read from DispFromYFp.
        CB1.SelectedIndex = DispIndex
        CB1Edit()
    End Sub
    ''' <summary>
    ''' Copies the current dr1 row into AccessInfoTbl(i) by column position, so the column order of
    ''' the reader's query fixes the meaning of each ordinal. Columns 0, 1 and 5 to 8 are read
    ''' without a null check and must hold values; columns 2 to 4, 9 and 10 become empty strings
    ''' when null. TargetSection does not come from the row but from the SelectSection in force when
    ''' the row is read.
    ''' </summary>
    Private Sub AccessInfoSet(ByVal i As Integer)
        '２００８／８　スプール廃止、履歴化
        With ServerData.AccessInfoTbl(i)
            '2013/2/26 修正開始
            .JobId = DBFunctionPrm.dr1.GetString(0)
            .wDate = DBFunctionPrm.dr1.GetDateTime(1)
            If Not DBFunctionPrm.dr1.IsDBNull(2) Then
                .UserName = DBFunctionPrm.dr1.GetString(2)
            Else
                .UserName = ""
            End If
            If Not DBFunctionPrm.dr1.IsDBNull(3) Then
                .MachineName = DBFunctionPrm.dr1.GetString(3)
            Else
                .MachineName = ""
            End If
            If Not DBFunctionPrm.dr1.IsDBNull(4) Then
                .ProcessName = DBFunctionPrm.dr1.GetString(4)
            Else
                .ProcessName = ""
            End If
            .IR1 = DBFunctionPrm.dr1.GetInt32(5)
            .IR2 = DBFunctionPrm.dr1.GetInt32(6)
            .BR = DBFunctionPrm.dr1.GetBoolean(7)
            .DR = DBFunctionPrm.dr1.GetDateTime(8)
            '2010/1/17 修正開始
            If Not DBFunctionPrm.dr1.IsDBNull(9) Then
                .SR1 = DBFunctionPrm.dr1.GetString(9)
            Else
                .SR1 = ""
            End If
            If Not DBFunctionPrm.dr1.IsDBNull(10) Then
                .SR2 = DBFunctionPrm.dr1.GetString(10)
            Else
                .SR2 = ""
            End If
            .TargetSection = SelectSection
        End With

    End Sub

#End Region
#Region "Table作成関数(Table Make Function)"

#End Region
#Region "Table更新関数(Table Update Function)"
    ''' <summary>
    ''' Sorts AccessInfoTbl(1 to AccessInfoTblCount) in place by adjacent swaps. Each pass stops at
    ''' the first pair out of order, swaps it and starts again from the first pair, and the loop
    ''' ends after a full pass with no swap. Only strictly greater pairs are swapped, so rows with
    ''' equal keys keep their order. With zero or one rows the inner loop never runs.
    ''' </summary>
    Private Sub TBLSort(ByVal SortSW As Integer)
        Dim I As Integer
        Dim flg As Boolean = True
        Do While flg
            flg = False
            For I = 1 To AccessInfoTblCount - 1
                ' Both flags sort by machine, then user, then wDate; IMSort alone by machine, then
                ' wDate; IUSort alone by user, then wDate; neither by wDate only. Name comparisons
                ' follow Option Compare Text, so case is ignored.
                If IMSort = True And IUSort = True Then
                    If AccessInfoTbl(I).MachineName > AccessInfoTbl(I + 1).MachineName Then
                        flg = True
                    ElseIf AccessInfoTbl(I).MachineName = AccessInfoTbl(I + 1).MachineName Then
                        If AccessInfoTbl(I).UserName > AccessInfoTbl(I + 1).UserName Then
                            flg = True
                        ElseIf AccessInfoTbl(I).UserName = AccessInfoTbl(I + 1).UserName Then
                            If AccessInfoTbl(I).wDate > AccessInfoTbl(I + 1).wDate Then
                                flg = True
                            End If
                        End If
                    End If
                ElseIf IMSort = True Then
                    If AccessInfoTbl(I).MachineName > AccessInfoTbl(I + 1).MachineName Then
                        flg = True
                    ElseIf AccessInfoTbl(I).MachineName = AccessInfoTbl(I + 1).MachineName Then
                        If AccessInfoTbl(I).wDate > AccessInfoTbl(I + 1).wDate Then
                            flg = True
                        End If
                    End If
                ElseIf IUSort = True Then
                    If AccessInfoTbl(I).UserName > AccessInfoTbl(I + 1).UserName Then
                        flg = True
                    ElseIf AccessInfoTbl(I).UserName = AccessInfoTbl(I + 1).UserName Then
                        If AccessInfoTbl(I).wDate > AccessInfoTbl(I + 1).wDate Then
                            flg = True
                        End If
                    End If
                Else
                    If AccessInfoTbl(I).wDate > AccessInfoTbl(I + 1).wDate Then
                        flg = True
                    End If
                End If
                If flg = True Then
                    ' AccessInfoWk holds one row during the swap; Exit For restarts the scan
                    ' because flg is now True.
                    AccessInfoWk = AccessInfoTbl(I)
                    AccessInfoTbl(I) = AccessInfoTbl(I + 1)
                    AccessInfoTbl(I + 1) = AccessInfoWk
                    Exit For
                End If
            Next
        Loop

    End Sub
#End Region
#Region "コントロールイベント(Control Event)"
    Private Sub frmConsole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ApPath becomes the starting folder of OFD in the process-name import.
        ApPath = Application.StartupPath
        ServerData.DBName = "prmDatabase"
        ' The database file is DBName plus the Ext extension in a folder under the common
        ' application data folder; when it is absent the console shows Msg1 and ends.
        ServerData.DBPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\ProcessRunningMonitor"
        ServerData.DBFullPath = ServerData.DBPath + "\" + ServerData.DBName + "." + Ext
        If IO.File.Exists(ServerData.DBFullPath) = False Then
            MsgBox(Msg1, MsgBoxStyle.OkOnly, Title)
            End
        End If

        ' An empty registry value falls back to 10000 rows before DataEdit asks whether to go on;
        ' a non-numeric value makes Integer.Parse throw.
        RegWk = GetReg(RegConsoleKey, RegWarningCount)
        If RegWk = "" Then
            WarningCount = 10000
        Else
            WarningCount = Integer.Parse(RegWk)
        End If

        'ライセンス（Controlテーブル）
        Dim RecCnt As Integer = 0
        If DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, ServerData.DBName, ServerData.DBPath, "001") = False Then
            End
        End If
        ' With an empty Where the first Control row is taken through dr1, and its fields are read
        ' by position below.
        If DBFunctionPrm.RecordGet(DBFunctionPrm.cn1, DBFunctionPrm.cmd1, DBFunctionPrm.dr1, ServerData.DBName, "Control", "", RecCnt, "002") = False Then
            End
        End If
        With ControlTbl
            .FirstAccessDate = DBFunctionPrm.dr1.GetDateTime(0)
            .RegFlag = DBFunctionPrm.dr1.GetBoolean(1)
            .UName = If(DBFunctionPrm.dr1.IsDBNull(2), "", DBFunctionPrm.dr1.GetString(2))
            .PWD = If(DBFunctionPrm.dr1.IsDBNull(3), "", DBFunctionPrm.dr1.GetString(3))
            .ExpireFlag = DBFunctionPrm.dr1.GetBoolean(4)
        End With
        If DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "003") = False Then
            End
        End If
        Touroku = ControlTbl.RegFlag
        If Touroku = False Then
            ' With RegFlag False the registration form is shown modally before the console is
            ' usable.
            My.Forms.frmReg.ShowDialog()
            My.Forms.frmReg.Close()
        End If

        '集計期間：今月まで１ヶ月分
        DispToY = Now.Year
        DispToM = Now.Month
        DispIndex = 0
        CB1.SelectedIndex = 0
        CB1Edit()
    End Sub

    'プロセス名称登録（CSV：プロセス名,プログラム名）
    Private Sub プロセス名称登録PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プロセス名称登録PToolStripMenuItem.Click
        Dim FNo As Integer
        Dim bufDec() As String

        With OFD
            .Title = "プロセス名称登録"
            .FileName = ""
            .InitialDirectory = ApPath
        End With
        If OFD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            FNo = FreeFile()
            ' The file is opened before the database and both stay open through the loop; after an
            ' error the Catch shows Msg22 and the code then closes the database and the file.
            FileOpen(FNo, OFD.FileName, OpenMode.Input)
            If DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, DBName, DBPath, "886") = False Then
                End
            End If
            Try
                Do Until EOF(FNo)
                    ' Fields after the second are ignored, and a line with fewer than two fields
                    ' or an empty name is skipped.
                    bufDec = Split(LineInput(FNo), ",")
                    If bufDec.Length >= 2 AndAlso bufDec(0) <> "" AndAlso bufDec(1) <> "" Then
                        ' A program name longer than 64 as measured by LenB is cut with MidB to
                        ' its first 64 before being stored.
                        If LenB(bufDec(1)) > 64 Then
                            bufDec(1) = MidB(bufDec(1), 1, 64)
                        End If
                        ' OleDb binds ? placeholders by position rather than by name, so the
                        ' program name must be added first and the process name second. The
                        ' statement only updates: a process name not yet in ProcessInfo changes
                        ' nothing.
                        DBFunctionPrm.cmd1 = New OleDb.OleDbCommand("UPDATE ProcessInfo SET ProcessRealName = ? WHERE ProcessName = ?", DBFunctionPrm.cn1)
                        DBFunctionPrm.cmd1.Parameters.AddWithValue("ProcessRealName", bufDec(1))
                        DBFunctionPrm.cmd1.Parameters.AddWithValue("ProcessName", bufDec(0))
                        DBFunctionPrm.cmd1.ExecuteNonQuery()
                    End If
                Loop
                ' Msg16 appears after the last line; rows updated before an exception stay
                ' updated.
                MsgBox(Msg16, MsgBoxStyle.OkOnly, Title)
            Catch ex As Exception
                MsgBox(Msg22, MsgBoxStyle.OkOnly, Title)
            End Try
            If DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "887") = False Then
                End
            End If
            FileClose(FNo)
        End If
    End Sub

    Private Sub プロセス名称一覧QToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プロセス名称一覧QToolStripMenuItem.Click
        frmProcessList.ShowDialog()
        frmProcessList.Close()
    End Sub

    '監視対象除外プロセス登録（1行1プロセス名のテキスト → データベースフォルダのExceptTxt）
    Private Sub 監視対象除外プロセス登録EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 監視対象除外プロセス登録EToolStripMenuItem.Click
        OFDE.FileName = ""
        If OFDE.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Overwrite True replaces the whole ExceptTxt file rather than merging the new names
            ' into it.
            IO.File.Copy(OFDE.FileName, DBPath & "\ExceptTxt", True)
            MsgBox(Msg16, MsgBoxStyle.OkOnly, Title)
        End If
    End Sub

    Private Sub btnReRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReRead.Click
        ' Re-read runs the same handler as Button2.
        Button2_Click(sender, e)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, 終了XToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub Tab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tab.Click
        ' ReDraw restores the period controls only for a tab that was already searched; DispDataS
        ' is set either way, so preview, print and export target the visible tab.
        ReDraw()
        DispDataS = Tab.SelectedIndex + 1

    End Sub
    '2016/12/12 追加
    'ユーザ指定のダイアログを表示します
    Private Sub ButtonUserAssign_Click(sender As System.Object, e As System.EventArgs) Handles ButtonUserAssign.Click
        ' OPFlag is cleared before the dialog. After it closes, the label shows the first entry of
        ' UserInfoTbl or SectionInfoTbl according to UserAssignKind 1, 2 or 3; any other kind, or
        ' an empty table, leaves the label unchanged. PrintFinalEdit copies this label into the
        ' user tab's header.
        OPFlag = False
        My.Forms.frmUserAssign.ShowDialog()
        My.Forms.frmUserAssign.Close()

        Select Case UserAssignKind
            Case 1
                If UserInfoCnt > 0 Then
                    lblUserAssign.Text = "指定種別<指定先>：ユーザ指定<" & UserInfoTbl(1).UserName & ">"
                End If
            Case 2
                If SectionInfoCnt > 0 Then
                    lblUserAssign.Text = "指定種別<指定先>：部署指定<" & SectionInfoTbl(1).SectionName & ">のみ"
                End If
            Case 3
                If SectionInfoCnt > 0 Then
                    lblUserAssign.Text = "指定種別<指定先>：部署指定<" & SectionInfoTbl(1).SectionName & ">以下全て"
                End If
        End Select
    End Sub

    '2016/12/26 追加
    Private Sub ButtonMachineAssign_Click(sender As System.Object, e As System.EventArgs) Handles ButtonMachineAssign.Click
        ' Follows the same pattern as the user assignment, using MachineAssignKind with
        ' MachineInfoTbl or MSectionInfotbl; PrintFinalEdit copies this label into the machine
        ' tab's header.
        OPFlag = False
        My.Forms.frmMachineAssign.ShowDialog()
        My.Forms.frmMachineAssign.Close()
        Select Case MachineAssignKind
            Case 1
                If MachineInfoCnt > 0 Then
                    lblMachineAssign.Text = "指定種別<指定先>：マシン指定<" & MachineInfoTbl(1).MachineName & ">"
                End If
            Case 2
                If MSectionInfoCnt > 0 Then
                    lblMachineAssign.Text = "指定種別<指定先>：部署指定<" & MSectionInfotbl(1).SectionName & ">のみ"
                End If
            Case 3
                If MSectionInfoCnt > 0 Then
                    lblMachineAssign.Text = "指定種別<指定先>：部署指定<" & MSectionInfotbl(1).SectionName & ">以下全て"
                End If
        End Select
    End Sub

    'プレビュー実行
    Private Sub プレビューZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プレビューZToolStripMenuItem.Click

        ' DoEvents lets the wait cursor appear before the text is built.
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' Sw2 sits between the third and fourth fields, so each record prints as two lines: date,
        ' user and machine, then process and program.
        PrintEdit(", ", vbCrLf)

        ' DispDataS = 0 means no tab has been searched or selected; an empty PrintData means the
        ' tab has no rows. Either case shows Msg8 and stops.
        If DispDataS = 0 Or PrintData = "" Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(Msg8, , Title)
            Exit Sub
        End If

        'タイトル項目追加部分
        PrintFinalEdit()


        Cursor.Current = Cursors.Default
        Application.DoEvents()

        ' PrintFinalEdit has already put the header in front of PrintData before the preview
        ' opens.
        My.Forms.PreView.ShowDialog()
        My.Forms.PreView.Close()
    End Sub

    ''' <summary>
    ''' Builds PrintData from the grid of tab DispDataS as fixed-width text. Each of the five cells
    ''' is padded with spaces to its width (20, 32, 32, 50, 50) and then cut to that width with
    ''' MidB, with Sw between fields except Sw2 after the third. Records are joined with vbCrLf,
    ''' with none after the last. The six cases differ only in the grid and its count variable.
    ''' </summary>
    Private Sub PrintEdit(ByVal Sw As String, ByVal Sw2 As String)

        PrintData = ""
        Select Case DispDataS

            ' With no tab recorded PrintData stays empty.
            Case 0

            Case 1

                With dgvIchiran
                    ' Grid rows are 0-based, hence i - 1, and DispCountI must not exceed the row
                    ' count. With a count of 0, PrintData stays "", which callers treat as no
                    ' data.
                    For i As Integer = 1 To DispCountI

                        ' The date text in Cells(0) is 19 characters, so its 20-wide field ends in
                        ' one space; a user or machine name longer than 32 is cut by MidB.
                        PrintData = PrintData & _
                        MidB(.Rows(i - 1).Cells(0).Value.ToString.PadRight(20, " "c), 1, 20) & Sw & _
                        MidB(.Rows(i - 1).Cells(1).Value.ToString.PadRight(32, " "c), 1, 32) & Sw & _
                        MidB(.Rows(i - 1).Cells(2).Value.ToString.PadRight(32, " "c), 1, 32) & Sw2 & _
                        MidB(.Rows(i - 1).Cells(3).Value.ToString.PadRight(50, " "c), 1, 50) & Sw & _
                        MidB(.Rows(i - 1).Cells(4).Value.ToString.PadRight(50, " "c), 1, 50)

                        If i <> DispCountI Then
                            PrintData = PrintData & vbCrLf
                        End If

                    Next
                End With

            Case 2
                With dgvUser
                    For i As Integer = 1 To DispCountU

                        PrintData = PrintData & _
                        MidB(.Rows(i - 1).Cells(0).Value.ToString.PadRight(20, " "c), 1, 20) & Sw & _
                        MidB(.Rows(i - 1).Cells(1).Value.ToString.PadRight(32, " "c), 1, 32) & Sw & _
                        MidB(.Rows(i - 1).Cells(2).Value.ToString.PadRight(32, " "c), 1, 32) & Sw2 & _
                        MidB(.Rows(i - 1).Cells(3).Value.ToString.PadRight(50, " "c), 1, 50) & Sw & _
                        MidB(.Rows(i - 1).Cells(4).Value.ToString.PadRight(50, " "c), 1, 50)

                        If i <> DispCountU Then
                            PrintData = PrintData & vbCrLf
                        End If
                    Next
                End With

            Case 3
                With dgvMachine

                    For i As Integer = 1 To DispCountM

                        PrintData = PrintData & _
                        MidB(.Rows(i - 1).Cells(0).Value.ToString.PadRight(20, " "c), 1, 20) & Sw & _
                        MidB(.Rows(i - 1).Cells(1).Value.ToString.PadRight(32, " "c), 1, 32) & Sw & _
                        MidB(.Rows(i - 1).Cells(2).Value.ToString.PadRight(32, " "c), 1, 32) & Sw2 & _
                        MidB(.Rows(i - 1).Cells(3).Value.ToString.PadRight(50, " "c), 1, 50) & Sw & _
                        MidB(.Rows(i - 1).Cells(4).Value.ToString.PadRight(50, " "c), 1, 50)

                        If i <> DispCountM Then
                            PrintData = PrintData & vbCrLf
                        End If
                    Next
                End With
            Case 4

                With dgvFile

                    For i As Integer = 1 To DispCountF

                        PrintData = PrintData & _
                        MidB(.Rows(i - 1).Cells(0).Value.ToString.PadRight(20, " "c), 1, 20) & Sw & _
                        MidB(.Rows(i - 1).Cells(1).Value.ToString.PadRight(32, " "c), 1, 32) & Sw & _
                        MidB(.Rows(i - 1).Cells(2).Value.ToString.PadRight(32, " "c), 1, 32) & Sw2 & _
                        MidB(.Rows(i - 1).Cells(3).Value.ToString.PadRight(50, " "c), 1, 50) & Sw & _
                        MidB(.Rows(i - 1).Cells(4).Value.ToString.PadRight(50, " "c), 1, 50)

                        If i <> DispCountF Then
                            PrintData = PrintData & vbCrLf
                        End If
                    Next
                End With

            Case 5

                With dgvProgram

                    For i As Integer = 1 To DispCountP

                        PrintData = PrintData & _
                        MidB(.Rows(i - 1).Cells(0).Value.ToString.PadRight(20, " "c), 1, 20) & Sw & _
                        MidB(.Rows(i - 1).Cells(1).Value.ToString.PadRight(32, " "c), 1, 32) & Sw & _
                        MidB(.Rows(i - 1).Cells(2).Value.ToString.PadRight(32, " "c), 1, 32) & Sw2 & _
                        MidB(.Rows(i - 1).Cells(3).Value.ToString.PadRight(50, " "c), 1, 50) & Sw & _
                        MidB(.Rows(i - 1).Cells(4).Value.ToString.PadRight(50, " "c), 1, 50)

                        If i <> DispCountP Then
                            PrintData = PrintData & vbCrLf
                        End If
                    Next
                End With

            Case 6

                With dgvOther

                    For i As Integer = 1 To DispCountO

                        PrintData = PrintData & _
                        MidB(.Rows(i - 1).Cells(0).Value.ToString.PadRight(20, " "c), 1, 20) & Sw & _
                        MidB(.Rows(i - 1).Cells(1).Value.ToString.PadRight(32, " "c), 1, 32) & Sw & _
                        MidB(.Rows(i - 1).Cells(2).Value.ToString.PadRight(32, " "c), 1, 32) & Sw2 & _
                        MidB(.Rows(i - 1).Cells(3).Value.ToString.PadRight(50, " "c), 1, 50) & Sw & _
                        MidB(.Rows(i - 1).Cells(4).Value.ToString.PadRight(50, " "c), 1, 50)

                        If i <> DispCountO Then
                            PrintData = PrintData & vbCrLf
                        End If
                    Next
                End With

        End Select


    End Sub
    ''' <summary>
    ''' Prepends a header to PrintData: a title for tab DispDataS, the assignment label for tabs 2
    ''' and 3, then the period stored for that tab by its last search and a dashed rule.
    ''' </summary>
    Private Sub PrintFinalEdit()

        Dim PrintFin As String = ""

        Select Case DispDataS
            '一覧表示
            Case 1
                PrintFin = "稼動プログラム一覧" & vbCrLf & vbCrLf
                PrintFin = PrintFin & "　　集計期間："
            Case 2
                PrintFin = "ユーザ別稼動プログラム一覧" & vbCrLf & vbCrLf
                PrintFin = PrintFin & "　" & lblUserAssign.Text & vbCrLf
                PrintFin = PrintFin & "　　集計期間："
            Case 3
                PrintFin = "マシン別稼動プログラム一覧" & vbCrLf & vbCrLf
                PrintFin = PrintFin & "　" & lblMachineAssign.Text & vbCrLf
                PrintFin = PrintFin & "　　集計期間："
                'プロセス名指定
            Case 4
                PrintFin = "プロセス名指定" & vbCrLf & vbCrLf
                PrintFin = PrintFin & "　　集計期間："

            Case 5
                'プログラム名指定
                PrintFin = "プログラム名指定" & vbCrLf & vbCrLf
                PrintFin = PrintFin & "　　集計期間："
            Case 6
                PrintFin = "その他" & vbCrLf & vbCrLf
                PrintFin = PrintFin & "　　集計期間："

        End Select

        If DispIndexFp(DispDataS) <> 13 Then
            PrintFin = PrintFin & DispFromYFp(DispDataS).ToString & "年"
            PrintFin = PrintFin & DispFromMFp(DispDataS).ToString & "月　～　"
            PrintFin = PrintFin & DispToYFp(DispDataS).ToString & "年"
            PrintFin = PrintFin & DispToMFp(DispDataS).ToString & "月"
        Else
            PrintFin = PrintFin & "　～　"
            PrintFin = PrintFin & DispToYFp(DispDataS).ToString & "年"
            PrintFin = PrintFin & DispToMFp(DispDataS).ToString & "月"

        End If
        PrintFin = PrintFin & vbCrLf
        PrintFin = PrintFin & "------------------------------------------------------------------" & vbCrLf
        ' The header comes first, followed by the rows already in PrintData.
        PrintData = PrintFin & PrintData

    End Sub
    Private Sub CB1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB1.SelectedIndexChanged
        ' The index picks the span from CB1Edit's Months table; 13 means すべて.
        DispIndex = CB1.SelectedIndex
        CB1Edit()
    End Sub

    Private Sub btnYUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYUp.Click
        ' Shifts both ends by one year, so the span stays the same without calling CB1Edit. With
        ' すべて selected From is left alone and its labels stay blank.
        DispToY = DispToY + 1
        lbToY.Text = DispToY.ToString
        If CB1.SelectedIndex <> 13 Then
            DispFromY = DispFromY + 1
            lbFromY.Text = DispFromY.ToString
        End If
    End Sub

    Private Sub btnYDwn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYDwn.Click
        DispToY = DispToY - 1
        lbToY.Text = DispToY.ToString
        If CB1.SelectedIndex <> 13 Then
            DispFromY = DispFromY - 1
            lbFromY.Text = DispFromY.ToString
        End If
    End Sub

    Private Sub btnMUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMUp.Click
        ' Moves both ends forward one month. Month 13 wraps to month 1 with the year carried, so
        ' To month 12 of year Y becomes month 1 of Y + 1. From moves the same way, keeping the
        ' span.
        DispToM = DispToM + 1
        If DispToM > 12 Then
            DispToY = DispToY + 1
            lbToY.Text = DispToY.ToString
            DispToM = 1
        End If
        lbToM.Text = DispToM.ToString
        If CB1.SelectedIndex <> 13 Then
            DispFromM = DispFromM + 1
            If DispFromM > 12 Then
                DispFromY = DispFromY + 1
                lbFromY.Text = DispFromY.ToString
                DispFromM = 1
            End If
            lbFromM.Text = DispFromM.ToString
        End If

    End Sub

    Private Sub BtnMDwn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMDwn.Click
        ' Mirrors btnMUp: month 0 wraps to month 12 of the previous year for both ends.
        DispToM = DispToM - 1
        If DispToM < 1 Then
            DispToY = DispToY - 1
            lbToY.Text = DispToY.ToString
            DispToM = 12
        End If
        lbToM.Text = DispToM.ToString
        If CB1.SelectedIndex <> 13 Then
            DispFromM = DispFromM - 1
            If DispFromM < 1 Then
                DispFromY = DispFromY - 1
                lbFromY.Text = DispFromY.ToString
                DispFromM = 12
            End If
            lbFromM.Text = DispFromM.ToString
        End If

    End Sub

    ''印刷
    Private Sub 印刷PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷PToolStripMenuItem.Click

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' Builds the same two-line records and header as the preview.
        PrintEdit(", ", vbCrLf)

        If DispDataS = 0 Or PrintData = "" Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(Msg8, , Title)
            Exit Sub
        End If

        'タイトル項目追加部分
        PrintFinalEdit()

        Cursor.Current = Cursors.Default
        Application.DoEvents()

        ' The dialog works on PrintDocument1, so the printer chosen there is the one Print uses.
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.Print()
        End If

    End Sub


    Private Sub プリンタの設定RToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プリンタの設定RToolStripMenuItem.Click

        With PageSetupDialog1

            ' The dialog starts from the document's current default page settings; only OK copies
            ' the edited settings back, where later Print calls pick them up.
            .Document = PrintDocument1
            .PageSettings = PrintDocument1.DefaultPageSettings
        End With

        If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
            PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
        End If

    End Sub

    'CSV出力
    Private Sub CSV出力VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSV出力VToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        ' Passes a tab for both separators, where preview and print pass a comma and a line break.
        CSVEdit(vbTab, vbTab)

        If DispDataS = 0 Or PrintData = "" Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(Msg8, , Title1)
            Exit Sub
        End If

        'タイトル項目追加部分
        PrintFinalEdit()

        Cursor.Current = Cursors.Default
        Application.DoEvents()

        Dim FName As String
        Dim FPass As String
        Dim DR As DialogResult

        ''ファイル名を決定する
        With SFD
            .FileName = ""
            .Title = "名前を付けて保存"
            .Filter = "Textﾌｧｲﾙ (*.txt)|*.txt"
            ' Only Cancel stops here; any other result takes FileName as the output path.
            DR = SFD.ShowDialog()
            If DR = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                FPass = .FileName
                FName = New IO.DirectoryInfo(.FileName).Name
            End If
        End With

        ''決定したパスにファイルを作成する
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        Try
            Dim Fn As Integer

            Fn = FreeFile()
            ' Output mode replaces an existing file. PrintLine writes the whole text, header
            ' included, and then a line break.
            FileOpen(Fn, FPass, OpenMode.Output)
            PrintLine(Fn, PrintData)
            FileClose(Fn)
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            ' Any exception while opening or writing the file shows Msg9 instead of stopping the
            ' console.
            MsgBox(Msg9, , Title1)
        End Try
    End Sub
#End Region

End Class
