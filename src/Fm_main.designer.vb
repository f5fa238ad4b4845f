<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_main
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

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

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents sfdCsvFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents EXACT_Quick As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents B_csvout As System.Windows.Forms.Button
    Friend WithEvents B_mfold As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents SysTS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列名修正TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 操作TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データ表示TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 追加TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 編集TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 削除TS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents B_searchw As System.Windows.Forms.Button
    Friend WithEvents T_F_ac_main As System.Windows.Forms.Timer
    Friend WithEvents T_F_ac_main_f As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents L_dbdate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents T_serch_b As System.Windows.Forms.Timer
    Friend WithEvents 先頭データ表示指定件数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 先頭データ表示10件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_eq As System.Windows.Forms.CheckBox
    Friend WithEvents データベース切換ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents インポートToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents その他設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents T_picture As System.Windows.Forms.Timer
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents L_rown As System.Windows.Forms.Label
    Friend WithEvents CB_columnf As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents 前回select文再実行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents B_password_p As System.Windows.Forms.Button
    Friend WithEvents B_password_a As System.Windows.Forms.Button
    Friend WithEvents B_dbacch As System.Windows.Forms.Button
    Friend WithEvents B_inport As System.Windows.Forms.Button
    Friend WithEvents B_backup As System.Windows.Forms.Button
    Friend WithEvents B_backupf As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents B_path_set As System.Windows.Forms.Button
    Friend WithEvents LB_com As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_col As System.Windows.Forms.RadioButton
    Friend WithEvents RB_edit As System.Windows.Forms.RadioButton
    Friend WithEvents RB_dadd As System.Windows.Forms.RadioButton
    Friend WithEvents RB_serch As System.Windows.Forms.RadioButton
    Friend WithEvents B_mserch As System.Windows.Forms.Button
    Friend WithEvents CB_dolop As System.Windows.Forms.CheckBox
    Friend WithEvents B_dorop As System.Windows.Forms.Button
    Friend WithEvents B_deex As System.Windows.Forms.Button
    Friend WithEvents B_radd As System.Windows.Forms.Button
    Friend WithEvents L_searchd As System.Windows.Forms.Label
    Friend WithEvents LB_serch_d1 As System.Windows.Forms.ListBox
    Friend WithEvents L_serch_d2 As System.Windows.Forms.Label
    Friend WithEvents L_serch_d1 As System.Windows.Forms.Label
    Friend WithEvents LB_serch As System.Windows.Forms.ListBox
    Friend WithEvents L_colx As System.Windows.Forms.Label
    Friend WithEvents L_col As System.Windows.Forms.Label
    Friend WithEvents LB_colx As System.Windows.Forms.ListBox
    Friend WithEvents LB_serch_d2 As System.Windows.Forms.ListBox
    Friend WithEvents L_serch As System.Windows.Forms.Label
    Friend WithEvents LB_col As System.Windows.Forms.ListBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents CB_msg_cl As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_auto_dbput As System.Windows.Forms.CheckBox
    Friend WithEvents TB_ini_kensu As System.Windows.Forms.TextBox
    Friend WithEvents B_ini_kensu As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_kisokunasi As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents B_input_w As System.Windows.Forms.Button
    Friend WithEvents CB_inputchkk As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CB_inputchk As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_autofit As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents B_col_w As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CB_columnw As System.Windows.Forms.ComboBox
    Friend WithEvents CB_column As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents B_dbfolder As System.Windows.Forms.Button
    Friend WithEvents B_dbfit As System.Windows.Forms.Button
    Friend WithEvents CB_dgeditok As System.Windows.Forms.CheckBox
    Friend WithEvents B_dbdelete As System.Windows.Forms.Button
    Friend WithEvents B_dbmake As System.Windows.Forms.Button
    Friend WithEvents B_table_del As System.Windows.Forms.Button
    Friend WithEvents B_table_make As System.Windows.Forms.Button
    Friend WithEvents CB_column_am As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents T_date As System.Windows.Forms.Timer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents B_serch_acl As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ofdTest As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents txtTest As System.Windows.Forms.TextBox

End Class
