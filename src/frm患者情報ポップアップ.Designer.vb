<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm患者情報ポップアップ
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
        Me.btn前回 = New System.Windows.Forms.Button()
        Me.btn次回 = New System.Windows.Forms.Button()
        Me.btn閉じる = New System.Windows.Forms.Button()
        Me.txt患者番号 = New System.Windows.Forms.TextBox()
        Me.txt患者氏名 = New System.Windows.Forms.TextBox()
        Me.txt医療機関名 = New System.Windows.Forms.TextBox()
        Me.txt医師名 = New System.Windows.Forms.TextBox()
        Me.txt剤形 = New System.Windows.Forms.TextBox()
        Me.txt処方日 = New System.Windows.Forms.TextBox()
        Me.txt調剤日 = New System.Windows.Forms.TextBox()
        Me.txt日数 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt薬局番号 = New System.Windows.Forms.TextBox()
        Me.txtメッセージ = New System.Windows.Forms.TextBox()
        Me.txt調剤日付 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt理論来局日 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtコメント = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btn前回
        '
        Me.btn前回.Location = New System.Drawing.Point(12, 8)
        Me.btn前回.Name = "btn前回"
        Me.btn前回.Size = New System.Drawing.Size(75, 23)
        Me.btn前回.TabIndex = 0
        Me.btn前回.Text = "< 前回"
        Me.btn前回.UseVisualStyleBackColor = True
        '
        'btn次回
        '
        Me.btn次回.Location = New System.Drawing.Point(93, 8)
        Me.btn次回.Name = "btn次回"
        Me.btn次回.Size = New System.Drawing.Size(75, 23)
        Me.btn次回.TabIndex = 1
        Me.btn次回.Text = "次回 >"
        Me.btn次回.UseVisualStyleBackColor = True
        '
        'btn閉じる
        '
        Me.btn閉じる.Location = New System.Drawing.Point(174, 8)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(75, 23)
        Me.btn閉じる.TabIndex = 2
        Me.btn閉じる.Text = "閉じる"
        Me.btn閉じる.UseVisualStyleBackColor = True
        '
        'txt患者番号
        '
        Me.txt患者番号.BackColor = System.Drawing.Color.Gainsboro
        Me.txt患者番号.Location = New System.Drawing.Point(90, 105)
        Me.txt患者番号.Name = "txt患者番号"
        Me.txt患者番号.ReadOnly = True
        Me.txt患者番号.Size = New System.Drawing.Size(83, 19)
        Me.txt患者番号.TabIndex = 3
        '
        'txt患者氏名
        '
        Me.txt患者氏名.BackColor = System.Drawing.Color.Gainsboro
        Me.txt患者氏名.Location = New System.Drawing.Point(90, 130)
        Me.txt患者氏名.Name = "txt患者氏名"
        Me.txt患者氏名.ReadOnly = True
        Me.txt患者氏名.Size = New System.Drawing.Size(149, 19)
        Me.txt患者氏名.TabIndex = 4
        '
        'txt医療機関名
        '
        Me.txt医療機関名.BackColor = System.Drawing.Color.Gainsboro
        Me.txt医療機関名.Location = New System.Drawing.Point(90, 154)
        Me.txt医療機関名.Multiline = True
        Me.txt医療機関名.Name = "txt医療機関名"
        Me.txt医療機関名.ReadOnly = True
        Me.txt医療機関名.Size = New System.Drawing.Size(149, 30)
        Me.txt医療機関名.TabIndex = 5
        '
        'txt医師名
        '
        Me.txt医師名.BackColor = System.Drawing.Color.Gainsboro
        Me.txt医師名.Location = New System.Drawing.Point(90, 189)
        Me.txt医師名.Name = "txt医師名"
        Me.txt医師名.ReadOnly = True
        Me.txt医師名.Size = New System.Drawing.Size(149, 19)
        Me.txt医師名.TabIndex = 6
        '
        'txt剤形
        '
        Me.txt剤形.BackColor = System.Drawing.Color.Gainsboro
        Me.txt剤形.Location = New System.Drawing.Point(90, 214)
        Me.txt剤形.Name = "txt剤形"
        Me.txt剤形.ReadOnly = True
        Me.txt剤形.Size = New System.Drawing.Size(83, 19)
        Me.txt剤形.TabIndex = 7
        '
        'txt処方日
        '
        Me.txt処方日.BackColor = System.Drawing.Color.Gainsboro
        Me.txt処方日.Location = New System.Drawing.Point(90, 239)
        Me.txt処方日.Name = "txt処方日"
        Me.txt処方日.ReadOnly = True
        Me.txt処方日.Size = New System.Drawing.Size(83, 19)
        Me.txt処方日.TabIndex = 8
        Me.txt処方日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt調剤日
        '
        Me.txt調剤日.BackColor = System.Drawing.Color.Gainsboro
        Me.txt調剤日.Location = New System.Drawing.Point(90, 264)
        Me.txt調剤日.Name = "txt調剤日"
        Me.txt調剤日.ReadOnly = True
        Me.txt調剤日.Size = New System.Drawing.Size(83, 19)
        Me.txt調剤日.TabIndex = 9
        Me.txt調剤日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt日数
        '
        Me.txt日数.BackColor = System.Drawing.Color.Gainsboro
        Me.txt日数.Location = New System.Drawing.Point(206, 264)
        Me.txt日数.Name = "txt日数"
        Me.txt日数.ReadOnly = True
        Me.txt日数.Size = New System.Drawing.Size(33, 19)
        Me.txt日数.TabIndex = 10
        Me.txt日数.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 108)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "患者番号"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(31, 133)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "患者氏名"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(19, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "医療機関名"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(43, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "医師名"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(55, 217)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "剤形"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(43, 242)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "処方日"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(43, 267)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "調剤日"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(177, 267)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "日数"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(31, 83)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "薬局番号"
        '
        'txt薬局番号
        '
        Me.txt薬局番号.BackColor = System.Drawing.Color.Gainsboro
        Me.txt薬局番号.Location = New System.Drawing.Point(90, 80)
        Me.txt薬局番号.Name = "txt薬局番号"
        Me.txt薬局番号.ReadOnly = True
        Me.txt薬局番号.Size = New System.Drawing.Size(83, 19)
        Me.txt薬局番号.TabIndex = 19
        '
        'txtメッセージ
        '
        Me.txtメッセージ.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtメッセージ.ForeColor = System.Drawing.Color.Blue
        Me.txtメッセージ.Location = New System.Drawing.Point(12, 38)
        Me.txtメッセージ.Name = "txtメッセージ"
        Me.txtメッセージ.ReadOnly = True
        Me.txtメッセージ.Size = New System.Drawing.Size(237, 12)
        Me.txtメッセージ.TabIndex = 21
        Me.txtメッセージ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt調剤日付
        '
        Me.txt調剤日付.BackColor = System.Drawing.Color.Gainsboro
        Me.txt調剤日付.Location = New System.Drawing.Point(179, 242)
        Me.txt調剤日付.Name = "txt調剤日付"
        Me.txt調剤日付.ReadOnly = True
        Me.txt調剤日付.Size = New System.Drawing.Size(60, 19)
        Me.txt調剤日付.TabIndex = 22
        Me.txt調剤日付.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt調剤日付.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(19, 292)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "来局予測日"
        '
        'txt理論来局日
        '
        Me.txt理論来局日.BackColor = System.Drawing.Color.Gainsboro
        Me.txt理論来局日.Location = New System.Drawing.Point(90, 289)
        Me.txt理論来局日.Name = "txt理論来局日"
        Me.txt理論来局日.ReadOnly = True
        Me.txt理論来局日.Size = New System.Drawing.Size(83, 19)
        Me.txt理論来局日.TabIndex = 23
        Me.txt理論来局日.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(46, 59)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 12)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "コメント"
        '
        'txtコメント
        '
        Me.txtコメント.BackColor = System.Drawing.Color.Gainsboro
        Me.txtコメント.Location = New System.Drawing.Point(90, 56)
        Me.txtコメント.Name = "txtコメント"
        Me.txtコメント.ReadOnly = True
        Me.txtコメント.Size = New System.Drawing.Size(149, 19)
        Me.txtコメント.TabIndex = 25
        '
        'frm患者情報ポップアップ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(261, 313)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtコメント)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt理論来局日)
        Me.Controls.Add(Me.txt調剤日付)
        Me.Controls.Add(Me.txtメッセージ)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt薬局番号)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt日数)
        Me.Controls.Add(Me.txt調剤日)
        Me.Controls.Add(Me.txt処方日)
        Me.Controls.Add(Me.txt剤形)
        Me.Controls.Add(Me.txt医師名)
        Me.Controls.Add(Me.txt医療機関名)
        Me.Controls.Add(Me.txt患者氏名)
        Me.Controls.Add(Me.txt患者番号)
        Me.Controls.Add(Me.btn閉じる)
        Me.Controls.Add(Me.btn次回)
        Me.Controls.Add(Me.btn前回)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frm患者情報ポップアップ"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "患者情報"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.DarkGray
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn前回 As System.Windows.Forms.Button
    Friend WithEvents btn次回 As System.Windows.Forms.Button
    Friend WithEvents btn閉じる As System.Windows.Forms.Button
    Friend WithEvents txt患者番号 As System.Windows.Forms.TextBox
    Friend WithEvents txt患者氏名 As System.Windows.Forms.TextBox
    Friend WithEvents txt医療機関名 As System.Windows.Forms.TextBox
    Friend WithEvents txt医師名 As System.Windows.Forms.TextBox
    Friend WithEvents txt剤形 As System.Windows.Forms.TextBox
    Friend WithEvents txt処方日 As System.Windows.Forms.TextBox
    Friend WithEvents txt調剤日 As System.Windows.Forms.TextBox
    Friend WithEvents txt日数 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt薬局番号 As System.Windows.Forms.TextBox
    Friend WithEvents txtメッセージ As System.Windows.Forms.TextBox
    Friend WithEvents txt調剤日付 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt理論来局日 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtコメント As System.Windows.Forms.TextBox
End Class
