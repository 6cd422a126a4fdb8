''' <summary>
''' Startup settings dialog for the client connection. Load fills the text boxes from the IP, Port
''' and Mode globals, replacing any Mode other than Online or Offline with Online. Button2 validates
''' the inputs, writes seven values under RegKey, sets SetFlag and closes. FormClosed writes fixed
''' defaults instead whenever SetFlag is not True.
''' </summary>
Public Class frmInit
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '入力チェック
        If (txtIP.Text = "") Then
            MsgBox("IPアドレス又はホスト名の指定が正しくありません。", MsgBoxStyle.OkOnly, Titlex)
            Exit Sub
        Else
            IP = txtIP.Text
        End If
        ' IsNumeric accepts "80.5", which then fails Integer.TryParse below and gets the range
        ' message; "70000" parses but fails the upper bound.
        If ((txtPort.Text = "") Or (IsNumeric(txtPort.Text) = False)) Then
            MsgBox("ポート番号の指定が正しくありません。", MsgBoxStyle.OkOnly, Titlex)
            Exit Sub
        Else
            Port = txtPort.Text
            Dim PortValue As Integer
            ' And evaluates all three operands; a failed TryParse leaves PortValue at 0, which
            ' fails the lower bound anyway.
            If (Integer.TryParse(Port, PortValue) And (PortValue >= 1) And (PortValue <= 65535)) Then
            Else
                MsgBox("ポート番号の範囲が正しくありません。", MsgBoxStyle.OkOnly, Titlex)
                Exit Sub
            End If
        End If
        If ((cmbMode.Text = "Online") Or (cmbMode.Text = "Offline")) Then
        Else
            MsgBox("モードの指定が正しくありません。", MsgBoxStyle.OkOnly, Titlex)
            Exit Sub
        End If
        Mode = cmbMode.Text

        '入力したIP、ポート番号、モードをレジストリ登録する
        SetReg(RegKey, RegIP, IP)         'IPアドレスをセット
        SetReg(RegKey, RegMode, Mode)     'モードをセット
        SetReg(RegKey, RegPort, Port) 'ポート番号をセット
        ' Values not edited on this form are saved from their current globals.
        SetReg(RegKey, RegWatchFirst, WatchFirst)               'WatchFirstをセット
        SetReg(RegKey, RegWatchIntvl, WatchIntvl.ToString)      'WatchIntvlをセット
        SetReg(RegKey, RegSendIntvl, SendIntvl.ToString)        'SendIntvlをセット
        If WatchMethod = False Then
            SetReg(RegKey, RegWatchMethod, "Y")                 'WMI方式をセット
        Else
            SetReg(RegKey, RegWatchMethod, "N")                 'PV方式をセット
        End If
        ' Must be set before Me.Close, since Close raises FormClosed, which would otherwise
        ' overwrite the values just saved with defaults.
        SetFlag = True
        Me.Close()
    End Sub

    Private Sub frmInit_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If SetFlag = True Then
        Else
            SetReg(RegKey, RegMode, "Online")     'モードをセット
            SetReg(RegKey, RegIP, "127.0.0.1")         'IPアドレスをセット
            SetReg(RegKey, RegPort, "49500")   'ポート番号をセット
            SetReg(RegKey, RegWatchFirst, "0")                 'WatchFirstをセット
            SetReg(RegKey, RegWatchIntvl, "3")      'WatchIntvlをセット
            SetReg(RegKey, RegSendIntvl, "30")        'SendIntvlをセット
            SetReg(RegKey, RegWatchMethod, "N")                 'WatchMethodをセット
        End If
    End Sub

    Private Sub frmInit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtIP.Text = IP
        txtPort.Text = Port
        If (Mode = "Online") Or (Mode = "Offline") Then
            cmbMode.Text = Mode
        Else
            Mode = "Online"
            cmbMode.Text = Mode
        End If
    End Sub
End Class
