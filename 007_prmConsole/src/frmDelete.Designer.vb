<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelete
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
        Me.nudYear = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudMonth = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonDelete = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Text = "この年月より前のデータを削除します。"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'nudYear
        '
        Me.nudYear.Location = New System.Drawing.Point(12, 38)
        Me.nudYear.Size = New System.Drawing.Size(60, 19)
        Me.nudYear.Maximum = 9999
        Me.nudYear.Minimum = 1900
        Me.nudYear.Value = 2000
        Me.nudYear.Name = "nudYear"
        Me.nudYear.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(78, 41)
        Me.Label2.Text = "年"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        '
        'nudMonth
        '
        Me.nudMonth.Location = New System.Drawing.Point(102, 38)
        Me.nudMonth.Size = New System.Drawing.Size(40, 19)
        Me.nudMonth.Maximum = 12
        Me.nudMonth.Minimum = 1
        Me.nudMonth.Value = 1
        Me.nudMonth.Name = "nudMonth"
        Me.nudMonth.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(148, 41)
        Me.Label3.Text = "月"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 4
        '
        'ButtonDelete
        '
        Me.ButtonDelete.Location = New System.Drawing.Point(132, 76)
        Me.ButtonDelete.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDelete.Text = "削除"
        Me.ButtonDelete.UseVisualStyleBackColor = True
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.TabIndex = 5
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(213, 76)
        Me.ButtonClose.Size = New System.Drawing.Size(75, 23)
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.UseVisualStyleBackColor = True
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.TabIndex = 6
        '
        'frmDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 110)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudYear)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudMonth)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ButtonDelete)
        Me.Controls.Add(Me.ButtonClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDelete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "データ手動削除"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents nudYear As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudMonth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
End Class
