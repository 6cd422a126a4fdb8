Imports System.Net.Sockets
Imports System.Text

'--------------------------------------------------------------
'　サーバー(prmRetriever)へのレコード送信
Module prmAgentThread

    'ClientParamを送り、サーバーが"OK"と応答した時だけSendResult = True
    Sub AgentThread()
        Dim Buffer(4095) As Byte
        Dim Size As Integer

        Try
            IP = RegAccess7.GetReg(RegKey, RegIP)
            Port = RegAccess7.GetReg(RegKey, RegPort)
            Using Client As New TcpClient(IP, Integer.Parse(Port))
                Using Stream As NetworkStream = Client.GetStream()
                    Dim SendBytes() As Byte = Encoding.UTF8.GetBytes(ClientParam)
                    Stream.Write(SendBytes, 0, SendBytes.Length)
                    Stream.Flush()
                    'サーバーの応答1回分を読む
                    Size = Stream.Read(Buffer, 0, Buffer.Length)
                    SendResult = (Encoding.UTF8.GetString(Buffer, 0, Size) = "OK")
                End Using
            End Using
        Catch ex As Exception
            SendResult = False
        End Try
    End Sub

End Module
