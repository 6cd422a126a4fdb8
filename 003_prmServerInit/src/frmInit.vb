Public Class frmInit

    Private SetFlag As Boolean
    Private Port As String


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Portナンバの設定ボタンクリイック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim RegSubKey As String
        Dim RegWk As String

        If txtPort.Text = "" Or Not IsNumeric(txtPort.Text) Then
            MsgBox("ポート番号の指定が正しくありません。", , "prmServerInit")
            Exit Sub
        Else
            '入力されたポート番号をレジストリに設定
            Dim ipport As Integer
            Port = txtPort.Text
            If Not Integer.TryParse(Port, ipport) Then
                MsgBox("ポート番号の指定が正しくありません。", , "prmServerInit")
                Exit Sub
            End If
            If 1 <= ipport And ipport <= 65535 Then
                RegSubKey = "Software\ProcessRunningMonitor\Server"
                RegWk = "PortNo"
                Call SetReg(RegSubKey, RegWk, Port)

                End
            Else
                MsgBox("ポート番号の範囲が正しくありません。", , "prmServerInit")
                Exit Sub
            End If
        End If

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' フォームLOAD時処理
    ''' レジストリーをチェックしてポートが設定されていない場合は49500を設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Private Sub frmInit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RegSubKey As String
        Dim RegWk As String

        RegSubKey = "Software\ProcessRunningMonitor\Server"
        RegWk = "PortNo"
        ServerData.RegWk = RegAccess7.GetReg(RegSubKey, RegWk)

        If (ServerData.RegWk = "") Then
            'レジストリーが設定されていない場合初期値を設定
            txtPort.Text = "49500"
            RegSubKey = "Software\ProcessRunningMonitor\Server"
            RegWk = "PortNo"
            Call SetReg(RegSubKey, RegWk, "49500")

            '  --- AccessDbのPath取得
            ServerData.DBPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\ProcessRunningMonitor"
            RegAccess7.AccessRightChange(ServerData.DBPath)
            '  --- AccessDbの完全Path取得
            ServerData.DBFullPath = ServerData.DBPath & "\prmDatabase.prm"
            RegAccess7.AccessRightChange(ServerData.DBFullPath)

        Else
            Port = ServerData.RegWk
            txtPort.Text = ServerData.RegWk
        End If

        RegSubKey = "Software\ProcessRunningMonitor\Server"
        RegWk = "EndRequest"
        Call DeleteReg(RegSubKey, RegWk)

    End Sub

End Class
