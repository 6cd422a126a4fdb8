<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimerSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTime = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDay = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMonth = New System.Windows.Forms.TextBox()
        Me.ButtonSet = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "時刻（0～23時）"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'txtTime
        '
        Me.txtTime.Location = New System.Drawing.Point(230, 12)
        Me.txtTime.Size = New System.Drawing.Size(88, 19)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Text = "曜日（0:毎日 1～7:日～土）"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        '
        'txtDay
        '
        Me.txtDay.Location = New System.Drawing.Point(230, 37)
        Me.txtDay.Size = New System.Drawing.Size(88, 19)
        Me.txtDay.Name = "txtDay"
        Me.txtDay.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 65)
        Me.Label3.Text = "保存月数（1以上）"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        '
        'txtMonth
        '
        Me.txtMonth.Location = New System.Drawing.Point(230, 62)
        Me.txtMonth.Size = New System.Drawing.Size(88, 19)
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.TabIndex = 5
        '
        'ButtonSet
        '
        Me.ButtonSet.Location = New System.Drawing.Point(162, 96)
        Me.ButtonSet.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSet.Text = "設定"
        Me.ButtonSet.UseVisualStyleBackColor = True
        Me.ButtonSet.Name = "ButtonSet"
        Me.ButtonSet.TabIndex = 6
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(243, 96)
        Me.ButtonClose.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.TabIndex = 7
        '
        'frmTimerSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 130)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDay)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtMonth)
        Me.Controls.Add(Me.ButtonSet)
        Me.Controls.Add(Me.ButtonClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmTimerSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "データ自動削除稼動条件設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTime As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDay As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMonth As System.Windows.Forms.TextBox
    Friend WithEvents ButtonSet As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
