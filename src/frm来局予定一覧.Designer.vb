<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm来局予定一覧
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv来局予定者一覧 = New System.Windows.Forms.DataGridView()
        Me.来局予測日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.薬局番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者氏名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.医療機関名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.医師名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.剤形コード = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.調剤日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.調剤数量 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.コメント = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.カラー = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn閉じる = New System.Windows.Forms.Button()
        Me.btn印刷 = New System.Windows.Forms.Button()
        Me.btnデータ更新 = New System.Windows.Forms.Button()
        Me.dtp終了日 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtp開始日 = New System.Windows.Forms.DateTimePicker()
        Me.chk日付制限 = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        CType(Me.dgv来局予定者一覧, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv来局予定者一覧
        '
        Me.dgv来局予定者一覧.AllowUserToAddRows = False
        Me.dgv来局予定者一覧.AllowUserToDeleteRows = False
        Me.dgv来局予定者一覧.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.来局予測日, Me.薬局番号, Me.患者番号, Me.患者氏名, Me.医療機関名, Me.医師名, Me.剤形コード, Me.調剤日, Me.調剤数量, Me.コメント, Me.カラー})
        Me.dgv来局予定者一覧.Location = New System.Drawing.Point(15, 37)
        Me.dgv来局予定者一覧.Name = "dgv来局予定者一覧"
        Me.dgv来局予定者一覧.ReadOnly = True
        Me.dgv来局予定者一覧.RowHeadersVisible = False
        Me.dgv来局予定者一覧.RowTemplate.Height = 21
        Me.dgv来局予定者一覧.Size = New System.Drawing.Size(808, 674)
        Me.dgv来局予定者一覧.TabIndex = 0
        '
        '来局予測日
        '
        Me.来局予測日.DataPropertyName = "来局予測日"
        DataGridViewCellStyle1.Format = "MM月dd日(ddd)"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.来局予測日.DefaultCellStyle = DataGridViewCellStyle1
        Me.来局予測日.HeaderText = "来局予測日"
        Me.来局予測日.Name = "来局予測日"
        Me.来局予測日.ReadOnly = True
        Me.来局予測日.Width = 80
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
        '剤形コード
        '
        Me.剤形コード.DataPropertyName = "剤形コード"
        Me.剤形コード.HeaderText = "剤形"
        Me.剤形コード.Name = "剤形コード"
        Me.剤形コード.ReadOnly = True
        Me.剤形コード.Width = 45
        '
        '調剤日
        '
        Me.調剤日.DataPropertyName = "調剤日"
        DataGridViewCellStyle2.Format = "MM月dd日(ddd)"
        Me.調剤日.DefaultCellStyle = DataGridViewCellStyle2
        Me.調剤日.HeaderText = "最終調剤日"
        Me.調剤日.Name = "調剤日"
        Me.調剤日.ReadOnly = True
        Me.調剤日.Width = 80
        '
        '調剤数量
        '
        Me.調剤数量.DataPropertyName = "調剤数量"
        Me.調剤数量.HeaderText = "日数"
        Me.調剤数量.Name = "調剤数量"
        Me.調剤数量.ReadOnly = True
        Me.調剤数量.Width = 40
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "来局予定者一覧"
        '
        'btn閉じる
        '
        Me.btn閉じる.Location = New System.Drawing.Point(748, 7)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(75, 23)
        Me.btn閉じる.TabIndex = 6
        Me.btn閉じる.Text = "戻る"
        Me.btn閉じる.UseVisualStyleBackColor = True
        '
        'btn印刷
        '
        Me.btn印刷.Location = New System.Drawing.Point(620, 7)
        Me.btn印刷.Name = "btn印刷"
        Me.btn印刷.Size = New System.Drawing.Size(75, 23)
        Me.btn印刷.TabIndex = 7
        Me.btn印刷.Text = "印刷"
        Me.btn印刷.UseVisualStyleBackColor = True
        '
        'btnデータ更新
        '
        Me.btnデータ更新.Location = New System.Drawing.Point(544, 7)
        Me.btnデータ更新.Name = "btnデータ更新"
        Me.btnデータ更新.Size = New System.Drawing.Size(75, 23)
        Me.btnデータ更新.TabIndex = 13
        Me.btnデータ更新.Text = "データ更新"
        Me.btnデータ更新.UseVisualStyleBackColor = True
        '
        'dtp終了日
        '
        Me.dtp終了日.Enabled = False
        Me.dtp終了日.Location = New System.Drawing.Point(416, 8)
        Me.dtp終了日.Name = "dtp終了日"
        Me.dtp終了日.Size = New System.Drawing.Size(112, 19)
        Me.dtp終了日.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(394, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "～"
        '
        'dtp開始日
        '
        Me.dtp開始日.Enabled = False
        Me.dtp開始日.Location = New System.Drawing.Point(279, 8)
        Me.dtp開始日.Name = "dtp開始日"
        Me.dtp開始日.Size = New System.Drawing.Size(109, 19)
        Me.dtp開始日.TabIndex = 10
        '
        'chk日付制限
        '
        Me.chk日付制限.AutoSize = True
        Me.chk日付制限.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk日付制限.Location = New System.Drawing.Point(159, 9)
        Me.chk日付制限.Name = "chk日付制限"
        Me.chk日付制限.Size = New System.Drawing.Size(114, 16)
        Me.chk日付制限.TabIndex = 9
        Me.chk日付制限.Text = "来局予測日を絞る"
        Me.chk日付制限.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'frm来局予定一覧
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(835, 723)
        Me.Controls.Add(Me.btnデータ更新)
        Me.Controls.Add(Me.dtp終了日)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dtp開始日)
        Me.Controls.Add(Me.chk日付制限)
        Me.Controls.Add(Me.btn印刷)
        Me.Controls.Add(Me.btn閉じる)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgv来局予定者一覧)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frm来局予定一覧"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm来局予定一覧"
        CType(Me.dgv来局予定者一覧, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgv来局予定者一覧 As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn閉じる As System.Windows.Forms.Button
    Friend WithEvents btn印刷 As System.Windows.Forms.Button
    Friend WithEvents 来局予測日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 薬局番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者氏名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 医療機関名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 医師名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 剤形コード As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 調剤日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 調剤数量 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents コメント As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents カラー As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnデータ更新 As System.Windows.Forms.Button
    Friend WithEvents dtp終了日 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtp開始日 As System.Windows.Forms.DateTimePicker
    Friend WithEvents chk日付制限 As System.Windows.Forms.CheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
End Class
