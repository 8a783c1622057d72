<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm非営業日設定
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv非営業日 = New System.Windows.Forms.DataGridView()
        Me.削除 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.薬局番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.非営業日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.名称 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmb対象年 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt月 = New System.Windows.Forms.TextBox()
        Me.txt日 = New System.Windows.Forms.TextBox()
        Me.btn非営業日追加 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt名称 = New System.Windows.Forms.TextBox()
        Me.cmb週 = New System.Windows.Forms.ComboBox()
        Me.chk曜日 = New System.Windows.Forms.CheckBox()
        Me.chk日付 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb薬局番号 = New System.Windows.Forms.ComboBox()
        Me.btn戻る = New System.Windows.Forms.Button()
        CType(Me.dgv非営業日, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgv非営業日
        '
        Me.dgv非営業日.AllowUserToAddRows = False
        Me.dgv非営業日.AllowUserToDeleteRows = False
        Me.dgv非営業日.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv非営業日.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.削除, Me.薬局番号, Me.非営業日, Me.名称})
        Me.dgv非営業日.Location = New System.Drawing.Point(218, 36)
        Me.dgv非営業日.Name = "dgv非営業日"
        Me.dgv非営業日.ReadOnly = True
        Me.dgv非営業日.RowHeadersVisible = False
        Me.dgv非営業日.RowTemplate.Height = 21
        Me.dgv非営業日.Size = New System.Drawing.Size(243, 259)
        Me.dgv非営業日.TabIndex = 100
        '
        '削除
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        Me.削除.DefaultCellStyle = DataGridViewCellStyle1
        Me.削除.HeaderText = ""
        Me.削除.Name = "削除"
        Me.削除.ReadOnly = True
        Me.削除.Text = "削除"
        Me.削除.UseColumnTextForButtonValue = True
        Me.削除.Width = 40
        '
        '薬局番号
        '
        Me.薬局番号.DataPropertyName = "薬局番号"
        Me.薬局番号.HeaderText = "薬局番号"
        Me.薬局番号.Name = "薬局番号"
        Me.薬局番号.ReadOnly = True
        Me.薬局番号.Visible = False
        '
        '非営業日
        '
        Me.非営業日.DataPropertyName = "非営業日"
        DataGridViewCellStyle2.Format = "yyyy/MM/dd(ddd)"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.非営業日.DefaultCellStyle = DataGridViewCellStyle2
        Me.非営業日.HeaderText = "非営業日"
        Me.非営業日.Name = "非営業日"
        Me.非営業日.ReadOnly = True
        '
        '名称
        '
        Me.名称.DataPropertyName = "名称"
        Me.名称.HeaderText = "名称"
        Me.名称.Name = "名称"
        Me.名称.ReadOnly = True
        Me.名称.Width = 80
        '
        'cmb対象年
        '
        Me.cmb対象年.FormattingEnabled = True
        Me.cmb対象年.Location = New System.Drawing.Point(77, 87)
        Me.cmb対象年.Name = "cmb対象年"
        Me.cmb対象年.Size = New System.Drawing.Size(82, 20)
        Me.cmb対象年.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "対象年"
        '
        'txt月
        '
        Me.txt月.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt月.Location = New System.Drawing.Point(57, 56)
        Me.txt月.Name = "txt月"
        Me.txt月.Size = New System.Drawing.Size(29, 19)
        Me.txt月.TabIndex = 11
        '
        'txt日
        '
        Me.txt日.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt日.Location = New System.Drawing.Point(115, 56)
        Me.txt日.Name = "txt日"
        Me.txt日.Size = New System.Drawing.Size(29, 19)
        Me.txt日.TabIndex = 12
        '
        'btn非営業日追加
        '
        Me.btn非営業日追加.Location = New System.Drawing.Point(15, 249)
        Me.btn非営業日追加.Name = "btn非営業日追加"
        Me.btn非営業日追加.Size = New System.Drawing.Size(180, 32)
        Me.btn非営業日追加.TabIndex = 14
        Me.btn非営業日追加.Text = "上記の追加日を非営業日に追加"
        Me.btn非営業日追加.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(3)
        Me.Label2.Size = New System.Drawing.Size(335, 21)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "土日・祝日・年末年始などの「非営業日」を登録してください。"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(92, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "月"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(150, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "日"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txt名称)
        Me.GroupBox1.Controls.Add(Me.cmb週)
        Me.GroupBox1.Controls.Add(Me.chk曜日)
        Me.GroupBox1.Controls.Add(Me.chk日付)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt日)
        Me.GroupBox1.Controls.Add(Me.txt月)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 124)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(180, 110)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "追加日"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(43, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "名称"
        '
        'txt名称
        '
        Me.txt名称.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt名称.Location = New System.Drawing.Point(72, 81)
        Me.txt名称.MaxLength = 6
        Me.txt名称.Name = "txt名称"
        Me.txt名称.Size = New System.Drawing.Size(76, 19)
        Me.txt名称.TabIndex = 13
        '
        'cmb週
        '
        Me.cmb週.FormattingEnabled = True
        Me.cmb週.Location = New System.Drawing.Point(60, 24)
        Me.cmb週.Name = "cmb週"
        Me.cmb週.Size = New System.Drawing.Size(84, 20)
        Me.cmb週.TabIndex = 4
        '
        'chk曜日
        '
        Me.chk曜日.AutoSize = True
        Me.chk曜日.Location = New System.Drawing.Point(27, 27)
        Me.chk曜日.Name = "chk曜日"
        Me.chk曜日.Size = New System.Drawing.Size(15, 14)
        Me.chk曜日.TabIndex = 3
        Me.chk曜日.UseVisualStyleBackColor = True
        '
        'chk日付
        '
        Me.chk日付.AutoSize = True
        Me.chk日付.Location = New System.Drawing.Point(27, 59)
        Me.chk日付.Name = "chk日付"
        Me.chk日付.Size = New System.Drawing.Size(15, 14)
        Me.chk日付.TabIndex = 10
        Me.chk日付.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(18, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "薬局番号"
        '
        'cmb薬局番号
        '
        Me.cmb薬局番号.FormattingEnabled = True
        Me.cmb薬局番号.Location = New System.Drawing.Point(77, 53)
        Me.cmb薬局番号.Name = "cmb薬局番号"
        Me.cmb薬局番号.Size = New System.Drawing.Size(97, 20)
        Me.cmb薬局番号.TabIndex = 1
        '
        'btn戻る
        '
        Me.btn戻る.Location = New System.Drawing.Point(392, 4)
        Me.btn戻る.Name = "btn戻る"
        Me.btn戻る.Size = New System.Drawing.Size(75, 23)
        Me.btn戻る.TabIndex = 101
        Me.btn戻る.Text = "戻る"
        Me.btn戻る.UseVisualStyleBackColor = True
        '
        'frm非営業日設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 315)
        Me.Controls.Add(Me.btn戻る)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmb薬局番号)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn非営業日追加)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb対象年)
        Me.Controls.Add(Me.dgv非営業日)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frm非営業日設定"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "非営業日設定"
        CType(Me.dgv非営業日, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgv非営業日 As System.Windows.Forms.DataGridView
    Friend WithEvents cmb対象年 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt月 As System.Windows.Forms.TextBox
    Friend WithEvents txt日 As System.Windows.Forms.TextBox
    Friend WithEvents btn非営業日追加 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmb週 As System.Windows.Forms.ComboBox
    Friend WithEvents chk曜日 As System.Windows.Forms.CheckBox
    Friend WithEvents chk日付 As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb薬局番号 As System.Windows.Forms.ComboBox
    Friend WithEvents txt名称 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents 削除 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 薬局番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 非営業日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 名称 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn戻る As System.Windows.Forms.Button
End Class
