' Main menu that lists receipt data already in the RDB database, lets the user delete one listed
' group, and opens the other screens. Every database call first runs xmlRead.XmlReader on
' C:\DBSetting.xml and then uses xmlRead.DBLocation as the server, so that read must come before
' the connection string is built. After an import or a delete, the grid is rebuilt and the two
' last-date boxes are refilled from xmlRead.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml.Serialization


Public Class frmMenu
    Private Sub btn終了_Click(sender As System.Object, e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The dialog is modal, so the rebuild below runs only after the import screen closes, and
    ''' newly imported months then appear.
    ''' </summary>
    Private Sub btnレセデータ取り込み_Click(sender As System.Object, e As System.EventArgs) Handles btnレセデータ取り込み.Click
        frmImport.ShowDialog()
        'リストの再作成
        レセデータリスト作成()
        txt国保最終日.Text = xmlRead.国保最終調剤日()
        txt社保最終日.Text = xmlRead.社保最終調剤日()
    End Sub

    Private Sub frmMenu_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'DB設定ファイルの存在をチェックする
        If System.IO.File.Exists("C:\DBSetting.xml") Then
            'あれば読み込み
            レセデータリスト作成()
        Else
            'なければデータベース設定画面を表示
            DBSetting.ShowDialog()
        End If

        ' These boxes are filled even when the settings file was missing and only the settings
        ' dialog was shown.
        txt国保最終日.Text = xmlRead.国保最終調剤日()
        txt社保最終日.Text = xmlRead.社保最終調剤日()
        '行高さを変更不可にする
        dgvレセデータ.AllowUserToResizeRows = False
        '複数行選択不可
        dgvレセデータ.MultiSelect = False
        '行単位で選択する
        dgvレセデータ.SelectionMode = DataGridViewSelectionMode.FullRowSelect

    End Sub


    ''' <summary>
    ''' Each grid row is one distinct pharmacy, month and payer combination from レセ来局情報, newest
    ''' month first. 調剤年月コード keeps the full month value as the delete key, while 調剤年月 shows only its
    ''' last four characters; for example, 202405 is shown as 0405. Payer codes other than '1' or
    ''' '2' get no 支払機関名. Fill opens and closes the connection itself.
    ''' </summary>
    Private Sub レセデータリスト作成()
        ' データベースとの接続オブジェクト
        Try

            Dim Connection_RDB As New SqlClient.SqlConnection

            'Xmlの内容をXmlreader内で変数に代入
            xmlRead.XmlReader("C:\DBSetting.xml")

            Connection_RDB.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            'テーブル定義のできるSELECT文
            Dim Adapter As New SqlClient.SqlDataAdapter("SELECT r.薬局番号, r.支払機関コード, r.調剤年月 as 調剤年月コード, RIGHT(r.調剤年月, 4) AS 調剤年月, (CASE r.支払機関コード WHEN '1' THEN '社会保険診療報酬支払基金' WHEN '2' THEN '国民健康保険団体連合会' END) AS 支払機関名 FROM レセ来局情報 as r GROUP BY r.薬局番号, r.調剤年月, r.支払機関コード ORDER BY r.調剤年月 DESC, r.支払機関コード", Connection_RDB)

            'データセットの作成
            Dim Dataset1 As New DataSet

            'データセットへ取り込み
            Adapter.Fill(Dataset1, "Rese")

            'DataGridViewへ表示
            Me.dgvレセデータ.DataSource = Dataset1.Tables("Rese")

            Connection_RDB.Close()

        Catch ex As Exception
            ' Any failure, including a bad server name or a missing file, lands here. The grid
            ' keeps its previous data source, and the list is not rebuilt after the dialog closes.
            MsgBox("データベースの設定が正しくありません" & vbCrLf & vbCrLf & "再度設定を行ってください" & vbCrLf & vbCrLf & ex.ToString)
            DBSetting.ShowDialog()
        End Try

    End Sub

    Private Sub btn患者登録_Click(sender As System.Object, e As System.EventArgs) Handles btn患者登録.Click
        frm患者登録.ShowDialog()
    End Sub

    Private Sub btn来局予定日_Click(sender As System.Object, e As System.EventArgs)
        frm来局予定日.Show()
        Me.Close()
    End Sub

    Private Sub dgvレセデータ_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvレセデータ.CellClick

        ' True only for a cell of column 0, the 削除 button column; clicks on any other column, and
        ' on the headers (row -1), do nothing here.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 0 Then
            '削除ボタンがクリックされた時のみ確認表示する
            Dim DelDate, DelYaku, DelPay As String

            ' The key values come from the current cell's row, not from e.RowIndex.
            DelPay = dgvレセデータ("支払機関コード", dgvレセデータ.CurrentCell.RowIndex).Value

            DelDate = dgvレセデータ("調剤年月コード", dgvレセデータ.CurrentCell.RowIndex).Value

            DelYaku = dgvレセデータ("薬局番号", dgvレセデータ.CurrentCell.RowIndex).Value

            Dim con As New SqlClient.SqlConnection

            ' With DefaultButton2, Cancel is the default button, so pressing Enter does not
            ' delete.
            Select Case (MsgBox("(" & dgvレセデータ("調剤年月", dgvレセデータ.CurrentCell.RowIndex).Value & ")「" & dgvレセデータ("支払機関名", dgvレセデータ.CurrentCell.RowIndex).Value & "」のデータを削除します", MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "削除確認"))
                Case MsgBoxResult.Ok
                    '「OK」ボタンがクリックされたとき
                    'Xmlの内容をXmlreader内で変数に代入
                    xmlRead.XmlReader("C:\DBSetting.xml")

                    con.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

                    ' This deletes every visit row behind the selected grid row, matching all
                    ' three key columns. A key read as Nothing is sent as an empty string.
                    Dim cmd As New SqlCommand("DELETE FROM レセ来局情報 WHERE 薬局番号 = @yaku AND 支払機関コード = @pay AND 調剤年月 = @date", con)
                    cmd.Parameters.AddWithValue("@yaku", If(DelYaku, ""))
                    cmd.Parameters.AddWithValue("@pay", If(DelPay, ""))
                    cmd.Parameters.AddWithValue("@date", If(DelDate, ""))

                    con.Open()
                    cmd.ExecuteNonQuery()
                    con.Close()


                Case MsgBoxResult.Cancel
                    '「キャンセル」ボタンがクリックされたとき
                    MsgBox("キャンセルしました")

            End Select

            'リストの再作成
            レセデータリスト作成()
            ' The list and both dates are refreshed whether the user chose OK or Cancel.
            txt国保最終日.Text = xmlRead.国保最終調剤日()
            txt社保最終日.Text = xmlRead.社保最終調剤日()

        End If

    End Sub

    Private Sub btn来局予定一覧_Click(sender As System.Object, e As System.EventArgs) Handles btn来局予定一覧.Click
        ' This screen opens modelessly, and then the menu closes.
        frm来局予定一覧.Show()
        Me.Close()
    End Sub

    Private Sub btn来局カレンダー_Click(sender As System.Object, e As System.EventArgs) Handles btn来局カレンダー.Click
        ' The same screen as btn来局予定日 opens; this handler is the one wired to a button.
        frm来局予定日.Show()
        Me.Close()
    End Sub


    Private Sub 終了qToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 終了qToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub データベース設定dToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles データベース設定dToolStripMenuItem.Click
        DBSetting.ShowDialog()
    End Sub

    Private Sub 非営業日ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 非営業日ToolStripMenuItem.Click
        frm非営業日設定.ShowDialog()
    End Sub

    Private Sub レセ基本マスター設定rToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        frmWebAccess.ShowDialog()
    End Sub

    Private Sub コメント編集cToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles コメント編集cToolStripMenuItem.Click
        frmコメント編集.ShowDialog()
    End Sub

    Private Sub バージョン情報vToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles バージョン情報vToolStripMenuItem.Click
        frmVersion.ShowDialog()
    End Sub

    Private Sub btnリストビュー_Click(sender As System.Object, e As System.EventArgs) Handles btnリストビュー.Click
        ' The list view opens modelessly, and then the menu closes.
        frmリストビュー.Show()
        Me.Close()
    End Sub


    ''' <summary>
    ''' The full patient list opens only when C:\ReseOnlineRegistration.xml exists and its code
    ''' matches xmlRead.str認証コード.
    ''' </summary>
    Private Sub btn全患者リストビュー_Click(sender As System.Object, e As System.EventArgs) Handles btn全患者リストビュー.Click

        'まず認証がされているかをチェックする
        Dim Filepath As String = "C:\ReseOnlineRegistration.xml"

        '認証ファイルがあれば
        If IO.File.Exists(Filepath) Then

            Dim RegistrationInfo As xmlRead.RegistrationClass
            Dim objFile As FileStream
            'XMLシリアル化するクラスを使用（読み込むオブジェクトの型）
            Dim objXml As New XmlSerializer(GetType(xmlRead.RegistrationClass))

            'ファイルを開く
            objFile = New FileStream(Filepath, FileMode.Open)

            '読み込む
            RegistrationInfo = DirectCast(objXml.Deserialize(objFile), xmlRead.RegistrationClass)
            ' On a mismatch, the menu also closes. When the file is missing, the menu stays open.
            If Not xmlRead.str認証コード = RegistrationInfo.strRegistrationCode Then
                '認証コードが一致しなければここで終了
                MsgBox("全患者リストビューは認証が必要です")
                objFile.Close()
                Me.Close()

                Exit Sub
            End If
            objFile.Close()

        Else
            '認証ファイルがなければ、終了
            MsgBox("全患者リストビューは認証が必要です")
            Exit Sub

        End If

        ' This runs only after the file was read and its code matched.
        frm全患者リストビュー.Show()

    End Sub

    Private Sub 認証コード設定ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 認証コード設定ToolStripMenuItem.Click
        frmRegistration.ShowDialog()
    End Sub
End Class
