<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmコメント編集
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgvコメント編集 = New System.Windows.Forms.DataGridView
        Me.削除 = New System.Windows.Forms.DataGridViewButtonColumn
        Me.コメント番号 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.優先順位 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.コメント = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.略称 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.固定 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.カラーコード = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.カラーピッカー = New System.Windows.Forms.DataGridViewButtonColumn
        Me.btn追加 = New System.Windows.Forms.Button
        Me.btn戻る = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.btn再表示 = New System.Windows.Forms.Button
        Me.chk削除表示 = New System.Windows.Forms.CheckBox
        CType(Me.dgvコメント編集, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvコメント編集
        '
        Me.dgvコメント編集.AllowUserToAddRows = False
        Me.dgvコメント編集.AllowUserToDeleteRows = False
        Me.dgvコメント編集.ColumnHeadersHeight = 40
        Me.dgvコメント編集.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvコメント編集.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.削除, Me.コメント番号, Me.優先順位, Me.コメント, Me.略称, Me.固定, Me.カラーコード, Me.カラーピッカー})
        Me.dgvコメント編集.Location = New System.Drawing.Point(12, 41)
        Me.dgvコメント編集.Name = "dgvコメント編集"
        Me.dgvコメント編集.RowHeadersVisible = False
        Me.dgvコメント編集.RowTemplate.Height = 21
        Me.dgvコメント編集.Size = New System.Drawing.Size(503, 322)
        Me.dgvコメント編集.TabIndex = 0
        '
        '削除
        '
        Me.削除.DataPropertyName = "削除"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.White
        Me.削除.DefaultCellStyle = DataGridViewCellStyle5
        Me.削除.HeaderText = ""
        Me.削除.Name = "削除"
        Me.削除.Text = "削除"
        Me.削除.UseColumnTextForButtonValue = True
        Me.削除.Width = 40
        '
        'コメント番号
        '
        Me.コメント番号.DataPropertyName = "コメント番号"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle1.Format = "#"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.コメント番号.DefaultCellStyle = DataGridViewCellStyle1
        Me.コメント番号.HeaderText = "No"
        Me.コメント番号.Name = "コメント番号"
        Me.コメント番号.ReadOnly = True
        Me.コメント番号.Width = 50
        '
        '優先順位
        '
        Me.優先順位.DataPropertyName = "優先順位"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.優先順位.DefaultCellStyle = DataGridViewCellStyle2
        Me.優先順位.HeaderText = "優先順位"
        Me.優先順位.MaxInputLength = 6
        Me.優先順位.Name = "優先順位"
        Me.優先順位.ToolTipText = "患者コメントや患者背景色の優先順位"
        Me.優先順位.Width = 50
        '
        'コメント
        '
        Me.コメント.DataPropertyName = "コメント"
        Me.コメント.HeaderText = "コメント"
        Me.コメント.MaxInputLength = 20
        Me.コメント.Name = "コメント"
        Me.コメント.ToolTipText = "コメントの内容（２０文字まで）"
        Me.コメント.Width = 200
        '
        '略称
        '
        Me.略称.DataPropertyName = "略称"
        Me.略称.HeaderText = "略称"
        Me.略称.MaxInputLength = 1
        Me.略称.Name = "略称"
        Me.略称.ToolTipText = "コメントで表示される略称（１文字)"
        Me.略称.Width = 20
        '
        '固定
        '
        Me.固定.DataPropertyName = "固定コメント"
        Me.固定.HeaderText = "固定"
        Me.固定.Name = "固定"
        Me.固定.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.固定.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.固定.ToolTipText = "固定チェックがあると、患者が来局してもコメントが消えません。固定チェックがないと" & _
            "、患者が来局するごとにコメントが消えます"
        Me.固定.Width = 20
        '
        'カラーコード
        '
        Me.カラーコード.DataPropertyName = "カラーコード"
        Me.カラーコード.HeaderText = "カラーコード"
        Me.カラーコード.Name = "カラーコード"
        Me.カラーコード.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.カラーコード.ToolTipText = "患者氏名やコメントの背景の色（優先順位の高い色が表示されます）"
        Me.カラーコード.Width = 80
        '
        'カラーピッカー
        '
        Me.カラーピッカー.DataPropertyName = "カラーピッカー"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        Me.カラーピッカー.DefaultCellStyle = DataGridViewCellStyle3
        Me.カラーピッカー.HeaderText = "カラー選択"
        Me.カラーピッカー.Name = "カラーピッカー"
        Me.カラーピッカー.ReadOnly = True
        Me.カラーピッカー.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.カラーピッカー.Text = "…"
        Me.カラーピッカー.UseColumnTextForButtonValue = True
        Me.カラーピッカー.Width = 40
        '
        'btn追加
        '
        Me.btn追加.Location = New System.Drawing.Point(126, 11)
        Me.btn追加.Name = "btn追加"
        Me.btn追加.Size = New System.Drawing.Size(75, 23)
        Me.btn追加.TabIndex = 1
        Me.btn追加.Text = "追加"
        Me.btn追加.UseVisualStyleBackColor = True
        '
        'btn戻る
        '
        Me.btn戻る.Location = New System.Drawing.Point(432, 11)
        Me.btn戻る.Name = "btn戻る"
        Me.btn戻る.Size = New System.Drawing.Size(75, 23)
        Me.btn戻る.TabIndex = 2
        Me.btn戻る.Text = "戻る"
        Me.btn戻る.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "コメント編集"
        '
        'btn再表示
        '
        Me.btn再表示.Location = New System.Drawing.Point(221, 11)
        Me.btn再表示.Name = "btn再表示"
        Me.btn再表示.Size = New System.Drawing.Size(75, 23)
        Me.btn再表示.TabIndex = 4
        Me.btn再表示.Text = "再表示"
        Me.btn再表示.UseVisualStyleBackColor = True
        '
        'chk削除表示
        '
        Me.chk削除表示.AutoSize = True
        Me.chk削除表示.Location = New System.Drawing.Point(316, 15)
        Me.chk削除表示.Name = "chk削除表示"
        Me.chk削除表示.Size = New System.Drawing.Size(100, 16)
        Me.chk削除表示.TabIndex = 5
        Me.chk削除表示.Text = "削除データ表示"
        Me.chk削除表示.UseVisualStyleBackColor = True
        '
        'frmコメント編集
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(529, 375)
        Me.Controls.Add(Me.chk削除表示)
        Me.Controls.Add(Me.btn再表示)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn戻る)
        Me.Controls.Add(Me.btn追加)
        Me.Controls.Add(Me.dgvコメント編集)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmコメント編集"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmコメント編集"
        CType(Me.dgvコメント編集, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvコメント編集 As System.Windows.Forms.DataGridView
    Friend WithEvents btn追加 As System.Windows.Forms.Button
    Friend WithEvents btn戻る As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btn再表示 As System.Windows.Forms.Button
    Friend WithEvents chk削除表示 As System.Windows.Forms.CheckBox
    Friend WithEvents 削除 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents コメント番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 優先順位 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents コメント As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 略称 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 固定 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents カラーコード As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents カラーピッカー As System.Windows.Forms.DataGridViewButtonColumn
End Class
