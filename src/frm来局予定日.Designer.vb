<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm来局予定日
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.mcカレンダー = New System.Windows.Forms.MonthCalendar()
        Me.btn閉じる = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt選択日 = New System.Windows.Forms.TextBox()
        Me.dgv来局患者リスト = New System.Windows.Forms.DataGridView()
        Me.薬局番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.患者氏名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.医療機関名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.医師名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.剤形コード = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.調剤日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.調剤数量 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txt国保最終日 = New System.Windows.Forms.TextBox()
        Me.txt社保最終日 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.dgv来局患者リスト, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mcカレンダー
        '
        Me.mcカレンダー.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.mcカレンダー.CalendarDimensions = New System.Drawing.Size(3, 1)
        Me.mcカレンダー.Location = New System.Drawing.Point(18, 46)
        Me.mcカレンダー.Name = "mcカレンダー"
        Me.mcカレンダー.TabIndex = 1
        '
        'btn閉じる
        '
        Me.btn閉じる.Location = New System.Drawing.Point(556, 12)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(75, 23)
        Me.btn閉じる.TabIndex = 2
        Me.btn閉じる.Text = "戻る"
        Me.btn閉じる.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(36, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "来局予定日"
        '
        'txt選択日
        '
        Me.txt選択日.Location = New System.Drawing.Point(427, 172)
        Me.txt選択日.Name = "txt選択日"
        Me.txt選択日.Size = New System.Drawing.Size(87, 19)
        Me.txt選択日.TabIndex = 4
        Me.txt選択日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgv来局患者リスト
        '
        Me.dgv来局患者リスト.AllowUserToAddRows = False
        Me.dgv来局患者リスト.AllowUserToDeleteRows = False
        Me.dgv来局患者リスト.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv来局患者リスト.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.薬局番号, Me.患者番号, Me.患者氏名, Me.医療機関名, Me.医師名, Me.剤形コード, Me.調剤日, Me.調剤数量})
        Me.dgv来局患者リスト.Location = New System.Drawing.Point(18, 203)
        Me.dgv来局患者リスト.Name = "dgv来局患者リスト"
        Me.dgv来局患者リスト.ReadOnly = True
        Me.dgv来局患者リスト.RowHeadersVisible = False
        Me.dgv来局患者リスト.RowHeadersWidth = 30
        Me.dgv来局患者リスト.RowTemplate.Height = 21
        Me.dgv来局患者リスト.Size = New System.Drawing.Size(613, 247)
        Me.dgv来局患者リスト.TabIndex = 5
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
        Me.患者氏名.Width = 90
        '
        '医療機関名
        '
        Me.医療機関名.DataPropertyName = "医療機関名"
        Me.医療機関名.HeaderText = "医療機関名"
        Me.医療機関名.Name = "医療機関名"
        Me.医療機関名.ReadOnly = True
        Me.医療機関名.Width = 210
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
        Me.剤形コード.Width = 50
        '
        '調剤日
        '
        Me.調剤日.DataPropertyName = "調剤日"
        DataGridViewCellStyle1.Format = "MM月dd日(ddd)"
        Me.調剤日.DefaultCellStyle = DataGridViewCellStyle1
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
        'txt国保最終日
        '
        Me.txt国保最終日.Location = New System.Drawing.Point(517, 51)
        Me.txt国保最終日.Name = "txt国保最終日"
        Me.txt国保最終日.ReadOnly = True
        Me.txt国保最終日.Size = New System.Drawing.Size(81, 19)
        Me.txt国保最終日.TabIndex = 7
        Me.txt国保最終日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt社保最終日
        '
        Me.txt社保最終日.Location = New System.Drawing.Point(517, 83)
        Me.txt社保最終日.Name = "txt社保最終日"
        Me.txt社保最終日.ReadOnly = True
        Me.txt社保最終日.Size = New System.Drawing.Size(81, 19)
        Me.txt社保最終日.TabIndex = 8
        Me.txt社保最終日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(425, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "国保最終調剤日"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(425, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "社保最終調剤日"
        '
        'frm来局予定日
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(643, 462)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt社保最終日)
        Me.Controls.Add(Me.txt国保最終日)
        Me.Controls.Add(Me.dgv来局患者リスト)
        Me.Controls.Add(Me.txt選択日)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn閉じる)
        Me.Controls.Add(Me.mcカレンダー)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frm来局予定日"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frm来局予定日"
        CType(Me.dgv来局患者リスト, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mcカレンダー As System.Windows.Forms.MonthCalendar
    Friend WithEvents btn閉じる As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt選択日 As System.Windows.Forms.TextBox
    Friend WithEvents dgv来局患者リスト As System.Windows.Forms.DataGridView
    Friend WithEvents txt国保最終日 As System.Windows.Forms.TextBox
    Friend WithEvents txt社保最終日 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents 薬局番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 患者氏名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 医療機関名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 医師名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 剤形コード As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 調剤日 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 調剤数量 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
