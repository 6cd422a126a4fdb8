<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMachineAssign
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMachineAssign))
        Me.ButtonReturn = New System.Windows.Forms.Button()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.RBPickSection = New System.Windows.Forms.RadioButton()
        Me.LBMachine = New System.Windows.Forms.ListBox()
        Me.btnPick = New System.Windows.Forms.Button()
        Me.lblSection = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RBSectionAll = New System.Windows.Forms.RadioButton()
        Me.RBSectionEach = New System.Windows.Forms.RadioButton()
        Me.RBMachine = New System.Windows.Forms.RadioButton()
        Me.RBPickAll = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TVSection = New System.Windows.Forms.TreeView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonReturn
        '
        Me.ButtonReturn.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonReturn.Location = New System.Drawing.Point(491, 412)
        Me.ButtonReturn.Name = "ButtonReturn"
        Me.ButtonReturn.Size = New System.Drawing.Size(109, 25)
        Me.ButtonReturn.TabIndex = 36
        Me.ButtonReturn.Text = "キャンセル"
        Me.ToolTip1.SetToolTip(Me.ButtonReturn, "操作をキャンセルします。")
        Me.ButtonReturn.UseVisualStyleBackColor = False
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ButtonOK.Location = New System.Drawing.Point(366, 412)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(109, 25)
        Me.ButtonOK.TabIndex = 35
        Me.ButtonOK.Text = "決定"
        Me.ToolTip1.SetToolTip(Me.ButtonOK, "マシン指定を決定します。")
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'RBPickSection
        '
        Me.RBPickSection.AutoSize = True
        Me.RBPickSection.Location = New System.Drawing.Point(82, 19)
        Me.RBPickSection.Name = "RBPickSection"
        Me.RBPickSection.Size = New System.Drawing.Size(71, 16)
        Me.RBPickSection.TabIndex = 1
        Me.RBPickSection.Text = "指定部署"
        Me.ToolTip1.SetToolTip(Me.RBPickSection, "指定方法がマシン指定の場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "そのマシンを指定部署に所属するマシンから抽出する場" & _
                "合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "こちらを指定します。")
        Me.RBPickSection.UseVisualStyleBackColor = True
        '
        'LBMachine
        '
        Me.LBMachine.FormattingEnabled = True
        Me.LBMachine.ItemHeight = 12
        Me.LBMachine.Location = New System.Drawing.Point(362, 125)
        Me.LBMachine.Name = "LBMachine"
        Me.LBMachine.Size = New System.Drawing.Size(236, 280)
        Me.LBMachine.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.LBMachine, "マシン名をクリックしてマシンを指定します。")
        '
        'btnPick
        '
        Me.btnPick.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnPick.Location = New System.Drawing.Point(362, 99)
        Me.btnPick.Name = "btnPick"
        Me.btnPick.Size = New System.Drawing.Size(113, 20)
        Me.btnPick.TabIndex = 33
        Me.btnPick.Text = "抽出"
        Me.ToolTip1.SetToolTip(Me.btnPick, "指定方法がマシン指定の場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "マシンを抽出します。")
        Me.btnPick.UseVisualStyleBackColor = False
        '
        'lblSection
        '
        Me.lblSection.AutoSize = True
        Me.lblSection.Location = New System.Drawing.Point(13, 425)
        Me.lblSection.Name = "lblSection"
        Me.lblSection.Size = New System.Drawing.Size(59, 12)
        Me.lblSection.TabIndex = 32
        Me.lblSection.Text = "指定部署："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RBSectionAll)
        Me.GroupBox1.Controls.Add(Me.RBSectionEach)
        Me.GroupBox1.Controls.Add(Me.RBMachine)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 48)
        Me.GroupBox1.TabIndex = 28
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
        Me.ToolTip1.SetToolTip(Me.RBSectionAll, "指定した部署とその部署の下位の部署に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "所属するマシンのデータを表示します。")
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
        Me.ToolTip1.SetToolTip(Me.RBSectionEach, "指定した部署に所属するマシンのデータを表示します。")
        Me.RBSectionEach.UseVisualStyleBackColor = True
        '
        'RBMachine
        '
        Me.RBMachine.AutoSize = True
        Me.RBMachine.Checked = True
        Me.RBMachine.Location = New System.Drawing.Point(19, 20)
        Me.RBMachine.Name = "RBMachine"
        Me.RBMachine.Size = New System.Drawing.Size(75, 16)
        Me.RBMachine.TabIndex = 0
        Me.RBMachine.TabStop = True
        Me.RBMachine.Text = "マシン指定"
        Me.ToolTip1.SetToolTip(Me.RBMachine, "マシンを個別に指定してデータを表示します。")
        Me.RBMachine.UseVisualStyleBackColor = True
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
        Me.ToolTip1.SetToolTip(Me.RBPickAll, "指定方法がマシン指定の場合、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "そのマシンを全マシンから抽出する場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "こちらを指定しま" & _
                "す。")
        Me.RBPickAll.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(364, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 12)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "指定マシン："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RBPickSection)
        Me.GroupBox2.Controls.Add(Me.RBPickAll)
        Me.GroupBox2.Location = New System.Drawing.Point(362, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(238, 47)
        Me.GroupBox2.TabIndex = 30
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "マシン抽出方法"
        '
        'TVSection
        '
        Me.TVSection.Location = New System.Drawing.Point(15, 73)
        Me.TVSection.Name = "TVSection"
        Me.TVSection.Size = New System.Drawing.Size(328, 332)
        Me.TVSection.TabIndex = 29
        Me.ToolTip1.SetToolTip(Me.TVSection, "部署名をクリックして部署を指定します。")
        '
        'frmMachineAssign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(616, 449)
        Me.Controls.Add(Me.ButtonReturn)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.LBMachine)
        Me.Controls.Add(Me.btnPick)
        Me.Controls.Add(Me.lblSection)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TVSection)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMachineAssign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "マシン指定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonReturn As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents RBPickSection As System.Windows.Forms.RadioButton
    Friend WithEvents LBMachine As System.Windows.Forms.ListBox
    Friend WithEvents btnPick As System.Windows.Forms.Button
    Friend WithEvents lblSection As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RBSectionAll As System.Windows.Forms.RadioButton
    Friend WithEvents RBSectionEach As System.Windows.Forms.RadioButton
    Friend WithEvents RBMachine As System.Windows.Forms.RadioButton
    Friend WithEvents RBPickAll As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TVSection As System.Windows.Forms.TreeView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
