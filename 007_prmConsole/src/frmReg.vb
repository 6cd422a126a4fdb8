''' <summary>
''' Registers the user by checking a numeric password against a value Crypt2 derives from the
''' entered name, then saving the result in the shared ControlTbl and the Control table through
''' DBFunctionPrm. Cancel ends the whole application, while the try button only closes the form.
''' </summary>
Public Class frmReg

#Region "Click"
    ''' <summary>
    ''' End terminates the whole program, not just this form.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        End
    End Sub

    Private Sub cmdReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReg.Click
        '未入力がないか？
        If txtName.Text = "" Then
            MsgBox("登録名を入力してください。", MsgBoxStyle.OkOnly, "prmConsole")
            Exit Sub
        End If
        If txtPwd.Text = "" Then
            MsgBox("パスワードを入力してください。", MsgBoxStyle.OkOnly, "prmConsole")
            Exit Sub
        End If
        ' Non-numeric input is rejected and cleared before Crypt2 runs.
        If Not IsNumeric(txtPwd.Text) Then
            MsgBox("パスワードが正しくありません。", MsgBoxStyle.OkOnly, "prmConsole")
            txtPwd.Text = ""
            Exit Sub
        End If
        '暗号処理
        Dim ctl_Key As String = ""
        Dim ctl_Dtl As String = ""
        Dim ctl_N1 As Long
        Dim ctl_N2 As Long
        Dim ctl_N3 As Long
        Dim ctl_N4 As Long
        Dim ctl_N5 As Long
        Dim ctl_N6 As Long
        ' Crypt2 derives values from the name; only ctl_Dtl, the expected password, and ctl_Key,
        ' stored as PWD, are used.
        Crypt2(txtName.Text, ctl_Key, ctl_Dtl, ctl_N1, ctl_N2, ctl_N3, ctl_N4, ctl_N5, ctl_N6)
        If txtPwd.Text <> ctl_Dtl Then
            MsgBox("パスワードが正しくありません。", MsgBoxStyle.OkOnly, "prmConsole")
            txtPwd.Text = ""
            Exit Sub
        End If


        ' ControlTbl changes before the database write, so a failed open or update ends the
        ' program with these values already set.
        ControlTbl.PWD = ctl_Key
        ControlTbl.UName = txtName.Text
        ControlTbl.RegFlag = True '登録済み

        'Controlファイル書換え
        If Not DBFunctionPrm.DBOpen(DBFunctionPrm.cn1, ServerData.DBName, ServerData.DBPath, "996") Then
            End
        End If
        Dim Col_v As String
        Col_v = "FirstAccessDate, RegFlag, UName, PWD, ExpireFlag"
        Dim Val_v As String
        Val_v = "'" & Format(ControlTbl.FirstAccessDate, "") & "', TRUE, "
        ' Doubling single quotes keeps the name one SQL string literal.
        Val_v = Val_v & "'" & Replace(ControlTbl.UName, "'", "''") & "', "
        Val_v = Val_v & "'" & ControlTbl.PWD & "', FALSE"

        If Not DBFunctionPrm.RecordUpdate(DBFunctionPrm.cn1, _
                DBFunctionPrm.cmd1, DBFunctionPrm.dr1, _
                ServerData.DBName, _
                "Control", _
                "", "", _
                Val_v, _
                "997") Then
            End

        End If
        If Not DBFunctionPrm.DBClose(DBFunctionPrm.cn1, "998") Then
            End
        End If

        ' Reached only after the close succeeds.
        Touroku = True

        MsgBox("ユーザー登録をして頂き有難うございました。", MsgBoxStyle.OkOnly, "prmConsole")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without registering; Touroku stays unchanged.
    ''' </summary>
    Private Sub ButtonaTry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonaTry.Click
        Me.Close()
    End Sub

#End Region

End Class
