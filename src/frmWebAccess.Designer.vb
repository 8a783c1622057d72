<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebAccess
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt調剤マスター = New System.Windows.Forms.TextBox()
        Me.txt器材マスター = New System.Windows.Forms.TextBox()
        Me.txt薬品マスター = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn読み込み = New System.Windows.Forms.Button()
        Me.btnファイル検索 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btn移動 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.btn再表示 = New System.Windows.Forms.Button()
        Me.btn閉じる = New System.Windows.Forms.Button()
        Me.btn進む = New System.Windows.Forms.Button()
        Me.btn戻る = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txt調剤マスター)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txt器材マスター)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txt薬品マスター)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn読み込み)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnファイル検索)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn移動)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtURL)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn再表示)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn閉じる)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn進む)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn戻る)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.WebBrowser1)
        Me.SplitContainer1.Size = New System.Drawing.Size(899, 741)
        Me.SplitContainer1.SplitterDistance = 111
        Me.SplitContainer1.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(101, 38)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(676, 12)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "医薬品マスター,特定器材マスター,調剤行為マスターをダウンロードして、解凍後に「レセ基本マスター読み込み」を実行してください。"
        '
        'txt調剤マスター
        '
        Me.txt調剤マスター.Location = New System.Drawing.Point(811, 80)
        Me.txt調剤マスター.Name = "txt調剤マスター"
        Me.txt調剤マスター.ReadOnly = True
        Me.txt調剤マスター.Size = New System.Drawing.Size(71, 19)
        Me.txt調剤マスター.TabIndex = 15
        '
        'txt器材マスター
        '
        Me.txt器材マスター.Location = New System.Drawing.Point(718, 80)
        Me.txt器材マスター.Name = "txt器材マスター"
        Me.txt器材マスター.ReadOnly = True
        Me.txt器材マスター.Size = New System.Drawing.Size(71, 19)
        Me.txt器材マスター.TabIndex = 14
        '
        'txt薬品マスター
        '
        Me.txt薬品マスター.Location = New System.Drawing.Point(627, 80)
        Me.txt薬品マスター.Name = "txt薬品マスター"
        Me.txt薬品マスター.ReadOnly = True
        Me.txt薬品マスター.Size = New System.Drawing.Size(71, 19)
        Me.txt薬品マスター.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(809, 65)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 12)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "調剤(m)マスター"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(716, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "器材(t)マスター"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(624, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "薬品(y)マスター"
        '
        'btn読み込み
        '
        Me.btn読み込み.Location = New System.Drawing.Point(534, 66)
        Me.btn読み込み.Name = "btn読み込み"
        Me.btn読み込み.Size = New System.Drawing.Size(75, 23)
        Me.btn読み込み.TabIndex = 9
        Me.btn読み込み.Text = "読み込み"
        Me.btn読み込み.UseVisualStyleBackColor = True
        '
        'btnファイル検索
        '
        Me.btnファイル検索.Location = New System.Drawing.Point(501, 68)
        Me.btnファイル検索.Name = "btnファイル検索"
        Me.btnファイル検索.Size = New System.Drawing.Size(27, 19)
        Me.btnファイル検索.TabIndex = 8
        Me.btnファイル検索.Text = "…"
        Me.btnファイル検索.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(140, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "レセ基本マスターの読み込み"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(160, 68)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(338, 19)
        Me.TextBox1.TabIndex = 6
        '
        'btn移動
        '
        Me.btn移動.Location = New System.Drawing.Point(633, 2)
        Me.btn移動.Name = "btn移動"
        Me.btn移動.Size = New System.Drawing.Size(48, 23)
        Me.btn移動.TabIndex = 3
        Me.btn移動.Text = "移動"
        Me.btn移動.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(127, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 12)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "URL"
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(161, 3)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(466, 19)
        Me.txtURL.TabIndex = 4
        '
        'btn再表示
        '
        Me.btn再表示.Location = New System.Drawing.Point(163, 2)
        Me.btn再表示.Name = "btn再表示"
        Me.btn再表示.Size = New System.Drawing.Size(75, 23)
        Me.btn再表示.TabIndex = 3
        Me.btn再表示.Text = "再表示"
        Me.btn再表示.UseVisualStyleBackColor = True
        Me.btn再表示.Visible = False
        '
        'btn閉じる
        '
        Me.btn閉じる.Location = New System.Drawing.Point(816, 3)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(75, 23)
        Me.btn閉じる.TabIndex = 2
        Me.btn閉じる.Text = "閉じる"
        Me.btn閉じる.UseVisualStyleBackColor = True
        '
        'btn進む
        '
        Me.btn進む.Location = New System.Drawing.Point(82, 2)
        Me.btn進む.Name = "btn進む"
        Me.btn進む.Size = New System.Drawing.Size(75, 23)
        Me.btn進む.TabIndex = 1
        Me.btn進む.Text = "進む"
        Me.btn進む.UseVisualStyleBackColor = True
        Me.btn進む.Visible = False
        '
        'btn戻る
        '
        Me.btn戻る.Location = New System.Drawing.Point(1, 2)
        Me.btn戻る.Name = "btn戻る"
        Me.btn戻る.Size = New System.Drawing.Size(75, 23)
        Me.btn戻る.TabIndex = 0
        Me.btn戻る.Text = "戻る"
        Me.btn戻る.UseVisualStyleBackColor = True
        Me.btn戻る.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(899, 626)
        Me.WebBrowser1.TabIndex = 0
        '
        'frmWebAccess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 741)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmWebAccess"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmWebAccess"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn進む As System.Windows.Forms.Button
    Friend WithEvents btn戻る As System.Windows.Forms.Button
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents btn閉じる As System.Windows.Forms.Button
    Friend WithEvents btn再表示 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents btn移動 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnファイル検索 As System.Windows.Forms.Button
    Friend WithEvents txt薬品マスター As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btn読み込み As System.Windows.Forms.Button
    Friend WithEvents txt調剤マスター As System.Windows.Forms.TextBox
    Friend WithEvents txt器材マスター As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
