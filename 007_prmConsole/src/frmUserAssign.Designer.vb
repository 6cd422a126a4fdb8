<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserAssign
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserAssign))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RBSectionAll = New System.Windows.Forms.RadioButton()
        Me.RBSectionEach = New System.Windows.Forms.RadioButton()
        Me.RBUser = New System.Windows.Forms.RadioButton()
        Me.TVSection = New System.Windows.Forms.TreeView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RBPickSection = New System.Windows.Forms.RadioButton()
        Me.RBPickAll = New System.Windows.Forms.RadioButton()
        Me.lblSection = New System.Windows.Forms.Label()
        Me.btnPick = New System.Windows.Forms.Button()
        Me.LBUser = New System.Windows.Forms.ListBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonReturn = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RBSectionAll)
        Me.GroupBox1.Controls.Add(Me.RBSectionEach)
        Me.GroupBox1.Controls.Add(Me.RBUser)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 48)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "指定方法"
        '
        'RBSectionAll
        '
        Me.RBSectionAll.AutoSize = True
        Me.RBSectionAll.Location = New System.Drawing.Point(202, 20)
        Me.RBSectionAll.Name = "RBSectionAll"
        Me.RBSectionAll.Size = New System.Drawing.Size(107, 16)
        Me.RBSectionAll.TabIndex = 2
        Me.RBSectionAll.Text = "部署（下位全体）"
        Me.ToolTip1.SetToolTip(Me.RBSectionAll, "指定した部署とその部署の下位の部署に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "所属するユーザのデータを表示します。")
        Me.RBSectionAll.UseVisualStyleBackColor = True
        '
        'RBSectionEach
        '
        Me.RBSectionEach.AutoSize = True
        Me.RBSectionEach.Location = New System.Drawing.Point(108, 20)
        Me.RBSectionEach.Name = "RBSectionEach"
        Me.RBSectionEach.Size = New System.Drawing.Size(83, 16)
        Me.RBSectionEach.TabIndex = 1
        Me.RBSectionEach.Text = "部署（個別）"
        Me.ToolTip1.SetToolTip(Me.RBSectionEach, "指定した部署に所属するユーザのデータを表示します。")
        Me.RBSectionEach.UseVisualStyleBackColor = True
        '
        'RBUser
        '
        Me.RBUser.AutoSize = True
        Me.RBUser.Checked = True
        Me.RBUser.Location = New System.Drawing.Point(19, 20)
        Me.RBUser.Name = "RBUser"
        Me.RBUser.Size = New System.Drawing.Size(77, 16)
        Me.RBUser.TabIndex = 0
        Me.RBUser.TabStop = True
        Me.RBUser.Text = "ユーザ指定"
        Me.ToolTip1.SetToolTip(Me.RBUser, "ユーザを個別に指定してデータを表示します。")
        Me.RBUser.UseVisualStyleBackColor = True
        '
        'TVSection
        '
        Me.TVSection.Location = New System.Drawing.Point(15, 73)
        Me.TVSection.Name = "TVSection"
        Me.TVSection.Size = New System.Drawing.Size(328, 332)
        Me.TVSection.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TVSection, "部署名をクリックして部署を指定します。")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RBPickSection)
        Me.GroupBox2.Controls.Add(Me.RBPickAll)
        Me.GroupBox2.Location = New System.Drawing.Point(362, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(238, 47)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ユーザ抽出方法"
        '
        'RBPickSection
        '
        Me.RBPickSection.AutoSize = True
        Me.RBPickSection.Location = New System.Drawing.Point(82, 19)
        Me.RBPickSection.Name = "RBPickSection"
        Me.RBPickSection.Size = New System.Drawing.Size(71, 16)
        Me.RBPickSection.TabIndex = 1
        Me.RBPickSection.Text = "指定部署"
        Me.ToolTip1.SetToolTip(Me.RBPickSection, "指定方法がユーザ指定の場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "そのユーザを指定部署に所属するユーザから抽出する場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "こちらを指定しま" & _
                "す。")
        Me.RBPickSection.UseVisualStyleBackColor = True
        '
        'RBPickAll
        '
        Me.RBPickAll.AutoSize = True
        Me.RBPickAll.Checked = True
        Me.RBPickAll.Location = New System.Drawing.Point(16, 19)
        Me.RBPickAll.Name = "RBPickAll"
        Me.RBPickAll.Size = New System.Drawing.Size(47, 16)
        Me.RBPickAll.TabIndex = 0
        Me.RBPickAll.TabStop = True
        Me.RBPickAll.Text = "全体"
        Me.ToolTip1.SetToolTip(Me.RBPickAll, "指定方法がユーザ指定の場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "そのユーザを全ユーザから抽出する場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "こちらを指定します。")
        Me.RBPickAll.UseVisualStyleBackColor = True
        '
        'lblSection
        '
        Me.lblSection.AutoSize = True
        Me.lblSection.Location = New System.Drawing.Point(13, 425)
        Me.lblSection.Name = "lblSection"
        Me.lblSection.Size = New System.Drawing.Size(59, 12)
        Me.lblSection.TabIndex = 4
        Me.lblSection.Text = "指定部署："
        '
        'btnPick
        '
        Me.btnPick.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnPick.Location = New System.Drawing.Point(362, 99)
        Me.btnPick.Name = "btnPick"
        Me.btnPick.Size = New System.Drawing.Size(113, 20)
        Me.btnPick.TabIndex = 23
        Me.btnPick.Text = "抽出"
        Me.ToolTip1.SetToolTip(Me.btnPick, "指定方法がユーザ指定の場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ユーザを抽出します。")
        Me.btnPick.UseVisualStyleBackColor = False
        '
        'LBUser
        '
        Me.LBUser.FormattingEnabled = True
        Me.LBUser.ItemHeight = 12
        Me.LBUser.Location = New System.Drawing.Point(362, 125)
        Me.LBUser.Name = "LBUser"
        Me.LBUser.Size = New System.Drawing.Size(236, 280)
        Me.LBUser.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.LBUser, "ユーザをクリックしてユーザを指定します。")
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonOK.Location = New System.Drawing.Point(366, 412)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(109, 25)
        Me.ButtonOK.TabIndex = 25
        Me.ButtonOK.Text = "決定"
        Me.ToolTip1.SetToolTip(Me.ButtonOK, "ユーザ指定を決定します。")
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'ButtonReturn
        '
        Me.ButtonReturn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonReturn.Location = New System.Drawing.Point(491, 412)
        Me.ButtonReturn.Name = "ButtonReturn"
        Me.ButtonReturn.Size = New System.Drawing.Size(109, 25)
        Me.ButtonReturn.TabIndex = 26
        Me.ButtonReturn.Text = "キャンセル"
        Me.ToolTip1.SetToolTip(Me.ButtonReturn, "操作をキャンセルします。")
        Me.ButtonReturn.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(364, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "指定ユーザ："
        '
        'frmUserAssign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(616, 449)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonReturn)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LBUser)
        Me.Controls.Add(Me.btnPick)
        Me.Controls.Add(Me.lblSection)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TVSection)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmUserAssign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ユーザ指定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RBSectionEach As System.Windows.Forms.RadioButton
    Friend WithEvents RBUser As System.Windows.Forms.RadioButton
    Friend WithEvents RBSectionAll As System.Windows.Forms.RadioButton
    Friend WithEvents TVSection As System.Windows.Forms.TreeView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RBPickSection As System.Windows.Forms.RadioButton
    Friend WithEvents RBPickAll As System.Windows.Forms.RadioButton
    Friend WithEvents lblSection As System.Windows.Forms.Label
    Friend WithEvents btnPick As System.Windows.Forms.Button
    Friend WithEvents LBUser As System.Windows.Forms.ListBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonReturn As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
