Partial Class frmConsole
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナーで生成されたコード "

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsole))
        Me.Menus = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プレビューZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印刷PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プリンタの設定RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CSV出力VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ユーティリティHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemBusyo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemMember = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUserRealName = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuUserList = New System.Windows.Forms.ToolStripMenuItem()
        Me.マシン登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMachineRealName = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMachineList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.プロセス名称登録PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プロセス名称一覧QToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemDeleteCondition = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItemWNo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DriveSensorManagementのヘルプToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.バージョン情報AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.P1 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnReRead = New System.Windows.Forms.Button()
        Me.BtnMDwn = New System.Windows.Forms.Button()
        Me.btnMUp = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbToM = New System.Windows.Forms.Label()
        Me.btnYDwn = New System.Windows.Forms.Button()
        Me.btnYUp = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbToY = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbFromM = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbFromY = New System.Windows.Forms.Label()
        Me.CB1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Tab = New System.Windows.Forms.TabControl()
        Me.TP1 = New System.Windows.Forms.TabPage()
        Me.dgvIchiran = New System.Windows.Forms.DataGridView()
        Me.Col1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PIchiran = New System.Windows.Forms.Panel()
        Me.chkIUS = New System.Windows.Forms.CheckBox()
        Me.chkIMS = New System.Windows.Forms.CheckBox()
        Me.TP2 = New System.Windows.Forms.TabPage()
        Me.dgvUser = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PUIchiran = New System.Windows.Forms.Panel()
        Me.lblUserAssign = New System.Windows.Forms.Label()
        Me.ButtonUserAssign = New System.Windows.Forms.Button()
        Me.chkUIUS = New System.Windows.Forms.CheckBox()
        Me.chkUIMS = New System.Windows.Forms.CheckBox()
        Me.TP3 = New System.Windows.Forms.TabPage()
        Me.dgvMachine = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PMIchiran = New System.Windows.Forms.Panel()
        Me.lblMachineAssign = New System.Windows.Forms.Label()
        Me.ButtonMachineAssign = New System.Windows.Forms.Button()
        Me.chkMIUS = New System.Windows.Forms.CheckBox()
        Me.chkMIMS = New System.Windows.Forms.CheckBox()
        Me.TP7 = New System.Windows.Forms.TabPage()
        Me.dgvFile = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PFile = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFName = New System.Windows.Forms.TextBox()
        Me.chkFUS = New System.Windows.Forms.CheckBox()
        Me.chkFMS = New System.Windows.Forms.CheckBox()
        Me.TP9 = New System.Windows.Forms.TabPage()
        Me.PProgram = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPName = New System.Windows.Forms.TextBox()
        Me.chkPUS = New System.Windows.Forms.CheckBox()
        Me.chkPMS = New System.Windows.Forms.CheckBox()
        Me.dgvProgram = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn24 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TP8 = New System.Windows.Forms.TabPage()
        Me.dgvOther = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.POther = New System.Windows.Forms.Panel()
        Me.chkOUS = New System.Windows.Forms.CheckBox()
        Me.chkOMS = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.監視対象除外プロセス登録EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OFDE = New System.Windows.Forms.OpenFileDialog()
        Me.Menus.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.Tab.SuspendLayout()
        Me.TP1.SuspendLayout()
        CType(Me.dgvIchiran, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PIchiran.SuspendLayout()
        Me.TP2.SuspendLayout()
        CType(Me.dgvUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PUIchiran.SuspendLayout()
        Me.TP3.SuspendLayout()
        CType(Me.dgvMachine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PMIchiran.SuspendLayout()
        Me.TP7.SuspendLayout()
        CType(Me.dgvFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PFile.SuspendLayout()
        Me.TP9.SuspendLayout()
        Me.PProgram.SuspendLayout()
        CType(Me.dgvProgram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP8.SuspendLayout()
        CType(Me.dgvOther, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.POther.SuspendLayout()
        Me.SuspendLayout()
        '
        'Menus
        '
        Me.Menus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ユーティリティHToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.Menus.Location = New System.Drawing.Point(0, 0)
        Me.Menus.Name = "Menus"
        Me.Menus.Size = New System.Drawing.Size(712, 26)
        Me.Menus.TabIndex = 0
        Me.Menus.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.プレビューZToolStripMenuItem, Me.印刷PToolStripMenuItem, Me.プリンタの設定RToolStripMenuItem, Me.ToolStripMenuItem3, Me.CSV出力VToolStripMenuItem, Me.ToolStripMenuItem4, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'プレビューZToolStripMenuItem
        '
        Me.プレビューZToolStripMenuItem.Name = "プレビューZToolStripMenuItem"
        Me.プレビューZToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.プレビューZToolStripMenuItem.Text = "プレビュー(&Z)"
        '
        '印刷PToolStripMenuItem
        '
        Me.印刷PToolStripMenuItem.Name = "印刷PToolStripMenuItem"
        Me.印刷PToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.印刷PToolStripMenuItem.Text = "印刷(&P)"
        '
        'プリンタの設定RToolStripMenuItem
        '
        Me.プリンタの設定RToolStripMenuItem.Name = "プリンタの設定RToolStripMenuItem"
        Me.プリンタの設定RToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.プリンタの設定RToolStripMenuItem.Text = "ページ、プリンタの設定(&R)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(223, 6)
        '
        'CSV出力VToolStripMenuItem
        '
        Me.CSV出力VToolStripMenuItem.Name = "CSV出力VToolStripMenuItem"
        Me.CSV出力VToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.CSV出力VToolStripMenuItem.Text = "Textファイル出力(&V)"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(223, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        'ユーティリティHToolStripMenuItem
        '
        Me.ユーティリティHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemBusyo, Me.MenuItemMember, Me.MenuUserRealName, Me.MenuUserList, Me.マシン登録ToolStripMenuItem, Me.MenuMachineRealName, Me.MenuMachineList, Me.ToolStripMenuItem7, Me.プロセス名称登録PToolStripMenuItem, Me.プロセス名称一覧QToolStripMenuItem, Me.監視対象除外プロセス登録EToolStripMenuItem, Me.ToolStripMenuItem1, Me.MenuItemDelete, Me.ToolStripMenuItem2, Me.MenuItemDeleteCondition, Me.ToolStripMenuItem5, Me.MenuItemWNo})
        Me.ユーティリティHToolStripMenuItem.Name = "ユーティリティHToolStripMenuItem"
        Me.ユーティリティHToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.ユーティリティHToolStripMenuItem.Text = "ユーティリティ(&U)"
        '
        'MenuItemBusyo
        '
        Me.MenuItemBusyo.Name = "MenuItemBusyo"
        Me.MenuItemBusyo.Size = New System.Drawing.Size(261, 22)
        Me.MenuItemBusyo.Text = "部署設定(&S)"
        '
        'MenuItemMember
        '
        Me.MenuItemMember.Name = "MenuItemMember"
        Me.MenuItemMember.Size = New System.Drawing.Size(261, 22)
        Me.MenuItemMember.Text = "ユーザ登録(&U)"
        '
        'MenuUserRealName
        '
        Me.MenuUserRealName.Name = "MenuUserRealName"
        Me.MenuUserRealName.Size = New System.Drawing.Size(261, 22)
        Me.MenuUserRealName.Text = "ユーザ本名登録(&N)"
        '
        'MenuUserList
        '
        Me.MenuUserList.Name = "MenuUserList"
        Me.MenuUserList.Size = New System.Drawing.Size(261, 22)
        Me.MenuUserList.Text = "登録ユーザ一覧(&L)"
        '
        'マシン登録ToolStripMenuItem
        '
        Me.マシン登録ToolStripMenuItem.Name = "マシン登録ToolStripMenuItem"
        Me.マシン登録ToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.マシン登録ToolStripMenuItem.Text = "マシン登録(&M)"
        '
        'MenuMachineRealName
        '
        Me.MenuMachineRealName.Name = "MenuMachineRealName"
        Me.MenuMachineRealName.Size = New System.Drawing.Size(261, 22)
        Me.MenuMachineRealName.Text = "マシン管理名称登録(&K)"
        '
        'MenuMachineList
        '
        Me.MenuMachineList.Name = "MenuMachineList"
        Me.MenuMachineList.Size = New System.Drawing.Size(261, 22)
        Me.MenuMachineList.Text = "登録マシン一覧(&I)"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(258, 6)
        '
        'プロセス名称登録PToolStripMenuItem
        '
        Me.プロセス名称登録PToolStripMenuItem.Name = "プロセス名称登録PToolStripMenuItem"
        Me.プロセス名称登録PToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.プロセス名称登録PToolStripMenuItem.Text = "プログラム名称登録(&P)"
        '
        'プロセス名称一覧QToolStripMenuItem
        '
        Me.プロセス名称一覧QToolStripMenuItem.Name = "プロセス名称一覧QToolStripMenuItem"
        Me.プロセス名称一覧QToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.プロセス名称一覧QToolStripMenuItem.Text = "プログラム名称一覧(&Q)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(258, 6)
        '
        'MenuItemDelete
        '
        Me.MenuItemDelete.Name = "MenuItemDelete"
        Me.MenuItemDelete.Size = New System.Drawing.Size(261, 22)
        Me.MenuItemDelete.Text = "データ手動削除(&D)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(258, 6)
        '
        'MenuItemDeleteCondition
        '
        Me.MenuItemDeleteCondition.Name = "MenuItemDeleteCondition"
        Me.MenuItemDeleteCondition.Size = New System.Drawing.Size(261, 22)
        Me.MenuItemDeleteCondition.Text = "データ自動削除稼動条件設定(&C)"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(258, 6)
        '
        'MenuItemWNo
        '
        Me.MenuItemWNo.Name = "MenuItemWNo"
        Me.MenuItemWNo.Size = New System.Drawing.Size(261, 22)
        Me.MenuItemWNo.Text = "警告表示数変更(&W)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DriveSensorManagementのヘルプToolStripMenuItem, Me.ToolStripMenuItem6, Me.バージョン情報AToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(75, 22)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'DriveSensorManagementのヘルプToolStripMenuItem
        '
        Me.DriveSensorManagementのヘルプToolStripMenuItem.Name = "DriveSensorManagementのヘルプToolStripMenuItem"
        Me.DriveSensorManagementのヘルプToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.DriveSensorManagementのヘルプToolStripMenuItem.Size = New System.Drawing.Size(318, 22)
        Me.DriveSensorManagementのヘルプToolStripMenuItem.Text = "Process Running Monitor　のヘルプ(&C)"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(315, 6)
        '
        'バージョン情報AToolStripMenuItem
        '
        Me.バージョン情報AToolStripMenuItem.Name = "バージョン情報AToolStripMenuItem"
        Me.バージョン情報AToolStripMenuItem.Size = New System.Drawing.Size(318, 22)
        Me.バージョン情報AToolStripMenuItem.Text = "バージョン情報(&A)"
        '
        'P1
        '
        Me.P1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.P1.Controls.Add(Me.Button2)
        Me.P1.Controls.Add(Me.btnReRead)
        Me.P1.Controls.Add(Me.BtnMDwn)
        Me.P1.Controls.Add(Me.btnMUp)
        Me.P1.Controls.Add(Me.Label5)
        Me.P1.Controls.Add(Me.lbToM)
        Me.P1.Controls.Add(Me.btnYDwn)
        Me.P1.Controls.Add(Me.btnYUp)
        Me.P1.Controls.Add(Me.Label4)
        Me.P1.Controls.Add(Me.lbToY)
        Me.P1.Controls.Add(Me.Label3)
        Me.P1.Controls.Add(Me.lbFromM)
        Me.P1.Controls.Add(Me.Label2)
        Me.P1.Controls.Add(Me.lbFromY)
        Me.P1.Controls.Add(Me.CB1)
        Me.P1.Controls.Add(Me.Label1)
        Me.P1.Location = New System.Drawing.Point(0, 26)
        Me.P1.Name = "P1"
        Me.P1.Size = New System.Drawing.Size(712, 37)
        Me.P1.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(520, 9)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(130, 20)
        Me.Button2.TabIndex = 23
        Me.Button2.Text = "データ数表示"
        Me.ToolTip1.SetToolTip(Me.Button2, "指定した条件でデータを表示します。")
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btnReRead
        '
        Me.btnReRead.Location = New System.Drawing.Point(384, 9)
        Me.btnReRead.Name = "btnReRead"
        Me.btnReRead.Size = New System.Drawing.Size(130, 20)
        Me.btnReRead.TabIndex = 22
        Me.btnReRead.Text = "表示"
        Me.ToolTip1.SetToolTip(Me.btnReRead, "指定した条件でデータを表示します。")
        Me.btnReRead.UseVisualStyleBackColor = True
        '
        'BtnMDwn
        '
        Me.BtnMDwn.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnMDwn.Location = New System.Drawing.Point(352, 17)
        Me.BtnMDwn.Name = "BtnMDwn"
        Me.BtnMDwn.Size = New System.Drawing.Size(20, 13)
        Me.BtnMDwn.TabIndex = 20
        Me.BtnMDwn.Text = "▼"
        Me.ToolTip1.SetToolTip(Me.BtnMDwn, "表示する月をを1ヶ月下げます。")
        Me.BtnMDwn.UseVisualStyleBackColor = True
        '
        'btnMUp
        '
        Me.btnMUp.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMUp.Location = New System.Drawing.Point(352, 5)
        Me.btnMUp.Name = "btnMUp"
        Me.btnMUp.Size = New System.Drawing.Size(20, 13)
        Me.btnMUp.TabIndex = 18
        Me.btnMUp.Text = "▲"
        Me.ToolTip1.SetToolTip(Me.btnMUp, "表示する月をを1ヶ月上げます。")
        Me.btnMUp.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(328, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(18, 12)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "月"
        '
        'lbToM
        '
        Me.lbToM.AutoSize = True
        Me.lbToM.Location = New System.Drawing.Point(315, 12)
        Me.lbToM.Name = "lbToM"
        Me.lbToM.Size = New System.Drawing.Size(17, 12)
        Me.lbToM.TabIndex = 28
        Me.lbToM.Text = "12"
        '
        'btnYDwn
        '
        Me.btnYDwn.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnYDwn.Location = New System.Drawing.Point(289, 17)
        Me.btnYDwn.Name = "btnYDwn"
        Me.btnYDwn.Size = New System.Drawing.Size(20, 13)
        Me.btnYDwn.TabIndex = 17
        Me.btnYDwn.Text = "▼"
        Me.ToolTip1.SetToolTip(Me.btnYDwn, "表示する年を1年下げます。")
        Me.btnYDwn.UseVisualStyleBackColor = True
        '
        'btnYUp
        '
        Me.btnYUp.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnYUp.Location = New System.Drawing.Point(289, 5)
        Me.btnYUp.Name = "btnYUp"
        Me.btnYUp.Size = New System.Drawing.Size(20, 13)
        Me.btnYUp.TabIndex = 16
        Me.btnYUp.Text = "▲"
        Me.ToolTip1.SetToolTip(Me.btnYUp, "表示する年を1年上げます。")
        Me.btnYUp.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(266, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(19, 12)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "年"
        '
        'lbToY
        '
        Me.lbToY.AutoSize = True
        Me.lbToY.Location = New System.Drawing.Point(241, 12)
        Me.lbToY.Name = "lbToY"
        Me.lbToY.Size = New System.Drawing.Size(29, 12)
        Me.lbToY.TabIndex = 26
        Me.lbToY.Text = "2010"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(205, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(30, 12)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "月～"
        '
        'lbFromM
        '
        Me.lbFromM.AutoSize = True
        Me.lbFromM.Location = New System.Drawing.Point(192, 12)
        Me.lbFromM.Name = "lbFromM"
        Me.lbFromM.Size = New System.Drawing.Size(17, 12)
        Me.lbFromM.TabIndex = 24
        Me.lbFromM.Text = "12"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(168, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(19, 12)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "年"
        '
        'lbFromY
        '
        Me.lbFromY.AutoSize = True
        Me.lbFromY.Location = New System.Drawing.Point(142, 12)
        Me.lbFromY.Name = "lbFromY"
        Me.lbFromY.Size = New System.Drawing.Size(29, 12)
        Me.lbFromY.TabIndex = 21
        Me.lbFromY.Text = "2009"
        '
        'CB1
        '
        Me.CB1.FormattingEnabled = True
        Me.CB1.Items.AddRange(New Object() {"１ヶ月分", "２ヶ月分", "３ヶ月分", "４ヶ月分", "５ヶ月分", "６ヶ月分", "７ヶ月分", "８ヶ月分", "９ヶ月分", "１０ヶ月分", "１１ヶ月分", "１年分", "２年分", "すべて"})
        Me.CB1.Location = New System.Drawing.Point(7, 8)
        Me.CB1.MaxDropDownItems = 14
        Me.CB1.Name = "CB1"
        Me.CB1.Size = New System.Drawing.Size(77, 20)
        Me.CB1.TabIndex = 15
        Me.CB1.Text = "１ヶ月分"
        Me.ToolTip1.SetToolTip(Me.CB1, "表示期間を指定します。")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(90, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(48, 14)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "表示する"
        '
        'Tab
        '
        Me.Tab.Controls.Add(Me.TP1)
        Me.Tab.Controls.Add(Me.TP2)
        Me.Tab.Controls.Add(Me.TP3)
        Me.Tab.Controls.Add(Me.TP7)
        Me.Tab.Controls.Add(Me.TP9)
        Me.Tab.Controls.Add(Me.TP8)
        Me.Tab.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Tab.Location = New System.Drawing.Point(0, 63)
        Me.Tab.Multiline = True
        Me.Tab.Name = "Tab"
        Me.Tab.SelectedIndex = 0
        Me.Tab.Size = New System.Drawing.Size(712, 320)
        Me.Tab.TabIndex = 2
        '
        'TP1
        '
        Me.TP1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TP1.Controls.Add(Me.dgvIchiran)
        Me.TP1.Controls.Add(Me.PIchiran)
        Me.TP1.Location = New System.Drawing.Point(4, 40)
        Me.TP1.Name = "TP1"
        Me.TP1.Size = New System.Drawing.Size(704, 276)
        Me.TP1.TabIndex = 0
        Me.TP1.Text = "稼動プログラム一覧"
        Me.TP1.UseVisualStyleBackColor = True
        '
        'dgvIchiran
        '
        Me.dgvIchiran.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvIchiran.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvIchiran.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvIchiran.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col1, Me.Col2, Me.Col3, Me.Col4, Me.Col5})
        Me.dgvIchiran.Location = New System.Drawing.Point(0, 37)
        Me.dgvIchiran.Name = "dgvIchiran"
        Me.dgvIchiran.RowTemplate.Height = 21
        Me.dgvIchiran.Size = New System.Drawing.Size(624, 224)
        Me.dgvIchiran.TabIndex = 2
        '
        'Col1
        '
        Me.Col1.HeaderText = "稼動日時"
        Me.Col1.Name = "Col1"
        Me.Col1.ReadOnly = True
        '
        'Col2
        '
        Me.Col2.HeaderText = "ユーザ名"
        Me.Col2.Name = "Col2"
        Me.Col2.ReadOnly = True
        '
        'Col3
        '
        Me.Col3.HeaderText = "マシン名"
        Me.Col3.Name = "Col3"
        Me.Col3.ReadOnly = True
        '
        'Col4
        '
        Me.Col4.HeaderText = "プロセス名"
        Me.Col4.Name = "Col4"
        Me.Col4.ReadOnly = True
        '
        'Col5
        '
        Me.Col5.HeaderText = "プログラム名"
        Me.Col5.Name = "Col5"
        Me.Col5.ReadOnly = True
        Me.Col5.Width = 120
        '
        'PIchiran
        '
        Me.PIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIchiran.Controls.Add(Me.chkIUS)
        Me.PIchiran.Controls.Add(Me.chkIMS)
        Me.PIchiran.Location = New System.Drawing.Point(0, 0)
        Me.PIchiran.Name = "PIchiran"
        Me.PIchiran.Size = New System.Drawing.Size(676, 37)
        Me.PIchiran.TabIndex = 1
        '
        'chkIUS
        '
        Me.chkIUS.AutoSize = True
        Me.chkIUS.Location = New System.Drawing.Point(112, 10)
        Me.chkIUS.Name = "chkIUS"
        Me.chkIUS.Size = New System.Drawing.Size(108, 16)
        Me.chkIUS.TabIndex = 1
        Me.chkIUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkIUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkIUS.UseVisualStyleBackColor = True
        '
        'chkIMS
        '
        Me.chkIMS.AutoSize = True
        Me.chkIMS.Location = New System.Drawing.Point(8, 10)
        Me.chkIMS.Name = "chkIMS"
        Me.chkIMS.Size = New System.Drawing.Size(108, 16)
        Me.chkIMS.TabIndex = 0
        Me.chkIMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkIMS, "マシン別にソートしてデータを表示します。")
        Me.chkIMS.UseVisualStyleBackColor = True
        '
        'TP2
        '
        Me.TP2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TP2.Controls.Add(Me.dgvUser)
        Me.TP2.Controls.Add(Me.PUIchiran)
        Me.TP2.Location = New System.Drawing.Point(4, 40)
        Me.TP2.Name = "TP2"
        Me.TP2.Size = New System.Drawing.Size(704, 276)
        Me.TP2.TabIndex = 1
        Me.TP2.Text = "ユーザ別稼動プログラム一覧"
        Me.TP2.UseVisualStyleBackColor = True
        '
        'dgvUser
        '
        Me.dgvUser.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvUser.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvUser.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUser.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        Me.dgvUser.Location = New System.Drawing.Point(0, 37)
        Me.dgvUser.Name = "dgvUser"
        Me.dgvUser.RowTemplate.Height = 21
        Me.dgvUser.Size = New System.Drawing.Size(624, 224)
        Me.dgvUser.TabIndex = 3
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "稼動日時"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "ユーザ名"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "マシン名"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "プロセス名"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "プログラム名"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 120
        '
        'PUIchiran
        '
        Me.PUIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PUIchiran.Controls.Add(Me.lblUserAssign)
        Me.PUIchiran.Controls.Add(Me.ButtonUserAssign)
        Me.PUIchiran.Controls.Add(Me.chkUIUS)
        Me.PUIchiran.Controls.Add(Me.chkUIMS)
        Me.PUIchiran.Location = New System.Drawing.Point(0, 0)
        Me.PUIchiran.Name = "PUIchiran"
        Me.PUIchiran.Size = New System.Drawing.Size(701, 37)
        Me.PUIchiran.TabIndex = 2
        '
        'lblUserAssign
        '
        Me.lblUserAssign.AutoSize = True
        Me.lblUserAssign.Location = New System.Drawing.Point(302, 11)
        Me.lblUserAssign.Name = "lblUserAssign"
        Me.lblUserAssign.Size = New System.Drawing.Size(113, 12)
        Me.lblUserAssign.TabIndex = 3
        Me.lblUserAssign.Text = "指定種別<指定先>："
        '
        'ButtonUserAssign
        '
        Me.ButtonUserAssign.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonUserAssign.Location = New System.Drawing.Point(218, 7)
        Me.ButtonUserAssign.Name = "ButtonUserAssign"
        Me.ButtonUserAssign.Size = New System.Drawing.Size(78, 23)
        Me.ButtonUserAssign.TabIndex = 2
        Me.ButtonUserAssign.Text = "ユーザ指定"
        Me.ToolTip1.SetToolTip(Me.ButtonUserAssign, "表示するユーザを別画面で指定します。")
        Me.ButtonUserAssign.UseVisualStyleBackColor = False
        '
        'chkUIUS
        '
        Me.chkUIUS.AutoSize = True
        Me.chkUIUS.Location = New System.Drawing.Point(112, 10)
        Me.chkUIUS.Name = "chkUIUS"
        Me.chkUIUS.Size = New System.Drawing.Size(108, 16)
        Me.chkUIUS.TabIndex = 1
        Me.chkUIUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkUIUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkUIUS.UseVisualStyleBackColor = True
        '
        'chkUIMS
        '
        Me.chkUIMS.AutoSize = True
        Me.chkUIMS.Location = New System.Drawing.Point(8, 10)
        Me.chkUIMS.Name = "chkUIMS"
        Me.chkUIMS.Size = New System.Drawing.Size(108, 16)
        Me.chkUIMS.TabIndex = 0
        Me.chkUIMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkUIMS, "マシン別にソートしてデータを表示します。")
        Me.chkUIMS.UseVisualStyleBackColor = True
        '
        'TP3
        '
        Me.TP3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TP3.Controls.Add(Me.dgvMachine)
        Me.TP3.Controls.Add(Me.PMIchiran)
        Me.TP3.Location = New System.Drawing.Point(4, 40)
        Me.TP3.Name = "TP3"
        Me.TP3.Size = New System.Drawing.Size(704, 276)
        Me.TP3.TabIndex = 2
        Me.TP3.Text = "マシン別稼動プログラム一覧"
        Me.TP3.UseVisualStyleBackColor = True
        '
        'dgvMachine
        '
        Me.dgvMachine.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvMachine.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMachine.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMachine.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11})
        Me.dgvMachine.Location = New System.Drawing.Point(0, 37)
        Me.dgvMachine.Name = "dgvMachine"
        Me.dgvMachine.RowTemplate.Height = 21
        Me.dgvMachine.Size = New System.Drawing.Size(624, 224)
        Me.dgvMachine.TabIndex = 4
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "稼動日時"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "ユーザ名"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "マシン名"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "プロセス名"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "プログラム名"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 120
        '
        'PMIchiran
        '
        Me.PMIchiran.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PMIchiran.Controls.Add(Me.lblMachineAssign)
        Me.PMIchiran.Controls.Add(Me.ButtonMachineAssign)
        Me.PMIchiran.Controls.Add(Me.chkMIUS)
        Me.PMIchiran.Controls.Add(Me.chkMIMS)
        Me.PMIchiran.Location = New System.Drawing.Point(0, 0)
        Me.PMIchiran.Name = "PMIchiran"
        Me.PMIchiran.Size = New System.Drawing.Size(701, 37)
        Me.PMIchiran.TabIndex = 3
        '
        'lblMachineAssign
        '
        Me.lblMachineAssign.AutoSize = True
        Me.lblMachineAssign.Location = New System.Drawing.Point(319, 11)
        Me.lblMachineAssign.Name = "lblMachineAssign"
        Me.lblMachineAssign.Size = New System.Drawing.Size(113, 12)
        Me.lblMachineAssign.TabIndex = 5
        Me.lblMachineAssign.Text = "指定種別<指定先>："
        '
        'ButtonMachineAssign
        '
        Me.ButtonMachineAssign.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonMachineAssign.Location = New System.Drawing.Point(218, 7)
        Me.ButtonMachineAssign.Name = "ButtonMachineAssign"
        Me.ButtonMachineAssign.Size = New System.Drawing.Size(87, 23)
        Me.ButtonMachineAssign.TabIndex = 4
        Me.ButtonMachineAssign.Text = "マシン指定"
        Me.ToolTip1.SetToolTip(Me.ButtonMachineAssign, "表示するマシンを別画面で指定します。")
        Me.ButtonMachineAssign.UseVisualStyleBackColor = False
        '
        'chkMIUS
        '
        Me.chkMIUS.AutoSize = True
        Me.chkMIUS.Location = New System.Drawing.Point(112, 10)
        Me.chkMIUS.Name = "chkMIUS"
        Me.chkMIUS.Size = New System.Drawing.Size(108, 16)
        Me.chkMIUS.TabIndex = 1
        Me.chkMIUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkMIUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkMIUS.UseVisualStyleBackColor = True
        '
        'chkMIMS
        '
        Me.chkMIMS.AutoSize = True
        Me.chkMIMS.Location = New System.Drawing.Point(8, 10)
        Me.chkMIMS.Name = "chkMIMS"
        Me.chkMIMS.Size = New System.Drawing.Size(108, 16)
        Me.chkMIMS.TabIndex = 0
        Me.chkMIMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkMIMS, "マシン別にソートしてデータを表示します。")
        Me.chkMIMS.UseVisualStyleBackColor = True
        '
        'TP7
        '
        Me.TP7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.TP7.Controls.Add(Me.dgvFile)
        Me.TP7.Controls.Add(Me.PFile)
        Me.TP7.Location = New System.Drawing.Point(4, 40)
        Me.TP7.Name = "TP7"
        Me.TP7.Size = New System.Drawing.Size(704, 276)
        Me.TP7.TabIndex = 7
        Me.TP7.Text = "プロセス名指定"
        Me.TP7.UseVisualStyleBackColor = True
        '
        'dgvFile
        '
        Me.dgvFile.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvFile.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvFile.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFile.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewTextBoxColumn17})
        Me.dgvFile.Location = New System.Drawing.Point(0, 37)
        Me.dgvFile.Name = "dgvFile"
        Me.dgvFile.RowTemplate.Height = 21
        Me.dgvFile.Size = New System.Drawing.Size(624, 224)
        Me.dgvFile.TabIndex = 5
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.HeaderText = "稼動日時"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.HeaderText = "ユーザ名"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.HeaderText = "マシン名"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.HeaderText = "プロセス名"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.HeaderText = "プログラム名"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Width = 120
        '
        'PFile
        '
        Me.PFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PFile.Controls.Add(Me.Label7)
        Me.PFile.Controls.Add(Me.Label6)
        Me.PFile.Controls.Add(Me.txtFName)
        Me.PFile.Controls.Add(Me.chkFUS)
        Me.PFile.Controls.Add(Me.chkFMS)
        Me.PFile.Location = New System.Drawing.Point(0, 0)
        Me.PFile.Name = "PFile"
        Me.PFile.Size = New System.Drawing.Size(701, 37)
        Me.PFile.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(300, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "プロセス名に"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(568, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "を含むデータ"
        '
        'txtFName
        '
        Me.txtFName.Location = New System.Drawing.Point(381, 8)
        Me.txtFName.MaxLength = 255
        Me.txtFName.Name = "txtFName"
        Me.txtFName.Size = New System.Drawing.Size(184, 19)
        Me.txtFName.TabIndex = 2
        '
        'chkFUS
        '
        Me.chkFUS.AutoSize = True
        Me.chkFUS.Location = New System.Drawing.Point(112, 10)
        Me.chkFUS.Name = "chkFUS"
        Me.chkFUS.Size = New System.Drawing.Size(108, 16)
        Me.chkFUS.TabIndex = 1
        Me.chkFUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkFUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkFUS.UseVisualStyleBackColor = True
        '
        'chkFMS
        '
        Me.chkFMS.AutoSize = True
        Me.chkFMS.Location = New System.Drawing.Point(8, 10)
        Me.chkFMS.Name = "chkFMS"
        Me.chkFMS.Size = New System.Drawing.Size(108, 16)
        Me.chkFMS.TabIndex = 0
        Me.chkFMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkFMS, "マシン別にソートしてデータを表示します。")
        Me.chkFMS.UseVisualStyleBackColor = True
        '
        'TP9
        '
        Me.TP9.Controls.Add(Me.PProgram)
        Me.TP9.Controls.Add(Me.dgvProgram)
        Me.TP9.Location = New System.Drawing.Point(4, 40)
        Me.TP9.Name = "TP9"
        Me.TP9.Size = New System.Drawing.Size(704, 276)
        Me.TP9.TabIndex = 9
        Me.TP9.Text = "プログラム名指定"
        Me.TP9.UseVisualStyleBackColor = True
        '
        'PProgram
        '
        Me.PProgram.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.PProgram.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PProgram.Controls.Add(Me.Label8)
        Me.PProgram.Controls.Add(Me.Label9)
        Me.PProgram.Controls.Add(Me.txtPName)
        Me.PProgram.Controls.Add(Me.chkPUS)
        Me.PProgram.Controls.Add(Me.chkPMS)
        Me.PProgram.Location = New System.Drawing.Point(0, 0)
        Me.PProgram.Name = "PProgram"
        Me.PProgram.Size = New System.Drawing.Size(701, 37)
        Me.PProgram.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(288, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 12)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "プログラム名に"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(568, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "を含むデータ"
        '
        'txtPName
        '
        Me.txtPName.Location = New System.Drawing.Point(381, 8)
        Me.txtPName.MaxLength = 255
        Me.txtPName.Name = "txtPName"
        Me.txtPName.Size = New System.Drawing.Size(184, 19)
        Me.txtPName.TabIndex = 2
        '
        'chkPUS
        '
        Me.chkPUS.AutoSize = True
        Me.chkPUS.Location = New System.Drawing.Point(112, 10)
        Me.chkPUS.Name = "chkPUS"
        Me.chkPUS.Size = New System.Drawing.Size(108, 16)
        Me.chkPUS.TabIndex = 1
        Me.chkPUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkPUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkPUS.UseVisualStyleBackColor = True
        '
        'chkPMS
        '
        Me.chkPMS.AutoSize = True
        Me.chkPMS.Location = New System.Drawing.Point(8, 10)
        Me.chkPMS.Name = "chkPMS"
        Me.chkPMS.Size = New System.Drawing.Size(108, 16)
        Me.chkPMS.TabIndex = 0
        Me.chkPMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkPMS, "マシン別にソートしてデータを表示します。")
        Me.chkPMS.UseVisualStyleBackColor = True
        '
        'dgvProgram
        '
        Me.dgvProgram.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.dgvProgram.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvProgram.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProgram.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn18, Me.DataGridViewTextBoxColumn24, Me.DataGridViewTextBoxColumn25})
        Me.dgvProgram.Location = New System.Drawing.Point(0, 37)
        Me.dgvProgram.Name = "dgvProgram"
        Me.dgvProgram.RowTemplate.Height = 21
        Me.dgvProgram.Size = New System.Drawing.Size(624, 224)
        Me.dgvProgram.TabIndex = 7
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "稼動日時"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "ユーザ名"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.HeaderText = "マシン名"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        '
        'DataGridViewTextBoxColumn24
        '
        Me.DataGridViewTextBoxColumn24.HeaderText = "プロセス名"
        Me.DataGridViewTextBoxColumn24.Name = "DataGridViewTextBoxColumn24"
        Me.DataGridViewTextBoxColumn24.ReadOnly = True
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.HeaderText = "プログラム名"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.ReadOnly = True
        Me.DataGridViewTextBoxColumn25.Width = 120
        '
        'TP8
        '
        Me.TP8.Controls.Add(Me.dgvOther)
        Me.TP8.Controls.Add(Me.POther)
        Me.TP8.Location = New System.Drawing.Point(4, 40)
        Me.TP8.Name = "TP8"
        Me.TP8.Size = New System.Drawing.Size(704, 276)
        Me.TP8.TabIndex = 8
        Me.TP8.Text = "その他"
        Me.TP8.UseVisualStyleBackColor = True
        '
        'dgvOther
        '
        Me.dgvOther.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvOther.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOther.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOther.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewTextBoxColumn23})
        Me.dgvOther.Location = New System.Drawing.Point(0, 37)
        Me.dgvOther.Name = "dgvOther"
        Me.dgvOther.RowTemplate.Height = 21
        Me.dgvOther.Size = New System.Drawing.Size(624, 224)
        Me.dgvOther.TabIndex = 5
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.HeaderText = "操作日時"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.HeaderText = "ユーザ名"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.HeaderText = "マシン名"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.HeaderText = "操作内容"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        '
        'DataGridViewTextBoxColumn23
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn23.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn23.HeaderText = "-------"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Width = 120
        '
        'POther
        '
        Me.POther.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.POther.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.POther.Controls.Add(Me.chkOUS)
        Me.POther.Controls.Add(Me.chkOMS)
        Me.POther.Location = New System.Drawing.Point(0, 0)
        Me.POther.Name = "POther"
        Me.POther.Size = New System.Drawing.Size(676, 37)
        Me.POther.TabIndex = 2
        '
        'chkOUS
        '
        Me.chkOUS.AutoSize = True
        Me.chkOUS.Location = New System.Drawing.Point(112, 10)
        Me.chkOUS.Name = "chkOUS"
        Me.chkOUS.Size = New System.Drawing.Size(108, 16)
        Me.chkOUS.TabIndex = 1
        Me.chkOUS.Text = "ユーザ別ソート"
        Me.ToolTip1.SetToolTip(Me.chkOUS, "ユーザ別にソートしてデータを表示します。")
        Me.chkOUS.UseVisualStyleBackColor = True
        '
        'chkOMS
        '
        Me.chkOMS.AutoSize = True
        Me.chkOMS.Location = New System.Drawing.Point(8, 10)
        Me.chkOMS.Name = "chkOMS"
        Me.chkOMS.Size = New System.Drawing.Size(108, 16)
        Me.chkOMS.TabIndex = 0
        Me.chkOMS.Text = "マシン別ソート"
        Me.ToolTip1.SetToolTip(Me.chkOMS, "マシン別にソートしてデータを表示します。")
        Me.chkOMS.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 389)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(109, 25)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "終了"
        Me.ToolTip1.SetToolTip(Me.Button1, "プログラムを終了します。")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'OFD
        '
        Me.OFD.DefaultExt = "*.csv"
        Me.OFD.FileName = "OpenFileDialog1"
        Me.OFD.Filter = "CSVファイル(*.csv)|*.csv"
        '
        '監視対象除外プロセス登録EToolStripMenuItem
        '
        Me.監視対象除外プロセス登録EToolStripMenuItem.Name = "監視対象除外プロセス登録EToolStripMenuItem"
        Me.監視対象除外プロセス登録EToolStripMenuItem.Size = New System.Drawing.Size(261, 22)
        Me.監視対象除外プロセス登録EToolStripMenuItem.Text = "監視対象除外プロセス名称登録(&E)"
        '
        'OFDE
        '
        Me.OFDE.DefaultExt = "*.txt"
        Me.OFDE.FileName = "OpenFileDialog1"
        Me.OFDE.Filter = "TXTファイル(*.txt)|*.txt"
        '
        'frmConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(712, 426)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Tab)
        Me.Controls.Add(Me.P1)
        Me.Controls.Add(Me.Menus)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.Menus
        Me.Name = "frmConsole"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Process Running Monitor Console"
        Me.Menus.ResumeLayout(False)
        Me.Menus.PerformLayout()
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        Me.Tab.ResumeLayout(False)
        Me.TP1.ResumeLayout(False)
        CType(Me.dgvIchiran, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PIchiran.ResumeLayout(False)
        Me.PIchiran.PerformLayout()
        Me.TP2.ResumeLayout(False)
        CType(Me.dgvUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PUIchiran.ResumeLayout(False)
        Me.PUIchiran.PerformLayout()
        Me.TP3.ResumeLayout(False)
        CType(Me.dgvMachine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PMIchiran.ResumeLayout(False)
        Me.PMIchiran.PerformLayout()
        Me.TP7.ResumeLayout(False)
        CType(Me.dgvFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PFile.ResumeLayout(False)
        Me.PFile.PerformLayout()
        Me.TP9.ResumeLayout(False)
        Me.PProgram.ResumeLayout(False)
        Me.PProgram.PerformLayout()
        CType(Me.dgvProgram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP8.ResumeLayout(False)
        CType(Me.dgvOther, System.ComponentModel.ISupportInitialize).EndInit()
        Me.POther.ResumeLayout(False)
        Me.POther.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region


End Class
