' Edits the レセコメントマスター table of the RDB database through a grid. Rows are listed by 優先順位, and each
' finished cell edit is written back one row at a time. The 削除 column sets or clears a soft-delete
' flag instead of removing rows. Every database step builds its own connection string from the
' server name that xmlRead loads from C:\DBSetting.xml, fills a fresh DataSet, and relies on a
' SqlCommandBuilder so that Da.Update can write changed rows. The chk削除表示 checkbox picks whether
' live or flagged rows are shown, and the delete and restore handler reads it too. After any add,
' delete or restore, 再表示 reloads the grid.
Imports System.Data.SqlClient

Public Class frmコメント編集

    Private Sub frmコメント編集_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Loads the data first so the grid columns exist. Header sorting is then turned off for
        ' each column so the row order stays as ORDER BY 優先順位 gave it.
        Me.再表示()
        Me.dgvコメント編集.AllowUserToResizeRows = False
        For Each col As DataGridViewColumn In Me.dgvコメント編集.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    ''' <summary>
    ''' Rebinds the grid to a new DataSet and reapplies the per-cell tooltips and back colors, which
    ''' are not held in the data and must be set again after each rebind.
    ''' </summary>
    Private Sub 再表示()

        Try
            '指定フォルダーのXMLファイル読み込む。このファイルはデータベース設定で作る。
            Dim sqlconnet As New SqlConnection
            ' XmlReader must run before the connection string is built, since DBLocation is read
            ' straight after it.
            xmlRead.XmlReader("C:\DBSetting.xml")

            '読み込んだXMLファイルの内容をプロパティに格納し接続コマンドを作成
            sqlconnet.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            Dim aryDs As New DataSet("レセコメント")

            'データ取得SQL
            Dim myselect As String
            ' Shows either only live rows (削除 = 0) or only flagged ones (削除 = 1), never both at
            ' once.
            If Me.chk削除表示.Checked = False Then
                myselect = "SELECT * FROM レセコメントマスター as r WHERE r.削除 = 0 ORDER BY r.優先順位"
            Else
                myselect = "SELECT * FROM レセコメントマスター as r WHERE r.削除 = 1 ORDER BY r.優先順位"
            End If
            ' SqlDataAdapter opens and closes the connection itself during Fill and Update, so no
            ' explicit Open is needed.
            Dim Da As New SqlDataAdapter(myselect, sqlconnet)

            'SQL実行
            Da.Fill(aryDs, "コメント")

            '取得レコード数による繰り返し
            Me.dgvコメント編集.DataSource = aryDs.Tables("コメント")
            Me.dgvコメント編集.ClearSelection()
            For i = 0 To Me.dgvコメント編集.Rows.Count - 1
                If Me.chk削除表示.Checked = True Then
                    Me.dgvコメント編集("削除", i).ToolTipText = "削除ボタンで「復活」します"
                Else
                    Me.dgvコメント編集("削除", i).ToolTipText = "削除"
                End If

                ' A null color code, as left by btn追加 for a new row, shows as white.
                If Not IsDBNull(Me.dgvコメント編集("カラーコード", i).Value) Then
                    ' Stored codes come from Color.Name in the color picker. An unnamed color
                    ' gives eight hex digits such as ff336699, which are parsed base 16 into an
                    ' ARGB value. A known color gives a name such as Red, which is resolved by
                    ' FromName.
                    If Me.dgvコメント編集("カラーコード", i).Value.substring(0, 2) = "ff" Then
                        Me.dgvコメント編集("カラーコード", i).Style.BackColor = Color.FromArgb(Convert.ToInt32(CStr(Me.dgvコメント編集("カラーコード", i).Value), 16))
                    Else
                        Me.dgvコメント編集("カラーコード", i).Style.BackColor = Color.FromName(CStr(Me.dgvコメント編集("カラーコード", i).Value))
                    End If
                Else
                    Me.dgvコメント編集("カラーコード", i).Style.BackColor = Color.White
                End If

            Next
            ' Keeps the picker column at display position 7 after each rebind; btn追加 does the same
            ' after its own bind.
            Me.dgvコメント編集.Columns("カラーピッカー").DisplayIndex = 7

            sqlconnet.Close()
            Me.Refresh()

        Catch ex As Exception
            ' Any failure in the reload, not only a missing database, shows this message with the
            ' exception text and closes the form.
            MsgBox("データベースが見つかりません" & vbCrLf _
                  & "データベース設定を実行してください" & vbCrLf & vbCrLf _
                  & ex.ToString)
            Me.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Appends a row holding only a new コメント番号 and 削除 = False, leaving the other columns empty. The
    ''' SELECT covers flagged rows too, so the new number cannot clash with a soft-deleted row.
    ''' SqlCommandBuilder supplies the INSERT that Da.Update runs.
    ''' </summary>
    Private Sub btn追加_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn追加.Click
        'データベース接続
        Dim sqlConnet As New SqlConnection
        Dim sqlCmdBuilder As SqlCommandBuilder
        Dim NewRow As DataRow
        Dim newComment_id As Integer = 1
        xmlRead.XmlReader("C:\DBSetting.xml")
        sqlConnet.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        Dim BigDs As New DataSet("レセコメント")

        'データ取得SQL
        Dim myselect As String = "SELECT * FROM レセコメントマスター as r ORDER BY r.優先順位"
        Dim Da As New SqlDataAdapter(myselect, sqlConnet)
        Da.Fill(BigDs, "コメント")
        sqlCmdBuilder = New SqlCommandBuilder(Da)
        Dim CommentTable As DataTable = BigDs.Tables("コメント")

        ' Takes the highest number of all rows, deleted ones too, plus one, so numbers 1, 2 and 5
        ' give 6. An empty table keeps the initial 1.
        If CommentTable.Rows.Count > 0 Then newComment_id = CommentTable.Compute("MAX(コメント番号)", "") + 1
        NewRow = CommentTable.NewRow()

        NewRow("コメント番号") = newComment_id
        NewRow("削除") = False
        CommentTable.Rows.Add(NewRow)
        Da.Update(CommentTable)
        Me.dgvコメント編集.DataSource = BigDs.Tables("コメント")
        Me.dgvコメント編集.Columns("カラーピッカー").DisplayIndex = 7
        sqlConnet.Close()
        ' Rebinds with the current 削除 filter, replacing the unfiltered table bound just above.
        Me.再表示()

    End Sub

    Private Sub btn戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn戻る.Click
        Me.Close()
    End Sub

    Private Sub frmコメント編集_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposes the form once it has closed, so this instance cannot be shown again.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Each finished cell edit saves every editable column of the current row, not just the edited
    ''' cell.
    ''' </summary>
    Private Sub dgvコメント編集_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvコメント編集.CellEndEdit
        'データベースの内容を更新
        Me.データ更新()

        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Saves the grid row that holds the current cell. It loads the matching database row by its
    ''' コメント番号, copies the edited values onto it, and lets the command builder's UPDATE write it.
    ''' </summary>
    Private Sub データ更新()
        Try
            'データベース接続
            Dim sqlConnet As New SqlConnection
            Dim sqlCmdBuilder As SqlCommandBuilder
            xmlRead.XmlReader("C:\DBSetting.xml")
            sqlConnet.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            Dim BigDs As New DataSet("レセコメント")

            'データ取得SQL
            Dim myselect As String = "SELECT r.コメント番号, r.優先順位, r.コメント, r.略称, r.固定コメント, r.カラーコード FROM レセコメントマスター as r WHERE r.コメント番号 = @no"
            Dim Da As New SqlDataAdapter(myselect, sqlConnet)
            Da.SelectCommand.Parameters.AddWithValue("@no", Me.dgvコメント編集("コメント番号", Me.dgvコメント編集.CurrentCell.RowIndex).Value)
            Da.Fill(BigDs, "コメント")
            sqlCmdBuilder = New SqlCommandBuilder(Da)
            Dim CommentTable As DataTable = BigDs.Tables("コメント")

            ' No matching row means the grid's number is not in the table, so nothing is written.
            If CommentTable.Rows.Count = 0 Then
                MsgBox("データの番号に矛盾があります")
                Exit Sub
            End If

            Dim dsRow As DataRow = CommentTable.Rows(0)
            ' A non-numeric priority keeps the stored value and marks the cell with an error text,
            ' while the other columns are still saved.
            If IsNumeric(Me.dgvコメント編集("優先順位", Me.dgvコメント編集.CurrentCell.RowIndex).Value) Then
                dsRow("優先順位") = Me.dgvコメント編集("優先順位", Me.dgvコメント編集.CurrentCell.RowIndex).Value
                Me.dgvコメント編集("優先順位", Me.dgvコメント編集.CurrentCell.RowIndex).ErrorText = ""
            Else
                Me.dgvコメント編集("優先順位", Me.dgvコメント編集.CurrentCell.RowIndex).ErrorText = "セルの値は半角数値のみです。"
            End If
            dsRow("コメント") = Me.dgvコメント編集("コメント", Me.dgvコメント編集.CurrentCell.RowIndex).Value
            dsRow("略称") = Me.dgvコメント編集("略称", Me.dgvコメント編集.CurrentCell.RowIndex).Value
            ' The grid column 固定 maps to the database column 固定コメント.
            dsRow("固定コメント") = Me.dgvコメント編集("固定", Me.dgvコメント編集.CurrentCell.RowIndex).Value
            dsRow("カラーコード") = Me.dgvコメント編集("カラーコード", Me.dgvコメント編集.CurrentCell.RowIndex).Value
            Da.Update(CommentTable)
            sqlConnet.Close()
        Catch ex As Exception
            ' Any failure while loading or writing the row is reported as a character the database
            ' cannot store.
            MsgBox("登録できない文字があります")
        End Try

    End Sub

    Private Sub dgvコメント編集_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvコメント編集.CellClick
        ' Branches by column index, not name: 0 is 削除, 7 is カラーピッカー.
        If Me.dgvコメント編集.CurrentCell.ColumnIndex = 0 Then
            'データベース接続
            Dim sqlConnet As New SqlConnection
            Dim sqlCmdBuilder As SqlCommandBuilder
            xmlRead.XmlReader("C:\DBSetting.xml")
            sqlConnet.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            Dim BigDs As New DataSet("レセコメント")

            'データ取得SQL
            Dim myselect As String
            ' The filter matches the mode on screen, so the row found is the one the user sees,
            ' with the flag that is about to be toggled.
            If Me.chk削除表示.Checked = False Then
                myselect = "SELECT * FROM レセコメントマスター as r WHERE r.コメント番号 = @no AND r.削除 = 0"
            Else
                myselect = "SELECT * FROM レセコメントマスター as r WHERE r.コメント番号 = @no AND r.削除 = 1"
            End If

            Dim Da As New SqlDataAdapter(myselect, sqlConnet)
            Da.SelectCommand.Parameters.AddWithValue("@no", Me.dgvコメント編集("コメント番号", Me.dgvコメント編集.CurrentCell.RowIndex).Value)

            Da.Fill(BigDs, "コメント")
            sqlCmdBuilder = New SqlCommandBuilder(Da)
            Dim CommentTable As DataTable = BigDs.Tables("コメント")

            If CommentTable.Rows.Count = 0 Then
                MsgBox("どのデータか判断できません")
                Exit Sub
            End If

            Dim answer As String
            If Me.chk削除表示.Checked = False Then
                ' DefaultButton2 makes Cancel the default, so pressing Enter leaves the flag
                ' unchanged.
                answer = MsgBox(("[" & Me.dgvコメント編集("コメント", Me.dgvコメント編集.CurrentCell.RowIndex).Value & "]を削除してもよろしいですか?"), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "削除の確認")
                If answer = MsgBoxResult.Cancel Then
                    MsgBox("キャンセルしました")
                    Exit Sub
                End If
                Dim dsRow As DataRow = CommentTable.Rows(0)
                ' The row is only flagged, never removed from the table.
                dsRow("削除") = True
            Else
                answer = MsgBox(("[" & Me.dgvコメント編集("コメント", Me.dgvコメント編集.CurrentCell.RowIndex).Value & "]を復活します!"), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "復活の確認")
                If answer = MsgBoxResult.Cancel Then
                    MsgBox("キャンセルしました")
                    Exit Sub
                End If
                Dim dsRow As DataRow = CommentTable.Rows(0)
                dsRow("削除") = False
            End If

            Da.Update(CommentTable)

            sqlConnet.Close()

            ' Reloading drops the toggled row from the current view, since its flag no longer
            ' matches the filter.
            Me.再表示()
        ElseIf Me.dgvコメント編集.CurrentCell.ColumnIndex = 7 Then
            Dim cd As New ColorDialog
            ' Opens the picker on the cell's present back color.
            cd.Color = Me.dgvコメント編集("カラーコード", Me.dgvコメント編集.CurrentCell.RowIndex).Style.BackColor
            '作成済みの色で初期表示する
            cd.AllowFullOpen = True
            '「ユーザー設定」ボタンを使用可能にする

            cd.SolidColorOnly = False

            cd.CustomColors = New Integer() {16737095, 16729344, 16766720, 3978097, 8388564, 11393254, 14745599, 49151, 9662683, 4286945, 16770244, 16773365, 15794175, 6737322, 15132410, 16758465}
            If cd.ShowDialog() = DialogResult.OK Then
                '選択された色の背景に変更する
                Me.dgvコメント編集("カラーコード", Me.dgvコメント編集.CurrentCell.RowIndex).Style.BackColor = cd.Color
                ' The value stored is Color.Name, the same form 再表示 parses back, and データ更新 then
                ' saves the whole row.
                Me.dgvコメント編集("カラーコード", Me.dgvコメント編集.CurrentCell.RowIndex).Value = cd.Color.Name

                Me.データ更新()
            End If
        End If
    End Sub

    Private Sub btn再表示_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn再表示.Click
        'データベースを再表示
        Me.再表示()
        Me.Refresh()
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Handles the grid's own conversion errors, such as text typed into a numeric column. Only the
    ''' exception message appears; the column and row indexes are passed to String.Format but never
    ''' placed in the text.
    ''' </summary>
    Private Sub dgvコメント編集_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvコメント編集.DataError
        If e.Exception IsNot Nothing Then
            MessageBox.Show(Me, String.Format("入力中にエラーが発生しました。" & vbCrLf & vbCrLf & "説明: {2}", e.ColumnIndex, e.RowIndex, e.Exception.Message), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub chk削除表示_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk削除表示.CheckedChanged
        ' Switching between live and flagged rows reloads the grid with the other filter.
        Me.再表示()
    End Sub
End Class
