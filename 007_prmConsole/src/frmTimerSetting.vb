''' <summary>
''' Edits three timer values kept in the registry under RegKey. Load shows the stored hour, day and
''' month, putting in defaults where nothing is stored. Set checks all three and writes them back
''' together before closing.
''' </summary>
Public Class frmTimerSetting

    'prmOldDataCleanUpの稼動条件（未設定ならその既定値 3時, 月曜, 12ヶ月）
    Private Sub frmTimerSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtTime.Text = GetReg(RegKey, RegTimerTime)
        ' An empty GetReg result means the value was never stored; the default shown here is saved
        ' only if the user presses Set.
        If txtTime.Text = "" Then txtTime.Text = "3"
        txtDay.Text = GetReg(RegKey, RegTimerDay)
        If txtDay.Text = "" Then txtDay.Text = "2"
        txtMonth.Text = GetReg(RegKey, RegTimerMonth)
        If txtMonth.Text = "" Then txtMonth.Text = "12"
    End Sub

    Private Sub ButtonSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSet.Click
        Dim Time, Day, Month As Integer
        ' And and Or do not short-circuit, so all three TryParse calls always run. The ranges are
        ' hour 0 to 23, day 0 to 7 and month 1 or more; for example 24, 2, 12 fails on the hour.
        If Not (Integer.TryParse(txtTime.Text, Time) And Integer.TryParse(txtDay.Text, Day) And Integer.TryParse(txtMonth.Text, Month)) _
            OrElse Time < 0 Or Time > 23 Or Day < 0 Or Day > 7 Or Month < 1 Then
            MsgBox(Msg12, MsgBoxStyle.OkOnly, Title)
            Exit Sub
        End If
        ' Nothing is written until every value has passed, so a rejected entry leaves all three
        ' stored values as they were.
        SetReg(RegKey, RegTimerTime, Time.ToString)
        SetReg(RegKey, RegTimerDay, Day.ToString)
        SetReg(RegKey, RegTimerMonth, Month.ToString)
        MsgBox(Msg13, MsgBoxStyle.OkOnly, Title)
        Me.Close()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
End Class
