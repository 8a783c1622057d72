<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm全患者リストビュー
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvカレンダー = New System.Windows.Forms.DataGridView()
        Me.日付 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者数 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgv患者リスト = New System.Windows.Forms.DataGridView()
        Me.薬局番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.来局予測日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者氏名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.医療機関名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.医師名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.剤形 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.最終調剤日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.日数 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.コメント = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.カラー = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WhiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn戻る = New System.Windows.Forms.Button()
        Me.vsbカレンダー = New System.Windows.Forms.VScrollBar()
        Me.txtFirstDay = New System.Windows.Forms.TextBox()
        Me.btn印刷 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.dgvカレンダー, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv患者リスト, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvカレンダー
        '
        Me.dgvカレンダー.AllowUserToAddRows = False
        Me.dgvカレンダー.AllowUserToDeleteRows = False
        Me.dgvカレンダー.ColumnHeadersHeight = 30
        Me.dgvカレンダー.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvカレンダー.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.日付, Me.患者数})
        Me.dgvカレンダー.Location = New System.Drawing.Point(12, 31)
        Me.dgvカレンダー.Name = "dgvカレンダー"
        Me.dgvカレンダー.ReadOnly = True
        Me.dgvカレンダー.RowHeadersVisible = False
        Me.dgvカレンダー.RowTemplate.Height = 21
        Me.dgvカレンダー.Size = New System.Drawing.Size(133, 641)
        Me.dgvカレンダー.TabIndex = 0
        '
        '日付
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Format = "M月d日(ddd)"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.日付.DefaultCellStyle = DataGridViewCellStyle1
        Me.日付.HeaderText = "日付"
        Me.日付.Name = "日付"
        Me.日付.ReadOnly = True
        Me.日付.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.日付.Width = 80
        '
        '患者数
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.患者数.DefaultCellStyle = DataGridViewCellStyle2
        Me.患者数.HeaderText = "患者数"
        Me.患者数.Name = "患者数"
        Me.患者数.ReadOnly = True
        Me.患者数.Width = 50
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(15, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "全患者リストビュー"
        '
        'dgv患者リスト
        '
        Me.dgv患者リスト.AllowUserToAddRows = False
        Me.dgv患者リスト.AllowUserToDeleteRows = False
        Me.dgv患者リスト.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv患者リスト.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.薬局番号, Me.来局予測日, Me.患者番号, Me.患者氏名, Me.医療機関名, Me.医師名, Me.剤形, Me.最終調剤日, Me.日数, Me.コメント, Me.カラー})
        Me.dgv患者リスト.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgv患者リスト.Location = New System.Drawing.Point(181, 31)
        Me.dgv患者リスト.Name = "dgv患者リスト"
        Me.dgv患者リスト.ReadOnly = True
        Me.dgv患者リスト.RowHeadersVisible = False
        Me.dgv患者リスト.RowTemplate.Height = 21
        Me.dgv患者リスト.Size = New System.Drawing.Size(808, 645)
        Me.dgv患者リスト.TabIndex = 8
        '
        '薬局番号
        '
        Me.薬局番号.DataPropertyName = "薬局番号"
        Me.薬局番号.HeaderText = "薬局番号"
        Me.薬局番号.Name = "薬局番号"
        Me.薬局番号.ReadOnly = True
        Me.薬局番号.Visible = False
        '
        '来局予測日
        '
        Me.来局予測日.DataPropertyName = "来局予測日"
        DataGridViewCellStyle3.Format = "M月d日(ddd)"
        Me.来局予測日.DefaultCellStyle = DataGridViewCellStyle3
        Me.来局予測日.HeaderText = "来局予測日"
        Me.来局予測日.Name = "来局予測日"
        Me.来局予測日.ReadOnly = True
        Me.来局予測日.Width = 80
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
        Me.患者氏名.Width = 80
        '
        '医療機関名
        '
        Me.医療機関名.DataPropertyName = "医療機関名"
        Me.医療機関名.HeaderText = "医療機関名"
        Me.医療機関名.Name = "医療機関名"
        Me.医療機関名.ReadOnly = True
        Me.医療機関名.Width = 240
        '
        '医師名
        '
        Me.医師名.DataPropertyName = "医師名"
        Me.医師名.HeaderText = "医師名"
        Me.医師名.Name = "医師名"
        Me.医師名.ReadOnly = True
        Me.医師名.Width = 80
        '
        '剤形
        '
        Me.剤形.DataPropertyName = "剤形コード"
        Me.剤形.HeaderText = "剤形"
        Me.剤形.Name = "剤形"
        Me.剤形.ReadOnly = True
        Me.剤形.Width = 45
        '
        '最終調剤日
        '
        Me.最終調剤日.DataPropertyName = "調剤日"
        DataGridViewCellStyle4.Format = "M月d日(ddd)"
        Me.最終調剤日.DefaultCellStyle = DataGridViewCellStyle4
        Me.最終調剤日.HeaderText = "最終調剤日"
        Me.最終調剤日.Name = "最終調剤日"
        Me.最終調剤日.ReadOnly = True
        Me.最終調剤日.Width = 80
        '
        '日数
        '
        Me.日数.DataPropertyName = "調剤数量"
        Me.日数.HeaderText = "日数"
        Me.日数.Name = "日数"
        Me.日数.ReadOnly = True
        Me.日数.Width = 40
        '
        'コメント
        '
        Me.コメント.DataPropertyName = "コメント"
        Me.コメント.HeaderText = "コメント"
        Me.コメント.Name = "コメント"
        Me.コメント.ReadOnly = True
        '
        'カラー
        '
        Me.カラー.DataPropertyName = "カラー"
        Me.カラー.HeaderText = "カラー"
        Me.カラー.Name = "カラー"
        Me.カラー.ReadOnly = True
        Me.カラー.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RedToolStripMenuItem, Me.WhiteToolStripMenuItem, Me.BlueToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(73, 70)
        '
        'RedToolStripMenuItem
        '
        Me.RedToolStripMenuItem.Name = "RedToolStripMenuItem"
        Me.RedToolStripMenuItem.Size = New System.Drawing.Size(72, 22)
        Me.RedToolStripMenuItem.Text = "red"
        '
        'WhiteToolStripMenuItem
        '
        Me.WhiteToolStripMenuItem.Name = "WhiteToolStripMenuItem"
        Me.WhiteToolStripMenuItem.Size = New System.Drawing.Size(72, 22)
        Me.WhiteToolStripMenuItem.Text = "white"
        '
        'BlueToolStripMenuItem
        '
        Me.BlueToolStripMenuItem.Name = "BlueToolStripMenuItem"
        Me.BlueToolStripMenuItem.Size = New System.Drawing.Size(72, 22)
        Me.BlueToolStripMenuItem.Text = "blue"
        '
        'btn戻る
        '
        Me.btn戻る.Location = New System.Drawing.Point(914, 2)
        Me.btn戻る.Name = "btn戻る"
        Me.btn戻る.Size = New System.Drawing.Size(75, 23)
        Me.btn戻る.TabIndex = 9
        Me.btn戻る.Text = "戻る"
        Me.btn戻る.UseVisualStyleBackColor = True
        '
        'vsbカレンダー
        '
        Me.vsbカレンダー.Location = New System.Drawing.Point(145, 30)
        Me.vsbカレンダー.Name = "vsbカレンダー"
        Me.vsbカレンダー.Size = New System.Drawing.Size(18, 642)
        Me.vsbカレンダー.TabIndex = 10
        '
        'txtFirstDay
        '
        Me.txtFirstDay.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtFirstDay.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFirstDay.Location = New System.Drawing.Point(151, 11)
        Me.txtFirstDay.Name = "txtFirstDay"
        Me.txtFirstDay.Size = New System.Drawing.Size(24, 12)
        Me.txtFirstDay.TabIndex = 11
        '
        'btn印刷
        '
        Me.btn印刷.Location = New System.Drawing.Point(812, 2)
        Me.btn印刷.Name = "btn印刷"
        Me.btn印刷.Size = New System.Drawing.Size(75, 23)
        Me.btn印刷.TabIndex = 12
        Me.btn印刷.Text = "印刷"
        Me.btn印刷.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(179, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "年"
        '
        'frm全患者リストビュー
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1002, 688)
        Me.Controls.Add(Me.vsbカレンダー)
        Me.Controls.Add(Me.btn印刷)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn戻る)
        Me.Controls.Add(Me.dgv患者リスト)
        Me.Controls.Add(Me.dgvカレンダー)
        Me.Controls.Add(Me.txtFirstDay)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frm全患者リストビュー"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "リストビュー"
        CType(Me.dgvカレンダー, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv患者リスト, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents dgvカレンダー As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgv患者リスト As System.Windows.Forms.DataGridView
    Friend WithEvents btn戻る As System.Windows.Forms.Button
    Friend WithEvents vsbカレンダー As System.Windows.Forms.VScrollBar
    Friend WithEvents txtFirstDay As System.Windows.Forms.TextBox
    Friend WithEvents 薬局番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 来局予測日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者氏名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 医療機関名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 医師名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 剤形 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 最終調剤日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 日数 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents コメント As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents カラー As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WhiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn印刷 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents 日付 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者数 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
