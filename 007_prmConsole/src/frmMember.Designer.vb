<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMember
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
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TVSection = New System.Windows.Forms.TreeView
        Me.GBSection = New System.Windows.Forms.GroupBox
        Me.ButtonEntry = New System.Windows.Forms.Button
        Me.lblMember = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbMember = New System.Windows.Forms.ListBox
        Me.ButtonWithDraw = New System.Windows.Forms.Button
        Me.ButtonJoin = New System.Windows.Forms.Button
        Me.lbFree = New System.Windows.Forms.ListBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GBSection.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TVSection)
        Me.GroupBox1.Controls.Add(Me.GBSection)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(656, 371)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'TVSection
        '
        Me.TVSection.Location = New System.Drawing.Point(16, 18)
        Me.TVSection.Name = "TVSection"
        Me.TVSection.Size = New System.Drawing.Size(270, 338)
        Me.TVSection.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TVSection, "部署名をクリックすることにより、部署を選択します。")
        '
        'GBSection
        '
        Me.GBSection.Controls.Add(Me.ButtonEntry)
        Me.GBSection.Controls.Add(Me.lblMember)
        Me.GBSection.Controls.Add(Me.Label1)
        Me.GBSection.Controls.Add(Me.lbMember)
        Me.GBSection.Controls.Add(Me.ButtonWithDraw)
        Me.GBSection.Controls.Add(Me.ButtonJoin)
        Me.GBSection.Controls.Add(Me.lbFree)
        Me.GBSection.Location = New System.Drawing.Point(303, 18)
        Me.GBSection.Name = "GBSection"
        Me.GBSection.Size = New System.Drawing.Size(336, 338)
        Me.GBSection.TabIndex = 2
        Me.GBSection.TabStop = False
        Me.GBSection.Text = "該当部署"
        '
        'ButtonEntry
        '
        Me.ButtonEntry.Location = New System.Drawing.Point(256, 308)
        Me.ButtonEntry.Name = "ButtonEntry"
        Me.ButtonEntry.Size = New System.Drawing.Size(66, 24)
        Me.ButtonEntry.TabIndex = 4
        Me.ButtonEntry.Text = "登録"
        Me.ToolTip1.SetToolTip(Me.ButtonEntry, "登録の操作をデータベースに反映します。")
        Me.ButtonEntry.UseVisualStyleBackColor = True
        '
        'lblMember
        '
        Me.lblMember.AutoSize = True
        Me.lblMember.Location = New System.Drawing.Point(204, 21)
        Me.lblMember.Name = "lblMember"
        Me.lblMember.Size = New System.Drawing.Size(59, 12)
        Me.lblMember.TabIndex = 5
        Me.lblMember.Text = "所属ユーザ"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "無所属"
        '
        'lbMember
        '
        Me.lbMember.FormattingEnabled = True
        Me.lbMember.ItemHeight = 12
        Me.lbMember.Location = New System.Drawing.Point(192, 42)
        Me.lbMember.Name = "lbMember"
        Me.lbMember.Size = New System.Drawing.Size(130, 256)
        Me.lbMember.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.lbMember, "メンバーをクリックすることにより、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "該当部署から外すメンバーを選択します。")
        '
        'ButtonWithDraw
        '
        Me.ButtonWithDraw.Location = New System.Drawing.Point(154, 113)
        Me.ButtonWithDraw.Name = "ButtonWithDraw"
        Me.ButtonWithDraw.Size = New System.Drawing.Size(32, 24)
        Me.ButtonWithDraw.TabIndex = 2
        Me.ButtonWithDraw.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.ButtonWithDraw, "指定したメンバーを該当部署から外します。")
        Me.ButtonWithDraw.UseVisualStyleBackColor = True
        '
        'ButtonJoin
        '
        Me.ButtonJoin.Location = New System.Drawing.Point(154, 66)
        Me.ButtonJoin.Name = "ButtonJoin"
        Me.ButtonJoin.Size = New System.Drawing.Size(32, 24)
        Me.ButtonJoin.TabIndex = 1
        Me.ButtonJoin.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.ButtonJoin, "指定したメンバーを該当部署に所属させます。")
        Me.ButtonJoin.UseVisualStyleBackColor = True
        '
        'lbFree
        '
        Me.lbFree.FormattingEnabled = True
        Me.lbFree.ItemHeight = 12
        Me.lbFree.Location = New System.Drawing.Point(19, 42)
        Me.lbFree.Name = "lbFree"
        Me.lbFree.Size = New System.Drawing.Size(130, 256)
        Me.lbFree.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lbFree, "メンバーをクリックすることにより、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "該当部署に所属させるメンバーを選択します。")
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(582, 383)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(83, 24)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "閉じる"
        Me.ToolTip1.SetToolTip(Me.Button4, "画面を閉じます。")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'frmMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(677, 419)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmMember"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "部員登録"
        Me.GroupBox1.ResumeLayout(False)
        Me.GBSection.ResumeLayout(False)
        Me.GBSection.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GBSection As System.Windows.Forms.GroupBox
    Friend WithEvents TVSection As System.Windows.Forms.TreeView
    Friend WithEvents ButtonEntry As System.Windows.Forms.Button
    Friend WithEvents lblMember As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbMember As System.Windows.Forms.ListBox
    Friend WithEvents ButtonWithDraw As System.Windows.Forms.Button
    Friend WithEvents ButtonJoin As System.Windows.Forms.Button
    Friend WithEvents lbFree As System.Windows.Forms.ListBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
