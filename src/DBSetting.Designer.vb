<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBSetting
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
        Me.txtXMLDirectory = New System.Windows.Forms.TextBox()
        Me.txtDBLocation = New System.Windows.Forms.TextBox()
        Me.btn設定 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPassWord = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtXMLDirectory
        '
        Me.txtXMLDirectory.Location = New System.Drawing.Point(41, 105)
        Me.txtXMLDirectory.Name = "txtXMLDirectory"
        Me.txtXMLDirectory.Size = New System.Drawing.Size(411, 19)
        Me.txtXMLDirectory.TabIndex = 0
        '
        'txtDBLocation
        '
        Me.txtDBLocation.Location = New System.Drawing.Point(41, 154)
        Me.txtDBLocation.Name = "txtDBLocation"
        Me.txtDBLocation.Size = New System.Drawing.Size(267, 19)
        Me.txtDBLocation.TabIndex = 1
        '
        'btn設定
        '
        Me.btn設定.Location = New System.Drawing.Point(377, 203)
        Me.btn設定.Name = "btn設定"
        Me.btn設定.Size = New System.Drawing.Size(75, 23)
        Me.btn設定.TabIndex = 2
        Me.btn設定.Text = "OK"
        Me.btn設定.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(39, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "設定用XMLファイルの置き場"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(41, 137)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "SQL Server DBのロケーション"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 19)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "データベースの設定"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(70, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(335, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "※このパソコンだけで運用するときは、このまま[OK]をクリックしてください。"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(41, 192)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(158, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Administrator権限のPassWord"
        '
        'txtPassWord
        '
        Me.txtPassWord.Location = New System.Drawing.Point(41, 207)
        Me.txtPassWord.Name = "txtPassWord"
        Me.txtPassWord.Size = New System.Drawing.Size(267, 19)
        Me.txtPassWord.TabIndex = 7
        '
        'DBSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 251)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtPassWord)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn設定)
        Me.Controls.Add(Me.txtDBLocation)
        Me.Controls.Add(Me.txtXMLDirectory)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "DBSetting"
        Me.Text = "DBSetting"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtXMLDirectory As System.Windows.Forms.TextBox
    Friend WithEvents txtDBLocation As System.Windows.Forms.TextBox
    Friend WithEvents btn設定 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
End Class
