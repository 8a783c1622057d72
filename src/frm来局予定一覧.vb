' Lists forecast pharmacy visits from レセ来局予測データ in a grid, optionally limited to a date range, and
' tints each comment cell from the row's stored colour. Right-clicking a row opens a menu built
' from the undeleted entries of レセコメントマスター. Picking an entry adds or removes that comment for the
' patient in レセ患者コメント, then rebuilds the patient's combined comment text and colour and writes
' them back to the forecast row. The right-clicked row is kept in intRow between the menu-opening
' and item-click handlers. Every database routine first re-reads C:\DBSetting.xml so that
' xmlRead.DBLocation is set before the connection string is built.
Imports System.Data.SqlClient
Public Class frm来局予定一覧
    ''' <summary>
    ''' Index of the data row last right-clicked, set when the grid asks for a context menu and read
    ''' when a menu item is clicked to find the patient.
    ''' </summary>
    Private intRow As Integer

    Private Sub frm来局予定一覧_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '来局予測項目を作成
        xmlRead.来局患者予測DB作成()
        'データグリッドリスト作成
        データグリッドリスト作成()
        '右クリックメニュー設定
        右クリックメニュー設定()
    End Sub

    ''' <summary>
    ''' データグリッドリスト作成
    ''' </summary>
    Private Sub データグリッドリスト作成()
        'コネクション
        Dim cn As New SqlConnection

        ' The catalog is always RDB with Windows authentication, and only the server comes from
        ' the settings file.
        xmlRead.XmlReader("C:\DBSetting.xml")

        cn.ConnectionString _
            = "Data Source=" & xmlRead.DBLocation & ";" &
              "Initial Catalog=" & "RDB" & ";" & _
              "Integrated Security=true"
        'SQLコマンドのDA
        Dim da As SqlDataAdapter

        'DataSetオブジェクトの作成 
        Dim ds As New DataSet("来局患者予測")
        Dim i As Integer
        Dim str来局患者検出 As String
        ' When the date limit is on, both picker dates are inclusive bounds; when it is off, every
        ' forecast row is returned; both queries sort by 来局予測日.
        If chk日付制限.Checked Then
            str来局患者検出 = "SELECT r.来局予測日, r.薬局番号, r.患者番号, r.患者氏名, r.医療機関名, r.医師名, r.剤形コード, r.調剤日, r.調剤数量, r.コメント, r.カラー FROM レセ来局予測データ as r" _
                & " WHERE 来局予測日 >= @開始日 AND 来局予測日 <= @終了日 ORDER BY r.来局予測日"
        Else
            str来局患者検出 = "SELECT r.来局予測日, r.薬局番号, r.患者番号, r.患者氏名, r.医療機関名, r.医師名, r.剤形コード, r.調剤日, r.調剤数量, r.コメント, r.カラー FROM レセ来局予測データ as r" _
                & " ORDER BY r.来局予測日"
        End If

        da = New SqlDataAdapter(str来局患者検出, cn)
        If chk日付制限.Checked Then
            ' The dates come from the pickers' Text through CDate, so they are parsed with the
            ' current culture.
            da.SelectCommand.Parameters.AddWithValue("@開始日", CDate(dtp開始日.Text))
            da.SelectCommand.Parameters.AddWithValue("@終了日", CDate(dtp終了日.Text))
        End If
        ' Fill opens and closes the connection itself, which is why cn is never opened in this
        ' method.
        da.Fill(ds, "登録済患者")
        Me.dgv来局予定者一覧.DataSource = ds.Tables("登録済患者")
        ' For each row, a null or empty カラー gives a white comment cell. A value starting with "ff"
        ' is read as a hex ARGB number, so "ffff0000" gives opaque red. Any other value is taken
        ' as a colour name such as "Red".
        For i = 0 To dgv来局予定者一覧.Rows.Count - 1
            If Not IsDBNull(dgv来局予定者一覧("カラー", i).Value) AndAlso Not dgv来局予定者一覧("カラー", i).Value = Nothing Then
                If dgv来局予定者一覧("カラー", i).Value.substring(0, 2) = "ff" Then 'ff始まりの16進数で保存している場合。
                    dgv来局予定者一覧("コメント", i).Style.BackColor = Color.FromArgb(Convert.ToInt32(dgv来局予定者一覧("カラー", i).Value, 16))
                Else
                    dgv来局予定者一覧("コメント", i).Style.BackColor = Color.FromName(dgv来局予定者一覧("カラー", i).Value)
                End If
            Else
                dgv来局予定者一覧("コメント", i).Style.BackColor = Color.White
            End If
        Next
        ' Clearing the current cell leaves no row highlighted after each reload.
        dgv来局予定者一覧.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Sets single full-row selection and fixed row heights, so a right-click always refers to one
    ''' whole patient row.
    ''' </summary>
    Private Sub frm来局予定日_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '一行のみ選択して入る
        dgv来局予定者一覧.MultiSelect = False
        dgv来局予定者一覧.AllowUserToResizeRows = False
        dgv来局予定者一覧.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub

    Private Sub btn閉じる_Click(sender As Object, e As EventArgs) Handles btn閉じる.Click
        Me.Close()
    End Sub

    Private Sub frm来局予定一覧_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing this list brings frmMenu back into view.
        frmMenu.Show()
    End Sub

    Private Sub btn印刷_Click(sender As Object, e As EventArgs) Handles btn印刷.Click
        frmプレビュー.Show()
    End Sub

    Private Sub btn再作成_Click(sender As Object, e As EventArgs)
        ' Cancel returns before anything is deleted; OK empties the whole forecast table,
        ' regenerates it through xmlRead.来局患者予測DB作成 and reloads the grid.
        Dim str選択 As String = MessageBox.Show("来局予測データを一旦削除し、再作成します。" & vbCrLf _
                                            & "変更した来局予測日が元に戻りますがよろしいですか？", "再作成の確認", MessageBoxButtons.OKCancel)
        If str選択 = vbCancel Then
            Return
        End If
        'コネクション
        Dim cn As New SqlConnection

        xmlRead.XmlReader("C:\DBSetting.xml")

        cn.ConnectionString _
            = "Data Source=" & xmlRead.DBLocation & ";" &
              "Initial Catalog=" & "RDB" & ";" & _
              "Integrated Security=true"

        'SQLコマンド 
        Dim sql As String = "DELETE FROM レセ来局予測データ"
        Dim Command As New SqlCommand(sql, cn)

        '実行 
        cn.Open()
        Command.ExecuteNonQuery()
        cn.Close()
        '来局予測項目を作成
        xmlRead.来局患者予測DB作成()
        'データグリッドリスト作成
        データグリッドリスト作成()
    End Sub


    Private Sub btnデータ更新_Click(sender As Object, e As EventArgs) Handles btnデータ更新.Click
        データグリッドリスト作成()
    End Sub

    Private Sub chk日付制限_CheckedChanged(sender As Object, e As EventArgs) Handles chk日付制限.CheckedChanged
        ' Only enables or disables the pickers; the grid is not re-queried here, so the change
        ' applies on the next refresh or date change.
        If chk日付制限.Checked Then
            dtp開始日.Enabled = True
            dtp終了日.Enabled = True
            Return
        End If
        dtp開始日.Enabled = False
        dtp終了日.Enabled = False
    End Sub

    Private Sub 右クリックメニュー設定()
        ' Cleared first so that calling this again does not duplicate the entries.
        Me.ContextMenuStrip1.Items.Clear()
        Dim tsmy As New ToolStripMenuItem()

        'データベース読み込み
        'ADOオブジェクトの作成 
        'コネクション
        Dim cn As New SqlConnection
        'SQLコマンドのDA
        Dim da As SqlDataAdapter
        'コマンドビルダー
        Dim cb As SqlCommandBuilder
        'DataSetオブジェクトの作成 
        Dim ds As New DataSet("コメントマスター")
        'DataTabl,DatarowオブジェクトとInteger
        Dim dt As System.Data.DataTable
        Dim dr As DataRow '注意
        Dim i As Integer

        xmlRead.XmlReader("C:\DBSetting.xml")

        '接続設定
        cn.ConnectionString _
            = "Data Source=" & xmlRead.DBLocation & ";" &
              "Initial Catalog=" & "RDB" & ";" & _
              "Integrated Security=true"
        ' Only undeleted master comments are used, in 優先順位 order, which sets the menu order.
        da = New SqlDataAdapter("SELECT * FROM レセコメントマスター as r" _
                                & " WHERE r.削除 = 0" _
                                & " ORDER BY r.優先順位", cn)


        'SQLコマンドの実行とデータセットへの格納
        '格納先のテーブル名を「コメント」に設定
        da.Fill(ds, "コメント")

        'コマンドビルダーの生成
        cb = New SqlCommandBuilder(da)

        'データセット内の「コメント」テーブルの参照をdtに代入
        dt = ds.Tables("コメント")

        'データセットがからであるかの確認
        If dt.Rows.Count = 0 Then
            ' With no master rows the menu stays empty.
            Return
        End If
        For i = 0 To dt.Rows.Count - 1

            'データセット内の値取得
            dr = dt.Rows(i)
            ' Item text is "[コメント番号] コメント", plus " [ 略称 ]" when an abbreviation exists; the click
            ' handler recovers the number from between the leading "[" and the first "]".
            If IsDBNull(dr("略称")) Then
                tsmy.Text = "[" & dr("コメント番号") & "] " & dr("コメント")
            Else
                tsmy.Text = "[" & dr("コメント番号") & "] " & dr("コメント") & " [ " & dr("略称") & " ]"
            End If
            ' Add(String) creates a new item each time; tsmy only holds the text.
            Me.ContextMenuStrip1.Items.Add(tsmy.Text)
        Next i
        Me.ContextMenuStrip1.ShowImageMargin = False
    End Sub

    Private Sub dgv来局予定者一覧_CellContextMenuStripNeeded(sender As Object, e As DataGridViewCellContextMenuStripNeededEventArgs) Handles dgv来局予定者一覧.CellContextMenuStripNeeded
        ' A RowIndex of -1 means the header row, which gets no menu and leaves intRow unchanged.
        If e.RowIndex >= 0 Then
            intRow = e.RowIndex  '右クリックした行のインデックス。
            e.ContextMenuStrip = Me.ContextMenuStrip1  'セルのコンテキストメニューを指定
        End If

    End Sub

    Private Sub ContextMenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenuStrip1.ItemClicked
        Dim myContextMenuStrip As ContextMenuStrip = CType(sender, ContextMenuStrip)
        ' The grid is looked up by the menu's source control name among the form's direct
        ' controls.
        Dim myDataGrid As DataGridView = CType(Me.Controls(myContextMenuStrip.SourceControl.Name), DataGridView)
        Dim pt番号 As String = myDataGrid("患者番号", intRow).Value
        Dim pt薬局 As String = myDataGrid("薬局番号", intRow).Value
        'メニュースクリプトよりコメント番号取得
        If pt番号 = "" Then
            MsgBox("患者を左欄から選択して下さい")
            Return
        End If
        Dim cm番号 As Integer
        Dim cm文字 As String
        Dim strPt情報 As String
        Dim flg色変更 As Boolean = False
        Dim int As Integer
        cm文字 = e.ClickedItem.Text
        ' For "[12] 粉砕 [ 粉 ]", IndexOf("]") is 3 and Substring(1, 2) gives "12", so cm番号 becomes
        ' 12.
        cm番号 = cm文字.IndexOf("]")
        cm文字 = cm文字.Substring(1, cm番号 - 1)
        If Int32.TryParse(cm文字, System.Globalization.NumberStyles.Any, System.Globalization.NumberFormatInfo.InvariantInfo, cm番号) Then
            cm番号 = CInt(cm文字)
        End If
        'ADOオブジェクトの作成 
        'コネクション
        Dim cn As New SqlConnection

        'SQLコマンドのDA
        Dim da As SqlDataAdapter
        'コマンドビルダー
        Dim cb As SqlCommandBuilder
        'DataSetオブジェクトの作成 
        Dim ds As New DataSet("患者コメント")
        'DataTabl,DatarowオブジェクトとInteger
        Dim dt As System.Data.DataTable
        Dim dr As DataRow '注意


        xmlRead.XmlReader("C:\DBSetting.xml")

        cn.ConnectionString _
            = "Data Source=" & xmlRead.DBLocation & ";" &
              "Initial Catalog=" & "RDB" & ";" & _
              "Integrated Security=true"
        ' cm番号 is an Integer here, so only digits are joined into the SQL text.
        da = New SqlDataAdapter("SELECT * FROM レセ患者コメント as r" _
                                & " WHERE r.薬局番号 = @薬局番号" _
                                & " AND r.患者番号 = @患者番号" _
                                & " AND r.コメント番号 = " & cm番号 _
                                & "", cn)
        da.SelectCommand.Parameters.AddWithValue("@薬局番号", pt薬局)
        da.SelectCommand.Parameters.AddWithValue("@患者番号", pt番号)
        'SQLコマンドの実行とデータセットへの格納
        '格納先のテーブル名を「コメント」に設定
        da.Fill(ds, "コメント")

        'コマンドビルダーの生成
        cb = New SqlCommandBuilder(da)

        'データセット内の「コメント」テーブルの参照をdtに代入
        dt = ds.Tables("コメント")

        'データセットがからであるかの確認
        If dt.Rows.Count = 0 Then
            ' Toggle: if the patient lacks this comment, a row is inserted through the
            ' builder-generated INSERT; otherwise, after confirmation, it is deleted.
            dr = dt.NewRow
            dr.Item("薬局番号") = pt薬局
            dr.Item("患者番号") = pt番号
            dr.Item("コメント番号") = cm番号
            dt.Rows.Add(dr)
            da.Update(dt)
        Else
            dr = dt.Rows(0)
            Dim str選択 As String
            str選択 = MessageBox.Show(e.ClickedItem.Text & "を削除します", "削除確認", MessageBoxButtons.OKCancel)
            If str選択 = vbOK Then
                ' The pharmacy and patient numbers go through CInt, so non-numeric values throw
                ' before the delete runs.
                strPt情報 = "DELETE FROM レセ患者コメント" _
                          & " WHERE 薬局番号 = " & CInt(pt薬局) _
                          & " AND 患者番号 = " & CInt(pt番号) _
                          & " AND コメント番号 = " & cm番号 _
                          & ""
                Dim command As New SqlCommand(strPt情報, cn)
                cn.Open()
                command.ExecuteNonQuery()
                cn.Close()
            End If


        End If
        ' The combined comment and colour are rebuilt from scratch after each add or delete.
        xmlRead.strComment = ""
        xmlRead.strColor = ""
        ' Joins the patient's comments to their undeleted master entries in priority order, so the
        ' first colour found belongs to the highest-priority comment.
        strPt情報 = "SELECT pt.薬局番号, pt.患者番号, " _
                    & " m.優先順位, m.略称, m.固定コメント, m.カラーコード, m.削除" _
                    & " FROM レセコメントマスター as m" _
                    & " INNER JOIN レセ患者コメント as pt" _
                    & " ON m.コメント番号 = pt.コメント番号" _
                    & " WHERE pt.薬局番号 = @薬局番号" _
                    & " AND pt.患者番号 = @患者番号" _
                    & " AND m.削除 = '" & False & "'" _
                    & " ORDER BY m.優先順位"

        da = New SqlDataAdapter(strPt情報, cn)
        da.SelectCommand.Parameters.AddWithValue("@薬局番号", pt薬局)
        da.SelectCommand.Parameters.AddWithValue("@患者番号", pt番号)

        'SQLコマンドの実行とデータセットへの格納
        '格納先のテーブル名を「コメント」に設定
        da.Fill(ds, "コメント")
        'コマンドビルダーの生成
        cb = New SqlCommandBuilder(da)

        'データセット内の「コメント」テーブルの参照をdtに代入
        dt = ds.Tables("コメント")
        If dt.Rows.Count = 0 Then
            cn.Close()
            Return
        End If

        ' Abbreviations are joined in priority order with no separator, so "粉" then "一包" gives
        ' "粉一包"; the flag keeps only the first non-null カラーコード.
        For int = 0 To dt.Rows.Count - 1
            dr = dt.Rows(int)
            'コメント番号の値を付加
            If Not IsDBNull(dr("略称")) Then
                xmlRead.strComment = xmlRead.strComment & dr("略称")
            End If


            '色の設定
            If Not IsDBNull(dr("カラーコード")) And flg色変更 = False Then
                xmlRead.strColor = dr("カラーコード")
                flg色変更 = True
            End If
        Next int
        ' Loads the patient's forecast row so that the rebuilt comment and colour can be stored on
        ' it.
        strPt情報 = "SELECT * FROM レセ来局予測データ as r" _
                    & " WHERE r.薬局番号 = @薬局番号" _
                    & " AND r.患者番号 = @患者番号"
        da = New SqlDataAdapter(strPt情報, cn)
        da.SelectCommand.Parameters.AddWithValue("@薬局番号", pt薬局)
        da.SelectCommand.Parameters.AddWithValue("@患者番号", pt番号)
        da.Fill(ds, "来局予測")

        'コマンドビルダーの生成
        cb = New SqlCommandBuilder(da)
        dt = ds.Tables("来局予測")
        If dt.Rows.Count = 0 Then
            cn.Close()
            Return
        End If
        ' レセ来局予測データ is keyed by 薬局番号 and 患者番号, so Rows(0) is this patient's only forecast row.
        dr = dt.Rows(0)
        dr("コメント") = xmlRead.strComment
        dr("カラー") = xmlRead.strColor
        ' Writes the edited コメント and カラー back through the command builder; the grid reload then
        ' tints the cell by the "ff"-hex or colour-name rule.
        da.Update(dt)

        'データグリッドリスト作成
        データグリッドリスト作成()
        cn.Close()

    End Sub

    ''' <summary>
    ''' Each change to either date re-queries the grid, even while the date limit is off.
    ''' </summary>
    Private Sub dtp開始日_ValueChanged(sender As Object, e As EventArgs) Handles dtp開始日.ValueChanged
        データグリッドリスト作成()
    End Sub

    Private Sub dtp終了日_ValueChanged(sender As Object, e As EventArgs) Handles dtp終了日.ValueChanged
        データグリッドリスト作成()
    End Sub
End Class
