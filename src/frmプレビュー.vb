' Loads visit-forecast rows from the RDB database into the report's dataset and shows them in a
' ReportViewer in print layout. Both the form's load handler and the refresh button handler call
' データ更新, which reads the server location from an XML settings file, builds the query and fills the
' table before refreshing the report. The optional date filter is read from the checkbox and
' pickers on frm来局予定一覧, so that form must hold the wanted filter values whenever data is loaded.
Imports System
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms


''' <summary>
''' 印刷画面
''' </summary>
Public Class frmプレビュー

    ''' <summary>
    ''' フォーム　ロード
    ''' </summary>
    Private Sub frmプレビュー_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'レポートにデータを読み込ませる　＆　レポートの描画
        データ更新()

    End Sub

    ''' <summary>
    ''' レポートにデータを読み込ませる　＆　レポートの描画
    ''' </summary>
    Private Sub データ更新()
        Try
            'データを読み込む
            Dim db As New SqlConnection
            ' The connection string uses xmlRead.DBLocation, read by this call, as the Data Source
            ' with Windows integrated security.
            xmlRead.XmlReader("C:\DBSetting.xml")
            db.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            'SQL文生成
            Dim sqlWhere As String
            Dim 開始日 As Date
            Dim 終了日 As Date
            Dim 日付制限 As Boolean = frm来局予定一覧.chk日付制限.Checked
            ' The picker texts are parsed as dates only when the checkbox is ticked, and both
            ' bounds are inclusive.
            If 日付制限 Then
                開始日 = CType(frm来局予定一覧.dtp開始日.Text, Date)
                終了日 = CType(frm来局予定一覧.dtp終了日.Text, Date)
                sqlWhere = "SELECT 薬局番号, 患者番号, 患者氏名, 医療機関名, 医師名, 剤形コード, 処方日, 調剤日, 調剤数量, 来局予測日,コメント FROM レセ来局予測データ" & _
                           " WHERE 来局予測日 >= @開始日" & _
                           " AND 来局予測日 <= @終了日"
            Else
                sqlWhere = "SELECT 薬局番号, 患者番号, 患者氏名, 医療機関名, 医師名, 剤形コード, 処方日, 調剤日, 調剤数量, 来局予測日,コメント FROM レセ来局予測データ"
            End If

            Dim da As New SqlDataAdapter(sqlWhere, db)
            ' Parameters are added only in the filtered case, because only that query text
            ' contains the placeholders.
            If 日付制限 Then
                da.SelectCommand.Parameters.AddWithValue("@開始日", 開始日)
                da.SelectCommand.Parameters.AddWithValue("@終了日", 終了日)
            End If

            'すべてのデータをテーブルに転送
            Ds印刷用.レセ来局予測データ.Clear()
            ' Clearing the table first keeps repeated refreshes from piling up rows. Fill opens
            ' and closes the still-unopened connection itself.
            da.Fill(Ds印刷用.レセ来局予測データ)

            ReportViewer1.SetDisplayMode(Microsoft.Reporting.WinForms.DisplayMode.PrintLayout)
            ReportViewer1.ZoomMode = Microsoft.Reporting.WinForms.ZoomMode.PageWidth
            ' データ更新
            Me.ReportViewer1.RefreshReport()

            db.Close()
        Catch ex As Exception
            ' Any failure, including a database or date-parse error, shows this same installation
            ' message followed by the exception text.
            MsgBox("Microsoftレポートがインストールされていない可能性があります" + vbCrLf + "Microsoftレポートをインストールしてください" + vbCrLf + vbCrLf + ex.ToString, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' レポートデータ更新
    ''' </summary>
    Private Sub btnデータ更新_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        データ更新()
    End Sub

    ''' <summary>
    ''' 戻る
    ''' </summary>
    Private Sub btn戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn戻る.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 使わない
    ''' </summary>
    Private Sub SplitContainer1_Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel1.Paint

    End Sub
End Class
