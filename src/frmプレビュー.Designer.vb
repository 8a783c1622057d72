<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmプレビュー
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
        Me.components = New System.ComponentModel.Container
        Dim ReportDataSource3 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource
        Me.レセ来局予測データBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Ds印刷用 = New seltetra.ds印刷用
        Me.ReportViewer1 = New Microsoft.Reporting.WinForms.ReportViewer
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btn戻る = New System.Windows.Forms.Button
        Me.レセ来局予測データTableAdapter = New seltetra.ds印刷用TableAdapters.レセ来局予測データTableAdapter
        CType(Me.レセ来局予測データBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ds印刷用, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'レセ来局予測データBindingSource
        '
        Me.レセ来局予測データBindingSource.DataMember = "レセ来局予測データ"
        Me.レセ来局予測データBindingSource.DataSource = Me.Ds印刷用
        '
        'Ds印刷用
        '
        Me.Ds印刷用.DataSetName = "ds印刷用"
        Me.Ds印刷用.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'ReportViewer1
        '
        Me.ReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource3.Name = "ds印刷用_レセ来局予測データ"
        ReportDataSource3.Value = Me.レセ来局予測データBindingSource
        Me.ReportViewer1.LocalReport.DataSources.Add(ReportDataSource3)
        Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "seltetra.Report1.rdlc"
        Me.ReportViewer1.Location = New System.Drawing.Point(0, 0)
        Me.ReportViewer1.Name = "ReportViewer1"
        Me.ReportViewer1.Size = New System.Drawing.Size(755, 716)
        Me.ReportViewer1.TabIndex = 0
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.btn戻る)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ReportViewer1)
        Me.SplitContainer1.Size = New System.Drawing.Size(755, 751)
        Me.SplitContainer1.SplitterDistance = 31
        Me.SplitContainer1.TabIndex = 1
        '
        'btn戻る
        '
        Me.btn戻る.Location = New System.Drawing.Point(668, 5)
        Me.btn戻る.Name = "btn戻る"
        Me.btn戻る.Size = New System.Drawing.Size(75, 23)
        Me.btn戻る.TabIndex = 5
        Me.btn戻る.Text = "戻る"
        Me.btn戻る.UseVisualStyleBackColor = True
        '
        'レセ来局予測データTableAdapter
        '
        Me.レセ来局予測データTableAdapter.ClearBeforeFill = True
        '
        'frmプレビュー
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(755, 751)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmプレビュー"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmプレビュー"
        CType(Me.レセ来局予測データBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ds印刷用, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer
    Friend WithEvents Ds印刷用 As seltetra.ds印刷用
    Friend WithEvents レセ来局予測データBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents レセ来局予測データTableAdapter As seltetra.ds印刷用TableAdapters.レセ来局予測データTableAdapter
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents btn戻る As System.Windows.Forms.Button
End Class
