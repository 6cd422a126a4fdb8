Imports System.IO
Imports Xunit
Imports prmConsole

Public Class ConsoleTests
    ''' <summary>
    ''' Four AccessInfo rows: job, time, user, machine and file. Ann0 lies in 2025 and falls outside
    ''' the default two-month period; Ann2 is the only row with job 0.
    ''' </summary>
    Private Shared ReadOnly Rows() As String = {
        "'1', '2026-11-10 10:00:00', 'ann', 'PC1', 'notepad'", "'1', '2026-12-05 09:00:00', 'bob', 'PC2', 'calc'",
        "'0', '2026-12-06 09:00:00', 'ann', 'PC1', 'winword'", "'1', '2025-12-20 08:00:00', 'ann', 'PC2', 'notepad'"}
    ''' <summary>
    ''' Expected grid text: the time shown with slashes, then user, machine, file and the program
    ''' name looked up in ProcessInfo.
    ''' </summary>
    Private Const Ann1 As String = "2026/11/10 10:00:00|ann|PC1|notepad|メモ帳"
    Private Const Bob As String = "2026/12/05 09:00:00|bob|PC2|calc|電卓"
    Private Const Ann2 As String = "2026/12/06 09:00:00|ann|PC1|winword|未定義"
    Private Const Ann0 As String = "2025/12/20 08:00:00|ann|PC2|notepad|メモ帳"

    ' The console's database filled by the test, and the console started on it as a trial.
    Private Shared Function StartConsole() As frmConsole
        FreshDatabase()
        For Each Row In Rows
            ' The values after each row fill the rest of the AccessInfo columns with the same
            ' fixed data for every row.
            Query("INSERT INTO AccessInfo VALUES (" & Row & ", 0, 0, FALSE, '2026-12-15 00:00:00', NULL, NULL)")
        Next
        Query("INSERT INTO ProcessInfo VALUES ('notepad', 'メモ帳', 0, FALSE, NULL), ('calc', '電卓', 0, FALSE, NULL), ('winword', '未定義', 0, FALSE, NULL)")
        ResetSettings("Software\ProcessRunningMonitor\Console")
        Dim Console As New frmConsole()
        Answered(Sub() Console.Show(), "評価使用")
        ' Two months up to 2026/12.
        DispToY = 2026
        DispToM = 12
        Console.CB1.SelectedIndex = 1
        Return Console
    End Function

    Private Shared Function Search(ByVal Console As frmConsole, ByVal TabIndex As Integer, ParamArray Answers() As String) As String()
        Console.Tab.SelectedIndex = TabIndex
        ' Presses the search button and answers each dialog in turn, OK by default; Answers lets a
        ' test reply differently, such as No to a warning.
        Answered(Sub() Console.Button2.PerformClick(), If(Answers.Length = 0, {"OK"}, Answers))
        ' The grids are listed in tab order, so TabIndex picks the grid of the tab just searched.
        Dim Grid As DataGridView = {Console.dgvIchiran, Console.dgvUser, Console.dgvMachine, Console.dgvFile, Console.dgvProgram, Console.dgvOther}(TabIndex)
        ' The blank new-row line is skipped, and each row becomes its cell values joined by | to
        ' match the constants above.
        Return Grid.Rows.Cast(Of DataGridViewRow).Where(Function(Row) Not Row.IsNewRow).Select(
            Function(Row) String.Join("|", Row.Cells.Cast(Of DataGridViewCell).Select(Function(Cell) Cell.Value))).ToArray()
    End Function

    <Fact>
    Sub MissingDatabaseEndsTheStart()
        File.Delete(DBFile)
        Dim Program As Process = Start("prmConsole")
        Try
            Click("OK")
            Assert.True(Program.WaitForExit(10000))
        Finally
            EndAll("prmConsole")
            FreshDatabase()
        End Try
    End Sub

    <Fact>
    Sub EachTabFindsItsRows()
        Using Console As frmConsole = StartConsole()
            Console.chkIUS.Checked = True
            ' Tab 0 lists all three rows of 2026/11 to 2026/12 in time order, including Ann2 with
            ' job 0; Ann0 in 2025 is outside the period.
            Assert.Equal({Ann1, Ann2, Bob}, Search(Console, 0))
            UserAssignKind = 1
            UserInfoCnt = 1
            ReDim UserInfoTbl(1)
            UserInfoTbl(1).UserName = "ann"
            SectionInfoCnt = 1
            ' With ann as the only assigned user, the user tab finds Ann1 and Ann2.
            Assert.Equal({Ann1, Ann2}, Search(Console, 1))
            MachineAssignKind = 1
            MachineInfoCnt = 1
            ReDim MachineInfoTbl(1)
            MachineInfoTbl(1).MachineName = "PC2"
            ' Only Bob is found for PC2, because Ann0 on PC2 is outside the period.
            Assert.Equal({Bob}, Search(Console, 2))
            Console.txtFName.Text = "NOTE"
            ' NOTE finds notepad, so the file search ignores case; Ann0 is again out of period.
            Assert.Equal({Ann1}, Search(Console, 3))
            Console.txtPName.Text = "電卓"
            ' The program tab matches the ProcessInfo name 電卓, which stands for calc, and finds
            ' Bob.
            Assert.Equal({Bob}, Search(Console, 4))
            ' Tab 5 finds Ann1 and Bob but not Ann2.
            Assert.Equal({Ann1, Bob}, Search(Console, 5))
        End Using
    End Sub

    <Fact>
    Sub PeriodSpansTheChosenMonths()
        Using Console As frmConsole = StartConsole()
            DispToY = 2027
            DispToM = 1
            Console.CB1.SelectedIndex = 2
            ' Index 2 spans three months ending at To: 2026/11 to 2027/1.
            Assert.Equal({"2026", "11", "2027", "1"}, {Console.lbFromY.Text, Console.lbFromM.Text, Console.lbToY.Text, Console.lbToM.Text})
            Console.BtnMDwn.PerformClick()
            ' One step down moves both ends back a month, keeping the three-month length.
            Assert.Equal({"2026", "10", "2026", "12"}, {Console.lbFromY.Text, Console.lbFromM.Text, Console.lbToY.Text, Console.lbToM.Text})
            ' すべて: everything before the month after To.
            Console.CB1.SelectedIndex = 13
            Console.BtnMDwn.PerformClick()
            ' After this step, To is 2026/11, so only rows before 2026/12/01 remain: Ann0 and
            ' Ann1, in time order, without Bob or Ann2.
            Assert.Equal({Ann0, Ann1}, Search(Console, 0))
        End Using
    End Sub

    <Fact>
    Sub WarningNoStopsTheReading()
        Using Console As frmConsole = StartConsole()
            WarningCount = 1
            ' With a warning count of 1, answering No to the warning leaves the grid empty.
            Assert.Empty(Search(Console, 0, "No", "OK", "OK"))
        End Using
    End Sub

    <Fact>
    Sub PreviewAndTextOutputHoldTheSearchedRows()
        Dim Output As String = Path.Combine(Path.GetTempPath(), "prmConsoleOutput.txt")
        ' Writing some text to the file first shows that the output replaces it rather than
        ' appending.
        File.WriteAllText(Output, "an earlier output" & vbCrLf)
        Using Console As frmConsole = StartConsole()
            Search(Console, 5)
            Answered(Sub() Console.プレビューZToolStripMenuItem.PerformClick(), "閉じる")
            ' The preview text starts with the tab title, a blank line and the period line for
            ' 2026/11 to 2026/12.
            Assert.StartsWith("その他" & vbCrLf & vbCrLf & "　　集計期間：2026年11月　～　2026年12月" & vbCrLf, PrintData)
            Assert.Contains("notepad", PrintData)
            ' The file is replaced, as if its overwrite were confirmed.
            Console.SFD.OverwritePrompt = False
            Answered(Sub() Console.CSV出力VToolStripMenuItem.PerformClick(), "file=名前を付けて保存=" & Output)
            Dim Lines() As String = File.ReadAllLines(Output)
            Assert.Equal("その他", Lines(0))
            ' Data rows start at the fifth line, with tab-separated cells and a trailing tab.
            Assert.Equal(Ann1.Replace("|", vbTab) & vbTab, Lines(4))
            Assert.Equal(Bob.Replace("|", vbTab) & vbTab, Lines(5))
        End Using
    End Sub
End Class
