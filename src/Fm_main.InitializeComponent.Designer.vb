Partial Class Fm_main
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Fm_main))
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CB_eq = New System.Windows.Forms.CheckBox()
        Me.B_searchw = New System.Windows.Forms.Button()
        Me.B_mfold = New System.Windows.Forms.Button()
        Me.B_csvout = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.L_dbdate = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.sfdCsvFile = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CB_columnf = New System.Windows.Forms.ComboBox()
        Me.L_rown = New System.Windows.Forms.Label()
        Me.B_inport = New System.Windows.Forms.Button()
        Me.B_backup = New System.Windows.Forms.Button()
        Me.B_backupf = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.B_path_set = New System.Windows.Forms.Button()
        Me.LB_com = New System.Windows.Forms.ComboBox()
        Me.RB_col = New System.Windows.Forms.RadioButton()
        Me.RB_edit = New System.Windows.Forms.RadioButton()
        Me.RB_dadd = New System.Windows.Forms.RadioButton()
        Me.RB_serch = New System.Windows.Forms.RadioButton()
        Me.B_mserch = New System.Windows.Forms.Button()
        Me.CB_dolop = New System.Windows.Forms.CheckBox()
        Me.B_dorop = New System.Windows.Forms.Button()
        Me.B_deex = New System.Windows.Forms.Button()
        Me.B_radd = New System.Windows.Forms.Button()
        Me.L_searchd = New System.Windows.Forms.Label()
        Me.LB_serch_d1 = New System.Windows.Forms.ListBox()
        Me.LB_serch = New System.Windows.Forms.ListBox()
        Me.LB_colx = New System.Windows.Forms.ListBox()
        Me.LB_serch_d2 = New System.Windows.Forms.ListBox()
        Me.LB_col = New System.Windows.Forms.ListBox()
        Me.CB_msg_cl = New System.Windows.Forms.CheckBox()
        Me.CB_auto_dbput = New System.Windows.Forms.CheckBox()
        Me.TB_ini_kensu = New System.Windows.Forms.TextBox()
        Me.B_ini_kensu = New System.Windows.Forms.Button()
        Me.B_input_w = New System.Windows.Forms.Button()
        Me.CB_inputchkk = New System.Windows.Forms.ComboBox()
        Me.CB_inputchk = New System.Windows.Forms.ComboBox()
        Me.B_col_w = New System.Windows.Forms.Button()
        Me.CB_columnw = New System.Windows.Forms.ComboBox()
        Me.CB_column = New System.Windows.Forms.ComboBox()
        Me.B_dbfit = New System.Windows.Forms.Button()
        Me.B_dbdelete = New System.Windows.Forms.Button()
        Me.B_dbmake = New System.Windows.Forms.Button()
        Me.B_table_del = New System.Windows.Forms.Button()
        Me.B_table_make = New System.Windows.Forms.Button()
        Me.CB_column_am = New System.Windows.Forms.CheckBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.B_serch_acl = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.EXACT_Quick = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.SysTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.列名修正TS = New System.Windows.Forms.ToolStripMenuItem()
        Me.データベース切換ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.インポートToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.その他設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.操作TS = New System.Windows.Forms.ToolStripMenuItem()
        Me.検索TS = New System.Windows.Forms.ToolStripMenuItem()
        Me.追加TS = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集TS = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除TS = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.先頭データ表示10件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.先頭データ表示指定件数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データ表示TS = New System.Windows.Forms.ToolStripMenuItem()
        Me.前回select文再実行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.T_F_ac_main = New System.Windows.Forms.Timer(Me.components)
        Me.T_F_ac_main_f = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.T_serch_b = New System.Windows.Forms.Timer(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.T_picture = New System.Windows.Forms.Timer(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.B_dbacch = New System.Windows.Forms.Button()
        Me.B_dbfolder = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.txtTest = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.L_serch_d2 = New System.Windows.Forms.Label()
        Me.L_serch_d1 = New System.Windows.Forms.Label()
        Me.L_colx = New System.Windows.Forms.Label()
        Me.L_col = New System.Windows.Forms.Label()
        Me.L_serch = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.CB_autofit = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CB_kisokunasi = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.B_password_p = New System.Windows.Forms.Button()
        Me.B_password_a = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CB_dgeditok = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.T_date = New System.Windows.Forms.Timer(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ofdTest = New System.Windows.Forms.OpenFileDialog()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.MenuStrip2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView1.Location = New System.Drawing.Point(218, 98)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(1087, 282)
        Me.DataGridView1.TabIndex = 2
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(10, 73)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(162, 32)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "実行"
        Me.ToolTip1.SetToolTip(Me.Button4, "検索を実行します。")
        Me.Button4.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CB_eq)
        Me.GroupBox2.Controls.Add(Me.B_searchw)
        Me.GroupBox2.Controls.Add(Me.B_mfold)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.B_csvout)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 62)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(196, 135)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Main"
        '
        'CB_eq
        '
        Me.CB_eq.AutoSize = True
        Me.CB_eq.Location = New System.Drawing.Point(100, 18)
        Me.CB_eq.Name = "CB_eq"
        Me.CB_eq.Size = New System.Drawing.Size(72, 16)
        Me.CB_eq.TabIndex = 46
        Me.CB_eq.Text = "完全一致"
        Me.CB_eq.UseVisualStyleBackColor = True
        '
        'B_searchw
        '
        Me.B_searchw.BackColor = System.Drawing.SystemColors.Window
        Me.B_searchw.Location = New System.Drawing.Point(10, 39)
        Me.B_searchw.Name = "B_searchw"
        Me.B_searchw.Size = New System.Drawing.Size(162, 30)
        Me.B_searchw.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.B_searchw, "データベースの内容すべてから検索します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "完全一致にチェックすると、セル単位で完全一致した場合にヒットします。")
        Me.B_searchw.UseVisualStyleBackColor = False
        '
        'B_mfold
        '
        Me.B_mfold.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.B_mfold.Location = New System.Drawing.Point(144, 109)
        Me.B_mfold.Name = "B_mfold"
        Me.B_mfold.Size = New System.Drawing.Size(28, 20)
        Me.B_mfold.TabIndex = 35
        Me.B_mfold.Text = "・・"
        Me.ToolTip1.SetToolTip(Me.B_mfold, "CSVファイルのあるフォルダを開きます。")
        Me.B_mfold.UseVisualStyleBackColor = False
        '
        'B_csvout
        '
        Me.B_csvout.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.B_csvout.Location = New System.Drawing.Point(75, 109)
        Me.B_csvout.Name = "B_csvout"
        Me.B_csvout.Size = New System.Drawing.Size(57, 20)
        Me.B_csvout.TabIndex = 37
        Me.B_csvout.Text = "CSV"
        Me.ToolTip1.SetToolTip(Me.B_csvout, "結果をCSVファイル出力します。")
        Me.B_csvout.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Button6.Location = New System.Drawing.Point(12, 109)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(57, 20)
        Me.Button6.TabIndex = 13
        Me.Button6.Text = "Excel"
        Me.ToolTip1.SetToolTip(Me.Button6, "結果をExcelで開きます。")
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 18)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "簡単検索ワード" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'L_dbdate
        '
        Me.L_dbdate.AutoSize = True
        Me.L_dbdate.ForeColor = System.Drawing.SystemColors.Desktop
        Me.L_dbdate.Location = New System.Drawing.Point(579, 77)
        Me.L_dbdate.Name = "L_dbdate"
        Me.L_dbdate.Size = New System.Drawing.Size(23, 12)
        Me.L_dbdate.TabIndex = 45
        Me.L_dbdate.Text = "***"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(531, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 12)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Date ："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(228, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 12)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "DBパス ："
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Button3.Location = New System.Drawing.Point(20, 201)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(57, 20)
        Me.Button3.TabIndex = 33
        Me.Button3.Text = "Help"
        Me.ToolTip1.SetToolTip(Me.Button3, "Help")
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Panel1.Location = New System.Drawing.Point(12, 411)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(192, 192)
        Me.Panel1.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.Panel1, "【イメージ表示】イメージパスのあるセルを選択すると表示します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ".bmp.gif.jpg.jpeg.jpe.tif.tiff.png")
        '
        'CB_columnf
        '
        Me.CB_columnf.FormattingEnabled = True
        Me.CB_columnf.Location = New System.Drawing.Point(284, 73)
        Me.CB_columnf.Name = "CB_columnf"
        Me.CB_columnf.Size = New System.Drawing.Size(35, 20)
        Me.CB_columnf.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.CB_columnf, "列固定表示：先頭から指定列を固定します。")
        '
        'L_rown
        '
        Me.L_rown.AutoSize = True
        Me.L_rown.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_rown.Location = New System.Drawing.Point(437, 77)
        Me.L_rown.Name = "L_rown"
        Me.L_rown.Size = New System.Drawing.Size(28, 13)
        Me.L_rown.TabIndex = 50
        Me.L_rown.Text = "***"
        Me.ToolTip1.SetToolTip(Me.L_rown, "赤表示の場合は、他のクライアントから書き込みがあり" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "、表示件数は正しくない場合があります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "最新の件数を表示するには、更新をクリックして下さ" & _
                "い。")
        '
        'B_inport
        '
        Me.B_inport.Location = New System.Drawing.Point(17, 18)
        Me.B_inport.Name = "B_inport"
        Me.B_inport.Size = New System.Drawing.Size(126, 20)
        Me.B_inport.TabIndex = 13
        Me.B_inport.Text = "インポート"
        Me.ToolTip1.SetToolTip(Me.B_inport, "CSVファイルからインポートします。")
        Me.B_inport.UseVisualStyleBackColor = True
        '
        'B_backup
        '
        Me.B_backup.Location = New System.Drawing.Point(17, 45)
        Me.B_backup.Name = "B_backup"
        Me.B_backup.Size = New System.Drawing.Size(126, 20)
        Me.B_backup.TabIndex = 45
        Me.B_backup.Text = "ファイルバックアップ"
        Me.ToolTip1.SetToolTip(Me.B_backup, "現在選択されているデータベースを" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "バックアップします。")
        Me.B_backup.UseVisualStyleBackColor = True
        '
        'B_backupf
        '
        Me.B_backupf.Location = New System.Drawing.Point(314, 18)
        Me.B_backupf.Name = "B_backupf"
        Me.B_backupf.Size = New System.Drawing.Size(126, 20)
        Me.B_backupf.TabIndex = 44
        Me.B_backupf.Text = "バックアップフォルダ開"
        Me.ToolTip1.SetToolTip(Me.B_backupf, "現在選択されているデータベースの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "バックアップフォルダを表示します。")
        Me.B_backupf.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Silver
        Me.Button9.Location = New System.Drawing.Point(131, 15)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(50, 20)
        Me.Button9.TabIndex = 38
        Me.Button9.Text = "Help"
        Me.ToolTip1.SetToolTip(Me.Button9, "データベースリストについて")
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.YellowGreen
        Me.Button10.Location = New System.Drawing.Point(75, 15)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(50, 20)
        Me.Button10.TabIndex = 37
        Me.Button10.Text = "再読込"
        Me.ToolTip1.SetToolTip(Me.Button10, "ﾃﾞｰﾀﾍﾞｰｽﾘｽﾄを読込ます。")
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(19, 15)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(50, 20)
        Me.Button11.TabIndex = 36
        Me.Button11.Text = "編集"
        Me.ToolTip1.SetToolTip(Me.Button11, "ﾃﾞｰﾀﾍﾞｰｽリストをﾒﾓ帳で開きます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "編集後保存して、【再読込】を押して下さい。")
        Me.Button11.UseVisualStyleBackColor = True
        '
        'B_path_set
        '
        Me.B_path_set.BackColor = System.Drawing.Color.YellowGreen
        Me.B_path_set.Location = New System.Drawing.Point(593, 72)
        Me.B_path_set.Name = "B_path_set"
        Me.B_path_set.Size = New System.Drawing.Size(75, 20)
        Me.B_path_set.TabIndex = 39
        Me.B_path_set.Text = "選択実行"
        Me.ToolTip1.SetToolTip(Me.B_path_set, "選択したデータベースを使用可能状態にします。")
        Me.B_path_set.UseVisualStyleBackColor = False
        '
        'LB_com
        '
        Me.LB_com.FormattingEnabled = True
        Me.LB_com.Location = New System.Drawing.Point(6, 46)
        Me.LB_com.Name = "LB_com"
        Me.LB_com.Size = New System.Drawing.Size(662, 20)
        Me.LB_com.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.LB_com, "使用するデータベースを選択して下さい。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "選択後、【選択実行】を押して下さい。")
        '
        'RB_col
        '
        Me.RB_col.AutoSize = True
        Me.RB_col.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_col.Location = New System.Drawing.Point(17, 18)
        Me.RB_col.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_col.Name = "RB_col"
        Me.RB_col.Size = New System.Drawing.Size(73, 17)
        Me.RB_col.TabIndex = 6
        Me.RB_col.Text = "列名編集"
        Me.ToolTip1.SetToolTip(Me.RB_col, "列名を編集するモードです。")
        Me.RB_col.UseVisualStyleBackColor = True
        '
        'RB_edit
        '
        Me.RB_edit.AutoSize = True
        Me.RB_edit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_edit.Location = New System.Drawing.Point(180, 18)
        Me.RB_edit.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_edit.Name = "RB_edit"
        Me.RB_edit.Size = New System.Drawing.Size(77, 17)
        Me.RB_edit.TabIndex = 7
        Me.RB_edit.Text = "データ編集"
        Me.ToolTip1.SetToolTip(Me.RB_edit, "データを編集するモードです。")
        Me.RB_edit.UseVisualStyleBackColor = True
        '
        'RB_dadd
        '
        Me.RB_dadd.AutoSize = True
        Me.RB_dadd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_dadd.Location = New System.Drawing.Point(488, 18)
        Me.RB_dadd.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_dadd.Name = "RB_dadd"
        Me.RB_dadd.Size = New System.Drawing.Size(77, 17)
        Me.RB_dadd.TabIndex = 8
        Me.RB_dadd.Text = "データ追加"
        Me.ToolTip1.SetToolTip(Me.RB_dadd, "データを追加するモードです。")
        Me.RB_dadd.UseVisualStyleBackColor = True
        '
        'RB_serch
        '
        Me.RB_serch.AutoSize = True
        Me.RB_serch.Checked = True
        Me.RB_serch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RB_serch.Location = New System.Drawing.Point(747, 18)
        Me.RB_serch.Margin = New System.Windows.Forms.Padding(4)
        Me.RB_serch.Name = "RB_serch"
        Me.RB_serch.Size = New System.Drawing.Size(49, 17)
        Me.RB_serch.TabIndex = 9
        Me.RB_serch.TabStop = True
        Me.RB_serch.Text = "検索"
        Me.ToolTip1.SetToolTip(Me.RB_serch, "検索をするモードです。")
        Me.RB_serch.UseVisualStyleBackColor = True
        '
        'B_mserch
        '
        Me.B_mserch.Location = New System.Drawing.Point(613, 62)
        Me.B_mserch.Name = "B_mserch"
        Me.B_mserch.Size = New System.Drawing.Size(257, 25)
        Me.B_mserch.TabIndex = 39
        Me.B_mserch.Text = "検索実行"
        Me.ToolTip1.SetToolTip(Me.B_mserch, "検索を実行します。")
        Me.B_mserch.UseVisualStyleBackColor = True
        '
        'CB_dolop
        '
        Me.CB_dolop.AutoSize = True
        Me.CB_dolop.Location = New System.Drawing.Point(384, 67)
        Me.CB_dolop.Name = "CB_dolop"
        Me.CB_dolop.Size = New System.Drawing.Size(88, 17)
        Me.CB_dolop.TabIndex = 41
        Me.CB_dolop.Text = "ドロップモード"
        Me.ToolTip1.SetToolTip(Me.CB_dolop, "ドロップモードにすると、ファイル、フォルダを" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドロップボタンにドロップすると、内容の" & _
                "列に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "そのパスが挿入出来ます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドロップモードでない時は、手入力出来ます。")
        Me.CB_dolop.UseVisualStyleBackColor = True
        '
        'B_dorop
        '
        Me.B_dorop.AllowDrop = True
        Me.B_dorop.BackColor = System.Drawing.Color.PowderBlue
        Me.B_dorop.Location = New System.Drawing.Point(275, 64)
        Me.B_dorop.Name = "B_dorop"
        Me.B_dorop.Size = New System.Drawing.Size(103, 20)
        Me.B_dorop.TabIndex = 40
        Me.B_dorop.Text = "ここにドロップ"
        Me.ToolTip1.SetToolTip(Me.B_dorop, "ファイル、フォルダをドロップすると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "パスが取得出来ます。")
        Me.B_dorop.UseVisualStyleBackColor = False
        '
        'B_deex
        '
        Me.B_deex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_deex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.B_deex.Location = New System.Drawing.Point(165, 64)
        Me.B_deex.Margin = New System.Windows.Forms.Padding(4)
        Me.B_deex.Name = "B_deex"
        Me.B_deex.Size = New System.Drawing.Size(103, 20)
        Me.B_deex.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.B_deex, "データ編集を実行します。")
        Me.B_deex.UseVisualStyleBackColor = True
        '
        'B_radd
        '
        Me.B_radd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.B_radd.Location = New System.Drawing.Point(479, 64)
        Me.B_radd.Margin = New System.Windows.Forms.Padding(4)
        Me.B_radd.Name = "B_radd"
        Me.B_radd.Size = New System.Drawing.Size(103, 20)
        Me.B_radd.TabIndex = 23
        Me.B_radd.Text = "データ追加実行"
        Me.ToolTip1.SetToolTip(Me.B_radd, "データ追加を実行します。")
        Me.B_radd.UseVisualStyleBackColor = True
        '
        'L_searchd
        '
        Me.L_searchd.BackColor = System.Drawing.Color.Gainsboro
        Me.L_searchd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_searchd.Location = New System.Drawing.Point(9, 251)
        Me.L_searchd.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_searchd.Name = "L_searchd"
        Me.L_searchd.Size = New System.Drawing.Size(950, 12)
        Me.L_searchd.TabIndex = 33
        Me.L_searchd.Text = "***"
        Me.ToolTip1.SetToolTip(Me.L_searchd, "クリックすると内容をｸﾘｯﾌﾟﾎﾞｰﾄﾞに入れます。")
        '
        'LB_serch_d1
        '
        Me.LB_serch_d1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LB_serch_d1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LB_serch_d1.FormattingEnabled = True
        Me.LB_serch_d1.Location = New System.Drawing.Point(627, 119)
        Me.LB_serch_d1.Margin = New System.Windows.Forms.Padding(4)
        Me.LB_serch_d1.Name = "LB_serch_d1"
        Me.LB_serch_d1.Size = New System.Drawing.Size(117, 121)
        Me.LB_serch_d1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.LB_serch_d1, "データ編集は、セルをクリックか、Enterキーです。")
        '
        'LB_serch
        '
        Me.LB_serch.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LB_serch.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LB_serch.FormattingEnabled = True
        Me.LB_serch.Location = New System.Drawing.Point(752, 119)
        Me.LB_serch.Margin = New System.Windows.Forms.Padding(4)
        Me.LB_serch.Name = "LB_serch"
        Me.LB_serch.Size = New System.Drawing.Size(79, 121)
        Me.LB_serch.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.LB_serch, "データ編集は、セルをクリックか、Enterキーです。")
        '
        'LB_colx
        '
        Me.LB_colx.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LB_colx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LB_colx.FormattingEnabled = True
        Me.LB_colx.Location = New System.Drawing.Point(150, 119)
        Me.LB_colx.Margin = New System.Windows.Forms.Padding(4)
        Me.LB_colx.Name = "LB_colx"
        Me.LB_colx.Size = New System.Drawing.Size(469, 121)
        Me.LB_colx.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.LB_colx, "データ編集は、セルをクリックか、Enterキーです。")
        '
        'LB_serch_d2
        '
        Me.LB_serch_d2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LB_serch_d2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LB_serch_d2.FormattingEnabled = True
        Me.LB_serch_d2.Location = New System.Drawing.Point(839, 119)
        Me.LB_serch_d2.Margin = New System.Windows.Forms.Padding(4)
        Me.LB_serch_d2.Name = "LB_serch_d2"
        Me.LB_serch_d2.Size = New System.Drawing.Size(117, 121)
        Me.LB_serch_d2.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.LB_serch_d2, "カーソルキーとEnterキーでも、データ編集が可能です。")
        '
        'LB_col
        '
        Me.LB_col.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LB_col.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LB_col.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LB_col.FormattingEnabled = True
        Me.LB_col.Location = New System.Drawing.Point(12, 119)
        Me.LB_col.Margin = New System.Windows.Forms.Padding(4)
        Me.LB_col.Name = "LB_col"
        Me.LB_col.Size = New System.Drawing.Size(130, 121)
        Me.LB_col.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.LB_col, "データ編集は、セルをクリックか、Enterキーです。")
        '
        'CB_msg_cl
        '
        Me.CB_msg_cl.AutoSize = True
        Me.CB_msg_cl.Location = New System.Drawing.Point(381, 76)
        Me.CB_msg_cl.Name = "CB_msg_cl"
        Me.CB_msg_cl.Size = New System.Drawing.Size(243, 16)
        Me.CB_msg_cl.TabIndex = 10
        Me.CB_msg_cl.Text = "メッセージボックスのボタンをクリックレスにしない。"
        Me.ToolTip1.SetToolTip(Me.CB_msg_cl, "チェックすると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "本プログラムよりメッセージ表示があった時の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "確認ボタンをクリックレスにしません。")
        Me.CB_msg_cl.UseVisualStyleBackColor = True
        '
        'CB_auto_dbput
        '
        Me.CB_auto_dbput.AutoSize = True
        Me.CB_auto_dbput.Location = New System.Drawing.Point(23, 40)
        Me.CB_auto_dbput.Name = "CB_auto_dbput"
        Me.CB_auto_dbput.Size = New System.Drawing.Size(228, 16)
        Me.CB_auto_dbput.TabIndex = 3
        Me.CB_auto_dbput.Text = "起動時自動データ表示する(初期１回のみ)"
        Me.ToolTip1.SetToolTip(Me.CB_auto_dbput, "起動時にデータベースの先頭から指定行数を自動表示します。")
        Me.CB_auto_dbput.UseVisualStyleBackColor = True
        '
        'TB_ini_kensu
        '
        Me.TB_ini_kensu.Location = New System.Drawing.Point(183, 67)
        Me.TB_ini_kensu.Name = "TB_ini_kensu"
        Me.TB_ini_kensu.Size = New System.Drawing.Size(56, 19)
        Me.TB_ini_kensu.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TB_ini_kensu, "表示行数を指定して下さい。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0の場合は、10件表示します。")
        '
        'B_ini_kensu
        '
        Me.B_ini_kensu.Location = New System.Drawing.Point(183, 92)
        Me.B_ini_kensu.Name = "B_ini_kensu"
        Me.B_ini_kensu.Size = New System.Drawing.Size(56, 20)
        Me.B_ini_kensu.TabIndex = 1
        Me.B_ini_kensu.Text = "設定"
        Me.ToolTip1.SetToolTip(Me.B_ini_kensu, "表示件数を設定します。")
        Me.B_ini_kensu.UseVisualStyleBackColor = True
        '
        'B_input_w
        '
        Me.B_input_w.Location = New System.Drawing.Point(222, 66)
        Me.B_input_w.Name = "B_input_w"
        Me.B_input_w.Size = New System.Drawing.Size(56, 20)
        Me.B_input_w.TabIndex = 2
        Me.B_input_w.Text = "設定"
        Me.ToolTip1.SetToolTip(Me.B_input_w, "入力規則を設定します。")
        Me.B_input_w.UseVisualStyleBackColor = True
        '
        'CB_inputchkk
        '
        Me.CB_inputchkk.FormattingEnabled = True
        Me.CB_inputchkk.Location = New System.Drawing.Point(67, 62)
        Me.CB_inputchkk.Name = "CB_inputchkk"
        Me.CB_inputchkk.Size = New System.Drawing.Size(92, 20)
        Me.CB_inputchkk.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CB_inputchkk, "入力規則の機能種別を選択して下さい。")
        '
        'CB_inputchk
        '
        Me.CB_inputchk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CB_inputchk.FormattingEnabled = True
        Me.CB_inputchk.Location = New System.Drawing.Point(20, 35)
        Me.CB_inputchk.Name = "CB_inputchk"
        Me.CB_inputchk.Size = New System.Drawing.Size(266, 20)
        Me.CB_inputchk.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CB_inputchk, "入力規則を設定する列を選択して下さい。")
        '
        'B_col_w
        '
        Me.B_col_w.Location = New System.Drawing.Point(222, 70)
        Me.B_col_w.Name = "B_col_w"
        Me.B_col_w.Size = New System.Drawing.Size(56, 20)
        Me.B_col_w.TabIndex = 6
        Me.B_col_w.Text = "設定"
        Me.ToolTip1.SetToolTip(Me.B_col_w, "列幅を設定します。")
        Me.B_col_w.UseVisualStyleBackColor = True
        '
        'CB_columnw
        '
        Me.CB_columnw.FormattingEnabled = True
        Me.CB_columnw.Location = New System.Drawing.Point(66, 67)
        Me.CB_columnw.Name = "CB_columnw"
        Me.CB_columnw.Size = New System.Drawing.Size(44, 20)
        Me.CB_columnw.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CB_columnw, "列幅を選択して下さい。")
        '
        'CB_column
        '
        Me.CB_column.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CB_column.FormattingEnabled = True
        Me.CB_column.Location = New System.Drawing.Point(20, 35)
        Me.CB_column.Name = "CB_column"
        Me.CB_column.Size = New System.Drawing.Size(266, 20)
        Me.CB_column.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.CB_column, "列幅設定を行う列名を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "選択して下さい。")
        '
        'B_dbfit
        '
        Me.B_dbfit.Location = New System.Drawing.Point(168, 16)
        Me.B_dbfit.Name = "B_dbfit"
        Me.B_dbfit.Size = New System.Drawing.Size(126, 20)
        Me.B_dbfit.TabIndex = 24
        Me.B_dbfit.Text = "DB最適化"
        Me.ToolTip1.SetToolTip(Me.B_dbfit, "空き領域の開放" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "データの追加と削除が頻繁に行われなければ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "気にしなくても" & _
                "構いません")
        Me.B_dbfit.UseVisualStyleBackColor = True
        '
        'B_dbdelete
        '
        Me.B_dbdelete.BackColor = System.Drawing.Color.Gray
        Me.B_dbdelete.Location = New System.Drawing.Point(499, 45)
        Me.B_dbdelete.Name = "B_dbdelete"
        Me.B_dbdelete.Size = New System.Drawing.Size(126, 20)
        Me.B_dbdelete.TabIndex = 22
        Me.B_dbdelete.Text = "データベース削除"
        Me.ToolTip1.SetToolTip(Me.B_dbdelete, "データベースを削除します。")
        Me.B_dbdelete.UseVisualStyleBackColor = False
        Me.B_dbdelete.Visible = False
        '
        'B_dbmake
        '
        Me.B_dbmake.BackColor = System.Drawing.Color.Gray
        Me.B_dbmake.Location = New System.Drawing.Point(499, 16)
        Me.B_dbmake.Name = "B_dbmake"
        Me.B_dbmake.Size = New System.Drawing.Size(126, 20)
        Me.B_dbmake.TabIndex = 21
        Me.B_dbmake.Text = "データベース作成"
        Me.ToolTip1.SetToolTip(Me.B_dbmake, "データベースを作成します。")
        Me.B_dbmake.UseVisualStyleBackColor = False
        Me.B_dbmake.Visible = False
        '
        'B_table_del
        '
        Me.B_table_del.BackColor = System.Drawing.Color.Gray
        Me.B_table_del.Location = New System.Drawing.Point(643, 45)
        Me.B_table_del.Name = "B_table_del"
        Me.B_table_del.Size = New System.Drawing.Size(126, 20)
        Me.B_table_del.TabIndex = 20
        Me.B_table_del.Text = "テーブル削除"
        Me.ToolTip1.SetToolTip(Me.B_table_del, "テーブルを削除します。")
        Me.B_table_del.UseVisualStyleBackColor = False
        Me.B_table_del.Visible = False
        '
        'B_table_make
        '
        Me.B_table_make.BackColor = System.Drawing.Color.Gray
        Me.B_table_make.Location = New System.Drawing.Point(643, 16)
        Me.B_table_make.Name = "B_table_make"
        Me.B_table_make.Size = New System.Drawing.Size(126, 20)
        Me.B_table_make.TabIndex = 19
        Me.B_table_make.Text = "テーブル作成"
        Me.ToolTip1.SetToolTip(Me.B_table_make, "テーブルを作成します。")
        Me.B_table_make.UseVisualStyleBackColor = False
        Me.B_table_make.Visible = False
        '
        'CB_column_am
        '
        Me.CB_column_am.AutoSize = True
        Me.CB_column_am.Location = New System.Drawing.Point(80, 101)
        Me.CB_column_am.Name = "CB_column_am"
        Me.CB_column_am.Size = New System.Drawing.Size(74, 17)
        Me.CB_column_am.TabIndex = 0
        Me.CB_column_am.Text = "全角有効"
        Me.ToolTip1.SetToolTip(Me.CB_column_am, "全角の列名を有効にする。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "一般的に、全角の列名は、使用しない方が良いとされています。")
        Me.CB_column_am.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(802, 72)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(57, 20)
        Me.Button12.TabIndex = 51
        Me.Button12.Text = "行削除"
        Me.ToolTip1.SetToolTip(Me.Button12, "選択した行を削除します。")
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(739, 72)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(57, 20)
        Me.Button14.TabIndex = 51
        Me.Button14.Text = "行書込"
        Me.ToolTip1.SetToolTip(Me.Button14, "選択した行を書込ます。")
        Me.Button14.UseVisualStyleBackColor = True
        '
        'B_serch_acl
        '
        Me.B_serch_acl.Location = New System.Drawing.Point(876, 62)
        Me.B_serch_acl.Name = "B_serch_acl"
        Me.B_serch_acl.Size = New System.Drawing.Size(63, 24)
        Me.B_serch_acl.TabIndex = 43
        Me.B_serch_acl.Text = "全消去" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.B_serch_acl, "検索条件を全て消去します。")
        Me.B_serch_acl.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(171, 39)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(56, 20)
        Me.Button16.TabIndex = 53
        Me.Button16.Text = "実行"
        Me.ToolTip1.SetToolTip(Me.Button16, "バージョン1.001以前の、データベースファイルを100カラムタイプに変換します。")
        Me.Button16.UseVisualStyleBackColor = True
        Me.Button16.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 397)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 12)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Image Data"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EXACT_Quick, Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 24)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1321, 24)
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
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(12, 20)
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'MenuStrip2
        '
        Me.MenuStrip2.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SysTS, Me.操作TS})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(1321, 24)
        Me.MenuStrip2.TabIndex = 35
        Me.MenuStrip2.Text = "sys"
        '
        'SysTS
        '
        Me.SysTS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.列名修正TS, Me.データベース切換ToolStripMenuItem, Me.インポートToolStripMenuItem, Me.その他設定ToolStripMenuItem})
        Me.SysTS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SysTS.Name = "SysTS"
        Me.SysTS.Size = New System.Drawing.Size(42, 20)
        Me.SysTS.Text = "Sys"
        '
        '列名修正TS
        '
        Me.列名修正TS.Name = "列名修正TS"
        Me.列名修正TS.Size = New System.Drawing.Size(178, 22)
        Me.列名修正TS.Text = "列名編集"
        '
        'データベース切換ToolStripMenuItem
        '
        Me.データベース切換ToolStripMenuItem.Name = "データベース切換ToolStripMenuItem"
        Me.データベース切換ToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.データベース切換ToolStripMenuItem.Text = "データベース切換"
        '
        'インポートToolStripMenuItem
        '
        Me.インポートToolStripMenuItem.Name = "インポートToolStripMenuItem"
        Me.インポートToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.インポートToolStripMenuItem.Text = "インポート"
        '
        'その他設定ToolStripMenuItem
        '
        Me.その他設定ToolStripMenuItem.Name = "その他設定ToolStripMenuItem"
        Me.その他設定ToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.その他設定ToolStripMenuItem.Text = "設定"
        '
        '操作TS
        '
        Me.操作TS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.検索TS, Me.追加TS, Me.編集TS, Me.削除TS, Me.ToolStripMenuItem3, Me.先頭データ表示10件ToolStripMenuItem, Me.先頭データ表示指定件数ToolStripMenuItem, Me.データ表示TS, Me.前回select文再実行ToolStripMenuItem})
        Me.操作TS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.操作TS.Name = "操作TS"
        Me.操作TS.Size = New System.Drawing.Size(47, 20)
        Me.操作TS.Text = "操作"
        '
        '検索TS
        '
        Me.検索TS.Name = "検索TS"
        Me.検索TS.Size = New System.Drawing.Size(247, 22)
        Me.検索TS.Text = "検索"
        '
        '追加TS
        '
        Me.追加TS.Name = "追加TS"
        Me.追加TS.Size = New System.Drawing.Size(247, 22)
        Me.追加TS.Text = "追加"
        '
        '編集TS
        '
        Me.編集TS.Name = "編集TS"
        Me.編集TS.Size = New System.Drawing.Size(247, 22)
        Me.編集TS.Text = "編集"
        '
        '削除TS
        '
        Me.削除TS.Name = "削除TS"
        Me.削除TS.Size = New System.Drawing.Size(247, 22)
        Me.削除TS.Text = "行削除(表編集)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(247, 22)
        Me.ToolStripMenuItem3.Text = "行単位書込(表編集)"
        '
        '先頭データ表示10件ToolStripMenuItem
        '
        Me.先頭データ表示10件ToolStripMenuItem.Name = "先頭データ表示10件ToolStripMenuItem"
        Me.先頭データ表示10件ToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.先頭データ表示10件ToolStripMenuItem.Text = "最後のデータ表示(10件)"
        '
        '先頭データ表示指定件数ToolStripMenuItem
        '
        Me.先頭データ表示指定件数ToolStripMenuItem.Name = "先頭データ表示指定件数ToolStripMenuItem"
        Me.先頭データ表示指定件数ToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.先頭データ表示指定件数ToolStripMenuItem.Text = "最後のデータ表示(指定件数)"
        '
        'データ表示TS
        '
        Me.データ表示TS.Name = "データ表示TS"
        Me.データ表示TS.Size = New System.Drawing.Size(247, 22)
        Me.データ表示TS.Text = "全データ表示"
        '
        '前回select文再実行ToolStripMenuItem
        '
        Me.前回select文再実行ToolStripMenuItem.Name = "前回select文再実行ToolStripMenuItem"
        Me.前回select文再実行ToolStripMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.前回select文再実行ToolStripMenuItem.Text = "前回select文 再実行"
        '
        'T_F_ac_main
        '
        Me.T_F_ac_main.Interval = 10
        '
        'T_F_ac_main_f
        '
        Me.T_F_ac_main_f.Interval = 180000
        '
        'T_serch_b
        '
        Me.T_serch_b.Interval = 1000
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label4.Location = New System.Drawing.Point(6, 250)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(206, 104)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "セルにリンク等のデータがあれば、ダブルクリックするとその様に動作します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・ ファイル実行" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・ フォルダ開" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・ メールアドレス" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・ URL" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・ 画像パス(イメージ表示)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'T_picture
        '
        Me.T_picture.Enabled = True
        Me.T_picture.Interval = 1000
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(392, 77)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 12)
        Me.Label6.TabIndex = 49
        Me.Label6.Text = "件数 ："
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(284, 44)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(624, 23)
        Me.PictureBox1.TabIndex = 57
        Me.PictureBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(44, 606)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(121, 20)
        Me.Button1.TabIndex = 60
        Me.Button1.Text = "TEST0"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(43, 631)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(121, 20)
        Me.Button5.TabIndex = 61
        Me.Button5.Text = "TEST1"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(43, 657)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(121, 20)
        Me.Button7.TabIndex = 62
        Me.Button7.Text = "TEST2"
        Me.Button7.UseVisualStyleBackColor = True
        Me.Button7.Visible = False
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(43, 683)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(121, 20)
        Me.Button8.TabIndex = 63
        Me.Button8.Text = "TEST3"
        Me.Button8.UseVisualStyleBackColor = True
        Me.Button8.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(218, 411)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1091, 292)
        Me.TabControl1.TabIndex = 64
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox9)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1083, 266)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "DBファイル管理"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox9.Controls.Add(Me.B_dbacch)
        Me.GroupBox9.Controls.Add(Me.B_dbfolder)
        Me.GroupBox9.Controls.Add(Me.B_inport)
        Me.GroupBox9.Controls.Add(Me.B_table_del)
        Me.GroupBox9.Controls.Add(Me.B_table_make)
        Me.GroupBox9.Controls.Add(Me.B_backup)
        Me.GroupBox9.Controls.Add(Me.B_dbdelete)
        Me.GroupBox9.Controls.Add(Me.B_backupf)
        Me.GroupBox9.Controls.Add(Me.B_dbmake)
        Me.GroupBox9.Controls.Add(Me.B_dbfit)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 156)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(778, 80)
        Me.GroupBox9.TabIndex = 50
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "現在選択中データベースに対しての操作"
        '
        'B_dbacch
        '
        Me.B_dbacch.Location = New System.Drawing.Point(314, 45)
        Me.B_dbacch.Name = "B_dbacch"
        Me.B_dbacch.Size = New System.Drawing.Size(126, 20)
        Me.B_dbacch.TabIndex = 47
        Me.B_dbacch.Text = "DBアクセス状況確認"
        Me.B_dbacch.UseVisualStyleBackColor = True
        '
        'B_dbfolder
        '
        Me.B_dbfolder.Location = New System.Drawing.Point(168, 46)
        Me.B_dbfolder.Name = "B_dbfolder"
        Me.B_dbfolder.Size = New System.Drawing.Size(126, 20)
        Me.B_dbfolder.TabIndex = 25
        Me.B_dbfolder.Text = "フォルダ"
        Me.B_dbfolder.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox5.Controls.Add(Me.GroupBox11)
        Me.GroupBox5.Controls.Add(Me.GroupBox6)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.B_path_set)
        Me.GroupBox5.Controls.Add(Me.LB_com)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(778, 131)
        Me.GroupBox5.TabIndex = 43
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "データベースファイル選択"
        '
        'GroupBox11
        '
        Me.GroupBox11.BackColor = System.Drawing.Color.LightSteelBlue
        Me.GroupBox11.Controls.Add(Me.Button16)
        Me.GroupBox11.Controls.Add(Me.Button15)
        Me.GroupBox11.Controls.Add(Me.txtTest)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 72)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(275, 59)
        Me.GroupBox11.TabIndex = 54
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "DBファイルバージョンアップ"
        Me.GroupBox11.Visible = False
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(247, 15)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(22, 22)
        Me.Button15.TabIndex = 52
        Me.Button15.Text = "...."
        Me.Button15.UseVisualStyleBackColor = True
        Me.Button15.Visible = False
        '
        'txtTest
        '
        Me.txtTest.Location = New System.Drawing.Point(11, 18)
        Me.txtTest.Name = "txtTest"
        Me.txtTest.Size = New System.Drawing.Size(216, 19)
        Me.txtTest.TabIndex = 51
        Me.txtTest.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox6.Controls.Add(Me.Button9)
        Me.GroupBox6.Controls.Add(Me.Button10)
        Me.GroupBox6.Controls.Add(Me.Button11)
        Me.GroupBox6.Location = New System.Drawing.Point(345, 72)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(242, 59)
        Me.GroupBox6.TabIndex = 44
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "DBリスト"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 31)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(397, 12)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "【      データベース名（めも）       】     【　　     データベースパス  " & _
            "                   】"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.LB_serch)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.L_searchd)
        Me.TabPage3.Controls.Add(Me.LB_serch_d1)
        Me.TabPage3.Controls.Add(Me.L_serch_d2)
        Me.TabPage3.Controls.Add(Me.L_serch_d1)
        Me.TabPage3.Controls.Add(Me.L_colx)
        Me.TabPage3.Controls.Add(Me.L_col)
        Me.TabPage3.Controls.Add(Me.CB_column_am)
        Me.TabPage3.Controls.Add(Me.LB_colx)
        Me.TabPage3.Controls.Add(Me.LB_serch_d2)
        Me.TabPage3.Controls.Add(Me.L_serch)
        Me.TabPage3.Controls.Add(Me.LB_col)
        Me.TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(1083, 266)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "検索、管理"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox3.Controls.Add(Me.B_serch_acl)
        Me.GroupBox3.Controls.Add(Me.GroupBox7)
        Me.GroupBox3.Controls.Add(Me.B_mserch)
        Me.GroupBox3.Controls.Add(Me.CB_dolop)
        Me.GroupBox3.Controls.Add(Me.B_dorop)
        Me.GroupBox3.Controls.Add(Me.B_deex)
        Me.GroupBox3.Controls.Add(Me.B_radd)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(945, 88)
        Me.GroupBox3.TabIndex = 36
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mode"
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.DarkGray
        Me.GroupBox7.Controls.Add(Me.RB_col)
        Me.GroupBox7.Controls.Add(Me.RB_edit)
        Me.GroupBox7.Controls.Add(Me.RB_dadd)
        Me.GroupBox7.Controls.Add(Me.RB_serch)
        Me.GroupBox7.Location = New System.Drawing.Point(7, 19)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(932, 42)
        Me.GroupBox7.TabIndex = 42
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "モードスイッチ"
        '
        'L_serch_d2
        '
        Me.L_serch_d2.AutoSize = True
        Me.L_serch_d2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_serch_d2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.L_serch_d2.Location = New System.Drawing.Point(849, 101)
        Me.L_serch_d2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_serch_d2.Name = "L_serch_d2"
        Me.L_serch_d2.Size = New System.Drawing.Size(50, 15)
        Me.L_serch_d2.TabIndex = 29
        Me.L_serch_d2.Text = "【値2】"
        '
        'L_serch_d1
        '
        Me.L_serch_d1.AutoSize = True
        Me.L_serch_d1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_serch_d1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.L_serch_d1.Location = New System.Drawing.Point(641, 103)
        Me.L_serch_d1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_serch_d1.Name = "L_serch_d1"
        Me.L_serch_d1.Size = New System.Drawing.Size(50, 15)
        Me.L_serch_d1.TabIndex = 27
        Me.L_serch_d1.Text = "【値1】"
        '
        'L_colx
        '
        Me.L_colx.AutoSize = True
        Me.L_colx.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_colx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.L_colx.Location = New System.Drawing.Point(196, 101)
        Me.L_colx.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_colx.Name = "L_colx"
        Me.L_colx.Size = New System.Drawing.Size(57, 15)
        Me.L_colx.TabIndex = 25
        Me.L_colx.Text = "【内容】"
        '
        'L_col
        '
        Me.L_col.AutoSize = True
        Me.L_col.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_col.ForeColor = System.Drawing.SystemColors.WindowText
        Me.L_col.Location = New System.Drawing.Point(16, 100)
        Me.L_col.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_col.Name = "L_col"
        Me.L_col.Size = New System.Drawing.Size(57, 15)
        Me.L_col.TabIndex = 24
        Me.L_col.Text = "【列名】"
        '
        'L_serch
        '
        Me.L_serch.AutoSize = True
        Me.L_serch.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_serch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.L_serch.Location = New System.Drawing.Point(758, 100)
        Me.L_serch.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.L_serch.Name = "L_serch"
        Me.L_serch.Size = New System.Drawing.Size(57, 15)
        Me.L_serch.TabIndex = 28
        Me.L_serch.Text = "【条件】"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1083, 266)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "設定"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox10.Controls.Add(Me.CB_autofit)
        Me.GroupBox10.Controls.Add(Me.Label11)
        Me.GroupBox10.Controls.Add(Me.B_col_w)
        Me.GroupBox10.Controls.Add(Me.Label12)
        Me.GroupBox10.Controls.Add(Me.CB_columnw)
        Me.GroupBox10.Controls.Add(Me.CB_column)
        Me.GroupBox10.Location = New System.Drawing.Point(373, 24)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(303, 125)
        Me.GroupBox10.TabIndex = 7
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "列幅設定"
        '
        'CB_autofit
        '
        Me.CB_autofit.AutoSize = True
        Me.CB_autofit.Location = New System.Drawing.Point(66, 95)
        Me.CB_autofit.Name = "CB_autofit"
        Me.CB_autofit.Size = New System.Drawing.Size(100, 16)
        Me.CB_autofit.TabIndex = 11
        Me.CB_autofit.Text = "自動調整にする"
        Me.CB_autofit.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(201, 12)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "【列名   】【列幅      】　0　：自動幅調整"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(43, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(17, 12)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "幅"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox1.Controls.Add(Me.CB_kisokunasi)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.B_input_w)
        Me.GroupBox1.Controls.Add(Me.CB_inputchkk)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.CB_inputchk)
        Me.GroupBox1.Location = New System.Drawing.Point(35, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(303, 125)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "入力規則"
        '
        'CB_kisokunasi
        '
        Me.CB_kisokunasi.AutoSize = True
        Me.CB_kisokunasi.Location = New System.Drawing.Point(67, 94)
        Me.CB_kisokunasi.Name = "CB_kisokunasi"
        Me.CB_kisokunasi.Size = New System.Drawing.Size(69, 16)
        Me.CB_kisokunasi.TabIndex = 3
        Me.CB_kisokunasi.Text = "規則無し"
        Me.CB_kisokunasi.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(113, 12)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "【列名   】【種別      】"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(32, 65)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "種別"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label14)
        Me.TabPage4.Controls.Add(Me.CB_msg_cl)
        Me.TabPage4.Controls.Add(Me.GroupBox8)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.CB_dgeditok)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(1083, 266)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "System"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label14.Location = New System.Drawing.Point(690, 25)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(114, 12)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "現在利用出来ません。"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.B_password_p)
        Me.GroupBox8.Controls.Add(Me.B_password_a)
        Me.GroupBox8.Location = New System.Drawing.Point(692, 47)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(168, 95)
        Me.GroupBox8.TabIndex = 49
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "パスワード変更"
        '
        'B_password_p
        '
        Me.B_password_p.Location = New System.Drawing.Point(20, 54)
        Me.B_password_p.Name = "B_password_p"
        Me.B_password_p.Size = New System.Drawing.Size(126, 20)
        Me.B_password_p.TabIndex = 49
        Me.B_password_p.Text = "ユーザー"
        Me.B_password_p.UseVisualStyleBackColor = True
        '
        'B_password_a
        '
        Me.B_password_a.Location = New System.Drawing.Point(20, 18)
        Me.B_password_a.Name = "B_password_a"
        Me.B_password_a.Size = New System.Drawing.Size(126, 20)
        Me.B_password_a.TabIndex = 48
        Me.B_password_a.Text = "管理者"
        Me.B_password_a.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Gainsboro
        Me.GroupBox4.Controls.Add(Me.CB_auto_dbput)
        Me.GroupBox4.Controls.Add(Me.TB_ini_kensu)
        Me.GroupBox4.Controls.Add(Me.B_ini_kensu)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Location = New System.Drawing.Point(22, 17)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(303, 125)
        Me.GroupBox4.TabIndex = 9
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "起動時自動データ表示"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(100, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "初期表示件数"
        '
        'CB_dgeditok
        '
        Me.CB_dgeditok.AutoSize = True
        Me.CB_dgeditok.Location = New System.Drawing.Point(381, 25)
        Me.CB_dgeditok.Name = "CB_dgeditok"
        Me.CB_dgeditok.Size = New System.Drawing.Size(195, 40)
        Me.CB_dgeditok.TabIndex = 23
        Me.CB_dgeditok.Text = "表内セルで編集を許可する。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(入力規則機能は利用出来ません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "何でも入力出来る事になります。)"
        Me.CB_dgeditok.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(230, 76)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 12)
        Me.Label13.TabIndex = 65
        Me.Label13.Text = "列固定 ："
        '
        'T_date
        '
        Me.T_date.Enabled = True
        Me.T_date.Interval = 5000
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Button2.Location = New System.Drawing.Point(329, 72)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(57, 20)
        Me.Button2.TabIndex = 51
        Me.Button2.Text = "Help"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'ofdTest
        '
        Me.ofdTest.FileName = "OpenFileDialog1"
        '
        'Fm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1321, 705)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.CB_columnf)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.L_rown)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.L_dbdate)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.MenuStrip2)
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
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
