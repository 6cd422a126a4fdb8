Imports System.IO
Imports Xunit

Public Class ServerTests
    Private Const Sent As String = "2026-12-01 10:30:00"

    Private Shared Function Record(ParamArray Fields() As String) As String
        Return String.Join(vbTab, Fields)
    End Function

    <Fact>
    Sub RetrieverStoresClientRecords()
        Dim Port As Integer = StartRetriever()
        Dim SentDate As String = Format(DateTime.Parse(Sent), "")
        Try
            Assert.Equal("OK", Send(Port, Record("1", SentDate, "O'Brien", "PC1", "notepad")))
            Assert.Equal("OK", Send(Port, Record("1", SentDate, "O'Brien", "PC1", "notepad")))
            Assert.Equal("OK", Send(Port, Record("2", SentDate, "bob")))
            Assert.Equal({"1|" & Sent & "|O'Brien|PC1|notepad", "1|" & Sent & "|O'Brien|PC1|notepad", "2|" & Sent & "|bob||"},
                         Query("SELECT JobID, CAST(dbDateTime AS TEXT), UU, MM, PRM FROM AccessInfo"))
            Assert.Equal({"notepad|未定義"}, Query("SELECT ProcessName, ProcessRealName FROM ProcessInfo"))
            Assert.Equal({"O'Brien", "bob"}, Query("SELECT UserName FROM UserInfo ORDER BY UserID"))
            Assert.Equal({"PC1"}, Query("SELECT MachineName FROM MachineInfo"))
        Finally
            EndAll("prmRetriever", "prmOldDataCleanUp")
        End Try
    End Sub

    <Fact>
    Sub RetrieverSkipsExcludedProcesses()
        File.WriteAllLines(Path.Combine(DataPath, "ExceptTxt"), {"NotePad", "cmd"})
        Try
            Dim Port As Integer = StartRetriever()
            Assert.Equal("OK", Send(Port, Record("1", Format(Now, ""), "ann", "PC1", "notepad")))
            Assert.Equal("OK", Send(Port, Record("1", Format(Now, ""), "ann", "PC1", "calc")))
            Assert.Equal({"calc"}, Query("SELECT PRM FROM AccessInfo"))
        Finally
            File.Delete(Path.Combine(DataPath, "ExceptTxt"))
            EndAll("prmRetriever", "prmOldDataCleanUp")
        End Try
    End Sub

    <Fact>
    Sub EndRequestEndsRetrieverAndItsCleanUp()
        StartRetriever()
        Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmOldDataCleanUp").Length = 1))
        prmClientInit.RegAccess7.SetReg(ServerKey, "EndRequest", "1")
        Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmRetriever").Length +
                                         Process.GetProcessesByName("prmOldDataCleanUp").Length = 0))
        Assert.Equal("0", Setting(ServerKey, "EndRequest"))
        Assert.Equal("0", Setting(ServerKey, "CleanUpEndRequerst"))
    End Sub

    <Fact>
    Sub CleanUpDeletesOldRowsAndCompacts()
        EndAll("prmOldDataCleanUp")
        FreshDatabase()
        Query("INSERT INTO AccessInfo (JobID, dbDateTime) VALUES ('old', datetime('now', 'localtime', '-13 months')), ('new', datetime('now', 'localtime', '-11 months'))")
        ResetSettings(ServerKey, "RegTimerTime=" & Now.Hour, "RegTimerDay=0")
        Try
            Start("prmOldDataCleanUp")
            Assert.True(WaitUntil(Function() Setting(ServerKey, "CleanUpworking") = "0"))
            Assert.Equal({"new"}, Query("SELECT JobID FROM AccessInfo"))
            Assert.False(File.Exists(Path.Combine(DataPath, "Compact_prmDatabase.prm")))
        Finally
            EndAll("prmOldDataCleanUp")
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
            For Each Wrong In {"abc", "70000"}
                TypeInto("49500", Wrong)
                Click("設定")
                Assert.True(WaitUntil(Function() Windows().ContainsKey("prmServerInit")))
                Click("OK")
                Assert.Equal("49500", Setting(ServerKey, "PortNo"))
            Next
            TypeInto("49500", "50123")
            Click("設定")
            Assert.True(Init.WaitForExit(10000))
            Assert.Equal("50123", Setting(ServerKey, "PortNo"))
        Finally
            EndAll("prmServerInit")
        End Try
    End Sub
End Class
