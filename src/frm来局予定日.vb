' Loading the form shows the last dispensing dates from xmlRead, runs xmlRead.来局患者予測DB作成 and sets
' the grid to single full-row selection. Picking a calendar date reads the settings file, queries
' レセ来局予測データ for that 来局予測日 and binds the rows to the grid.
Imports System.Data.SqlClient

Public Class frm来局予定日

    'フォームを閉じる
    Private Sub btn閉じる_Click(sender As Object, e As EventArgs) Handles btn閉じる.Click
        Me.Close()
    End Sub

    'フォームを閉じるとメニュー表示
    Private Sub frm来局予定日_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' FormClosed fires for both the button and the window's close box, so the menu reappears
        ' either way.
        frmMenu.Show()
    End Sub

    'フォームロード時
    Private Sub frm来局予定日_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txt国保最終日.Text = xmlRead.国保最終調剤日
        txt社保最終日.Text = xmlRead.社保最終調剤日


        xmlRead.来局患者予測DB作成()
        dgv来局患者リスト.MultiSelect = False
        dgv来局患者リスト.AllowUserToResizeRows = False
        dgv来局患者リスト.SelectionMode = DataGridViewSelectionMode.FullRowSelect

    End Sub


    '予定日を選択した時にデータグリッドビューに入力
    Private Sub mcカレンダー_DateSelected(sender As Object, e As DateRangeEventArgs) Handles mcカレンダー.DateSelected
        ' Only the first day of the selected range is used.
        txt選択日.Text = mcカレンダー.SelectionStart

        Dim sqlConnection1 As New SqlConnection

        '設定ファイル読込
        xmlRead.XmlReader("C:\DBSetting.xml")


        'データベース接続
        sqlConnection1.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        'テーブル作成
        Dim myDataSet1 As New DataSet("来局患者予測")

        'コマンドオブジェクト準備
        Dim myAdapter1 As New System.Data.SqlClient.SqlDataAdapter("SELECT r.薬局番号, r.患者番号, r.患者氏名, r.医療機関名, r.医師名, r.剤形コード, r.調剤日, r.調剤数量 FROM レセ来局予測データ as r WHERE r.来局予測日 = @来局予測日", sqlConnection1)
        ' The text is parsed to a date and turned back into a string, so the parameter is sent as
        ' text in the current culture's date format.
        myAdapter1.SelectCommand.Parameters.AddWithValue("@来局予測日", CStr(CDate(txt選択日.Text)))

        'SELECT実行
        myAdapter1.Fill(myDataSet1, "登録済患者")

        'データグリッドビューにアクセス
        dgv来局患者リスト.DataSource = myDataSet1.Tables("登録済患者")
    End Sub

End Class
