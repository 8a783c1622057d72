' Maintains the non-business days stored per pharmacy in table レセ非営業日. Load fills the pharmacy
' list from the pharmacy numbers in レセ患者基本情報 and sets default inputs, then 再表示 binds the grid to
' the selected year's rows. The add button checks the inputs, then runs 曜日追加 (every date of one
' weekday in the year) and 日付追加 (one date with an optional name), and redisplays. Clicking the
' grid's first column deletes that row after confirmation. Each method builds its own connection
' from the server location that xmlRead returns after reading the settings file.
Imports System.Data.SqlClient

Public Class frm非営業日設定

    Private Sub frm非営業日設定_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmb1 As SqlCommandBuilder
        Dim conn As New SqlClient.SqlConnection
        xmlRead.XmlReader("C:\DBSetting.xml")
        conn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        '非営業日用データセット作成
        Dim da非営業日 As SqlDataAdapter
        Dim dtr非営業日 As DataRow
        Dim ds非営業日 As New DataSet("ds非営業日")

        '薬局取得
        da非営業日 = New SqlDataAdapter("SELECT r.薬局番号 FROM レセ患者基本情報 as r GROUP BY r.薬局番号", conn)
        da非営業日.Fill(ds非営業日, "dt薬局")
        cmb1 = New SqlCommandBuilder(da非営業日)
        Dim dtb非営業日 As DataTable = ds非営業日.Tables("dt薬局")
        ' With no pharmacies, the method returns before the year and weekday defaults are set and
        ' before 再表示 runs.
        If dtb非営業日.Rows.Count = 0 Then
            MsgBox("薬局番号がありません。レセオンラインデータ取り込みを実行してください。")
            Exit Sub
        End If
        dtr非営業日 = dtb非営業日.Rows(0)

        cmb薬局番号.DisplayMember = "薬局番号"
        cmb薬局番号.ValueMember = "薬局番号"
        cmb薬局番号.DataSource = ds非営業日.Tables("dt薬局")

        '対象年の設定
        If cmb対象年.Text = "" Then
            cmb対象年.Items.Add(Year(Now))
            cmb対象年.Items.Add(Year(DateAdd(DateInterval.Year, 1, Now)))
            cmb対象年.Text = Year(Now)
        End If

        '曜日の設定
        If cmb週.Text = "" Then
            ' These texts are compared with WeekdayName output in 曜日追加, so a match needs a culture
            ' that returns Japanese weekday names.
            cmb週.Items.Add("日曜日")
            cmb週.Items.Add("月曜日")
            cmb週.Items.Add("火曜日")
            cmb週.Items.Add("水曜日")
            cmb週.Items.Add("木曜日")
            cmb週.Items.Add("金曜日")
            cmb週.Items.Add("土曜日")
            cmb週.Text = "日曜日"
        End If

        '日付の設定
        txt月.Text = 1
        txt日.Text = 1
        chk曜日.Checked = True

        conn.Close()

        再表示()
    End Sub

    Private Sub btn非営業日追加_Click(sender As Object, e As EventArgs) Handles btn非営業日追加.Click

        Try
            If cmb薬局番号.Text = "" Then
                MsgBox("薬局番号を選択してください")
                Exit Sub
            End If

            '日付・曜日のどちらのチェックが入っているか
            If (chk日付.Checked = False) And (chk曜日.Checked = False) Then
                MsgBox("曜日か日付にチェックを入れてください")
                Exit Sub
            End If

            '月の数字が適正かどうか
            If (CInt(txt月.Text) < 1) Or (CInt(txt月.Text) > 12) Then
                MsgBox("月の値が正しくありません")
                Exit Sub
            End If
            '日の数字が適正かどうか
            If (CInt(txt日.Text) < 1) Or (CInt(txt日.Text) > 31) Then
                MsgBox("日の値が正しくありません")
                Exit Sub
            End If
            ' Parsing the year/month/day string rejects days that the 1–31 check lets through,
            ' such as day 30 in month 2. The weekday choice is checked only when date mode is off.
            If chk日付.Checked = True Then
                Dim 確認日 As Date
                If Date.TryParse(cmb対象年.Text & "/" & txt月.Text & "/" & txt日.Text, 確認日) = False Then
                    MsgBox("日付が正しい値ではありません")
                    Exit Sub
                End If
            Else
                If cmb週.Text = "" And chk曜日.Checked = True Then
                    MsgBox("曜日を選択してください")
                    Exit Sub
                End If
            End If

            '非営業日追加
            曜日追加()

            日付追加()


            再表示()
        Catch ex As Exception
            MsgBox("エラー" & vbCrLf & ex.ToString)
        End Try
        txt月.Focus()

    End Sub
    Private Sub 再表示()
        Dim SQLstring As String
        Dim cmb1 As SqlCommandBuilder
        Dim conn As SqlClient.SqlConnection
        Dim da非営業日 As SqlDataAdapter
        Dim ds非営業日 As DataSet
        Dim dtb非営業日 As DataTable
        Try
            conn = New SqlClient.SqlConnection
            xmlRead.XmlReader("C:\DBSetting.xml")
            conn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            '非営業日用データセット作成
            ds非営業日 = New DataSet("ds非営業日")

            '非営業日リストの作成

            SQLstring = "SELECT * FROM レセ非営業日 as r WHERE r.非営業日 > @StartDate AND r.非営業日 < @EndDate ORDER BY 非営業日"

            da非営業日 = New SqlDataAdapter(SQLstring, conn)
            ' Both comparisons are strict, so for year Y the window is after Dec 31 of Y-1 and
            ' before Jan 1 of Y+1. That covers Jan 1 through Dec 31 of Y at midnight.
            da非営業日.SelectCommand.Parameters.AddWithValue("@StartDate", DateAdd(DateInterval.Day, -1, DateSerial(CInt(cmb対象年.Text), 1, 1)))
            da非営業日.SelectCommand.Parameters.AddWithValue("@EndDate", DateAdd(DateInterval.Year, 1, DateSerial(CInt(cmb対象年.Text), 1, 1)))
            da非営業日.Fill(ds非営業日, "dt非営業日")

            cmb1 = New SqlCommandBuilder(da非営業日)

            dtb非営業日 = ds非営業日.Tables("dt非営業日")

            ' Rows for every pharmacy are shown. Column 0 acts as the delete trigger in CellClick.
            dgv非営業日.DataSource = ds非営業日.Tables("dt非営業日")
            dgv非営業日.Refresh()

            conn.Close()
        Catch ex As Exception
            ' Any failure here, including CInt on an empty year, shows the setup message and
            ' closes the form.
            MsgBox("データベースの設定を実行してください")
            Me.Close()
        End Try

    End Sub

    Private Sub 曜日追加()
        Dim cmb予 As SqlCommandBuilder
        Dim conn As SqlClient.SqlConnection
        Dim da As SqlDataAdapter
        Dim 日付曜日 As Date

        If chk曜日.Checked = True Then
            Dim dtr曜日 As DataRow
            Dim ds曜日 As DataSet
            Dim dt曜日 As DataTable
            Dim 他曜日 As String

            'セットする曜日の日付の取得
            For i = 1 To 7
                他曜日 = WeekdayName(Weekday(DateSerial(cmb対象年.Text, 1, i), FirstDayOfWeek.Sunday), False, FirstDayOfWeek.System)

                If 他曜日 = cmb週.Text Then
                    日付曜日 = DateSerial(cmb対象年.Text, 1, i)
                End If
            Next
            ' The value stays at the default Date when no weekday name matched the combo text.
            If 日付曜日 = Nothing Then
                MsgBox("曜日のデータが正しくありません")
                Exit Sub
            End If

            '曜日による非営業日設定
            conn = New SqlClient.SqlConnection
            xmlRead.XmlReader("C:\DBSetting.xml")
            conn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            ds曜日 = New DataSet("ds非営業日")

            ' The whole table is loaded so that new rows can be inserted through cmb予's generated
            ' commands.
            da = New SqlDataAdapter("SELECT * FROM レセ非営業日", conn)
            da.Fill(ds曜日, "非")
            cmb予 = New SqlCommandBuilder(da)

            dt曜日 = ds曜日.Tables("非")

            ' Steps 7 days at a time until the date leaves the target year, giving 52 or 53 dates.
            Do Until Year(日付曜日) <> CInt(cmb対象年.Text)
                Dim cmb1 As SqlCommandBuilder
                ' Existence is tested by date only. A date already stored for any pharmacy is
                ' skipped.
                Dim ADA As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM レセ非営業日 as r WHERE r.非営業日 = @HolidayDate", conn)
                ADA.SelectCommand.Parameters.AddWithValue("@HolidayDate", 日付曜日)
                ADA.Fill(ds曜日, "在")
                cmb1 = New SqlCommandBuilder(ADA)
                Dim dtb As DataTable = ds曜日.Tables("在")

                If dtb.Rows.Count = 0 Then
                    dtr曜日 = dt曜日.NewRow()
                    dtr曜日.Item("薬局番号") = cmb薬局番号.Text
                    dtr曜日.Item("非営業日") = 日付曜日
                    dt曜日.Rows.Add(dtr曜日)

                End If
                ' Clearing 在 makes the next Fill's row count reflect only the next date.
                dtb.Clear()
                日付曜日 = DateAdd(DateInterval.Day, 7, 日付曜日)
            Loop

            ' One Update saves all the rows added in the loop. The adapter opens and closes the
            ' connection itself.
            da.Update(dt曜日)

            conn.Close()
        End If
    End Sub

    Private Sub 日付追加()
        If chk日付.Checked = True Then
            '日付による非営業日設定
            Dim 追加日 As Date

            ' DateSerial rolls an overflowing day into the next month. The click handler's string
            ' parse is what rejects such input first.
            If Date.TryParse(DateSerial(cmb対象年.Text, txt月.Text, txt日.Text), 追加日) = False Then
                MsgBox("日付を正しく入力してください")
                Exit Sub
            Else
                追加日 = DateSerial(cmb対象年.Text, txt月.Text, txt日.Text)
            End If

            Dim conn As New SqlClient.SqlConnection
            xmlRead.XmlReader("C:\DBSetting.xml")
            conn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            Dim dr As DataRow
            Dim ds As New DataSet("ds非営業日")
            Dim da As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM レセ非営業日", conn)

            da.Fill(ds, "非")
            Dim cmb1 As New SqlCommandBuilder(da)
            Dim dt As DataTable = ds.Tables("非")
            ' Like the weekday path, this looks up the date regardless of pharmacy.
            Dim ad As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM レセ非営業日 as r WHERE r.非営業日 = @HolidayDate", conn)
            ad.SelectCommand.Parameters.AddWithValue("@HolidayDate", 追加日)
            ad.Fill(ds, "在")
            Dim cmb2 As New SqlCommandBuilder(ad)
            Dim dtb As DataTable = ds.Tables("在")

            ' For a new row the name stays null when the name box is blank.
            If dtb.Rows.Count = 0 Then
                dr = dt.NewRow()
                dr.Item("薬局番号") = cmb薬局番号.Text
                dr.Item("非営業日") = 追加日
                If txt名称.Text <> "" Then
                    dr.Item("名称") = txt名称.Text
                End If
                dt.Rows.Add(dr)
                da.Update(dt)
            Else
                ' For an existing date with a name entered, only the name is overwritten, through
                ' cmb2's generated command. With no name, the user is just told that the date
                ' exists.
                Dim drt As DataRow = dtb.Rows(0)
                If txt名称.Text <> "" Then
                    drt.Item("名称") = txt名称.Text
                    ad.Update(dtb)
                Else
                    MsgBox(追加日.ToString("yyyy/MM/dd(ddd)") & drt.Item("名称") & "はすでに登録されています")
                End If
            End If

            conn.Close()
        End If
    End Sub

    Private Sub cmb対象年_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb対象年.SelectedIndexChanged
        再表示()
    End Sub


    Private Sub dgv非営業日_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgv非営業日.CellLeave

    End Sub

    Private Sub dgv非営業日_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv非営業日.CellClick
        ' RowIndex of -1 is the header, so header clicks are ignored.
        If e.RowIndex >= 0 AndAlso dgv非営業日.CurrentCell.ColumnIndex = 0 Then
            非営業日削除()
            再表示()
        End If
    End Sub
    Private Sub 非営業日削除()
        If dgv非営業日.RowCount = 0 Then
            Exit Sub
        End If

        Dim conn As SqlClient.SqlConnection
        ' Both values are read as strings. CDate turns the date back into a Date for the
        ' parameter.
        Dim 非営業日 As String = dgv非営業日.Item("非営業日", dgv非営業日.CurrentCell.RowIndex).Value
        Dim 薬局 As String = dgv非営業日.Item("薬局番号", dgv非営業日.CurrentCell.RowIndex).Value

        ' An empty date cell, such as on a blank row, means there is nothing to delete.
        If 非営業日 = "" Then
            MsgBox("行を選択してください")
            Exit Sub
        End If

        conn = New SqlClient.SqlConnection
        xmlRead.XmlReader("C:\DBSetting.xml")
        conn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        Dim msg As String
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not delete.
        msg = MsgBox(dgv非営業日.Item("非営業日", dgv非営業日.CurrentCell.RowIndex).Value & "を削除してもよろしいですか？", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel, "削除の確認")

        If msg = vbOK Then
            ' Both pharmacy and date must match, so the same date for other pharmacies is kept.
            Dim cmd As SqlCommand = New SqlCommand("DELETE FROM レセ非営業日 WHERE 薬局番号 = @PharmacyNo AND 非営業日 = @HolidayDate", conn)
            cmd.Parameters.AddWithValue("@PharmacyNo", 薬局)
            cmd.Parameters.AddWithValue("@HolidayDate", CDate(非営業日))
            ' A SqlCommand needs an open connection, unlike adapter Fill and Update, which open it
            ' themselves.
            conn.Open()
            cmd.ExecuteNonQuery()
            conn.Close()
        Else
            MsgBox("キャンセルしました")

        End If

    End Sub

    ''' <summary>
    ''' Leaving the combo also refreshes the grid, which covers a typed year that fires no
    ''' SelectedIndexChanged.
    ''' </summary>
    Private Sub cmb対象年_Leave(sender As Object, e As EventArgs) Handles cmb対象年.Leave
        再表示()
    End Sub

    Private Sub btn戻る_Click(sender As Object, e As EventArgs) Handles btn戻る.Click
        Me.Close()
    End Sub

    Private Sub frm非営業日設定_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposing on close releases the form and its controls.
        Me.Dispose()
    End Sub
End Class
