<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_search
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
        Me.B_serch = New System.Windows.Forms.Button
        Me.B_close = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'B_serch
        '
        Me.B_serch.Location = New System.Drawing.Point(96, 12)
        Me.B_serch.Name = "B_serch"
        Me.B_serch.Size = New System.Drawing.Size(78, 30)
        Me.B_serch.TabIndex = 0
        Me.B_serch.Text = "検索実行"
        Me.B_serch.UseVisualStyleBackColor = True
        '
        'B_close
        '
        Me.B_close.Location = New System.Drawing.Point(12, 12)
        Me.B_close.Name = "B_close"
        Me.B_close.Size = New System.Drawing.Size(78, 30)
        Me.B_close.TabIndex = 1
        Me.B_close.Text = "とじる"
        Me.B_close.UseVisualStyleBackColor = True
        '
        'F_search
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 357)
        Me.ControlBox = False
        Me.Controls.Add(Me.B_close)
        Me.Controls.Add(Me.B_serch)
        Me.Name = "F_search"
        Me.Text = "F_search"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents B_serch As System.Windows.Forms.Button
    Friend WithEvents B_close As System.Windows.Forms.Button
End Class
