<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_main
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fm_main))
        Me.Button2 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TB_select = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Lb_karam = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.B_mfold = New System.Windows.Forms.Button()
        Me.B_excelo = New System.Windows.Forms.Button()
        Me.B_csvout = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.sfdCsvFile = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.EXACT_Quick = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BT_OK = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(25, 18)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(159, 26)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "テーブルリスト取得(OK)"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(375, 32)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(666, 662)
        Me.DataGridView1.TabIndex = 2
        '
        'TB_select
        '
        Me.TB_select.Location = New System.Drawing.Point(28, 332)
        Me.TB_select.Name = "TB_select"
        Me.TB_select.Size = New System.Drawing.Size(334, 19)
        Me.TB_select.TabIndex = 3
        Me.TB_select.Text = "SELECT * FROM "
        Me.TB_select.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(25, 44)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(159, 26)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "カラムリスト取得(OK)"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Lb_karam
        '
        Me.Lb_karam.Location = New System.Drawing.Point(28, 74)
        Me.Lb_karam.Name = "Lb_karam"
        Me.Lb_karam.Size = New System.Drawing.Size(156, 42)
        Me.Lb_karam.TabIndex = 5
        Me.Lb_karam.Text = "Msg"
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(26, 356)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(162, 26)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "実行"
        Me.ToolTip1.SetToolTip(Me.Button4, "実行します。結果はExcelでは開きません。")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(182, 57)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "SQL Command"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.B_mfold)
        Me.GroupBox2.Controls.Add(Me.B_excelo)
        Me.GroupBox2.Controls.Add(Me.B_csvout)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.TB_select)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Location = New System.Drawing.Point(1, 29)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(368, 418)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Main"
        '
        'B_mfold
        '
        Me.B_mfold.Location = New System.Drawing.Point(332, 389)
        Me.B_mfold.Name = "B_mfold"
        Me.B_mfold.Size = New System.Drawing.Size(30, 23)
        Me.B_mfold.TabIndex = 35
        Me.B_mfold.Text = "・・"
        Me.ToolTip1.SetToolTip(Me.B_mfold, "CSVファイルのあるフォルダを開きます。")
        Me.B_mfold.UseVisualStyleBackColor = True
        '
        'B_excelo
        '
        Me.B_excelo.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.B_excelo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_excelo.Location = New System.Drawing.Point(199, 356)
        Me.B_excelo.Name = "B_excelo"
        Me.B_excelo.Size = New System.Drawing.Size(163, 26)
        Me.B_excelo.TabIndex = 38
        Me.B_excelo.Text = "実行（Excel開）"
        Me.ToolTip1.SetToolTip(Me.B_excelo, "実行します。結果はExcelでは開きます。")
        Me.B_excelo.UseVisualStyleBackColor = False
        '
        'B_csvout
        '
        Me.B_csvout.Location = New System.Drawing.Point(201, 388)
        Me.B_csvout.Name = "B_csvout"
        Me.B_csvout.Size = New System.Drawing.Size(125, 24)
        Me.B_csvout.TabIndex = 37
        Me.B_csvout.Text = "結果をCSVファイル出力"
        Me.ToolTip1.SetToolTip(Me.B_csvout, "結果をCSVファイル出力します。")
        Me.B_csvout.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(7, 332)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton1.TabIndex = 11
        Me.RadioButton1.UseVisualStyleBackColor = True
        Me.RadioButton1.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(27, 388)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(162, 24)
        Me.Button6.TabIndex = 13
        Me.Button6.Text = "結果をExcelで開く"
        Me.ToolTip1.SetToolTip(Me.Button6, "結果をExcelで開きます。")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(24, 128)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(68, 21)
        Me.Button7.TabIndex = 13
        Me.Button7.Text = "CB"
        Me.ToolTip1.SetToolTip(Me.Button7, "SQLコマンドをクリップボードへ")
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(27, 452)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(68, 21)
        Me.Button3.TabIndex = 33
        Me.Button3.Text = "Help"
        Me.ToolTip1.SetToolTip(Me.Button3, "Help")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EXACT_Quick})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1066, 24)
        Me.MenuStrip1.TabIndex = 15
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'EXACT_Quick
        '
        Me.EXACT_Quick.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2})
        Me.EXACT_Quick.Name = "EXACT_Quick"
        Me.EXACT_Quick.Size = New System.Drawing.Size(99, 20)
        Me.EXACT_Quick.Text = "DataGridView"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(233, 22)
        Me.ToolStripMenuItem2.Text = "DataGridView Copy"
        '
        'BT_OK
        '
        Me.BT_OK.Location = New System.Drawing.Point(98, 128)
        Me.BT_OK.Name = "BT_OK"
        Me.BT_OK.Size = New System.Drawing.Size(68, 21)
        Me.BT_OK.TabIndex = 30
        Me.BT_OK.Text = "AUTO_COMP"
        Me.BT_OK.UseVisualStyleBackColor = True
        Me.BT_OK.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Lb_karam)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.BT_OK)
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Location = New System.Drawing.Point(2, 479)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(194, 215)
        Me.GroupBox3.TabIndex = 34
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Aux"
        Me.GroupBox3.Visible = False
        '
        'Fm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1066, 693)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Fm_main"
        Me.Text = "Form1"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TB_select As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Lb_karam As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents sfdCsvFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EXACT_Quick As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BT_OK As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents B_csvout As System.Windows.Forms.Button
    Friend WithEvents B_excelo As System.Windows.Forms.Button
    Friend WithEvents B_mfold As System.Windows.Forms.Button


End Class
