' Popup form that shows one dispensing record for a patient and lets the user step to the previous
' or next record. On load it places itself at the mouse cursor, kept inside the screen, and
' computes the expected next visit date. The previous and next buttons query the visit table by
' pharmacy number, patient number and the raw dispense date held in txt調剤日付. They refill the
' fields from the nearest row, then recompute the visit date. txt日数 and txt調剤日付 must already hold
' an integer and a date before the form loads, because the load handler converts them.
Option Explicit On

Public Class frm患者情報ポップアップ

    Private Sub frm患者情報ポップアップ_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim x, y, w, h As Integer

        w = Me.Size.Width        'w = ウィンドウの幅
        h = Me.Size.Height       'h = ウィンドウの高さ

        Dim dw, dh As Integer
        dw = Screen.GetBounds(Me).Width  'ディスプレイの幅の取得
        dh = Screen.GetBounds(Me).Height  'ディスプレイの高さの取得
        x = Windows.Forms.Cursor.Position.X  ' X座標取得
        ' Example: screen width 1920, form width 400 and cursor X 1800 give 2200 > 1920, so x
        ' becomes 1520 and the form lands at 1515 after the offset below.
        y = Windows.Forms.Cursor.Position.Y  'Y座標の取得

        'もし右端がはみ出していたら…
        If x + w > dw Then
            'ディスプレイ内に収まるようにする
            x = dw - w
        End If

        '下側もはみ出していたら…
        If y + h > dh Then
            'ディスプレイ内に収まるようにする
            y = dh - h
        End If

        ' The 5-pixel offset puts the cursor just inside the form's top-left corner when no
        ' clamping happened.
        Me.Location = New Point(x - 5, y - 5) 'フォームを移動
        理論来局日設定()

    End Sub

    Private Sub frm患者情報ポップアップ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        ' Clicking the form body, like the close button, disposes the form and so closes the
        ' popup.
        Me.Dispose()
    End Sub

    Private Sub btn閉じる_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn閉じる.Click
        Me.Dispose()
    End Sub

    Private Sub btn前回_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn前回.Click
        txtメッセージ.Text = ""
        Dim SqlCB As System.Data.SqlClient.SqlCommandBuilder
        Dim con As New System.Data.SqlClient.SqlConnection
        Dim SQL As String
        Dim SqlDA As System.Data.SqlClient.SqlDataAdapter
        Dim DR As DataRow
        Dim DS As New DataSet("患者来局")
        Dim dt As DataTable

        ' The settings file is read before DBLocation is used in the connection string below.
        Call XmlRead.XmlReader("C:\DBSetting.xml")

        con.ConnectionString = "Data Source=" & DBLocation & _
             ";Initial Catalog=RDB;Integrated Security=true"
        ' データアダプターの設定
        SQL = "SELECT * FROM レセ来局情報 as r WHERE r.薬局番号 = @pharmacyNo AND r.患者番号 = @patientNo AND r.調剤日 < @dispenseDate ORDER BY r.調剤日 DESC"
        SqlDA = New System.Data.SqlClient.SqlDataAdapter(SQL, con)
        SqlDA.SelectCommand.Parameters.AddWithValue("@pharmacyNo", txt薬局番号.Text)
        SqlDA.SelectCommand.Parameters.AddWithValue("@patientNo", txt患者番号.Text)
        ' The date key is the unformatted dispense date kept in txt調剤日付, not the display text in
        ' txt調剤日.
        SqlDA.SelectCommand.Parameters.AddWithValue("@dispenseDate", txt調剤日付.Text)
        'DataSetの設定をする
        SqlDA.Fill(DS, "来局日")

        'コマンドクラスも読み込む
        SqlCB = New System.Data.SqlClient.SqlCommandBuilder(SqlDA)

        'テーブルを取得する
        dt = DS.Tables("来局日")
        ' With no earlier record, the message is shown and every field keeps the current record.
        ' Otherwise the descending order makes Rows(0) the latest record before the key.
        If dt.Rows.Count = 0 Then
            txtメッセージ.Text = txt調剤日.Text & "より前のデータがありません"
            Return
        Else
            DR = dt.Rows(0)
        End If

        txt薬局番号.Text = DR.Item("薬局番号")
        txt医療機関名.Text = DR.Item("医療機関名")
        txt医師名.Text = DR.Item("医師名")
        Select Case DR.Item("剤形コード")
            Case "0", "1"
                txt剤形.Text = "内服"
            Case "8"
                txt剤形.Text = "一包化"
            Case Else
                txt剤形.Text = "その他"
        End Select
        txt処方日.Text = CDate(DR.Item("処方日")).ToString("MM/dd(ddd)")
        txt調剤日.Text = CDate(DR.Item("調剤日")).ToString("MM/dd(ddd)")
        ' Storing the raw date here makes the next button click step on from this record.
        txt調剤日付.Text = DR.Item("調剤日")
        txt日数.Text = DR.Item("調剤数量")

        con.Close()

        理論来局日設定()
    End Sub

    Private Sub btn次回_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn次回.Click
        txtメッセージ.Text = ""
        Dim SqlCB As System.Data.SqlClient.SqlCommandBuilder
        Dim con As New System.Data.SqlClient.SqlConnection
        Dim SQL As String
        Dim SqlDA As System.Data.SqlClient.SqlDataAdapter
        Dim DR As DataRow
        Dim DS As New DataSet("患者来局")
        Dim dt As DataTable

        Call XmlRead.XmlReader("C:\DBSetting.xml")

        con.ConnectionString = "Data Source=" & DBLocation & _
             ";Initial Catalog=RDB;Integrated Security=true"
        ' データアダプターの設定
        SQL = "SELECT * FROM レセ来局情報 as r WHERE r.薬局番号 = @pharmacyNo AND r.患者番号 = @patientNo AND r.調剤日 > @dispenseDate ORDER BY r.調剤日"
        SqlDA = New System.Data.SqlClient.SqlDataAdapter(SQL, con)
        SqlDA.SelectCommand.Parameters.AddWithValue("@pharmacyNo", txt薬局番号.Text)
        SqlDA.SelectCommand.Parameters.AddWithValue("@patientNo", txt患者番号.Text)
        SqlDA.SelectCommand.Parameters.AddWithValue("@dispenseDate", txt調剤日付.Text)
        'DataSetの設定をする
        SqlDA.Fill(DS, "来局日")

        'コマンドクラスも読み込む
        SqlCB = New System.Data.SqlClient.SqlCommandBuilder(SqlDA)

        'テーブルを取得する
        dt = DS.Tables("来局日")
        ' The ascending order makes Rows(0) the earliest record after the key. With none, the
        ' fields stay unchanged.
        If dt.Rows.Count = 0 Then
            txtメッセージ.Text = txt調剤日.Text & "より最近のデータがありません"
            Return
        Else
            DR = dt.Rows(0)
        End If

        txt薬局番号.Text = DR.Item("薬局番号")
        txt医療機関名.Text = DR.Item("医療機関名")
        txt医師名.Text = DR.Item("医師名")
        Select Case DR.Item("剤形コード")
            Case "0", "1"
                txt剤形.Text = "内服"
            Case "8"
                txt剤形.Text = "一包化"
            Case Else
                txt剤形.Text = "その他"
        End Select
        txt処方日.Text = CDate(DR.Item("処方日")).ToString("MM/dd(ddd)")
        txt調剤日.Text = CDate(DR.Item("調剤日")).ToString("MM/dd(ddd)")
        txt調剤日付.Text = DR.Item("調剤日")
        txt日数.Text = DR.Item("調剤数量")

        con.Close()
        理論来局日設定()
    End Sub
    ''' <summary>
    ''' Sets the expected visit date from the day count and the dispense date. Counts that are
    ''' multiples of 7, or that are at most 7, are added whole. Larger counts are cut down to whole
    ''' weeks. Examples: 14 days adds 14, 10 days adds 7 (10 - 10 mod 7), and 5 days adds 5.
    ''' </summary>
    Private Sub 理論来局日設定()

        If CInt(txt日数.Text) Mod 7 = 0 Then
            txt理論来局日.Text = DateAdd(DateInterval.Day, CInt(txt日数.Text), CDate(txt調剤日付.Text)).ToString("MM/dd(ddd)")
        ElseIf CInt(txt日数.Text) Mod 7 <> 0 And CInt(txt日数.Text) > 7 Then
            txt理論来局日.Text = DateAdd(DateInterval.Day, CInt(txt日数.Text) - CInt(txt日数.Text) Mod 7, CDate(txt調剤日付.Text)).ToString("MM/dd(ddd)")
        Else
            txt理論来局日.Text = DateAdd(DateInterval.Day, CInt(txt日数.Text), CDate(txt調剤日付.Text)).ToString("MM/dd(ddd)")
        End If


    End Sub
End Class
