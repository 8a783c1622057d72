<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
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
        Me.lbl処理中 = New System.Windows.Forms.Label()
        Me.btnOpenFile = New System.Windows.Forms.Button()
        Me.txtDirectory = New System.Windows.Forms.TextBox()
        Me.btnデータ取り込み開始 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn閉じる = New System.Windows.Forms.Button()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl処理中
        '
        Me.lbl処理中.AutoSize = True
        Me.lbl処理中.Location = New System.Drawing.Point(308, 142)
        Me.lbl処理中.Name = "lbl処理中"
        Me.lbl処理中.Size = New System.Drawing.Size(0, 12)
        Me.lbl処理中.TabIndex = 24
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Location = New System.Drawing.Point(453, 90)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(26, 45)
        Me.btnOpenFile.TabIndex = 23
        Me.btnOpenFile.Text = "…"
        Me.btnOpenFile.UseVisualStyleBackColor = True
        '
        'txtDirectory
        '
        Me.txtDirectory.Location = New System.Drawing.Point(26, 88)
        Me.txtDirectory.Multiline = True
        Me.txtDirectory.Name = "txtDirectory"
        Me.txtDirectory.Size = New System.Drawing.Size(426, 47)
        Me.txtDirectory.TabIndex = 22
        '
        'btnデータ取り込み開始
        '
        Me.btnデータ取り込み開始.Location = New System.Drawing.Point(308, 163)
        Me.btnデータ取り込み開始.Name = "btnデータ取り込み開始"
        Me.btnデータ取り込み開始.Size = New System.Drawing.Size(142, 23)
        Me.btnデータ取り込み開始.TabIndex = 21
        Me.btnデータ取り込み開始.Text = "データ取り込み開始"
        Me.btnデータ取り込み開始.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(213, 16)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "レセオンラインデータの取り込み"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(159, 12)
        Me.Label2.TabIndex = 29
        Me.Label2.Text = "レセオンラインデータのファイルパス"
        '
        'btn閉じる
        '
        Me.btn閉じる.Location = New System.Drawing.Point(413, 12)
        Me.btn閉じる.Name = "btn閉じる"
        Me.btn閉じる.Size = New System.Drawing.Size(75, 23)
        Me.btn閉じる.TabIndex = 30
        Me.btn閉じる.Text = "戻る"
        Me.btn閉じる.UseVisualStyleBackColor = True
        '
        'lbl2
        '
        Me.lbl2.AutoSize = True
        Me.lbl2.Location = New System.Drawing.Point(377, 142)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(0, 12)
        Me.lbl2.TabIndex = 31
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 201)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.btn閉じる)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbl処理中)
        Me.Controls.Add(Me.btnOpenFile)
        Me.Controls.Add(Me.txtDirectory)
        Me.Controls.Add(Me.btnデータ取り込み開始)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmImport"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl処理中 As System.Windows.Forms.Label
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents txtDirectory As System.Windows.Forms.TextBox
    Friend WithEvents btnデータ取り込み開始 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn閉じる As System.Windows.Forms.Button
    Friend WithEvents lbl2 As System.Windows.Forms.Label
End Class
