Partial Class Form1
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.読み込みToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.メッシュ生成番号非表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.メッシュ生成番号表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.リメッシュToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.番号最適化ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RENUMBERToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.要素番号節点番号非表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.要素番号節点番号表示ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.境界条件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.荷重条件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.変位拘束設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ヤング率ほかToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.リセットToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.表示VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.再描画ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.番号なしToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.番号ありToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.コピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FEM解析ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.実行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.リスタートToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.応力表示SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MisesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SigmaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SigmayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TauxyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.変形図ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.コピーToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.送金登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 49)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(880, 617)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルToolStripMenuItem, Me.番号最適化ToolStripMenuItem, Me.境界条件ToolStripMenuItem, Me.表示VToolStripMenuItem, Me.FEM解析ToolStripMenuItem, Me.応力表示SToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(880, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルToolStripMenuItem
        '
        Me.ファイルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.読み込みToolStripMenuItem, Me.ToolStripSeparator2, Me.メッシュ生成番号非表示ToolStripMenuItem, Me.メッシュ生成番号表示ToolStripMenuItem, Me.ToolStripSeparator4, Me.リメッシュToolStripMenuItem, Me.ToolStripSeparator1, Me.保存ToolStripMenuItem, Me.終了XToolStripMenuItem})
        Me.ファイルToolStripMenuItem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ファイルToolStripMenuItem.Name = "ファイルToolStripMenuItem"
        Me.ファイルToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.ファイルToolStripMenuItem.Size = New System.Drawing.Size(82, 20)
        Me.ファイルToolStripMenuItem.Text = "ファイル（&F)"
        '
        '読み込みToolStripMenuItem
        '
        Me.読み込みToolStripMenuItem.Name = "読み込みToolStripMenuItem"
        Me.読み込みToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.読み込みToolStripMenuItem.Text = "読み込み(&R)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(225, 6)
        '
        'メッシュ生成番号非表示ToolStripMenuItem
        '
        Me.メッシュ生成番号非表示ToolStripMenuItem.Name = "メッシュ生成番号非表示ToolStripMenuItem"
        Me.メッシュ生成番号非表示ToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.メッシュ生成番号非表示ToolStripMenuItem.Text = "メッシュ生成-番号非表示"
        '
        'メッシュ生成番号表示ToolStripMenuItem
        '
        Me.メッシュ生成番号表示ToolStripMenuItem.Name = "メッシュ生成番号表示ToolStripMenuItem"
        Me.メッシュ生成番号表示ToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.メッシュ生成番号表示ToolStripMenuItem.Text = "メッシュ生成-番号表示"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(225, 6)
        '
        'リメッシュToolStripMenuItem
        '
        Me.リメッシュToolStripMenuItem.Name = "リメッシュToolStripMenuItem"
        Me.リメッシュToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.リメッシュToolStripMenuItem.Text = "リメッシュ(&R)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(225, 6)
        '
        '保存ToolStripMenuItem
        '
        Me.保存ToolStripMenuItem.Name = "保存ToolStripMenuItem"
        Me.保存ToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.保存ToolStripMenuItem.Text = "保存(&S)"
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        '番号最適化ToolStripMenuItem
        '
        Me.番号最適化ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RENUMBERToolStripMenuItem})
        Me.番号最適化ToolStripMenuItem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.番号最適化ToolStripMenuItem.Name = "番号最適化ToolStripMenuItem"
        Me.番号最適化ToolStripMenuItem.Size = New System.Drawing.Size(115, 20)
        Me.番号最適化ToolStripMenuItem.Text = "番号最適化(&O)"
        '
        'RENUMBERToolStripMenuItem
        '
        Me.RENUMBERToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.要素番号節点番号非表示ToolStripMenuItem, Me.要素番号節点番号表示ToolStripMenuItem})
        Me.RENUMBERToolStripMenuItem.Name = "RENUMBERToolStripMenuItem"
        Me.RENUMBERToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.RENUMBERToolStripMenuItem.Text = "RENUMBER"
        '
        '要素番号節点番号非表示ToolStripMenuItem
        '
        Me.要素番号節点番号非表示ToolStripMenuItem.Name = "要素番号節点番号非表示ToolStripMenuItem"
        Me.要素番号節点番号非表示ToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.要素番号節点番号非表示ToolStripMenuItem.Text = "番号非表示"
        '
        '要素番号節点番号表示ToolStripMenuItem
        '
        Me.要素番号節点番号表示ToolStripMenuItem.Name = "要素番号節点番号表示ToolStripMenuItem"
        Me.要素番号節点番号表示ToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.要素番号節点番号表示ToolStripMenuItem.Text = "番号表示"
        '
        '境界条件ToolStripMenuItem
        '
        Me.境界条件ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.荷重条件ToolStripMenuItem, Me.変位拘束設定ToolStripMenuItem, Me.ヤング率ほかToolStripMenuItem, Me.ToolStripSeparator3, Me.リセットToolStripMenuItem})
        Me.境界条件ToolStripMenuItem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.境界条件ToolStripMenuItem.Name = "境界条件ToolStripMenuItem"
        Me.境界条件ToolStripMenuItem.Size = New System.Drawing.Size(99, 20)
        Me.境界条件ToolStripMenuItem.Text = "境界条件(&B)"
        '
        '荷重条件ToolStripMenuItem
        '
        Me.荷重条件ToolStripMenuItem.Name = "荷重条件ToolStripMenuItem"
        Me.荷重条件ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.荷重条件ToolStripMenuItem.Text = "荷重設定"
        '
        '変位拘束設定ToolStripMenuItem
        '
        Me.変位拘束設定ToolStripMenuItem.Name = "変位拘束設定ToolStripMenuItem"
        Me.変位拘束設定ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.変位拘束設定ToolStripMenuItem.Text = "変位拘束設定"
        '
        'ヤング率ほかToolStripMenuItem
        '
        Me.ヤング率ほかToolStripMenuItem.Name = "ヤング率ほかToolStripMenuItem"
        Me.ヤング率ほかToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.ヤング率ほかToolStripMenuItem.Text = "ヤング率ほか"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(217, 6)
        '
        'リセットToolStripMenuItem
        '
        Me.リセットToolStripMenuItem.Name = "リセットToolStripMenuItem"
        Me.リセットToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.リセットToolStripMenuItem.Text = "荷重＆変位設定リセット"
        '
        '表示VToolStripMenuItem
        '
        Me.表示VToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.再描画ToolStripMenuItem, Me.コピーToolStripMenuItem})
        Me.表示VToolStripMenuItem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.表示VToolStripMenuItem.Name = "表示VToolStripMenuItem"
        Me.表示VToolStripMenuItem.Size = New System.Drawing.Size(106, 20)
        Me.表示VToolStripMenuItem.Text = "MESH表示(&V)"
        '
        '再描画ToolStripMenuItem
        '
        Me.再描画ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.番号なしToolStripMenuItem, Me.番号ありToolStripMenuItem})
        Me.再描画ToolStripMenuItem.Name = "再描画ToolStripMenuItem"
        Me.再描画ToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.再描画ToolStripMenuItem.Text = "再描画(&R)"
        '
        '番号なしToolStripMenuItem
        '
        Me.番号なしToolStripMenuItem.Name = "番号なしToolStripMenuItem"
        Me.番号なしToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.番号なしToolStripMenuItem.Text = "番号なし"
        '
        '番号ありToolStripMenuItem
        '
        Me.番号ありToolStripMenuItem.Name = "番号ありToolStripMenuItem"
        Me.番号ありToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.番号ありToolStripMenuItem.Text = "番号あり"
        '
        'コピーToolStripMenuItem
        '
        Me.コピーToolStripMenuItem.Name = "コピーToolStripMenuItem"
        Me.コピーToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
        Me.コピーToolStripMenuItem.Text = "コピー(&C)"
        '
        'FEM解析ToolStripMenuItem
        '
        Me.FEM解析ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.実行ToolStripMenuItem, Me.ToolStripSeparator7, Me.リスタートToolStripMenuItem})
        Me.FEM解析ToolStripMenuItem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FEM解析ToolStripMenuItem.Name = "FEM解析ToolStripMenuItem"
        Me.FEM解析ToolStripMenuItem.Size = New System.Drawing.Size(94, 20)
        Me.FEM解析ToolStripMenuItem.Text = "FEM解析(&F)"
        '
        '実行ToolStripMenuItem
        '
        Me.実行ToolStripMenuItem.Name = "実行ToolStripMenuItem"
        Me.実行ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.実行ToolStripMenuItem.Text = "実行(&X)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(149, 6)
        '
        'リスタートToolStripMenuItem
        '
        Me.リスタートToolStripMenuItem.Name = "リスタートToolStripMenuItem"
        Me.リスタートToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.リスタートToolStripMenuItem.Text = "リスタート(&R)"
        '
        '応力表示SToolStripMenuItem
        '
        Me.応力表示SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MisesToolStripMenuItem, Me.SigmaxToolStripMenuItem, Me.SigmayToolStripMenuItem, Me.TauxyToolStripMenuItem, Me.ToolStripSeparator5, Me.変形図ToolStripMenuItem, Me.ToolStripSeparator6, Me.コピーToolStripMenuItem1})
        Me.応力表示SToolStripMenuItem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.応力表示SToolStripMenuItem.Name = "応力表示SToolStripMenuItem"
        Me.応力表示SToolStripMenuItem.Size = New System.Drawing.Size(98, 20)
        Me.応力表示SToolStripMenuItem.Text = "結果表示(&S)"
        '
        'MisesToolStripMenuItem
        '
        Me.MisesToolStripMenuItem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MisesToolStripMenuItem.Name = "MisesToolStripMenuItem"
        Me.MisesToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MisesToolStripMenuItem.Text = "Mises(&M)"
        '
        'SigmaxToolStripMenuItem
        '
        Me.SigmaxToolStripMenuItem.Name = "SigmaxToolStripMenuItem"
        Me.SigmaxToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SigmaxToolStripMenuItem.Text = "Sigma_x(&X)"
        '
        'SigmayToolStripMenuItem
        '
        Me.SigmayToolStripMenuItem.Name = "SigmayToolStripMenuItem"
        Me.SigmayToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SigmayToolStripMenuItem.Text = "Sigma_y(&Y)"
        '
        'TauxyToolStripMenuItem
        '
        Me.TauxyToolStripMenuItem.Name = "TauxyToolStripMenuItem"
        Me.TauxyToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TauxyToolStripMenuItem.Text = "Tau_xy(&T)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(149, 6)
        '
        '変形図ToolStripMenuItem
        '
        Me.変形図ToolStripMenuItem.Name = "変形図ToolStripMenuItem"
        Me.変形図ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.変形図ToolStripMenuItem.Text = "変形図(D)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(149, 6)
        '
        'コピーToolStripMenuItem1
        '
        Me.コピーToolStripMenuItem1.Name = "コピーToolStripMenuItem1"
        Me.コピーToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.コピーToolStripMenuItem1.Text = "コピー(&C)"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.ToolStripSeparator8, Me.送金登録ToolStripMenuItem})
        Me.HelpToolStripMenuItem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(86, 20)
        Me.HelpToolStripMenuItem.Text = "Version(&V)"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(134, 22)
        Me.HelpToolStripMenuItem1.Text = "Ver.表示"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(131, 6)
        '
        '送金登録ToolStripMenuItem
        '
        Me.送金登録ToolStripMenuItem.Name = "送金登録ToolStripMenuItem"
        Me.送金登録ToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.送金登録ToolStripMenuItem.Text = "送金登録"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 666)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(880, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton3})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(880, 25)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "File Open"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Copy To Clipboard"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(880, 688)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "mesh生成&FEM解析(三角形要素)"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
