<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm患者登録
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt検索 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn検索 = New System.Windows.Forms.Button()
        Me.dgv検索患者 = New System.Windows.Forms.DataGridView()
        Me.薬局番号2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者番号2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者氏名2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.生年月日2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv登録患者 = New System.Windows.Forms.DataGridView()
        Me.削除 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.薬局番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者氏名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.登録日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.登録者 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn登録 = New System.Windows.Forms.Button()
        Me.btn戻る = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl登録患者数 = New System.Windows.Forms.Label()
        Me.cmb登録者 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.dgv検索患者, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv登録患者, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "患者登録"
        '
        'txt検索
        '
        Me.txt検索.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txt検索.Location = New System.Drawing.Point(27, 75)
        Me.txt検索.Name = "txt検索"
        Me.txt検索.Size = New System.Drawing.Size(100, 19)
        Me.txt検索.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "検索BOX"
        '
        'btn検索
        '
        Me.btn検索.Location = New System.Drawing.Point(127, 76)
        Me.btn検索.Name = "btn検索"
        Me.btn検索.Size = New System.Drawing.Size(42, 20)
        Me.btn検索.TabIndex = 3
        Me.btn検索.Text = "検索"
        Me.btn検索.UseVisualStyleBackColor = True
        '
        'dgv検索患者
        '
        Me.dgv検索患者.AllowUserToAddRows = False
        Me.dgv検索患者.AllowUserToDeleteRows = False
        Me.dgv検索患者.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv検索患者.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.薬局番号2, Me.患者番号2, Me.患者氏名2, Me.生年月日2})
        Me.dgv検索患者.Location = New System.Drawing.Point(27, 114)
        Me.dgv検索患者.Name = "dgv検索患者"
        Me.dgv検索患者.ReadOnly = True
        Me.dgv検索患者.RowHeadersVisible = False
        Me.dgv検索患者.RowTemplate.Height = 21
        Me.dgv検索患者.Size = New System.Drawing.Size(233, 490)
        Me.dgv検索患者.TabIndex = 4
        '
        '薬局番号2
        '
        Me.薬局番号2.DataPropertyName = "薬局番号"
        Me.薬局番号2.HeaderText = "薬局番号"
        Me.薬局番号2.Name = "薬局番号2"
        Me.薬局番号2.ReadOnly = True
        Me.薬局番号2.Visible = False
        '
        '患者番号2
        '
        Me.患者番号2.DataPropertyName = "患者番号"
        Me.患者番号2.HeaderText = "患者番号"
        Me.患者番号2.Name = "患者番号2"
        Me.患者番号2.ReadOnly = True
        Me.患者番号2.Width = 60
        '
        '患者氏名2
        '
        Me.患者氏名2.DataPropertyName = "患者氏名"
        Me.患者氏名2.HeaderText = "患者氏名"
        Me.患者氏名2.Name = "患者氏名2"
        Me.患者氏名2.ReadOnly = True
        '
        '生年月日2
        '
        Me.生年月日2.DataPropertyName = "生年月日"
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.生年月日2.DefaultCellStyle = DataGridViewCellStyle1
        Me.生年月日2.HeaderText = "生年月日"
        Me.生年月日2.Name = "生年月日2"
        Me.生年月日2.ReadOnly = True
        Me.生年月日2.Width = 70
        '
        'dgv登録患者
        '
        Me.dgv登録患者.AllowUserToAddRows = False
        Me.dgv登録患者.AllowUserToDeleteRows = False
        Me.dgv登録患者.ColumnHeadersHeight = 20
        Me.dgv登録患者.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv登録患者.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.削除, Me.薬局番号, Me.患者番号, Me.患者氏名, Me.登録日, Me.登録者})
        Me.dgv登録患者.Location = New System.Drawing.Point(318, 60)
        Me.dgv登録患者.MultiSelect = False
        Me.dgv登録患者.Name = "dgv登録患者"
        Me.dgv登録患者.ReadOnly = True
        Me.dgv登録患者.RowHeadersVisible = False
        Me.dgv登録患者.RowTemplate.Height = 21
        Me.dgv登録患者.Size = New System.Drawing.Size(348, 544)
        Me.dgv登録患者.TabIndex = 5
        '
        '削除
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Gray
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        Me.削除.DefaultCellStyle = DataGridViewCellStyle2
        Me.削除.HeaderText = ""
        Me.削除.Name = "削除"
        Me.削除.ReadOnly = True
        Me.削除.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.削除.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.削除.Text = "削除"
        Me.削除.UseColumnTextForButtonValue = True
        Me.削除.Width = 35
        '
        '薬局番号
        '
        Me.薬局番号.DataPropertyName = "薬局番号"
        Me.薬局番号.HeaderText = "薬局番号"
        Me.薬局番号.Name = "薬局番号"
        Me.薬局番号.ReadOnly = True
        Me.薬局番号.Visible = False
        '
        '患者番号
        '
        Me.患者番号.DataPropertyName = "患者番号"
        Me.患者番号.HeaderText = "患者番号"
        Me.患者番号.Name = "患者番号"
        Me.患者番号.ReadOnly = True
        Me.患者番号.Width = 60
        '
        '患者氏名
        '
        Me.患者氏名.DataPropertyName = "患者氏名"
        Me.患者氏名.HeaderText = "患者氏名"
        Me.患者氏名.Name = "患者氏名"
        Me.患者氏名.ReadOnly = True
        '
        '登録日
        '
        Me.登録日.DataPropertyName = "登録日"
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.登録日.DefaultCellStyle = DataGridViewCellStyle3
        Me.登録日.HeaderText = "登録日"
        Me.登録日.Name = "登録日"
        Me.登録日.ReadOnly = True
        Me.登録日.Width = 75
        '
        '登録者
        '
        Me.登録者.DataPropertyName = "登録者"
        Me.登録者.HeaderText = "登録者"
        Me.登録者.Name = "登録者"
        Me.登録者.ReadOnly = True
        Me.登録者.Width = 75
        '
        'btn登録
        '
        Me.btn登録.Location = New System.Drawing.Point(270, 115)
        Me.btn登録.Name = "btn登録"
        Me.btn登録.Size = New System.Drawing.Size(37, 55)
        Me.btn登録.TabIndex = 6
        Me.btn登録.Text = "登録　　　 ⇒"
        Me.btn登録.UseVisualStyleBackColor = True
        '
        'btn戻る
        '
        Me.btn戻る.Location = New System.Drawing.Point(612, 13)
        Me.btn戻る.Name = "btn戻る"
        Me.btn戻る.Size = New System.Drawing.Size(49, 23)
        Me.btn戻る.TabIndex = 7
        Me.btn戻る.Text = "戻る"
        Me.btn戻る.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(355, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "登録患者"
        '
        'lbl登録患者数
        '
        Me.lbl登録患者数.AutoSize = True
        Me.lbl登録患者数.Location = New System.Drawing.Point(418, 39)
        Me.lbl登録患者数.Name = "lbl登録患者数"
        Me.lbl登録患者数.Size = New System.Drawing.Size(65, 12)
        Me.lbl登録患者数.TabIndex = 9
        Me.lbl登録患者数.Text = "登録患者数"
        '
        'cmb登録者
        '
        Me.cmb登録者.FormattingEnabled = True
        Me.cmb登録者.Location = New System.Drawing.Point(211, 74)
        Me.cmb登録者.Name = "cmb登録者"
        Me.cmb登録者.Size = New System.Drawing.Size(84, 20)
        Me.cmb登録者.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(219, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "登録者"
        '
        'frm患者登録
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 623)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb登録者)
        Me.Controls.Add(Me.lbl登録患者数)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btn戻る)
        Me.Controls.Add(Me.btn登録)
        Me.Controls.Add(Me.dgv登録患者)
        Me.Controls.Add(Me.dgv検索患者)
        Me.Controls.Add(Me.btn検索)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt検索)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frm患者登録"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "患者登録"
        CType(Me.dgv検索患者, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv登録患者, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt検索 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn検索 As System.Windows.Forms.Button
    Friend WithEvents dgv検索患者 As System.Windows.Forms.DataGridView
    Friend WithEvents dgv登録患者 As System.Windows.Forms.DataGridView
    Friend WithEvents btn登録 As System.Windows.Forms.Button
    Friend WithEvents btn戻る As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbl登録患者数 As System.Windows.Forms.Label
    Friend WithEvents cmb登録者 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents 薬局番号2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者番号2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者氏名2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 生年月日2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 削除 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 薬局番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者氏名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 登録日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 登録者 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
