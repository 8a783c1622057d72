''' <summary>
''' Shows a 29-day calendar of predicted pharmacy visits and, for the chosen day, the patients
''' expected on it, all read from the レセ来局予測データ table on a SQL Server whose location comes from an
''' XML settings file. The first calendar day lives in txtFirstDay; the scroll bar, the mouse wheel
''' and the arrow keys at the grid's edges move it and then call カレンダー変更, which rewrites the 29 rows
''' that カレンダー初期設定 created at load. Selecting a calendar row runs 患者リスト更新, which binds that day's
''' patients and colours each comment cell. Right-clicking a patient stores the row in intRow and
''' opens a menu built from the comment master; choosing an item toggles that comment for the
''' patient and rebuilds the patient's forecast comment and colour. The release button deletes the
''' patient's registration and forecast rows and then redraws both grids.
''' </summary>
Public Class frmリストビュー
    ''' <summary>
    ''' Row index of the patient last right-clicked in dgv患者リスト, set before the context menu opens
    ''' and read back when one of its items is clicked.
    ''' </summary>
    Dim intRow As Integer

    Private Sub frmリストビュー_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call xmlRead.来局患者予測DB作成()
        ' txtFirstDay must hold a date before カレンダー初期設定 runs, because that method reads it to work
        ' out every row's date.
        txtFirstDay.Text = Date.Today
        Call カレンダー初期設定()
        Call 右クリックメニュー設定()
        ' The scroll bar value is a day offset from today, so its range allows the first day to
        ' move up to one year either way.
        vsbカレンダー.Minimum = -365
        vsbカレンダー.Maximum = 365

        dgvカレンダー.MultiSelect = False
        dgvカレンダー.AllowUserToResizeRows = False
        dgvカレンダー.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        dgv患者リスト.MultiSelect = False
        dgv患者リスト.AllowUserToResizeRows = False
        dgv患者リスト.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub
    ''' <summary>
    ''' Adds the calendar's rows. It runs once at load, and カレンダー変更 later overwrites these same
    ''' rows, so that method assumes the rows are already there.
    ''' </summary>
    Private Sub カレンダー初期設定()
        Dim cn As New SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim i As Integer
        Dim datViewDay As Date
        Dim ds As New DataSet("来局患者予測")
        Dim datT As DataTable
        Dim drDNP As DataRow

        ' Settings are read again on every call. Each method builds its own connection, and
        ' DataAdapter.Fill opens and closes a closed connection by itself.
        Call xmlRead.XmlReader("C:\DBSetting.xml") 'XMLファイルから情報を取得する
        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        ' Makes 29 rows, for days 0 to 28. For example, a first day of the 1st gives rows running
        ' from the 1st to the 29th.
        For i = 0 To 28
            datViewDay = DateAdd(DateInterval.Day, i, CDate(txtFirstDay.Text))
            da = New SqlClient.SqlDataAdapter("SELECT COUNT(*) as 患者数 FROM レセ来局予測データ as r WHERE r.来局予測日 = @day", cn)
            da.SelectCommand.Parameters.AddWithValue("@day", datViewDay)
            ' The same DataSet table is reused on every pass. The Clear at the end of the loop
            ' keeps Rows(0) holding this day's count rather than the first day's count.
            da.Fill(ds, "登録済患者")
            datT = ds.Tables("登録済患者")
            drDNP = datT.Rows(0)

            dgvカレンダー.Rows.Add() '新規行を追加
            dgvカレンダー.Item("日付", i).Value = datViewDay
            ' A day with no predicted patients leaves its count cell empty instead of showing 0.
            If drDNP("患者数") <> 0 Then
                dgvカレンダー.Item("患者数", i).Value = drDNP("患者数")
            End If
            dgvカレンダー.Item("日付", i).Style.ForeColor = 曜日色(datViewDay)
            If datViewDay = Date.Today Then
                dgvカレンダー.Item("日付", i).Style.BackColor = Color.Orange
            End If
            datT.Clear()
        Next
    End Sub

    ''' <summary>
    ''' Same counting as カレンダー初期設定, but on rows that already exist. Each cell that might keep an old
    ''' value is reset explicitly.
    ''' </summary>
    Private Sub カレンダー変更()
        Dim cn As New SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim datViewDay As Date
        Dim ds As New DataSet("来局患者予測")
        Dim datT As DataTable
        Dim drDNP As DataRow
        Dim i As Integer

        Call xmlRead.XmlReader("C:\DBSetting.xml") 'XMLファイルから情報を取得する
        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        For i = 0 To 28
            datViewDay = DateAdd(DateInterval.Day, i, CDate(txtFirstDay.Text))
            da = New SqlClient.SqlDataAdapter("SELECT COUNT(*) as 患者数 FROM レセ来局予測データ as r WHERE r.来局予測日 = @day", cn)
            da.SelectCommand.Parameters.AddWithValue("@day", datViewDay)
            da.Fill(ds, "登録済患者")
            datT = ds.Tables("登録済患者")
            drDNP = datT.Rows(0)

            dgvカレンダー.Item("日付", i).Value = datViewDay
            If drDNP("患者数") <> 0 Then
                dgvカレンダー.Item("患者数", i).Value = drDNP("患者数")
            Else
                ' The row has been reused, so a zero count must blank a number left over from the
                ' previous date.
                dgvカレンダー.Item("患者数", i).Value = ""
            End If
            dgvカレンダー.Item("日付", i).Style.ForeColor = 曜日色(datViewDay)
            If datViewDay = Date.Today Then
                dgvカレンダー.Item("日付", i).Style.BackColor = Color.Orange
            Else
                ' The orange marker has to be cleared here, because after a shift this row may
                ' hold a day other than today.
                dgvカレンダー.Item("日付", i).Style.BackColor = Color.White
            End If
            datT.Clear()
        Next
        dgvカレンダー.Refresh()
    End Sub
    ''' <summary>
    ''' Runs one query per date, so each calendar refresh makes 29 extra queries against the
    ''' non-business-day table.
    ''' </summary>
    Private Function 曜日色(ByVal datDay As Date) As Color      '曜日によって文字の色を変更する
        Dim cn As New SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As New DataSet("表示色")
        Dim sqlCB As SqlClient.SqlCommandBuilder
        Dim dt As DataTable

        Try
            Call xmlRead.XmlReader("C:\DBSetting.xml") 'XMLファイルから薬局番号、患者番号とDBLocationを取得する
            cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"
            da = New SqlClient.SqlDataAdapter("SELECT * FROM レセ非営業日 as r WHERE r.非営業日 = @day", cn) '非営業日の検索
            da.SelectCommand.Parameters.AddWithValue("@day", datDay)
            da.Fill(ds, "非")
            sqlCB = New SqlClient.SqlCommandBuilder(da)
            dt = ds.Tables("非")
            If dt.Rows.Count = 0 Then
                ' Saturday is shown blue. A date in レセ非営業日 is red, whatever its weekday.
                If Weekday(datDay, FirstDayOfWeek.Sunday) = vbSaturday Then
                    曜日色 = Drawing.Color.Blue
                Else
                    曜日色 = Drawing.Color.Black
                End If
            Else
                曜日色 = Drawing.Color.Red
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Scrolling up moves the first day one day earlier and scrolling down one day later. The
    ''' scroll bar follows only while it is inside its ±365 range, so the text date can pass the
    ''' bar's limits.
    ''' </summary>
    Private Sub frmリストビュー_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        If e.Delta > 0 Then
            txtFirstDay.Text = DateAdd(DateInterval.Day, -1, CDate(txtFirstDay.Text))
            If vsbカレンダー.Value > vsbカレンダー.Minimum Then
                vsbカレンダー.Value -= 1
            End If
            Call カレンダー変更()
        Else
            txtFirstDay.Text = DateAdd(DateInterval.Day, 1, CDate(txtFirstDay.Text))
            If vsbカレンダー.Value < vsbカレンダー.Maximum Then
                vsbカレンダー.Value += 1
            End If
            Call カレンダー変更()
        End If
        ' Refreshes the patient list for the selected row, whose date has just changed.
        Call 患者リスト更新()
    End Sub

    Private Sub btn戻る_Click(sender As Object, e As EventArgs) Handles btn戻る.Click
        Me.Close()
    End Sub

    Private Sub frmリストビュー_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        frmMenu.Show()
    End Sub

    Private Sub vsbカレンダー_Scroll(sender As Object, e As ScrollEventArgs) Handles vsbカレンダー.Scroll
        ' Recomputes the first day from the bar, so a bar value of 10 makes the first day today
        ' plus 10. Any offset added by the wheel or the keys beyond the bar's range is dropped
        ' here.
        txtFirstDay.Text = DateAdd(DateInterval.Day, vsbカレンダー.Value, Date.Today)
        Call カレンダー変更()
    End Sub

    Private Sub dgvカレンダー_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvカレンダー.CellClick
        Call 患者リスト更新()
    End Sub

    Private Sub 患者リスト更新()
        Dim cn As SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        ' Needs a current cell in the calendar; the date comes from that row's 日付 column.
        Dim datViewDay As Date = dgvカレンダー.Item("日付", dgvカレンダー.CurrentCell.RowIndex).Value
        Dim i As Integer
        cn = New SqlClient.SqlConnection
        Call xmlRead.XmlReader("C:\DBSetting.xml") 'XMLファイルから情報を取得する
        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        Dim ds As New DataSet("来局患者予測")
        da = New SqlClient.SqlDataAdapter("SELECT r.薬局番号, r.来局予測日, r.患者番号, r.患者氏名, r.医療機関名, r.医師名, r.剤形コード, r.調剤日, r.調剤数量, r.コメント, r.カラー FROM レセ来局予測データ as r WHERE r.来局予測日 = @day", cn)
        da.SelectCommand.Parameters.AddWithValue("@day", datViewDay)

        da.Fill(ds, "登録済患者")
        ' Binding a fresh table replaces the grid's columns and rows. The colour loop below has to
        ' run after this, because rebinding drops the cell styles.
        dgv患者リスト.DataSource = ds.Tables("登録済患者")
        'コメント欄の色をカラーコードでセット
        For i = 0 To dgv患者リスト.Rows.Count - 1
            ' Blank or null colour values give a white comment cell.
            If Not IsDBNull(dgv患者リスト.Item("カラー", i).Value) AndAlso Not dgv患者リスト.Item("カラー", i).Value = Nothing Then
                ' A value starting with "ff" is read as hex ARGB. For example, "ff0000ff" converts
                ' to the Int32 -16776961, which is opaque blue. Any other value is taken as a
                ' colour name such as "Yellow".
                If dgv患者リスト.Item("カラー", i).Value.substring(0, 2) = "ff" Then
                    dgv患者リスト.Item("コメント", i).Style.BackColor = Color.FromArgb(Convert.ToInt32(CStr(dgv患者リスト.Item("カラー", i).Value), 16))
                Else
                    dgv患者リスト.Item("コメント", i).Style.BackColor = Color.FromName(dgv患者リスト.Item("カラー", i).Value)
                End If
            Else
                dgv患者リスト.Item("コメント", i).Style.BackColor = Color.White
            End If
        Next
        ' Leaves no patient selected after a refresh, so the release button asks for a selection
        ' until a row is clicked again.
        dgv患者リスト.CurrentCell = Nothing

    End Sub
    ''' <summary>
    ''' Fills the right-click menu from undeleted master comments in 優先順位 order.
    ''' ContextMenuStrip1_ItemClicked reads the comment number back out of the leading "[number]"
    ''' text built here, so the two formats must stay in step.
    ''' </summary>
    Private Sub 右クリックメニュー設定()
        ContextMenuStrip1.Items.Clear()

        Dim da As SqlClient.SqlDataAdapter
        Dim cn As SqlClient.SqlConnection
        Dim sqlCB As SqlClient.SqlCommandBuilder
        Dim dt As DataTable
        Dim dr As DataRow
        Dim ds As DataSet
        Dim itmCommentMaster As New ToolStripMenuItem

        cn = New SqlClient.SqlConnection
        Call xmlRead.XmlReader("C:\DBSetting.xml") 'XMLファイルから情報を取得する
        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"
        ds = New DataSet("コメントマスター")
        da = New SqlClient.SqlDataAdapter("SELECT * FROM レセコメントマスター as r WHERE r.削除 = 0 ORDER BY r.優先順位", cn)
        da.Fill(ds, "コメント")
        sqlCB = New SqlClient.SqlCommandBuilder(da)
        dt = ds.Tables("コメント")
        If dt.Rows.Count = 0 Then
            ' With no master comments the menu stays empty, and the image-margin setting below is
            ' skipped.
            Exit Sub
        Else
            For i As Integer = 0 To dt.Rows.Count - 1
                dr = dt.Rows(i)
                If IsDBNull(dr("略称")) Then
                    ' Example text: number 3, comment "要確認", no abbreviation gives "[3] 要確認".
                    itmCommentMaster.Text = "[" & dr("コメント番号") & "] " & dr("コメント")
                Else
                    itmCommentMaster.Text = "[" & dr("コメント番号") & "] " & dr("コメント") & " [ " & dr("略称") & " ]"
                End If
                Call ContextMenuStrip1.Items.Add(itmCommentMaster.Text)
            Next
        End If
        ContextMenuStrip1.ShowImageMargin = False 'メニュー項目の左側にできるスペースを削除
    End Sub

    Private Sub dgv患者リスト_CellContextMenuStripNeeded(sender As Object, e As DataGridViewCellContextMenuStripNeededEventArgs) Handles dgv患者リスト.CellContextMenuStripNeeded
        ' Header cells have row index -1 and get no menu.
        If e.RowIndex >= 0 Then
            intRow = e.RowIndex
            e.ContextMenuStrip = Me.ContextMenuStrip1
        End If
    End Sub


    Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        Dim strSQL As String
        Dim strOP As String
        Dim da As SqlClient.SqlDataAdapter
        Dim cn As SqlClient.SqlConnection
        Dim sqlCB As SqlClient.SqlCommandBuilder
        Dim dt As DataTable
        Dim dr As DataRow
        Dim ds As DataSet
        Dim dgv As DataGridView
        Dim i As Integer
        Dim flagColor As Boolean
        Dim strComNo As String
        Dim intComNo As Integer

        Dim cms As ContextMenuStrip = CType(sender, ContextMenuStrip)
        ' Finds the grid by the menu's source control name among the form's direct child controls.
        dgv = CType(Me.Controls(cms.SourceControl.Name), DataGridView)
        Dim dgvPatientNo As String
        Dim dgvPharmacyNo As String

        ' Uses the row remembered when the menu opened, because the click event does not carry a
        ' row.
        dgvPatientNo = dgv("患者番号", intRow).Value
        dgvPharmacyNo = dgv("薬局番号", intRow).Value

        'コメント欄のトゥールチップスをクリックし、その内容をデータベースに保存する
        'データベースをコメント番号、コメント、固定コメント、優先順位、略称のリストで取得する
        If dgvPatientNo = "" Then
            MsgBox("患者を左欄から選択して下さい")
            Exit Sub
        Else
            ' For "[12] text", IndexOf("]") is 3 and Substring(1, 2) gives "12". TryParse then
            ' writes 12 into intComNo.
            intComNo = e.ClickedItem.Text.IndexOf("]")
            strComNo = e.ClickedItem.Text.Substring(1, intComNo - 1)
            If Int32.TryParse(strComNo, System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.InvariantInfo, intComNo) Then
                intComNo = strComNo
            End If

            cn = New SqlClient.SqlConnection
            Call xmlRead.XmlReader("C:\DBSetting.xml") 'XMLファイルから情報を取得する
            cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"
            ds = New DataSet("患者コメント")
            da = New SqlClient.SqlDataAdapter("SELECT * FROM レセ患者コメント as r WHERE r.薬局番号 = @pharmacyNo AND r.患者番号 = @patientNo AND r.コメント番号 = @commentNo", cn)
            da.SelectCommand.Parameters.AddWithValue("@pharmacyNo", dgvPharmacyNo)
            da.SelectCommand.Parameters.AddWithValue("@patientNo", dgvPatientNo)
            da.SelectCommand.Parameters.AddWithValue("@commentNo", intComNo)
            da.Fill(ds, "コメント")
            sqlCB = New SqlClient.SqlCommandBuilder(da)
            dt = ds.Tables("コメント")
            ' Works as a toggle. A comment the patient lacks is inserted, and one the patient
            ' already has is deleted after confirmation.
            If dt.Rows.Count = 0 Then
                dr = dt.NewRow
                dr("薬局番号") = dgvPharmacyNo
                dr("患者番号") = dgvPatientNo
                dr("コメント番号") = intComNo
                dt.Rows.Add(dr)
                da.Update(dt)
            Else
                dr = dt.Rows(0)
                Dim iCheck As String
                iCheck = MessageBox.Show(e.ClickedItem.Text & "を削除します", "削除確認", MessageBoxButtons.OKCancel)
                If iCheck = vbOK Then
                    strSQL = "DELETE FROM レセ患者コメント WHERE 薬局番号 = @pharmacyNo AND 患者番号 = @patientNo AND コメント番号 = @commentNo"
                    Dim cmm5 As New SqlClient.SqlCommand(strSQL, cn)
                    cmm5.Parameters.AddWithValue("@pharmacyNo", CInt(dgvPharmacyNo))
                    cmm5.Parameters.AddWithValue("@patientNo", CInt(dgvPatientNo))
                    cmm5.Parameters.AddWithValue("@commentNo", intComNo)
                    ' Unlike Fill, ExecuteNonQuery needs the connection opened by hand.
                    cn.Open()
                    cmm5.ExecuteNonQuery()
                    cn.Close()
                End If
            End If

            'レセコメントマスター内のコメントを優先順位で並び替え連結する
            xmlRead.strComment = ""
            xmlRead.strColor = ""

            ' The Boolean False is joined into the SQL as the text 'False' for the deletion-flag
            ' test, while the patient keys go in as parameters.
            strOP = "SELECT pt.薬局番号, pt.患者番号,  m.優先順位, m.略称, m.固定コメント, m.カラーコード, m.削除 FROM レセコメントマスター as m INNER JOIN レセ患者コメント as pt ON m.コメント番号 = pt.コメント番号 WHERE pt.薬局番号 = @pharmacyNo AND pt.患者番号 = @patientNo AND m.削除 = '" & False & "' ORDER BY m.優先順位"
            da = New SqlClient.SqlDataAdapter(strOP, cn)
            da.SelectCommand.Parameters.AddWithValue("@pharmacyNo", dgvPharmacyNo)
            da.SelectCommand.Parameters.AddWithValue("@patientNo", dgvPatientNo)
            da.Fill(ds, "コメント")
            sqlCB = New SqlClient.SqlCommandBuilder(da)
            dt = ds.Tables("コメント")

            If dt.Rows.Count = 0 Then
                cn.Close()
                Exit Sub
            Else
                flagColor = False
                ' Abbreviations are joined in priority order. For example, "A" then "B" gives
                ' "AB". Only the first non-null colour code is kept.
                For i = 0 To dt.Rows.Count - 1
                    dr = dt.Rows(i)
                    If Not IsDBNull(dr("略称")) Then
                        xmlRead.strComment = xmlRead.strComment & dr("略称")
                    End If
                    If Not IsDBNull(dr("カラーコード")) And Not flagColor Then
                        xmlRead.strColor = dr("カラーコード")
                        flagColor = True
                    End If
                Next
            End If

            '来局予測データのコメント欄をアップデートする
            strOP = "SELECT * FROM レセ来局予測データ as r WHERE r.薬局番号 = @pharmacyNo AND r.患者番号 = @patientNo"
            da = New SqlClient.SqlDataAdapter(strOP, cn)
            da.SelectCommand.Parameters.AddWithValue("@pharmacyNo", dgvPharmacyNo)
            da.SelectCommand.Parameters.AddWithValue("@patientNo", dgvPatientNo)
            da.Fill(ds, "来局予測")
            sqlCB = New SqlClient.SqlCommandBuilder(da)
            dt = ds.Tables("来局予測")
            If dt.Rows.Count = 0 Then
                cn.Close()
                Exit Sub
            Else
                ' Only the first forecast row returned for this patient gets the new comment and
                ' colour.
                dr = dt.Rows(0)
                dr("コメント") = xmlRead.strComment
                dr("カラー") = xmlRead.strColor
                da.Update(dt)
            End If

            'ディスプレイを更新し
            Call 患者リスト更新()
            cn.Close()
        End If
    End Sub

    Private Sub btn印刷_Click(sender As Object, e As EventArgs) Handles btn印刷.Click
        ' The shared print-kind value tells the preview form what to print, so it must be set
        ' before the form is shown.
        xmlRead.str印刷種類 = "登録患者"
        frmリストプレビュー.ShowDialog()
    End Sub


    Private Sub dgvカレンダー_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvカレンダー.KeyDown
        ' Only Up on the top row or Down on the last row, row 28, shift the window by one day. Any
        ' other row just moves the selection inside the grid.
        If e.KeyCode = Keys.Up And dgvカレンダー.CurrentCell.RowIndex = 0 Then
            txtFirstDay.Text = DateAdd(DateInterval.Day, -1, CDate(txtFirstDay.Text))
            If vsbカレンダー.Value > vsbカレンダー.Minimum Then
                vsbカレンダー.Value -= 1
            End If
            Call カレンダー変更()
        ElseIf e.KeyCode = Keys.Down And dgvカレンダー.CurrentCell.RowIndex = 28 Then
            txtFirstDay.Text = DateAdd(DateInterval.Day, 1, CDate(txtFirstDay.Text))
            If vsbカレンダー.Value < vsbカレンダー.Maximum Then
                vsbカレンダー.Value += 1
            End If
            Call カレンダー変更()
        End If
    End Sub

    Private Sub dgvカレンダー_KeyUp(sender As Object, e As KeyEventArgs) Handles dgvカレンダー.KeyUp
        ' Runs after every key release, so the patient list follows whichever calendar row is now
        ' current.
        Call 患者リスト更新()
    End Sub

    Private Sub btn患者登録解除_Click(sender As Object, e As EventArgs) Handles btn患者登録解除.Click
        Dim cn As SqlClient.SqlConnection
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As DataSet
        Dim sqlCB As SqlClient.SqlCommandBuilder
        Dim dt As DataTable
        Dim dr As DataRow
        Dim strSQL As String
        Dim strCheckPatient As String
        Dim dgvPatientNo As String
        Dim dgvPharmacyNo As String

        ' A current cell exists only after a patient row has been clicked, because 患者リスト更新 clears
        ' it.
        If IsNothing(dgv患者リスト.CurrentCell) Then
            MsgBox("患者を選択してください")
            Exit Sub
        End If
        dgvPatientNo = dgv患者リスト.Item("患者番号", dgv患者リスト.CurrentCell.RowIndex).Value
        dgvPharmacyNo = dgv患者リスト.Item("薬局番号", dgv患者リスト.CurrentCell.RowIndex).Value


        'レセ患者登録テーブルから患者を抽出する。片方削除等の複雑な作業を考えこの環境でOp
        cn = New SqlClient.SqlConnection
        Call xmlRead.XmlReader("C:\DBSetting.xml") 'XMLファイルから情報を取得する
        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"
        ds = New DataSet("登録患者リスト")
        da = New SqlClient.SqlDataAdapter("SELECT * FROM レセ患者登録 as r WHERE r.薬局番号 = @pharmacyNo AND r.患者番号 = @patientNo", cn)
        da.SelectCommand.Parameters.AddWithValue("@pharmacyNo", dgvPharmacyNo)
        da.SelectCommand.Parameters.AddWithValue("@patientNo", dgvPatientNo)
        da.Fill(ds, "T")
        sqlCB = New SqlClient.SqlCommandBuilder(da)
        dt = ds.Tables("T")

        If dt.Rows.Count = 0 Then
            MsgBox(dgv患者リスト.Item("患者氏名", dgv患者リスト.CurrentCell.RowIndex).Value & " 様はすでに登録が解除されています。" & vbNewLine & vbNewLine & "この来局予測データも次回レセプト読込時になくなります")
        Else
            dr = dt.Rows(0)
            strCheckPatient = MessageBox.Show(dgv患者リスト.Item("患者氏名", dgv患者リスト.CurrentCell.RowIndex).Value & " 様の登録を解除します", "登録解除の確認", MessageBoxButtons.OKCancel)
            If strCheckPatient = vbOK Then
                ' The registration is deleted first, and then every forecast row for the same
                ' pharmacy and patient, whatever its date.
                strSQL = "DELETE FROM レセ患者登録 WHERE 薬局番号 = @pharmacyNo AND 患者番号 = @patientNo"
                Dim cmm As New SqlClient.SqlCommand(strSQL, cn)
                cmm.Parameters.AddWithValue("@pharmacyNo", dgvPharmacyNo)
                cmm.Parameters.AddWithValue("@patientNo", dgvPatientNo)
                cn.Open()
                cmm.ExecuteNonQuery()
                cn.Close()

                strSQL = "DELETE FROM レセ来局予測データ WHERE 薬局番号 = @pharmacyNo AND 患者番号 = @patientNo"
                Dim cmm2 As New SqlClient.SqlCommand(strSQL, cn)
                cmm2.Parameters.AddWithValue("@pharmacyNo", dgvPharmacyNo)
                cmm2.Parameters.AddWithValue("@patientNo", dgvPatientNo)
                cn.Open()
                cmm2.ExecuteNonQuery()
                cn.Close()
            End If
        End If
        cn.Close()

        ' Recounts the calendar and reloads the list so the removed patient vanishes from both
        ' grids.
        Call カレンダー変更()
        Call 患者リスト更新()
    End Sub
End Class
