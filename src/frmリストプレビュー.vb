' Fills the report dataset with visit-forecast rows for one date and shows them in the report
' viewer. The date comes from the current calendar-grid row of the list form that matches
' xmlRead.str印刷種類, which also chooses between the registered-patient table and the all-patient
' table; the server name comes from the XML settings file.
Imports System.Data.SqlClient
Public Class frmリストプレビュー
    Private Sub frmリストプレビュー_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        データ更新()
    End Sub
    Private Sub データ更新()
        Try
            Dim cn As SqlConnection
            Dim da As SqlDataAdapter
            cn = New SqlConnection

            'レポート用データセット
            xmlRead.XmlReader("C:\DBSetting.xml")
            cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            Dim sql As String
            Dim dateValue As String
            ' Any value other than 登録患者 falls through to the all-patient table and form.
            If xmlRead.str印刷種類 = "登録患者" Then
                sql = "SELECT 薬局番号, 患者番号, 患者氏名, 医療機関名, 医師名, 剤形コード, 処方日, 調剤日, 調剤数量, 来局予測日,コメント FROM レセ来局予測データ WHERE 来局予測日 = @Date"
                ' That form's grid must have a current cell; otherwise the exception lands in the
                ' Catch.
                dateValue = CStr(CDate(frmリストビュー.dgvカレンダー.Item("日付", frmリストビュー.dgvカレンダー.CurrentCell.RowIndex).Value))
            Else
                sql = "SELECT 薬局番号, 患者番号, 患者氏名, 医療機関名, 医師名, 剤形コード, 処方日, 調剤日, 調剤数量, 来局予測日,コメント FROM レセ全患者来局予測データ WHERE 来局予測日 = @Date"
                dateValue = CStr(CDate(frm全患者リストビュー.dgvカレンダー.Item("日付", frm全患者リストビュー.dgvカレンダー.CurrentCell.RowIndex).Value))
            End If

            da = New SqlDataAdapter(sql, cn)
            da.SelectCommand.Parameters.AddWithValue("@Date", dateValue)

            ' Fill appends, so clearing drops rows from an earlier date; both queries fill this
            ' one table.
            Ds印刷用.レセ来局予測データ.Clear()
            ''SQLのデータをデータセットに転送
            da.Fill(Me.Ds印刷用.レセ来局予測データ)

            Me.ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            Me.ReportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth
            Me.ReportViewer1.RefreshReport()

            cn.Close()
        Catch ex As Exception
            ' Any failure, including connection or SQL errors, shows this install message with the
            ' exception text.
            MsgBox("Microsoftレポートがインストールされていない可能性があります" & vbNewLine _
            & "Microsoftレポートをインストールしてください" & vbNewLine & vbNewLine & ex.ToString)
        End Try
    End Sub

    Private Sub btnデータ更新_Click(sender As System.Object, e As System.EventArgs)
        データ更新()
    End Sub

    Private Sub btn戻る_Click(sender As System.Object, e As System.EventArgs) Handles btn戻る.Click
        Me.Close()
    End Sub

    Private Sub SplitContainer1_Panel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel1.Paint

    End Sub
End Class
