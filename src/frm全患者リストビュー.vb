' Shows a 29-day calendar of forecast visit counts from レセ全患者来局予測データ and, for the chosen day, the
' patients forecast to visit, with each comment cell colored from that row's カラー value.
' txtFirstDay holds the calendar's first day. The mouse wheel, scroll bar and edge arrow keys move
' it, and カレンダー変更 then refills the existing rows. A click or key release reloads the patient list
' for the selected date. A right-click menu built from レセコメントマスター toggles a comment on the clicked
' patient in レセ患者コメント, then rewrites that patient's combined abbreviation text and color in the
' forecast table, with the row passed between the two handlers through intRow.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class frm全患者リストビュー
    ''' <summary>
    ''' Grid row index of the patient under the last right-click, set in CellContextMenuStripNeeded
    ''' and read in ContextMenuStrip1_ItemClicked.
    ''' </summary>
    Private intRow As Integer
    Private Sub frm全患者リストビュー_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Called before any query of レセ全患者来局予測データ in this form.
        Call xmlRead.全患者来局患者予測DB作成()
        txtFirstDay.Text = Date.Today()
        ' Must run before any call to カレンダー変更, which writes into the 29 rows this call adds.
        Call カレンダー初期設定()
        '右クリックメニュー設定
        Call 右クリックメニュー設定()

        ' The scroll bar value is a day offset from today, read by vsbカレンダー_Scroll, so scrolling
        ' is limited to a year either side.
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
    ''' Adds one grid row per day for 29 days starting at txtFirstDay and fills in each day's
    ''' forecast count and text colors.
    ''' </summary>
    Private Sub カレンダー初期設定()
        Dim objCon = New SqlClient.SqlConnection
        Dim objDa As SqlClient.SqlDataAdapter
        Dim dataSet = New DataSet("来局患者予測")
        Dim datDay As Date

        ' The server name comes from xmlRead.DBLocation, read after xmlRead.XmlReader is given the
        ' settings file path.
        xmlRead.XmlReader("C:\DBSetting.xml")
        objCon.ConnectionString = "Data Source=" & xmlRead.DBLocation _
            & ";Initial Catalog=RDB;Integrated Security=true"

        For ix = 0 To 28
            Dim datable As DataTable
            Dim r As DataRow
            ' ix from 0 to 28 gives 29 consecutive days, so row ix always holds the first day plus
            ' ix.
            datDay = DateAdd(DateInterval.Day, ix, CDate(txtFirstDay.Text))
            objDa = New SqlClient.SqlDataAdapter _
                ("SELECT COUNT(*) as 患者数 FROM レセ全患者来局予測データ as r WHERE r.来局予測日 = @day",
                objCon)
            ' The date is passed as its CStr text, so SQL Server converts that text for the
            ' comparison.
            objDa.SelectCommand.Parameters.AddWithValue("@day", CStr(datDay))
            ' Fill opens and closes objCon itself, and each pass appends its single COUNT row to
            ' the same 登録済患者 table.
            objDa.Fill(dataSet, "登録済患者")
            datable = dataSet.Tables("登録済患者")
            r = datable.Rows(0)
            dgvカレンダー.Rows.Add()
            dgvカレンダー("日付", ix).Value = datDay
            ' Zero counts leave the cell empty, so only days with forecasts show a number.
            If r("患者数") <> 0 Then
                dgvカレンダー("患者数", ix).Value = r("患者数")
            End If
            '曜日設定
            dgvカレンダー("日付", ix).Style.ForeColor = 曜日色(datDay)

            If datDay = Date.Today Then
                dgvカレンダー("日付", ix).Style.BackColor = Color.Orange
            End If
            ' Without this Clear, Rows(0) on the next pass would still be the first day's count,
            ' because Fill appends rather than replaces.
            datable.Clear()
        Next ix
    End Sub
    ''' <summary>
    ''' Runs the same queries as カレンダー初期設定 but overwrites the rows already in the grid instead of
    ''' adding them, so those 29 rows must exist first.
    ''' </summary>
    Private Sub カレンダー変更()
        Dim objCon = New SqlClient.SqlConnection
        Dim objDa As SqlClient.SqlDataAdapter
        Dim dataSet = New DataSet("来局患者予測")
        Dim datDay As Date
        xmlRead.XmlReader("C:\DBSetting.xml")
        objCon.ConnectionString = "Data Source=" & xmlRead.DBLocation _
            & ";Initial Catalog=RDB;Integrated Security=true"

        For ix = 0 To 28
            Dim datable As DataTable
            Dim r As DataRow
            datDay = DateAdd(DateInterval.Day, ix, CDate(txtFirstDay.Text))
            objDa = New SqlClient.SqlDataAdapter _
                ("SELECT COUNT(*) as 患者数 FROM レセ全患者来局予測データ as r WHERE r.来局予測日 = @day",
                objCon)
            objDa.SelectCommand.Parameters.AddWithValue("@day", CStr(datDay))
            objDa.Fill(dataSet, "登録済患者")
            datable = dataSet.Tables("登録済患者")
            r = datable.Rows(0)
            dgvカレンダー("日付", ix).Value = datDay
            If r("患者数") <> 0 Then
                dgvカレンダー("患者数", ix).Value = r("患者数")
            Else
                ' Blanks the cell explicitly, because after a shift the row may still show the
                ' count of the day it held before.
                dgvカレンダー("患者数", ix).Value = ""
            End If
            '曜日設定
            dgvカレンダー("日付", ix).Style.ForeColor = 曜日色(datDay)
            
            If datDay = Date.Today Then
                dgvカレンダー("日付", ix).Style.BackColor = Color.Orange
            Else
                ' Resets the orange highlight left on whichever row showed today before the window
                ' moved.
                dgvカレンダー("日付", ix).Style.BackColor = Color.White

            End If
            datable.Clear()
        Next ix
        dgvカレンダー.Refresh()
    End Sub

    ''' <summary>
    ''' Returns red when the date is listed in レセ非営業日, otherwise blue for Saturday and black for
    ''' every other day, Sunday included. If any step throws, the exception is swallowed and the
    ''' function returns its default, Color.Empty.
    ''' </summary>
    Private Function 曜日色(datDay As Date) As Color
        Try
            Dim objCon As New SqlClient.SqlConnection
            Dim objBulder As SqlClient.SqlCommandBuilder
            xmlRead.XmlReader("C:\DBSetting.xml")
            objCon.ConnectionString = "Data Source=" & xmlRead.DBLocation _
                & ";Initial Catalog=RDB;Integrated Security=true"
            Dim objDa As SqlClient.SqlDataAdapter
            Dim dataSet = New DataSet("表示色")
            objDa = New SqlClient.SqlDataAdapter _
                ("SELECT * FROM レセ非営業日 as r WHERE r.非営業日 = @day",
                objCon)
            objDa.SelectCommand.Parameters.AddWithValue("@day", CStr(datDay))
            objDa.Fill(dataSet, "非")
            objBulder = New SqlClient.SqlCommandBuilder(objDa)
            Dim datable As DataTable = dataSet.Tables("非")
            If datable.Rows.Count = 0 Then
                ' Weekday counted from Sunday gives 7 for Saturday, which equals vbSaturday.
                If Weekday(datDay, FirstDayOfWeek.Sunday) = vbSaturday Then
                    曜日色 = Color.Blue
                Else
                    曜日色 = Color.Black
                End If
            Else
                曜日色 = Color.Red
            End If
        Catch ex As Exception

        End Try


    End Function

    ''' <summary>
    ''' A wheel move up (positive Delta) shows one day earlier, and a move down shows one day later.
    ''' The date text always moves, but the scroll bar only moves inside its ±365 range, so past a
    ''' limit the two disagree until the next scroll-bar drag resets the date from the bar.
    ''' </summary>
    Private Sub frm全患者リストビュー_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseWheel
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
        ' Reloads the list for the date now in the selected calendar row, which changed when the
        ' window shifted.
        Call 患者リスト更新()
    End Sub

    Private Sub btn戻る_Click(sender As System.Object, e As System.EventArgs) Handles btn戻る.Click
        Me.Close()
    End Sub

    Private Sub frm全患者リストビュー_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMenu.Show()
    End Sub

    Private Sub vsbカレンダー_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles vsbカレンダー.Scroll
        ' Recomputes the first day from today plus the bar value rather than stepping from the
        ' current text; for example, a value of -3 starts the window three days ago.
        txtFirstDay.Text = DateAdd(DateInterval.Day, vsbカレンダー.Value, Date.Today())
        Call カレンダー変更()
    End Sub

    Private Sub dgvカレンダー_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvカレンダー.CellClick
        Call 患者リスト更新()
    End Sub

    ''' <summary>
    ''' Loads every forecast row for the date in the selected calendar row, binds the table to the
    ''' grid, then colors each コメント cell from that row's カラー.
    ''' </summary>
    Private Sub 患者リスト更新()

        ' Reads CurrentCell, so a calendar row must be selected when this runs.
        Dim datDay As Date = dgvカレンダー("日付", dgvカレンダー.CurrentCell.RowIndex).Value
        Dim objCon = New SqlClient.SqlConnection
        Dim objDa As SqlClient.SqlDataAdapter
        Dim dataSet = New DataSet("来局患者予測")
        xmlRead.XmlReader("C:\DBSetting.xml")
        objCon.ConnectionString = "Data Source=" & xmlRead.DBLocation _
            & ";Initial Catalog=RDB;Integrated Security=true"

        objDa = New SqlClient.SqlDataAdapter _
                ("SELECT r.薬局番号, r.来局予測日, r.患者番号, r.患者氏名, r.医療機関名, r.医師名, r.剤形コード, r.調剤日, r.調剤数量, r.コメント, r.カラー FROM レセ全患者来局予測データ as r WHERE r.来局予測日 = @day",
                objCon)
        objDa.SelectCommand.Parameters.AddWithValue("@day", CStr(datDay))
        objDa.Fill(dataSet, "登録済患者")


        dgv患者リスト.DataSource = dataSet.Tables("登録済患者")

        For ix = 0 To dgv患者リスト.Rows.Count - 1
            ' DBNull and empty strings, which VB treats as equal to Nothing, both give a white
            ' cell.
            If Not IsDBNull(dgv患者リスト("カラー", ix).Value) AndAlso Not dgv患者リスト("カラー", ix).Value = Nothing Then
                ' A value starting with "ff" is read as hex ARGB: "ffff0000" parses to -65536,
                ' which FromArgb turns into opaque red. Any other value is taken as a color name
                ' such as "Red".
                If dgv患者リスト("カラー", ix).Value.substring(0, 2) = "ff" Then
                    dgv患者リスト("コメント", ix).Style.BackColor = Color.FromArgb(Convert.ToInt32(CStr(dgv患者リスト("カラー", ix).Value), 16))
                Else
                    dgv患者リスト("コメント", ix).Style.BackColor = Color.FromName(dgv患者リスト("カラー", ix).Value)
                End If
            Else
                dgv患者リスト("コメント", ix).Style.BackColor = Color.White
            End If
        Next ix

        ' Clears the current cell so no patient row shows as selected after the reload.
        dgv患者リスト.CurrentCell = Nothing

    End Sub

    ''' <summary>
    ''' Fills ContextMenuStrip1 from the non-deleted レセコメントマスター rows in 優先順位 order. Each item's text
    ''' starts with "[comment number]", which ContextMenuStrip1_ItemClicked parses back out, so that
    ''' prefix must keep its form; MyMenu only holds the text, and Items.Add creates a new item from
    ''' it.
    ''' </summary>
    Private Sub 右クリックメニュー設定()
        ' 既存のメニューをすべて削除します。
        ContextMenuStrip1.Items.Clear()

        Dim objCon As SqlClient.SqlConnection
        Dim objBulder As SqlClient.SqlCommandBuilder
        Dim objDa As SqlClient.SqlDataAdapter
        Dim MyMenu As New System.Windows.Forms.ToolStripMenuItem
        Dim r As DataRow
        Dim dataSet As DataSet
        Dim datable As DataTable

        objCon = New SqlClient.SqlConnection
        xmlRead.XmlReader("C:\DBSetting.xml")
        objCon.ConnectionString = "Data Source=" & xmlRead.DBLocation _
            & ";Initial Catalog=RDB;Integrated Security=true"

        dataSet = New DataSet("コメントマスター")
        objDa = New SqlClient.SqlDataAdapter _
            ("SELECT * FROM レセコメントマスター as r WHERE r.削除 = 0 ORDER BY r.優先順位", objCon)
        objDa.Fill(dataSet, "コメント")
        objBulder = New SqlClient.SqlCommandBuilder(objDa)
        datable = dataSet.Tables("コメント")
        ' With no master rows the menu stays empty and ShowImageMargin is left as it was.
        If datable.Rows.Count = 0 Then Exit Sub
        For ix = 0 To datable.Rows.Count - 1
            r = datable.Rows(ix)
            If IsDBNull(r("略称")) Then
                ' For example, comment 3 shows as "[3] text", or as "[3] text [ abbr ]" when it
                ' has a 略称.
                MyMenu.Text = "[" & r("コメント番号") & "] " & r("コメント")
            Else
                MyMenu.Text = "[" & r("コメント番号") & "] " & r("コメント") & " [ " & r("略称") & " ]"
            End If
            ContextMenuStrip1.Items.Add(MyMenu.Text)
        Next ix
        ContextMenuStrip1.ShowImageMargin = False
    End Sub

    Private Sub dgv患者リスト_CellContextMenuStripNeeded(sender As Object, e As System.Windows.Forms.DataGridViewCellContextMenuStripNeededEventArgs) Handles dgv患者リスト.CellContextMenuStripNeeded
        ' The header row (index -1) gets no menu; a data row records its index for the click
        ' handler.
        If e.RowIndex >= 0 Then
            intRow = e.RowIndex
            e.ContextMenuStrip = Me.ContextMenuStrip1
        End If
    End Sub

    ''' <summary>
    ''' Toggles the clicked comment for the patient in row intRow: adds it to レセ患者コメント when absent,
    ''' or deletes it after confirmation when present. It then rebuilds the patient's combined text
    ''' and color, stores them in the forecast row and reloads the list.
    ''' </summary>
    Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        Dim cms As ContextMenuStrip = CType(sender, ContextMenuStrip)
        Dim dgv As DataGridView

        ' Controls.Item looks the grid up by name among the form's direct children only.
        dgv = CType(Controls.Item(cms.SourceControl.Name), DataGridView)

        Dim objCon As SqlClient.SqlConnection
        Dim objBulder As SqlClient.SqlCommandBuilder
        Dim objDa As SqlClient.SqlDataAdapter
        Dim r As DataRow
        Dim dataSet As DataSet
        Dim datable As DataTable
        Dim strMenu As String
        Dim strSQL As String

        '患者番号取得
        Dim strPatientID As String = dgv("患者番号", intRow).Value
        Dim strCompanyID As String = dgv("薬局番号", intRow).Value

        ' A Nothing cell value also compares equal to "" here.
        If strPatientID = "" Then
            MsgBox("患者を左欄から選択して下さい")
            Exit Sub
        End If

        '文字列を整数に変換
        Dim i As Integer
        ' For "[12] note", IndexOf("]") is 3 and Substring(1, 2) gives "12".
        i = e.ClickedItem.Text.IndexOf("]")
        strMenu = e.ClickedItem.Text.Substring(1, i - 1)
        ' If parsing fails, TryParse sets i to 0, so comment number 0 is used.
        If Integer.TryParse(strMenu, NumberStyles.Any, NumberFormatInfo.InvariantInfo, i) Then
            i = CInt(strMenu)
        End If

        objCon = New SqlClient.SqlConnection
        xmlRead.XmlReader("C:\DBSetting.xml")
        objCon.ConnectionString = "Data Source=" & xmlRead.DBLocation _
            & ";Initial Catalog=RDB;Integrated Security=true"

        dataSet = New DataSet("患者コメント")
        objDa = New SqlClient.SqlDataAdapter _
            ("SELECT * FROM レセ患者コメント as r WHERE r.薬局番号 = @company AND r.患者番号 = @patient AND r.コメント番号 = @comment",
             objCon)
        objDa.SelectCommand.Parameters.AddWithValue("@company", strCompanyID)
        objDa.SelectCommand.Parameters.AddWithValue("@patient", strPatientID)
        objDa.SelectCommand.Parameters.AddWithValue("@comment", i)
        objDa.Fill(dataSet, "コメント")
        objBulder = New SqlClient.SqlCommandBuilder(objDa)
        datable = dataSet.Tables("コメント")

        ' No matching row means the comment is not attached yet. The row is added, and Update uses
        ' the INSERT generated by the command builder above.
        If datable.Rows.Count = 0 Then

            r = datable.NewRow()
            r("薬局番号") = strCompanyID
            r("患者番号") = strPatientID
            r("コメント番号") = i
            datable.Rows.Add(r)
            objDa.Update(datable)
        Else
            ' 行へのデータのセット
            r = datable.Rows(0)
            ' データの更新
            Dim strMsgBox As String =
            MessageBox.Show(e.ClickedItem.Text & "を削除します", "削除確認", MessageBoxButtons.OKCancel)
            ' Cancel keeps the comment.
            If strMsgBox = vbOK Then
                Dim mySQL As String
                mySQL = "DELETE FROM レセ患者コメント WHERE 薬局番号 = @company AND 患者番号 = @patient AND コメント番号 = @comment"
                Dim myCom As SqlClient.SqlCommand = New SqlClient.SqlCommand(mySQL, objCon)
                ' Here the IDs are sent as integers, where the SELECT sent them as strings; CInt
                ' throws if either ID is not numeric.
                myCom.Parameters.AddWithValue("@company", CInt(strCompanyID))
                myCom.Parameters.AddWithValue("@patient", CInt(strPatientID))
                myCom.Parameters.AddWithValue("@comment", i)
                ' ExecuteNonQuery needs an open connection, unlike Fill, so the connection is
                ' opened and closed around it.
                objCon.Open()
                myCom.ExecuteNonQuery()
                objCon.Close()

            End If
        End If

        ' Cleared before the rebuild so that a removed comment drops out of the combined text and
        ' color.
        xmlRead.strComment = ""
        xmlRead.strColor = ""

        '更新された内容をコメント番号順ソート
        strSQL = "SELECT pt.薬局番号, pt.患者番号,  m.優先順位, m.略称, m.固定コメント, m.カラーコード, m.削除 FROM レセコメントマスター as m INNER JOIN レセ患者コメント as pt ON m.コメント番号 = pt.コメント番号 WHERE pt.薬局番号 = @company AND pt.患者番号 = @patient AND m.削除 = '" & False & "' ORDER BY m.優先順位"

        ' The concatenated False becomes the literal 'False', which SQL Server converts to 0 when
        ' comparing it with 削除.
        objDa = New SqlClient.SqlDataAdapter(strSQL, objCon)
        objDa.SelectCommand.Parameters.AddWithValue("@company", strCompanyID)
        objDa.SelectCommand.Parameters.AddWithValue("@patient", strPatientID)
        objDa.Fill(dataSet, "コメント")
        objBulder = New SqlClient.SqlCommandBuilder(objDa)
        datable = dataSet.Tables("コメント")
        If datable.Rows.Count = 0 Then
            objCon.Close()
            Exit Sub
        Else
            ' flag makes strColor the カラーコード of the first row in 優先順位 order that has one, while
            ' every non-null 略称 is appended. For example, abbreviations "A" then "B" with colors
            ' null then "Red" give the text "AB" and the color "Red".
            Dim flag As Boolean = False
            For ii = 0 To datable.Rows.Count - 1
                r = datable.Rows(ii)
                If Not IsDBNull(r("略称")) Then
                    xmlRead.strComment = xmlRead.strComment & r("略称")
                End If
                If Not IsDBNull(r("カラーコード")) And flag = False Then
                    xmlRead.strColor = r("カラーコード")
                    flag = True
                End If
            Next ii

            strSQL = "SELECT * FROM レセ全患者来局予測データ as r WHERE r.薬局番号 = @company AND r.患者番号 = @patient"
            objDa = New SqlClient.SqlDataAdapter(strSQL, objCon)
            objDa.SelectCommand.Parameters.AddWithValue("@company", strCompanyID)
            objDa.SelectCommand.Parameters.AddWithValue("@patient", strPatientID)
            objDa.Fill(dataSet, "来局予測")
            objBulder = New SqlClient.SqlCommandBuilder(objDa)
            datable = dataSet.Tables("来局予測")
            If datable.Rows.Count = 0 Then
                objCon.Close()
                Exit Sub
            Else
                ' レセ全患者来局予測データ is keyed by 薬局番号 and 患者番号, so Rows(0) is this patient's only forecast row.
                r = datable.Rows(0)
                ' These are the コメント and カラー columns that 患者リスト更新 reads when it colors the comment
                ' cell.
                r("コメント") = xmlRead.strComment
                r("カラー") = xmlRead.strColor
                objDa.Update(datable)
            End If
        End If
        ' Reloads the list so the new text and color show at once.
        Call 患者リスト更新()

        objCon.Close()
    End Sub

    Private Sub btn印刷_Click(sender As System.Object, e As System.EventArgs) Handles btn印刷.Click
        ' Sets which list frmリストプレビュー prints before it opens modally.
        xmlRead.str印刷種類 = "全患者"
        frmリストプレビュー.ShowDialog()
    End Sub

    ''' <summary>
    ''' Up on the first row, or Down on row 28 (the 29th day), shifts the window by one day instead
    ''' of moving the selection. The scroll bar follows only within its range.
    ''' </summary>
    Private Sub dgvカレンダー_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvカレンダー.KeyDown

        '上キー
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

    Private Sub dgvカレンダー_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgvカレンダー.KeyUp
        ' Reloads on key release, after the key has moved the selection, so the list matches the
        ' selected date.
        Call 患者リスト更新()
    End Sub
End Class
