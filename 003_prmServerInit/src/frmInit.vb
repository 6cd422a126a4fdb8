''' <summary>
''' Setup form that makes sure a server port is stored and lets the user change it. On load it reads
''' the stored port through GetReg. When none is found, it stores 49500 as the default and grants
''' Everyone modify rights on the data folder and database file under CommonApplicationData;
''' otherwise it shows the stored value. Both load paths then clear the EndRequest entry. The button
''' validates the typed port, saves it and ends the process.
''' </summary>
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

        ' IsNumeric also accepts text such as 1.5, so the TryParse below rejects anything that is
        ' not a whole Integer; for example, 70000 parses but then fails the 1 to 65535 range
        ' check.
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
                ' After saving, End terminates the application immediately.
                Call SetReg(RegKey, RegPort, Port)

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

        ServerData.RegWk = RegAccess7.GetReg(RegKey, RegPort)

        ' Empty means no settings file, no entry or an empty entry; only in that case are the
        ' default written and access rights granted.
        If (ServerData.RegWk = "") Then
            'レジストリーが設定されていない場合初期値を設定
            txtPort.Text = "49500"
            Call SetReg(RegKey, RegPort, "49500")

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

        ' Runs on both paths, leaving the EndRequest entry empty through DeleteReg.
        Call DeleteReg(RegKey, Endrequest)

    End Sub

End Class
