<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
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
        Me.btnレセデータ取り込み = New System.Windows.Forms.Button()
        Me.dgvレセデータ = New System.Windows.Forms.DataGridView()
        Me.削除 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.調剤年月 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.薬局番号 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.支払機関名 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.調剤年月コード = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.支払機関コード = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn患者登録 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn来局予定一覧 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt社保最終日 = New System.Windows.Forms.TextBox()
        Me.txt国保最終日 = New System.Windows.Forms.TextBox()
        Me.btn来局カレンダー = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.設定sToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.データベース設定dToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.非営業日ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.コメント編集cToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプhToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.バージョン情報vToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.認証コード設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了qToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnリストビュー = New System.Windows.Forms.Button()
        Me.btn全患者リストビュー = New System.Windows.Forms.Button()
        Me.pgb全患者リストビュー = New System.Windows.Forms.ProgressBar()
        CType(Me.dgvレセデータ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnレセデータ取り込み
        '
        Me.btnレセデータ取り込み.Location = New System.Drawing.Point(25, 114)
        Me.btnレセデータ取り込み.Name = "btnレセデータ取り込み"
        Me.btnレセデータ取り込み.Size = New System.Drawing.Size(186, 23)
        Me.btnレセデータ取り込み.TabIndex = 2
        Me.btnレセデータ取り込み.Text = "レセオンラインデータ取り込み"
        Me.btnレセデータ取り込み.UseVisualStyleBackColor = True
        '
        'dgvレセデータ
        '
        Me.dgvレセデータ.AllowUserToAddRows = False
        Me.dgvレセデータ.AllowUserToDeleteRows = False
        Me.dgvレセデータ.ColumnHeadersHeight = 29
        Me.dgvレセデータ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvレセデータ.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.削除, Me.調剤年月, Me.薬局番号, Me.支払機関名, Me.調剤年月コード, Me.支払機関コード})
        Me.dgvレセデータ.Location = New System.Drawing.Point(243, 62)
        Me.dgvレセデータ.Name = "dgvレセデータ"
        Me.dgvレセデータ.ReadOnly = True
        Me.dgvレセデータ.RowHeadersVisible = False
        Me.dgvレセデータ.RowTemplate.Height = 21
        Me.dgvレセデータ.Size = New System.Drawing.Size(243, 249)
        Me.dgvレセデータ.TabIndex = 33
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
        '調剤年月
        '
        Me.調剤年月.DataPropertyName = "調剤年月"
        Me.調剤年月.HeaderText = "請求年月"
        Me.調剤年月.Name = "調剤年月"
        Me.調剤年月.ReadOnly = True
        Me.調剤年月.Width = 40
        '
        '薬局番号
        '
        Me.薬局番号.DataPropertyName = "薬局番号"
        Me.薬局番号.HeaderText = "薬局番号"
        Me.薬局番号.Name = "薬局番号"
        Me.薬局番号.ReadOnly = True
        Me.薬局番号.Visible = False
        '
        '支払機関名
        '
        Me.支払機関名.DataPropertyName = "支払機関名"
        Me.支払機関名.HeaderText = "支払機関名"
        Me.支払機関名.Name = "支払機関名"
        Me.支払機関名.ReadOnly = True
        Me.支払機関名.Width = 160
        '
        '調剤年月コード
        '
        Me.調剤年月コード.DataPropertyName = "調剤年月コード"
        Me.調剤年月コード.HeaderText = "調剤年月コード"
        Me.調剤年月コード.Name = "調剤年月コード"
        Me.調剤年月コード.ReadOnly = True
        Me.調剤年月コード.Visible = False
        '
        '支払機関コード
        '
        Me.支払機関コード.DataPropertyName = "支払機関コード"
        Me.支払機関コード.HeaderText = "支払機関コード"
        Me.支払機関コード.Name = "支払機関コード"
        Me.支払機関コード.ReadOnly = True
        Me.支払機関コード.Visible = False
        Me.支払機関コード.Width = 160
        '
        'btn患者登録
        '
        Me.btn患者登録.Location = New System.Drawing.Point(25, 148)
        Me.btn患者登録.Name = "btn患者登録"
        Me.btn患者登録.Size = New System.Drawing.Size(186, 23)
        Me.btn患者登録.TabIndex = 34
        Me.btn患者登録.Text = "患者登録"
        Me.btn患者登録.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(314, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 12)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "保持レセプトデータ"
        '
        'btn来局予定一覧
        '
        Me.btn来局予定一覧.Location = New System.Drawing.Point(25, 182)
        Me.btn来局予定一覧.Name = "btn来局予定一覧"
        Me.btn来局予定一覧.Size = New System.Drawing.Size(186, 23)
        Me.btn来局予定一覧.TabIndex = 37
        Me.btn来局予定一覧.Text = "来局予定患者一覧"
        Me.btn来局予定一覧.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 12)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "社保最終調剤日"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(29, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 12)
        Me.Label4.TabIndex = 40
        Me.Label4.Text = "国保最終調剤日"
        '
        'txt社保最終日
        '
        Me.txt社保最終日.Location = New System.Drawing.Point(121, 72)
        Me.txt社保最終日.Name = "txt社保最終日"
        Me.txt社保最終日.ReadOnly = True
        Me.txt社保最終日.Size = New System.Drawing.Size(81, 19)
        Me.txt社保最終日.TabIndex = 39
        Me.txt社保最終日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt国保最終日
        '
        Me.txt国保最終日.Location = New System.Drawing.Point(121, 47)
        Me.txt国保最終日.Name = "txt国保最終日"
        Me.txt国保最終日.ReadOnly = True
        Me.txt国保最終日.Size = New System.Drawing.Size(81, 19)
        Me.txt国保最終日.TabIndex = 38
        Me.txt国保最終日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn来局カレンダー
        '
        Me.btn来局カレンダー.Location = New System.Drawing.Point(25, 216)
        Me.btn来局カレンダー.Name = "btn来局カレンダー"
        Me.btn来局カレンダー.Size = New System.Drawing.Size(186, 23)
        Me.btn来局カレンダー.TabIndex = 43
        Me.btn来局カレンダー.Text = "カレンダービュー"
        Me.btn来局カレンダー.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.設定sToolStripMenuItem, Me.ヘルプhToolStripMenuItem, Me.ToolStripMenuItem1, Me.終了ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(509, 21)
        Me.MenuStrip1.Stretch = False
        Me.MenuStrip1.TabIndex = 44
        Me.MenuStrip1.TabStop = True
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '設定sToolStripMenuItem
        '
        Me.設定sToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.データベース設定dToolStripMenuItem, Me.非営業日ToolStripMenuItem, Me.コメント編集cToolStripMenuItem})
        Me.設定sToolStripMenuItem.Name = "設定sToolStripMenuItem"
        Me.設定sToolStripMenuItem.Size = New System.Drawing.Size(55, 17)
        Me.設定sToolStripMenuItem.Text = "設定(&s)"
        '
        'データベース設定dToolStripMenuItem
        '
        Me.データベース設定dToolStripMenuItem.Name = "データベース設定dToolStripMenuItem"
        Me.データベース設定dToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.データベース設定dToolStripMenuItem.Text = "データベース設定...(&d)"
        '
        '非営業日ToolStripMenuItem
        '
        Me.非営業日ToolStripMenuItem.Name = "非営業日ToolStripMenuItem"
        Me.非営業日ToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.非営業日ToolStripMenuItem.Text = "非営業日設定...(&s)"
        '
        'コメント編集cToolStripMenuItem
        '
        Me.コメント編集cToolStripMenuItem.Name = "コメント編集cToolStripMenuItem"
        Me.コメント編集cToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.コメント編集cToolStripMenuItem.Text = "コメント編集...(&c)"
        '
        'ヘルプhToolStripMenuItem
        '
        Me.ヘルプhToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バージョン情報vToolStripMenuItem, Me.認証コード設定ToolStripMenuItem})
        Me.ヘルプhToolStripMenuItem.Name = "ヘルプhToolStripMenuItem"
        Me.ヘルプhToolStripMenuItem.Size = New System.Drawing.Size(100, 17)
        Me.ヘルプhToolStripMenuItem.Text = "バージョン情報(&v)"
        '
        'バージョン情報vToolStripMenuItem
        '
        Me.バージョン情報vToolStripMenuItem.Name = "バージョン情報vToolStripMenuItem"
        Me.バージョン情報vToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.バージョン情報vToolStripMenuItem.Text = "バージョン情報(&v)"
        '
        '認証コード設定ToolStripMenuItem
        '
        Me.認証コード設定ToolStripMenuItem.Name = "認証コード設定ToolStripMenuItem"
        Me.認証コード設定ToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.認証コード設定ToolStripMenuItem.Text = "認証コード設定..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Enabled = False
        Me.ToolStripMenuItem1.ForeColor = System.Drawing.Color.Transparent
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(273, 17)
        Me.ToolStripMenuItem1.Text = "　　　　　　　　" & "　　　　　　　　" & "　　　　　　　　" & "　　　　　　　　"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.終了ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.終了qToolStripMenuItem})
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(55, 17)
        Me.終了ToolStripMenuItem.Text = "終了(&q)"
        '
        '終了qToolStripMenuItem
        '
        Me.終了qToolStripMenuItem.Name = "終了qToolStripMenuItem"
        Me.終了qToolStripMenuItem.Size = New System.Drawing.Size(108, 22)
        Me.終了qToolStripMenuItem.Text = "終了(&q)"
        '
        'btnリストビュー
        '
        Me.btnリストビュー.Location = New System.Drawing.Point(25, 250)
        Me.btnリストビュー.Name = "btnリストビュー"
        Me.btnリストビュー.Size = New System.Drawing.Size(186, 23)
        Me.btnリストビュー.TabIndex = 45
        Me.btnリストビュー.Text = "リストビュー"
        Me.btnリストビュー.UseVisualStyleBackColor = True
        '
        'btn全患者リストビュー
        '
        Me.btn全患者リストビュー.Location = New System.Drawing.Point(25, 284)
        Me.btn全患者リストビュー.Name = "btn全患者リストビュー"
        Me.btn全患者リストビュー.Size = New System.Drawing.Size(186, 23)
        Me.btn全患者リストビュー.TabIndex = 46
        Me.btn全患者リストビュー.Text = "全患者リストビュー"
        Me.btn全患者リストビュー.UseVisualStyleBackColor = True
        '
        'pgb全患者リストビュー
        '
        Me.pgb全患者リストビュー.ForeColor = System.Drawing.Color.Lime
        Me.pgb全患者リストビュー.Location = New System.Drawing.Point(25, 307)
        Me.pgb全患者リストビュー.Name = "pgb全患者リストビュー"
        Me.pgb全患者リストビュー.Size = New System.Drawing.Size(185, 10)
        Me.pgb全患者リストビュー.TabIndex = 47
        Me.pgb全患者リストビュー.Visible = False
        '
        'frmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 335)
        Me.Controls.Add(Me.pgb全患者リストビュー)
        Me.Controls.Add(Me.btn全患者リストビュー)
        Me.Controls.Add(Me.btnリストビュー)
        Me.Controls.Add(Me.btn来局カレンダー)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt社保最終日)
        Me.Controls.Add(Me.txt国保最終日)
        Me.Controls.Add(Me.btn来局予定一覧)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn患者登録)
        Me.Controls.Add(Me.dgvレセデータ)
        Me.Controls.Add(Me.btnレセデータ取り込み)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "患者来局予測"
        CType(Me.dgvレセデータ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnレセデータ取り込み As System.Windows.Forms.Button
    Friend WithEvents dgvレセデータ As System.Windows.Forms.DataGridView
    Friend WithEvents btn患者登録 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn来局予定一覧 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt社保最終日 As System.Windows.Forms.TextBox
    Friend WithEvents txt国保最終日 As System.Windows.Forms.TextBox
    Friend WithEvents 削除 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents 調剤年月 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 薬局番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 支払機関名 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 調剤年月コード As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 支払機関コード As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn来局カレンダー As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 設定sToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 非営業日ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データベース設定dToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプhToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報vToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了qToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents コメント編集cToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnリストビュー As System.Windows.Forms.Button
    Friend WithEvents btn全患者リストビュー As System.Windows.Forms.Button
    Friend WithEvents pgb全患者リストビュー As System.Windows.Forms.ProgressBar
    Friend WithEvents 認証コード設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
