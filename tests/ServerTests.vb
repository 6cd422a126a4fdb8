Imports System.IO
Imports Xunit

Public Class ServerTests
    ''' <summary>
    ''' The send time, in the text form that CAST(dbDateTime AS TEXT) returns.
    ''' </summary>
    Private Const Sent As String = "2026-12-01 10:30:00"

    ''' <summary>
    ''' A record is its fields joined by tabs, and Send writes one record per connection.
    ''' </summary>
    Private Shared Function Record(ParamArray Fields() As String) As String
        Return String.Join(vbTab, Fields)
    End Function

    <Fact>
    Sub RetrieverStoresClientRecords()
        Dim Port As Integer = StartRetriever()
        ' Format with an empty style gives the date's general string form, which the retriever
        ' must read back as Sent.
        Dim SentDate As String = Format(DateTime.Parse(Sent), "")
        Try
            ' A quote inside a name and an exact repeat are both answered OK and both stored.
            ' Duplicates are not merged.
            Assert.Equal("OK", Send(Port, Record("1", SentDate, "O'Brien", "PC1", "notepad")))
            Assert.Equal("OK", Send(Port, Record("1", SentDate, "O'Brien", "PC1", "notepad")))
            ' A job 2 record with only a user leaves MM and PRM empty.
            Assert.Equal("OK", Send(Port, Record("2", SentDate, "bob")))
            ' 33 bytes cut to the 32 of the column: the double-byte character that the cut splits goes.
            Assert.Equal("OK", Send(Port, Record("2", SentDate, "A" & New String("あ"c, 16))))
            Assert.Equal({"1|" & Sent & "|O'Brien|PC1|notepad", "1|" & Sent & "|O'Brien|PC1|notepad", "2|" & Sent & "|bob||", "2|" & Sent & "|A" & New String("あ"c, 15) & "||"},
                         Query("SELECT JobID, CAST(dbDateTime AS TEXT), UU, MM, PRM FROM AccessInfo"))
            ' Only the job 1 record's process is registered, once, with 未定義 as its real name.
            Assert.Equal({"notepad|未定義"}, Query("SELECT ProcessName, ProcessRealName FROM ProcessInfo"))
            ' Each distinct user name is registered once, in first-seen order, including the cut
            ' one.
            Assert.Equal({"O'Brien", "bob", "A" & New String("あ"c, 15)}, Query("SELECT UserName FROM UserInfo ORDER BY UserID"))
            Assert.Equal({"PC1"}, Query("SELECT MachineName FROM MachineInfo"))
            ' Two clients connected at once are each answered, and each connection is closed after its answer.
            Using Waiting As New Net.Sockets.TcpClient("127.0.0.1", Port)
                Assert.Equal("OK", Send(Port, Record("1", SentDate, "bob", "PC1", "calc")))
                Assert.Equal("OK", Send(Waiting, Record("1", SentDate, "ann", "PC1", "calc")))
                ' A read of 0 bytes means the retriever closed its side.
                Assert.Equal(0, Waiting.GetStream().Read(New Byte(0) {}, 0, 1))
            End Using
            ' A record that can't be stored is not answered OK.
            File.Delete(DBFile)
            Assert.Equal("NG", Send(Port, Record("1", SentDate, "bob", "PC1", "calc")))
        Finally
            EndAll("prmRetriever", "prmOldDataCleanUp")
        End Try
    End Sub

    <Fact>
    Sub RetrieverSkipsExcludedProcesses()
        ' The retriever sees "NotePad" and skips notepad, so matching here ignores case.
        File.WriteAllLines(Path.Combine(DataPath, "ExceptTxt"), {"NotePad", "cmd"})
        Try
            ' With no port set, on the default port 49500.
            EndAll("prmRetriever", "prmOldDataCleanUp")
            FreshDatabase()
            ' A settings file with no PortNo line.
            ResetSettings(ServerKey)
            Start("prmRetriever")
            Assert.True(WaitUntil(Function() Listening(49500)))
            Assert.Equal("OK", Send(49500, Record("1", Format(Now, ""), "ann", "PC1", "notepad")))
            Assert.Equal("OK", Send(49500, Record("1", Format(Now, ""), "ann", "PC1", "calc")))
            Assert.Equal({"calc"}, Query("SELECT PRM FROM AccessInfo"))
        Finally
            File.Delete(Path.Combine(DataPath, "ExceptTxt"))
            EndAll("prmRetriever", "prmOldDataCleanUp")
        End Try
    End Sub

    <Fact>
    Sub EndRequestEndsRetrieverAndItsCleanUp()
        StartRetriever()
        ' The retriever starts exactly one prmOldDataCleanUp.
        Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmOldDataCleanUp").Length = 1))
        ' EndRequest = 1 in the server settings asks the retriever to stop.
        prmClientInit.RegAccess7.SetReg(ServerKey, "EndRequest", "1")
        Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmRetriever").Length +
                                         Process.GetProcessesByName("prmOldDataCleanUp").Length = 0))
        ' Both request flags are back at 0 once the two programs have gone.
        Assert.Equal("0", Setting(ServerKey, "EndRequest"))
        Assert.Equal("0", Setting(ServerKey, "CleanUpEndRequerst"))
    End Sub

    <Fact>
    Sub RetrieverStartsAgainAfterACrash()
        Dim Port As Integer = StartRetriever()
        Try
            Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmOldDataCleanUp").Length = 1))
            ' The process that waits for the prmOldDataCleanUp it started is no second prmRetriever.
            Assert.Single(Process.GetProcessesByName("prmRetriever"))
            ' Only the retriever is killed, and the clean-up it started keeps running.
            EndAll("prmRetriever")
            ' The new retriever reads PortNo from the same settings file, so it listens on the old
            ' port.
            Start("prmRetriever")
            Assert.True(WaitUntil(Function() Listening(Port)))
            Assert.Equal("OK", Send(Port, Record("1", Format(Now, ""), "ann", "PC1", "calc")))
            Assert.Equal({"calc"}, Query("SELECT PRM FROM AccessInfo"))
            ' The restarted retriever starts no second clean-up while one runs.
            Assert.Single(Process.GetProcessesByName("prmOldDataCleanUp"))
        Finally
            EndAll("prmRetriever", "prmOldDataCleanUp")
        End Try
    End Sub

    ' prmOldDataCleanUp started when its clean-up is due, on a database with old and new rows in
    ' turn; it deletes the old ones and leaves a whole database.
    Private Shared Sub DueCleanUp(ByVal Rows As Integer, ParamArray Settings() As String)
        EndAll("prmOldDataCleanUp")
        ' The recursive query numbers rows 1 to Rows. Odd numbers become 'old' rows dated 13
        ' months back and even numbers 'new' rows dated 11 months back. With Rows = 2 that is one
        ' of each.
        Query("WITH RECURSIVE N(I) AS (SELECT 1 UNION ALL SELECT I + 1 FROM N WHERE I < " & Rows & ") INSERT INTO AccessInfo (JobID, dbDateTime) " &
              "SELECT iif(I % 2, 'old', 'new'), datetime('now', 'localtime', iif(I % 2, '-13', '-11') || ' months') FROM N")
        ' RegTimerTime set to the current hour with RegTimerDay 0 makes the clean-up due at once.
        ' Extra lines such as PortNo are appended because the file is rewritten whole.
        ResetSettings(ServerKey, {"RegTimerTime=" & Now.Hour, "RegTimerDay=0"}.Concat(Settings).ToArray())
        Start("prmOldDataCleanUp")
        ' CleanUpworking returns to 0 when the clean-up ends. A large table may take up to 120
        ' seconds.
        Assert.True(WaitUntil(Function() Setting(ServerKey, "CleanUpworking") = "0", 120))
        Assert.Equal({"ok"}, Query("PRAGMA integrity_check"))
        Assert.Empty(Query("SELECT JobID FROM AccessInfo WHERE JobID = 'old'"))
    End Sub

    <Fact>
    Sub CleanUpDeletesOldRowsAndCompacts()
        Dim Compact As String = Path.Combine(DataPath, "Compact_prmDatabase.prm")
        FreshDatabase()
        Try
            DueCleanUp(2)
            Assert.Equal({"new"}, Query("SELECT JobID FROM AccessInfo"))
            ' A compaction that replaces the database removes its copy.
            Assert.False(File.Exists(Compact))

            ' A connection held open, as the console holds it while it reads: the database is not
            ' overwritten, the compaction ends in CompactDB's Catch and leaves its copy.
            FreshDatabase()
            Assert.True(prmConsole.DBFunctionPrmR.DBOpen(prmConsole.DBFunctionPrmR.cn1, "prmDatabase", DataPath, "1"))
            Try
                DueCleanUp(2)
            Finally
                ' The connection is closed in Finally, so a failed check does not leave the file
                ' held open.
                prmConsole.DBFunctionPrmR.DBClose(prmConsole.DBFunctionPrmR.cn1, "2")
            End Try
            Assert.Equal({"new"}, Query("SELECT JobID FROM AccessInfo"))
            Assert.True(File.Exists(Compact))

            ' prmRetriever storing the records sent to it all through the clean-up.
            Dim Port As Integer = StartRetriever()
            ' The sender task reads this local through its lambda, and clearing it ends the loop.
            Dim Sending As Boolean = True
            Dim Sender As Task = Task.Run(Sub()
                                              Do While Sending
                                                  Send(Port, Record("1", Format(Now, ""), "ann", "PC1", "calc"))
                                              Loop
                                          End Sub)
            ' A million rows, half of them old, keep the clean-up running while records arrive.
            ' PortNo is repeated so the retriever's port stays in the rewritten settings.
            DueCleanUp(1000000, "PortNo=" & Port)
            Sending = False
            ' No send is still in flight when integrity is checked.
            Sender.Wait()
            Assert.Equal({"ok"}, Query("PRAGMA integrity_check"))
        Finally
            EndAll("prmRetriever", "prmOldDataCleanUp")
        End Try
    End Sub

    <Fact>
    Sub ServerInitChecksAndSavesThePort()
        ResetSettings(ServerKey)
        Dim Init As Process = Start("prmServerInit")
        Try
            ' A first start saves 49500; Mono answers the two access-right calls with a message box.
            Click("OK")
            Click("OK")
            Assert.True(WaitUntil(Function() Setting(ServerKey, "PortNo") = "49500"))
            ' A non-number and a port above 65535 are both refused.
            For Each Wrong In {"abc", "70000"}
                ' The text box is found by its current text, 49500, and its contents are replaced.
                TypeInto("49500", Wrong)
                Click("設定")
                ' The refusal's message box carries the title prmServerInit and is closed by the
                ' OK that follows.
                Assert.True(WaitUntil(Function() Windows().ContainsKey("prmServerInit")))
                Click("OK")
                Assert.Equal("49500", Setting(ServerKey, "PortNo"))
            Next
            TypeInto("49500", "50123")
            Click("設定")
            ' A valid port is saved and the program exits. Init is this test's own child, so
            ' WaitForExit can be trusted here.
            Assert.True(Init.WaitForExit(10000))
            Assert.Equal("50123", Setting(ServerKey, "PortNo"))
        Finally
            EndAll("prmServerInit")
        End Try
    End Sub
End Class
