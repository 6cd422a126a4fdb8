Imports System.IO
Imports Xunit
Imports prmConsole

' The console's dialogs and menus, on a database the test fills.
Public Class DialogTests
    ''' <summary>
    ''' Builds the schema from scratch, runs each insert in the order given, and only then sets
    ''' DBName and DBPath. These globals name the same database file that Query reads, so a form
    ''' opened afterwards sees exactly the rows the test wrote.
    ''' </summary>
    Private Shared Sub ConsoleDatabase(ParamArray Inserts() As String)
        FreshDatabase()
        For Each Insert In Inserts
            Query(Insert)
        Next
        DBName = "prmDatabase"
        DBPath = "/usr/share\ProcessRunningMonitor"
    End Sub

    ''' <summary>
    ''' Every call writes to the same temp file and returns its path. The path must therefore be
    ''' typed into its dialog before the next call overwrites the file.
    ''' </summary>
    Private Shared Function Chosen(ByVal Lines As String) As String
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "prmConsoleInput.txt")
        File.WriteAllText(FileName, Lines)
        Return FileName
    End Function

    <Fact>
    Sub BusyoAddsRefusesAndDeletesSections()
        ' The one user starts in no section (SectionCode 0) before any section exists.
        ConsoleDatabase("INSERT INTO UserInfo (UserName, SectionCode, UserRealName) VALUES ('ann', 0, 'ann')")
        Using Busyo As New frmBusyo
            Busyo.Show()
            ' With txtName still empty, 追加 shows a message box that the clicker closes with OK.
            ' The row check further down shows that nothing was added.
            Answered(Sub() Busyo.ButtonAdd.PerformClick(), "OK")
            Busyo.txtName.Text = "総務"
            Busyo.ButtonAdd.PerformClick()
            ' With the first top node selected, the next add makes a child, so 経理 gets
            ' ParentSectionID 1, which is the SectionID of 総務.
            Busyo.TVSection.SelectedNode = Busyo.TVSection.Nodes(0)
            Busyo.txtName.Text = "経理"
            Busyo.ButtonAdd.PerformClick()
            ' The same name a second time also brings a message box and adds no third row.
            Busyo.txtName.Text = "経理"
            Answered(Sub() Busyo.ButtonAdd.PerformClick(), "OK")
            ' 総務 was added with no node selected and got ID 1 and parent 0. 経理 was added under it
            ' and got ID 2 and parent 1. The duplicate left no trace.
            Assert.Equal({"1|総務|0", "2|経理|1"}, Query("SELECT SectionID, SectionName, ParentSectionID FROM SectionInfo"))
            ' Putting the user into 経理 shows what deleting that section does to its members.
            Query("UPDATE UserInfo SET SectionCode = 2")
            ' A section with sub-sections stays.
            Busyo.TVSection.SelectedNode = Busyo.TVSection.Nodes(0)
            ' The parent still holds 経理, so this delete needs no answer from the clicker, and 総務
            ' is still present in the later check.
            Busyo.ButtonDelete.PerformClick()
            Busyo.TVSection.SelectedNode = Busyo.TVSection.Nodes(0).Nodes(0)
            ' The leaf 経理 goes after a Yes. Its member falls back to SectionCode 0.
            Answered(Sub() Busyo.ButtonDelete.PerformClick(), "Yes")
            Assert.Equal({"総務"}, Query("SELECT SectionName FROM SectionInfo"))
            Assert.Equal({"0"}, Query("SELECT SectionCode FROM UserInfo"))
        End Using
        ' Opened again on a database that holds a section, 追加 with no node clicked adds at the top.
        Using Busyo As New frmBusyo
            Busyo.Show()
            Busyo.txtName.Text = "人事"
            Busyo.ButtonAdd.PerformClick()
        End Using
        ' The section added when the form opens on existing data gets parent 0 and is listed after
        ' 総務.
        Assert.Equal({"総務|0", "人事|0"}, Query("SELECT SectionName, ParentSectionID FROM SectionInfo"))
    End Sub

    <Fact>
    Sub MemberMovesUsersIntoASection()
        ' Both users start in no section, and the one section gets SectionID 1.
        ConsoleDatabase("INSERT INTO SectionInfo (SectionName, ParentSectionID) VALUES ('総務', 0)",
                        "INSERT INTO UserInfo (UserName, SectionCode, UserRealName) VALUES ('ann', 0, 'Ann A'), ('bob', 0, 'Bob B')")
        MemberEntryF = 1
        Using Member As New frmMember
            Member.Show()
            Member.TVSection.SelectedNode = Member.TVSection.Nodes(0)
            ' Index 1 of the free list is expected to be the second inserted user. The check after
            ' the Using expects that user in section 1 and the other still at 0.
            Member.lbFree.SelectedIndex = 1
            Member.ButtonJoin.PerformClick()
            ' ButtonEntry writes the moves into UserInfo and shows a message box that the clicker
            ' closes with OK.
            Answered(Sub() Member.ButtonEntry.PerformClick(), "OK")
        End Using
        Assert.Equal({"ann|0", "bob|1"}, Query("SELECT UserName, SectionCode FROM UserInfo"))
    End Sub

    ' A control of the user or machine assign dialog, by the name that both give it.
    Private Shared Function Part(ByVal Assign As Form, ByVal Name As String) As Object
        ' Find searches nested controls too, and the first match is taken. If no control has the
        ' name, the empty result makes the index fail. Returning Object lets callers set Checked,
        ' SelectedNode or call PerformClick through late binding, whatever the control's type.
        Return Assign.Controls.Find(Name, True)(0)
    End Function

    <Fact>
    Sub AssignDialogsTakeOnlyTheCurrentChoice()
        ' The two top-level sections get IDs 1 and 2, and the one user and the one machine both
        ' sit in section 1.
        ConsoleDatabase("INSERT INTO SectionInfo (SectionName, ParentSectionID) VALUES ('総務', 0), ('経理', 0)",
                        "INSERT INTO UserInfo (UserName, SectionCode, UserRealName) VALUES ('ann', 1, 'ann')",
                        "INSERT INTO MachineInfo (MachineName, SectionCode, MachineRealName) VALUES ('PC1', 1, 'PC1')")
        OPFlag = False
        ' 総務 holds ann and PC1, 経理 nothing: a section with no members keeps none from the one before.
        For Each Kind In {2, 3}
            For Each Node In {0, 1}
                ' Both dialogs are created before the inner loop runs, and each is disposed by its
                ' Using before the next is shown.
                For Each Assign As Form In {New frmUserAssign, New frmMachineAssign}
                    Using Assign
                        Assign.Show()
                        Part(Assign, If(Kind = 2, "RBSectionEach", "RBSectionAll")).Checked = True
                        Part(Assign, "TVSection").SelectedNode = Part(Assign, "TVSection").Nodes(Node)
                        Part(Assign, "ButtonOK").PerformClick()
                    End Using
                Next
                ' Node 0 (総務, one member) gives a count of 1 and node 1 (経理, empty) gives 0, hence
                ' 1 - Node. On the second pass the 0 shows that the 1 from the pass before was not
                ' kept.
                Assert.Equal({Kind, 1 - Node, Kind, 1 - Node}, {UserAssignKind, UserInfoCnt, MachineAssignKind, MachineInfoCnt})
            Next
        Next
        ' A member chosen, then the list picked again from 経理: OK takes no member and the dialog stays open.
        For Each Assign As Form In {New frmUserAssign, New frmMachineAssign}
            Using Assign
                Assign.Show()
                Part(Assign, "btnPick").PerformClick()
                ' Selecting index 0 requires the first btnPick to have filled the list with at
                ' least one entry.
                Part(Assign, If(TypeOf Assign Is frmUserAssign, "LBUser", "LBMachine")).SelectedIndex = 0
                Part(Assign, "RBPickSection").Checked = True
                Part(Assign, "TVSection").SelectedNode = Part(Assign, "TVSection").Nodes(1)
                ' Picking again from the empty 経理 leaves nothing chosen, so the OK that follows is
                ' refused.
                Part(Assign, "btnPick").PerformClick()
                Part(Assign, "ButtonOK").PerformClick()
                Assert.True(Assign.Visible)
            End Using
        Next
        ' Both kinds are still 3, the value from the last loop pass, so the refused OK saved
        ' nothing.
        Assert.Equal({3, 3}, {UserAssignKind, MachineAssignKind})
    End Sub

    <Fact>
    Sub NamesAreImportedFromCsvAndListed()
        ' The ProcessInfo inserts give values for every column by position, and both processes
        ' start with the real name 未定義.
        ConsoleDatabase("INSERT INTO UserInfo (UserName, SectionCode, UserRealName) VALUES ('ann', 0, 'ann')",
                        "INSERT INTO MachineInfo (MachineName, SectionCode, MachineRealName) VALUES ('PC1', 0, 'PC1'), ('PC2', 0, 'PC2')",
                        "INSERT INTO ProcessInfo VALUES ('calc', '未定義', 0, FALSE, NULL), ('winword', '未定義', 0, FALSE, NULL)")
        Using Console As New frmConsole
            ' Each menu item opens a file dialog with the given title, reads the typed path, and
            ' reports with a message box closed by OK. Only the line for an existing user changes
            ' a row, as the first check after the Using shows.
            Answered(Sub() Console.MenuUserRealName.PerformClick(), "file=ユーザ情報本名登録=" & Chosen("ann,Ann Abe" & vbLf & "zed,Nobody" & vbLf & "bob"), "OK")
            Answered(Sub() Console.MenuMachineRealName.PerformClick(), "file=マシン管理名称登録=" & Chosen("PC1,Front desk" & vbLf & "PC2,A" & New String("あ"c, 32)), "OK")
            ' calc gets 70 single-byte characters, then come a blank line and a line with no
            ' comma, then winword. The expected rows show the 70 cut to 64 and the two lines
            ' between changing nothing.
            Answered(Sub() Console.プロセス名称登録PToolStripMenuItem.PerformClick(), "file=プロセス名称登録=" & Chosen("calc," & New String("x"c, 70) & vbLf & vbLf & "notepad" & vbLf & "winword,Word"), "OK")
        End Using
        Assert.Equal({"Ann Abe"}, Query("SELECT UserRealName FROM UserInfo"))
        ' 65 bytes cut to 64: the double-byte character that the cut splits goes.
        Assert.Equal({"Front desk", "A" & New String("あ"c, 31)}, Query("SELECT MachineRealName FROM MachineInfo ORDER BY MachineName"))
        ' Ordering by ProcessName puts calc before winword.
        Assert.Equal({New String("x"c, 64), "Word"}, Query("SELECT ProcessRealName FROM ProcessInfo ORDER BY ProcessName"))
        ListSw = True
        Using List As New frmList
            List.Show()
            ' The first grid row holds three cells in this order: the login name, an empty cell,
            ' then the imported real name.
            Assert.Equal({"ann", "", "Ann Abe"}, List.DGV.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(Cell) Cell.Value))
        End Using
        Using List As New frmProcessList
            List.Show()
            ' The process list shows the name and the imported real name as stored, already cut to
            ' 64.
            Assert.Equal({"calc", New String("x"c, 64)}, List.DGV.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(Cell) Cell.Value))
        End Using
    End Sub

    <Fact>
    Sub ExclusionFileIsWrittenForTheRetriever()
        ConsoleDatabase()
        ' Removing the file first means the read below can only see what the menu wrote.
        File.Delete(Path.Combine(DataPath, "ExceptTxt"))
        Using Console As New frmConsole
            Answered(Sub() Console.監視対象除外プロセス登録EToolStripMenuItem.PerformClick(), "file=Open=" & Chosen("notepad" & vbLf & "calc"), "OK")
        End Using
        ' The names come out one per line, in the order of the chosen file.
        Assert.Equal({"notepad", "calc"}, File.ReadAllLines(Path.Combine(DataPath, "ExceptTxt")))
        File.Delete(Path.Combine(DataPath, "ExceptTxt"))
    End Sub

    <Fact>
    Sub DeleteRemovesRowsBeforeTheMonth()
        ' The two rows are one second apart and straddle the start of the chosen month.
        ConsoleDatabase("INSERT INTO AccessInfo (JobID, dbDateTime) VALUES ('old', '2026-10-31 23:59:59'), ('new', '2026-11-01 00:00:00')")
        Using Delete As New frmDelete
            Delete.Show()
            Delete.nudYear.Value = 2026
            Delete.nudMonth.Value = 11
            ' After Yes, rows dated before the first second of that month go, and the row at that
            ' very second stays.
            Answered(Sub() Delete.ButtonDelete.PerformClick(), "Yes")
        End Using
        Assert.Equal({"new"}, Query("SELECT JobID FROM AccessInfo"))
    End Sub

    <Fact>
    Sub TimerSettingsAndWarningCountAreCheckedAndSaved()
        ' The settings file holds only [REG], so the form shows its defaults.
        ResetSettings(ServerKey)
        Using Timer As New frmTimerSetting
            Timer.Show()
            Assert.Equal({"3", "2", "12"}, {Timer.txtTime.Text, Timer.txtDay.Text, Timer.txtMonth.Text})
            ' An hour of 24 and a non-number are each refused with a message box, and the saved
            ' values below show neither was kept.
            For Each Wrong In {"24", "x"}
                Timer.txtTime.Text = Wrong
                Answered(Sub() Timer.ButtonSet.PerformClick(), "OK")
            Next
            Timer.txtTime.Text = "5"
            ' A day count of 0 is accepted, as the saved RegTimerDay shows.
            Timer.txtDay.Text = "0"
            Timer.txtMonth.Text = "6"
            Answered(Sub() Timer.ButtonSet.PerformClick(), "OK")
        End Using
        Assert.Equal({"5", "0", "6"}, {"RegTimerTime", "RegTimerDay", "RegTimerMonth"}.Select(Function(Name) Setting(ServerKey, Name)))

        ResetSettings("Software\ProcessRunningMonitor\Console")
        ' Starting at 10000 means the last check passes only if the form set the global.
        WarningCount = 10000
        Using Wno As New frmWno
            Wno.Show()
            ' Zero and a fraction are both refused.
            For Each Wrong In {"0", "1.5"}
                Wno.txtCount.Text = Wrong
                Answered(Sub() Wno.ButtonSet.PerformClick(), "OK")
            Next
            Wno.txtCount.Text = "500"
            Answered(Sub() Wno.ButtonSet.PerformClick(), "OK")
        End Using
        Assert.Equal("500", Setting("Software\ProcessRunningMonitor\Console", "WarningCount"))
        ' A valid count updates the in-memory global as well as the saved setting.
        Assert.Equal(500, WarningCount)
    End Sub
End Class
