<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_inportvb
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.T_inportd = New System.Windows.Forms.TextBox()
        Me.L_path = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.L_row_total = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.L_row_count = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.CB_frow = New System.Windows.Forms.CheckBox()
        Me.CB_frowc = New System.Windows.Forms.CheckBox()
        Me.CB_coli = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(659, 331)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 28)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "実行"
        Me.ToolTip1.SetToolTip(Me.Button1, "CSVデータインポートを実行します。")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(26, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(730, 129)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "インポート" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "・　先頭行を無視するかを選択出来ます。（先頭に列名が入っている場合）" &
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "・　先頭列を無視するかを選択出来ます。（先頭にidコード等が入っている場合。idコードは" &
            "自動で決定されます。）" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "・　データベースの列数より多いデータは破棄されます。" &
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "・　データベースの列数より少ない場合は、空白となります。" &
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
            "・　先頭の列はSSIDとして認識してシステムにより連番がとられます。" &
            Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) &
            Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'T_inportd
        '
        Me.T_inportd.AllowDrop = True
        Me.T_inportd.Location = New System.Drawing.Point(28, 170)
        Me.T_inportd.Multiline = True
        Me.T_inportd.Name = "T_inportd"
        Me.T_inportd.Size = New System.Drawing.Size(728, 123)
        Me.T_inportd.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.T_inportd, "★★★　ここにCSVファイルをドラッグして下さい。　★★★")
        '
        'L_path
        '
        Me.L_path.AutoSize = True
        Me.L_path.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_path.ForeColor = System.Drawing.SystemColors.Highlight
        Me.L_path.Location = New System.Drawing.Point(25, 138)
        Me.L_path.Name = "L_path"
        Me.L_path.Size = New System.Drawing.Size(32, 16)
        Me.L_path.TabIndex = 4
        Me.L_path.Text = "***"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 310)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "DB処理数："
        '
        'L_row_total
        '
        Me.L_row_total.AutoSize = True
        Me.L_row_total.Location = New System.Drawing.Point(127, 331)
        Me.L_row_total.Name = "L_row_total"
        Me.L_row_total.Size = New System.Drawing.Size(23, 12)
        Me.L_row_total.TabIndex = 6
        Me.L_row_total.Text = "***"
        Me.ToolTip1.SetToolTip(Me.L_row_total, "インポートするデータの行数を表示します。")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(68, 331)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "行数　："
        '
        'L_row_count
        '
        Me.L_row_count.AutoSize = True
        Me.L_row_count.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_row_count.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.L_row_count.Location = New System.Drawing.Point(127, 307)
        Me.L_row_count.Name = "L_row_count"
        Me.L_row_count.Size = New System.Drawing.Size(17, 16)
        Me.L_row_count.TabIndex = 7
        Me.L_row_count.Text = "0"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(659, 365)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(97, 30)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "とじる"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CB_frow
        '
        Me.CB_frow.AutoSize = True
        Me.CB_frow.Location = New System.Drawing.Point(453, 311)
        Me.CB_frow.Name = "CB_frow"
        Me.CB_frow.Size = New System.Drawing.Size(203, 16)
        Me.CB_frow.TabIndex = 9
        Me.CB_frow.Text = "一行目を列名（見出し）とみなします。"
        Me.ToolTip1.SetToolTip(Me.CB_frow, "一行目は、データとして取り込まれません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "【列名】をインポートします。にチェックすると、列名として取り込みます。")
        Me.CB_frow.UseVisualStyleBackColor = True
        '
        'CB_frowc
        '
        Me.CB_frowc.AutoSize = True
        Me.CB_frowc.Location = New System.Drawing.Point(453, 365)
        Me.CB_frowc.Name = "CB_frowc"
        Me.CB_frowc.Size = New System.Drawing.Size(157, 16)
        Me.CB_frowc.TabIndex = 10
        Me.CB_frowc.Text = "先頭列データを無視します。"
        Me.ToolTip1.SetToolTip(Me.CB_frowc, "本データベースでは、標準で自動連番管理しています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "インポートしようとしているデータの、先頭列が単なる連番等で、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "あまり意味を持たない場合で、自" &
                "動連番管理で良い場合は、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "無視を選択します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.CB_frowc.UseVisualStyleBackColor = True
        '
        'CB_coli
        '
        Me.CB_coli.AutoSize = True
        Me.CB_coli.Location = New System.Drawing.Point(483, 330)
        Me.CB_coli.Name = "CB_coli"
        Me.CB_coli.Size = New System.Drawing.Size(139, 16)
        Me.CB_coli.TabIndex = 11
        Me.CB_coli.Text = "列名をインポートします。"
        Me.ToolTip1.SetToolTip(Me.CB_coli, "列名としてインポートして、現在の列名と入れ替えます。")
        Me.CB_coli.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(26, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(205, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "下にインポートファイルをドロップして下さい。"
        '
        'F_inportvb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(782, 401)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CB_coli)
        Me.Controls.Add(Me.CB_frowc)
        Me.Controls.Add(Me.CB_frow)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.L_row_count)
        Me.Controls.Add(Me.L_row_total)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.L_path)
        Me.Controls.Add(Me.T_inportd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "F_inportvb"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "インポート"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents T_inportd As System.Windows.Forms.TextBox
    Friend WithEvents L_path As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents L_row_total As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents L_row_count As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CB_frow As System.Windows.Forms.CheckBox
    Friend WithEvents CB_frowc As System.Windows.Forms.CheckBox
    Friend WithEvents CB_coli As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label4 As System.Windows.Forms.Label

End Class
