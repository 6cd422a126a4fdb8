Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Xunit

Public Class ClientTests
    ''' <summary>
    ''' Each Windows user gets a separate work file under the client data folder, so parallel users
    ''' do not share pending records.
    ''' </summary>
    Private ReadOnly WorkFile As String = Path.Combine(DataPath, "Client/WorkFile_" & Environment.UserName)

    <Fact>
    Sub SettingsReadBackWhatWasSaved()
        ResetSettings(ClientKey)
        prmClientInit.RegAccess7.SetReg(ClientKey, "PortNo", "50001")
        prmClientInit.RegAccess7.SetReg(ClientKey, "Mode", "Offline")
        Assert.Equal("50001", prmClientInit.RegAccess7.GetReg(ClientKey, "PortNo"))
        Assert.Equal("Offline", prmClientInit.RegAccess7.GetReg(ClientKey, "Mode"))
        ' A name that was never set reads back as an empty string, not Nothing.
        Assert.Equal("", prmClientInit.RegAccess7.GetReg(ClientKey, "IPAddress"))
    End Sub

    <Fact>
    Sub AgentThreadSendsToTheSavedServer()
        Dim Port As Integer = FreePort()
        ResetSettings(ClientKey, "IPAddress=127.0.0.1", "PortNo=" & Port)
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        ' The fake server reads one chunk of up to 4096 bytes, answers with the two bytes OK and
        ' returns what it received for the assertion.
        Dim Server = Task.Run(Function()
                                  Using Client As TcpClient = Listener.AcceptTcpClient()
                                      Dim Buffer(4095) As Byte
                                      Dim Size As Integer = Client.GetStream().Read(Buffer, 0, Buffer.Length)
                                      Client.GetStream().Write(Text.Encoding.UTF8.GetBytes("OK"), 0, 2)
                                      Return Text.Encoding.UTF8.GetString(Buffer, 0, Size)
                                  End Using
                              End Function)
        ' A tab-separated record of job, date, user and machine, with a trailing tab, sent exactly
        ' as it stands.
        prmSub1.DataArea.ClientParam = "2" & vbTab & "12/15/2026 10:00:00" & vbTab & "ann" & vbTab & "PC1" & vbTab
        prmSub1.prmAgentThread.AgentThread()
        Assert.True(prmSub1.DataArea.SendResult)
        ' The server must receive the record byte for byte, so nothing is added or framed around
        ' it.
        Assert.Equal(prmSub1.DataArea.ClientParam, Server.Result)
        Listener.Stop()
        ' With the listener stopped, the connection is refused and SendResult must turn False
        ' instead of throwing.
        prmSub1.prmAgentThread.AgentThread()
        Assert.False(prmSub1.DataArea.SendResult)
    End Sub

    <Fact>
    Sub ClientInitChecksAndSavesTheSettings()
        ResetSettings(ClientKey)
        Dim Ini As String = File.ReadAllText(Path.Combine(Root, "005_prmClientInit/src/prmClientInit.ini"))
        ' The copied ini sets SendIntvl to 45 and drops the WatchFirst line; the assertion below
        ' expects WatchFirst to be saved as 0 all the same.
        File.WriteAllText(Path.Combine(DataPath, "Client/prmClientInit.ini"), Ini.Replace("SendIntvl=30", "SendIntvl=45").Replace("WatchFirst=0", ""))
        Dim Init As Process = Start("prmClientInit")
        Try
            ' Each bad port (empty, non-numeric, zero) must leave the window open behind a message
            ' that OK dismisses.
            For Each Wrong In {"", "x1", "0"}
                TypeInto("49500", Wrong)
                Click("設定")
                Assert.True(WaitUntil(Function() Windows().ContainsKey("prmClientInit")))
                Click("OK")
            Next
            TypeInto("49500", "50001")
            Click("設定")
            ' A valid port saves the settings and ends the program, so exit within the wait is the
            ' success signal.
            Assert.True(Init.WaitForExit(10000))
            Assert.Equal({"Online", "127.0.0.1", "50001", "0", "3", "45", "N"},
                         {"Mode", "IPAddress", "PortNo", "WatchFirst", "WatchIntvl", "SendIntvl", "WatchMethod"}.Select(Function(Name) Setting(ClientKey, Name)))
        Finally
            ' The shipped ini is copied back even when an assertion fails, so later tests start
            ' from it.
            File.Copy(Path.Combine(Root, "005_prmClientInit/src/prmClientInit.ini"), Path.Combine(DataPath, "Client/prmClientInit.ini"), True)
            EndAll("prmClientInit")
        End Try
    End Sub

    <Fact>
    Sub Sub1ReportsAndRestartsTheWatcher()
        EndAll("prmSub1", "prmWatcher", "prmRetriever", "prmOldDataCleanUp")
        ResetSettings(ClientKey, "IPAddress=127.0.0.1", "PortNo=" & FreePort())
        ' Deleting the work file first makes the StartsWith check below see only records written
        ' during this test.
        File.Delete(WorkFile)
        Try
            Start("prmWatcher")
            Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmWatcher").Length = 1))
            Start("prmSub1")
            ' The pause gives prmSub1 time to start watching before the watcher is killed.
            Threading.Thread.Sleep(2000)
            ' With the server down the record stays in the work file.
            EndAll("prmWatcher")
            ' prmSub1 must notice the missing watcher and start exactly one new copy.
            Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmWatcher").Length = 1, 60))
            Assert.StartsWith("2" & vbTab, File.ReadAllText(WorkFile))
            ' The failed send also leaves the Urgency setting holding the text Urgency.
            Assert.Equal("Urgency", Setting(ClientKey, "Urgency"))
            ' With the server up the kept record and the new one reach it.
            Dim Port As Integer = StartRetriever()
            ResetSettings(ClientKey, "IPAddress=127.0.0.1", "PortNo=" & Port)
            EndAll("prmWatcher")
            Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmWatcher").Length = 1, 60))
            ' Once the retriever accepts the records, the work file is removed.
            Assert.True(WaitUntil(Function() Not File.Exists(WorkFile)))
            ' Two rows are expected: the one kept from the failed send and the one from the second
            ' restart.
            Assert.Equal({Environment.UserName & "|" & Environment.MachineName, Environment.UserName & "|" & Environment.MachineName},
                         Query("SELECT UU, MM FROM AccessInfo WHERE JobID = '2' AND PRM IS NULL"))
        Finally
            EndAll("prmSub1", "prmWatcher", "prmRetriever", "prmOldDataCleanUp")
        End Try
    End Sub

    <Fact>
    Sub EndRequestEndsWatcherAndSub1()
        EndAll("prmSub1", "prmWatcher")
        ResetSettings(ClientKey, "Mode=Online", "IPAddress=127.0.0.1", "PortNo=49500")
        Start("prmWatcher")
        Start("prmSub1")
        ' Both programs must be running before the end request, or the empty check below would
        ' pass trivially.
        Assert.True(WaitUntil(Function() Process.GetProcessesByName("prmWatcher").Length + Process.GetProcessesByName("prmSub1").Length = 2))
        Dim EndRequest As Process = Start("prmClientEndRequest")
        Assert.True(EndRequest.WaitForExit(30000))
        Assert.Empty(Process.GetProcessesByName("prmWatcher").Concat(Process.GetProcessesByName("prmSub1")))
        ' Besides ending both processes, the end request leaves all five client settings empty.
        Assert.Equal({"", "", "", "", ""},
                     {"EndRequest", "EndRequestSub1", "Mode", "IPAddress", "PortNo"}.Select(Function(Name) Setting(ClientKey, Name)))
    End Sub
End Class
