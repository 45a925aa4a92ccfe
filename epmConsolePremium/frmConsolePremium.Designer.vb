<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsolePremium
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
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsolePremium))
        Me.Tab = New System.Windows.Forms.TabControl
        Me.TP1 = New System.Windows.Forms.TabPage
        Me.DGVUserPrinter = New System.Windows.Forms.DataGridView
        Me.Col1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Col2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TP2 = New System.Windows.Forms.TabPage
        Me.DGVComputerPrinter = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TP3 = New System.Windows.Forms.TabPage
        Me.DGVUser = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TP4 = New System.Windows.Forms.TabPage
        Me.DGVComputer = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MS = New System.Windows.Forms.MenuStrip
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.印刷プレビューPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.印刷ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.プリンタの設定ZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.CSV出力VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ユーティリティUToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.タイマプログラム設定TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EpmConsokePremiumのヘルプCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョン情報ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Button1 = New System.Windows.Forms.Button
        Me.BtnMDwn = New System.Windows.Forms.Button
        Me.btnMUp = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.lbToM = New System.Windows.Forms.Label
        Me.btnYDwn = New System.Windows.Forms.Button
        Me.btnYUp = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.lbToY = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.P1 = New System.Windows.Forms.Panel
        Me.btnReRead = New System.Windows.Forms.Button
        Me.lbFromM = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbFromY = New System.Windows.Forms.Label
        Me.CB1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.P2 = New System.Windows.Forms.Panel
        Me.btnCalc = New System.Windows.Forms.Button
        Me.lbKind = New System.Windows.Forms.Label
        Me.btnFMDwn = New System.Windows.Forms.Button
        Me.btnFMUp = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblM = New System.Windows.Forms.Label
        Me.btnFYDwn = New System.Windows.Forms.Button
        Me.btnFYUp = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblY = New System.Windows.Forms.Label
        Me.cbKind = New System.Windows.Forms.ComboBox
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.Tab.SuspendLayout()
        Me.TP1.SuspendLayout()
        CType(Me.DGVUserPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP2.SuspendLayout()
        CType(Me.DGVComputerPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP3.SuspendLayout()
        CType(Me.DGVUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP4.SuspendLayout()
        CType(Me.DGVComputer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MS.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab
        '
        Me.Tab.Controls.Add(Me.TP1)
        Me.Tab.Controls.Add(Me.TP2)
        Me.Tab.Controls.Add(Me.TP3)
        Me.Tab.Controls.Add(Me.TP4)
        Me.Tab.Location = New System.Drawing.Point(0, 63)
        Me.Tab.Name = "Tab"
        Me.Tab.SelectedIndex = 0
        Me.Tab.Size = New System.Drawing.Size(661, 247)
        Me.Tab.TabIndex = 12
        '
        'TP1
        '
        Me.TP1.Controls.Add(Me.DGVUserPrinter)
        Me.TP1.Location = New System.Drawing.Point(4, 21)
        Me.TP1.Name = "TP1"
        Me.TP1.Size = New System.Drawing.Size(653, 222)
        Me.TP1.TabIndex = 0
        Me.TP1.Text = "ユーザ別×プリンタ別データ"
        Me.TP1.UseVisualStyleBackColor = True
        '
        'DGVUserPrinter
        '
        Me.DGVUserPrinter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVUserPrinter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col1, Me.Col2, Me.Col})
        Me.DGVUserPrinter.Location = New System.Drawing.Point(3, 3)
        Me.DGVUserPrinter.Name = "DGVUserPrinter"
        Me.DGVUserPrinter.ReadOnly = True
        Me.DGVUserPrinter.RowTemplate.Height = 21
        Me.DGVUserPrinter.Size = New System.Drawing.Size(642, 216)
        Me.DGVUserPrinter.TabIndex = 0
        '
        'Col1
        '
        Me.Col1.HeaderText = "ユーザ名"
        Me.Col1.Name = "Col1"
        Me.Col1.ReadOnly = True
        Me.Col1.Width = 200
        '
        'Col2
        '
        Me.Col2.HeaderText = "プリンタ名（グループ名）"
        Me.Col2.Name = "Col2"
        Me.Col2.ReadOnly = True
        Me.Col2.Width = 250
        '
        'Col
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Col.DefaultCellStyle = DataGridViewCellStyle8
        Me.Col.HeaderText = "枚数"
        Me.Col.Name = "Col"
        Me.Col.ReadOnly = True
        '
        'TP2
        '
        Me.TP2.Controls.Add(Me.DGVComputerPrinter)
        Me.TP2.Location = New System.Drawing.Point(4, 21)
        Me.TP2.Name = "TP2"
        Me.TP2.Padding = New System.Windows.Forms.Padding(3)
        Me.TP2.Size = New System.Drawing.Size(653, 222)
        Me.TP2.TabIndex = 1
        Me.TP2.Text = "コンピュータ別×プリンタ別データ"
        Me.TP2.UseVisualStyleBackColor = True
        '
        'DGVComputerPrinter
        '
        Me.DGVComputerPrinter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVComputerPrinter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9})
        Me.DGVComputerPrinter.Location = New System.Drawing.Point(3, 3)
        Me.DGVComputerPrinter.Name = "DGVComputerPrinter"
        Me.DGVComputerPrinter.ReadOnly = True
        Me.DGVComputerPrinter.RowTemplate.Height = 21
        Me.DGVComputerPrinter.Size = New System.Drawing.Size(642, 216)
        Me.DGVComputerPrinter.TabIndex = 1
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "コンピュータ名"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 200
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "プリンタ名（グループ名）"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 250
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn9.HeaderText = "枚数"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'TP3
        '
        Me.TP3.Controls.Add(Me.DGVUser)
        Me.TP3.Location = New System.Drawing.Point(4, 21)
        Me.TP3.Name = "TP3"
        Me.TP3.Size = New System.Drawing.Size(653, 222)
        Me.TP3.TabIndex = 2
        Me.TP3.Text = "ユーザ別集計"
        Me.TP3.UseVisualStyleBackColor = True
        '
        'DGVUser
        '
        Me.DGVUser.AllowUserToAddRows = False
        Me.DGVUser.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVUser.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.DGVUser.Location = New System.Drawing.Point(3, 3)
        Me.DGVUser.Name = "DGVUser"
        Me.DGVUser.ReadOnly = True
        Me.DGVUser.RowTemplate.Height = 21
        Me.DGVUser.Size = New System.Drawing.Size(642, 216)
        Me.DGVUser.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn1.HeaderText = "　月"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.Width = 50
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn2.HeaderText = "　今年度枚数"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn3.HeaderText = "　前年度枚数"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'TP4
        '
        Me.TP4.Controls.Add(Me.DGVComputer)
        Me.TP4.Location = New System.Drawing.Point(4, 21)
        Me.TP4.Name = "TP4"
        Me.TP4.Size = New System.Drawing.Size(653, 222)
        Me.TP4.TabIndex = 3
        Me.TP4.Text = "コンピュータ別集計"
        Me.TP4.UseVisualStyleBackColor = True
        '
        'DGVComputer
        '
        Me.DGVComputer.AllowUserToAddRows = False
        Me.DGVComputer.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVComputer.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.DGVComputer.Location = New System.Drawing.Point(3, 3)
        Me.DGVComputer.Name = "DGVComputer"
        Me.DGVComputer.ReadOnly = True
        Me.DGVComputer.RowTemplate.Height = 21
        Me.DGVComputer.Size = New System.Drawing.Size(642, 216)
        Me.DGVComputer.TabIndex = 2
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn4.HeaderText = "　月"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn4.Width = 50
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn5.HeaderText = "　今年度枚数"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N0"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn6.HeaderText = "　前年度枚数"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'MS
        '
        Me.MS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.ユーティリティUToolStripMenuItem1, Me.ヘルプHToolStripMenuItem})
        Me.MS.Location = New System.Drawing.Point(0, 0)
        Me.MS.Name = "MS"
        Me.MS.Size = New System.Drawing.Size(661, 24)
        Me.MS.TabIndex = 1
        Me.MS.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.印刷プレビューPToolStripMenuItem, Me.印刷ToolStripMenuItem, Me.プリンタの設定ZToolStripMenuItem, Me.ToolStripMenuItem1, Me.CSV出力VToolStripMenuItem, Me.ToolStripMenuItem2, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        '印刷プレビューPToolStripMenuItem
        '
        Me.印刷プレビューPToolStripMenuItem.Name = "印刷プレビューPToolStripMenuItem"
        Me.印刷プレビューPToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.印刷プレビューPToolStripMenuItem.Text = "プレビュー(&Z)"
        '
        '印刷ToolStripMenuItem
        '
        Me.印刷ToolStripMenuItem.Name = "印刷ToolStripMenuItem"
        Me.印刷ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.印刷ToolStripMenuItem.Text = "印刷(&P)"
        '
        'プリンタの設定ZToolStripMenuItem
        '
        Me.プリンタの設定ZToolStripMenuItem.Name = "プリンタの設定ZToolStripMenuItem"
        Me.プリンタの設定ZToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.プリンタの設定ZToolStripMenuItem.Text = "プリンタの設定(&R)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(150, 6)
        '
        'CSV出力VToolStripMenuItem
        '
        Me.CSV出力VToolStripMenuItem.Name = "CSV出力VToolStripMenuItem"
        Me.CSV出力VToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.CSV出力VToolStripMenuItem.Text = "CSV出力(&V)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(150, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        'ユーティリティUToolStripMenuItem1
        '
        Me.ユーティリティUToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.タイマプログラム設定TToolStripMenuItem})
        Me.ユーティリティUToolStripMenuItem1.Name = "ユーティリティUToolStripMenuItem1"
        Me.ユーティリティUToolStripMenuItem1.Size = New System.Drawing.Size(92, 20)
        Me.ユーティリティUToolStripMenuItem1.Text = "ユーティリティ(&U)"
        '
        'タイマプログラム設定TToolStripMenuItem
        '
        Me.タイマプログラム設定TToolStripMenuItem.Name = "タイマプログラム設定TToolStripMenuItem"
        Me.タイマプログラム設定TToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.タイマプログラム設定TToolStripMenuItem.Text = "タイマプログラム設定(&T)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EpmConsokePremiumのヘルプCToolStripMenuItem, Me.バージョン情報ToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(62, 20)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'EpmConsokePremiumのヘルプCToolStripMenuItem
        '
        Me.EpmConsokePremiumのヘルプCToolStripMenuItem.Name = "EpmConsokePremiumのヘルプCToolStripMenuItem"
        Me.EpmConsokePremiumのヘルプCToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.EpmConsokePremiumのヘルプCToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.EpmConsokePremiumのヘルプCToolStripMenuItem.Text = "epmConsolePremiumのヘルプ(&C)"
        '
        'バージョン情報ToolStripMenuItem
        '
        Me.バージョン情報ToolStripMenuItem.Name = "バージョン情報ToolStripMenuItem"
        Me.バージョン情報ToolStripMenuItem.Size = New System.Drawing.Size(249, 22)
        Me.バージョン情報ToolStripMenuItem.Text = "バージョン情報(&A)"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(8, 353)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(109, 25)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "終了"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BtnMDwn
        '
        Me.BtnMDwn.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BtnMDwn.Location = New System.Drawing.Point(351, 16)
        Me.BtnMDwn.Name = "BtnMDwn"
        Me.BtnMDwn.Size = New System.Drawing.Size(20, 13)
        Me.BtnMDwn.TabIndex = 4
        Me.BtnMDwn.Text = "▼"
        Me.BtnMDwn.UseVisualStyleBackColor = True
        '
        'btnMUp
        '
        Me.btnMUp.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMUp.Location = New System.Drawing.Point(351, 4)
        Me.btnMUp.Name = "btnMUp"
        Me.btnMUp.Size = New System.Drawing.Size(20, 13)
        Me.btnMUp.TabIndex = 3
        Me.btnMUp.Text = "▲"
        Me.btnMUp.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(327, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(18, 12)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "月"
        '
        'lbToM
        '
        Me.lbToM.AutoSize = True
        Me.lbToM.Location = New System.Drawing.Point(314, 11)
        Me.lbToM.Name = "lbToM"
        Me.lbToM.Size = New System.Drawing.Size(17, 12)
        Me.lbToM.TabIndex = 13
        Me.lbToM.Text = "12"
        '
        'btnYDwn
        '
        Me.btnYDwn.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnYDwn.Location = New System.Drawing.Point(288, 16)
        Me.btnYDwn.Name = "btnYDwn"
        Me.btnYDwn.Size = New System.Drawing.Size(20, 13)
        Me.btnYDwn.TabIndex = 2
        Me.btnYDwn.Text = "▼"
        Me.btnYDwn.UseVisualStyleBackColor = True
        '
        'btnYUp
        '
        Me.btnYUp.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnYUp.Location = New System.Drawing.Point(288, 4)
        Me.btnYUp.Name = "btnYUp"
        Me.btnYUp.Size = New System.Drawing.Size(20, 13)
        Me.btnYUp.TabIndex = 1
        Me.btnYUp.Text = "▲"
        Me.btnYUp.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(265, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(19, 12)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "年"
        '
        'lbToY
        '
        Me.lbToY.AutoSize = True
        Me.lbToY.Location = New System.Drawing.Point(240, 11)
        Me.lbToY.Name = "lbToY"
        Me.lbToY.Size = New System.Drawing.Size(29, 12)
        Me.lbToY.TabIndex = 9
        Me.lbToY.Text = "2010"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(204, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(30, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "月～"
        '
        'P1
        '
        Me.P1.AutoSize = True
        Me.P1.BackColor = System.Drawing.Color.Gainsboro
        Me.P1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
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
        Me.P1.Location = New System.Drawing.Point(0, 27)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3)
        Me.P1.Size = New System.Drawing.Size(661, 37)
        Me.P1.TabIndex = 6
        '
        'btnReRead
        '
        Me.btnReRead.Location = New System.Drawing.Point(383, 8)
        Me.btnReRead.Name = "btnReRead"
        Me.btnReRead.Size = New System.Drawing.Size(130, 20)
        Me.btnReRead.TabIndex = 5
        Me.btnReRead.Text = "集計"
        Me.btnReRead.UseVisualStyleBackColor = True
        '
        'lbFromM
        '
        Me.lbFromM.AutoSize = True
        Me.lbFromM.Location = New System.Drawing.Point(191, 11)
        Me.lbFromM.Name = "lbFromM"
        Me.lbFromM.Size = New System.Drawing.Size(17, 12)
        Me.lbFromM.TabIndex = 7
        Me.lbFromM.Text = "12"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(167, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(19, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "年"
        '
        'lbFromY
        '
        Me.lbFromY.AutoSize = True
        Me.lbFromY.Location = New System.Drawing.Point(141, 11)
        Me.lbFromY.Name = "lbFromY"
        Me.lbFromY.Size = New System.Drawing.Size(29, 12)
        Me.lbFromY.TabIndex = 5
        Me.lbFromY.Text = "2009"
        '
        'CB1
        '
        Me.CB1.FormattingEnabled = True
        Me.CB1.Items.AddRange(New Object() {"１ヶ月分", "２ヶ月分", "３ヶ月分", "４ヶ月分", "５ヶ月分", "６ヶ月分", "７ヶ月分", "８ヶ月分", "９ヶ月分", "１０ヶ月分", "１１ヶ月分", "１年分", "２年分", "すべて"})
        Me.CB1.Location = New System.Drawing.Point(6, 7)
        Me.CB1.MaxDropDownItems = 14
        Me.CB1.Name = "CB1"
        Me.CB1.Size = New System.Drawing.Size(77, 20)
        Me.CB1.TabIndex = 0
        Me.CB1.Text = "１ヶ月分"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(89, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(48, 14)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "表示する"
        '
        'P2
        '
        Me.P2.AutoSize = True
        Me.P2.BackColor = System.Drawing.Color.Gainsboro
        Me.P2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.P2.Controls.Add(Me.btnCalc)
        Me.P2.Controls.Add(Me.lbKind)
        Me.P2.Controls.Add(Me.btnFMDwn)
        Me.P2.Controls.Add(Me.btnFMUp)
        Me.P2.Controls.Add(Me.Label6)
        Me.P2.Controls.Add(Me.lblM)
        Me.P2.Controls.Add(Me.btnFYDwn)
        Me.P2.Controls.Add(Me.btnFYUp)
        Me.P2.Controls.Add(Me.Label8)
        Me.P2.Controls.Add(Me.lblY)
        Me.P2.Controls.Add(Me.cbKind)
        Me.P2.Location = New System.Drawing.Point(0, 316)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3)
        Me.P2.Size = New System.Drawing.Size(661, 37)
        Me.P2.TabIndex = 7
        Me.P2.Visible = False
        '
        'btnCalc
        '
        Me.btnCalc.Location = New System.Drawing.Point(511, 6)
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(130, 20)
        Me.btnCalc.TabIndex = 11
        Me.btnCalc.Text = "集計"
        Me.btnCalc.UseVisualStyleBackColor = True
        '
        'lbKind
        '
        Me.lbKind.AutoSize = True
        Me.lbKind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbKind.Location = New System.Drawing.Point(9, 10)
        Me.lbKind.Name = "lbKind"
        Me.lbKind.Size = New System.Drawing.Size(59, 14)
        Me.lbKind.TabIndex = 17
        Me.lbKind.Text = "コンピュータ"
        '
        'btnFMDwn
        '
        Me.btnFMDwn.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFMDwn.Location = New System.Drawing.Point(481, 16)
        Me.btnFMDwn.Name = "btnFMDwn"
        Me.btnFMDwn.Size = New System.Drawing.Size(20, 13)
        Me.btnFMDwn.TabIndex = 10
        Me.btnFMDwn.Text = "▼"
        Me.btnFMDwn.UseVisualStyleBackColor = True
        '
        'btnFMUp
        '
        Me.btnFMUp.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFMUp.Location = New System.Drawing.Point(481, 4)
        Me.btnFMUp.Name = "btnFMUp"
        Me.btnFMUp.Size = New System.Drawing.Size(20, 13)
        Me.btnFMUp.TabIndex = 9
        Me.btnFMUp.Text = "▲"
        Me.btnFMUp.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(414, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(42, 12)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "開始月"
        '
        'lblM
        '
        Me.lblM.AutoSize = True
        Me.lblM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblM.Location = New System.Drawing.Point(458, 10)
        Me.lblM.Name = "lblM"
        Me.lblM.Size = New System.Drawing.Size(19, 14)
        Me.lblM.TabIndex = 13
        Me.lblM.Text = "12"
        '
        'btnFYDwn
        '
        Me.btnFYDwn.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFYDwn.Location = New System.Drawing.Point(386, 16)
        Me.btnFYDwn.Name = "btnFYDwn"
        Me.btnFYDwn.Size = New System.Drawing.Size(20, 13)
        Me.btnFYDwn.TabIndex = 8
        Me.btnFYDwn.Text = "▼"
        Me.btnFYDwn.UseVisualStyleBackColor = True
        '
        'btnFYUp
        '
        Me.btnFYUp.Font = New System.Drawing.Font("MS UI Gothic", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFYUp.Location = New System.Drawing.Point(386, 4)
        Me.btnFYUp.Name = "btnFYUp"
        Me.btnFYUp.Size = New System.Drawing.Size(20, 13)
        Me.btnFYUp.TabIndex = 7
        Me.btnFYUp.Text = "▲"
        Me.btnFYUp.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(349, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.Label8.Size = New System.Drawing.Size(31, 12)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "年度"
        '
        'lblY
        '
        Me.lblY.AutoSize = True
        Me.lblY.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblY.Location = New System.Drawing.Point(316, 10)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(31, 14)
        Me.lblY.TabIndex = 9
        Me.lblY.Text = "2010"
        '
        'cbKind
        '
        Me.cbKind.FormattingEnabled = True
        Me.cbKind.Items.AddRange(New Object() {"１ヶ月分", "２ヶ月分", "３ヶ月分", "４ヶ月分", "５ヶ月分", "６ヶ月分", "７ヶ月分", "８ヶ月分", "９ヶ月分", "１０ヶ月分", "１１ヶ月分", "１年分", "２年分", "すべて"})
        Me.cbKind.Location = New System.Drawing.Point(74, 7)
        Me.cbKind.Name = "cbKind"
        Me.cbKind.Size = New System.Drawing.Size(234, 20)
        Me.cbKind.TabIndex = 6
        '
        'PageSetupDialog1
        '
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument1
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'SFD
        '
        Me.SFD.DefaultExt = "csv"
        '
        'frmConsolePremium
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 384)
        Me.Controls.Add(Me.P2)
        Me.Controls.Add(Me.P1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Tab)
        Me.Controls.Add(Me.MS)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MS
        Me.Name = "frmConsolePremium"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Eco Print Management Server Console Premium"
        Me.Tab.ResumeLayout(False)
        Me.TP1.ResumeLayout(False)
        CType(Me.DGVUserPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP2.ResumeLayout(False)
        CType(Me.DGVComputerPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP3.ResumeLayout(False)
        CType(Me.DGVUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP4.ResumeLayout(False)
        CType(Me.DGVComputer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MS.ResumeLayout(False)
        Me.MS.PerformLayout()
        Me.P1.ResumeLayout(False)
        Me.P1.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Tab As System.Windows.Forms.TabControl
    Friend WithEvents TP1 As System.Windows.Forms.TabPage
    Friend WithEvents TP2 As System.Windows.Forms.TabPage
    Friend WithEvents TP3 As System.Windows.Forms.TabPage
    Friend WithEvents MS As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 印刷プレビューPToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 印刷ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents プリンタの設定ZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 終了XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BtnMDwn As System.Windows.Forms.Button
    Friend WithEvents btnMUp As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbToM As System.Windows.Forms.Label
    Friend WithEvents btnYDwn As System.Windows.Forms.Button
    Friend WithEvents btnYUp As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbToY As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents P1 As System.Windows.Forms.Panel
    Friend WithEvents lbFromM As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbFromY As System.Windows.Forms.Label
    Friend WithEvents CB1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents P2 As System.Windows.Forms.Panel
    Friend WithEvents btnFMDwn As System.Windows.Forms.Button
    Friend WithEvents btnFMUp As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblM As System.Windows.Forms.Label
    Friend WithEvents btnFYDwn As System.Windows.Forms.Button
    Friend WithEvents btnFYUp As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents cbKind As System.Windows.Forms.ComboBox
    Friend WithEvents lbKind As System.Windows.Forms.Label
    Friend WithEvents btnReRead As System.Windows.Forms.Button
    Friend WithEvents btnCalc As System.Windows.Forms.Button
    Friend WithEvents EpmConsokePremiumのヘルプCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGVUserPrinter As System.Windows.Forms.DataGridView
    Friend WithEvents ユーティリティUToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents タイマプログラム設定TToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TP4 As System.Windows.Forms.TabPage
    Friend WithEvents DGVUser As System.Windows.Forms.DataGridView
    Friend WithEvents Col1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVComputer As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVComputerPrinter As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents CSV出力VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog

End Class
