' Searches the patient base-information table, registers a chosen patient in the registration
' table under a registrant name, and removes registrations from the registered-patient grid. Every
' database step builds its own connection from the server location that xmlRead.XmlReader loads,
' so that call must come before xmlRead.DBLocation is read. A registration is identified by
' pharmacy number plus patient number. After an insert or a delete the registered grid and its
' count label are rebuilt. Once that grid holds more than 50 rows, adding more requires a
' registration XML file whose code matches xmlRead.str認証コード.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Public Class frm患者登録

    Private Sub frm患者登録_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Call 登録患者表示()

        Call 登録者コンボ設定()
        ' Binding the combo selects its first name, so the text is cleared here and the user must
        ' pick or type a registrant; btn登録 rejects an empty name.
        cmb登録者.Text = ""

        txt検索.Focus()

        ' Single full-row selection makes CurrentCell.RowIndex name the one patient that
        ' registering and deleting read from each grid.
        dgv検索患者.MultiSelect = False
        dgv登録患者.MultiSelect = False

        dgv検索患者.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgv登録患者.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        dgv検索患者.AllowUserToResizeRows = False
        dgv登録患者.AllowUserToResizeRows = False
    End Sub

    ''' <summary>
    ''' GROUP BY yields each registrant name once; both display and value are the name column, so
    ''' the combo's Text is the name itself.
    ''' </summary>
    Private Sub 登録者コンボ設定()

        Dim cn As New SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As New DataSet("患者検索")
        Dim sqlstr As String

        sqlstr = "SELECT レセ患者登録.登録者 " _
        & "FROM レセ患者登録 " _
        & "GROUP BY レセ患者登録.登録者"

        ' XmlReader has to run first, because DBLocation supplies the server part of the
        ' connection string.
        xmlRead.XmlReader("C:\DBSetting.xml")
        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        da = New SqlDataAdapter(sqlstr, cn)
        ' The connection is left closed here because Fill opens and closes it on its own.
        da.Fill(ds, "患者検索")

        cmb登録者.DisplayMember = "登録者"
        cmb登録者.ValueMember = "登録者"
        cmb登録者.DataSource = ds.Tables("患者検索")
    End Sub

    ''' <summary>
    ''' Each call binds the grid to a fresh DataSet, so it shows the table as it is after an insert
    ''' or delete; three fetched rows give the label "現在の登録患者数:  3人".
    ''' </summary>
    Private Sub 登録患者表示()

        Dim cn As New SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As New DataSet("登録済患者")
        Dim cb As SqlCommandBuilder

        xmlRead.XmlReader("C:\DBSetting.xml")
        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        da = New SqlDataAdapter("SELECT k.薬局番号, k.患者番号, k.患者氏名, k.登録日, k.登録者 " _
        & "FROM レセ患者登録 as k",
        cn)
        da.Fill(ds, "登録済患者")
        dgv登録患者.DataSource = ds.Tables("登録済患者")

        cb = New SqlCommandBuilder(da)  'sqlDataAdapterを元にコマンドオートビルダーを生成

        Dim tbl As DataTable
        tbl = ds.Tables("登録済患者")

        lbl登録患者数.Text = "現在の登録患者数:  " & tbl.Rows.Count & "人"

        cn.Close()


    End Sub
    Private Sub btn戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn戻る.Click
        Me.Close()
    End Sub

    Private Sub frm患者登録_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    Private Sub btn検索_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn検索.Click

        Dim cn As New SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As New DataSet("患者検索")
        Dim sqlstr As String

        ' The patient number matches only as a suffix, while birth date and name match anywhere;
        ' "12" finds number "0012" but not "1234", and empty search text matches every row.
        sqlstr = "SELECT k.薬局番号, k.患者番号, k.患者氏名, k.生年月日 " _
        & "FROM レセ患者基本情報 as k " _
        & "WHERE k.患者番号 like '%' + @kensaku " _
        & "or k.生年月日 like '%' + @kensaku + '%' " _
        & "or k.患者氏名 like '%' + @kensaku + '%'"

        xmlRead.XmlReader("C:\DBSetting.xml")
        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        da = New SqlDataAdapter(sqlstr, cn)
        ' The text is sent as a parameter, yet any % or _ the user types still acts as a LIKE
        ' wildcard.
        da.SelectCommand.Parameters.AddWithValue("@kensaku", txt検索.Text)
        da.Fill(ds, "患者検索")

        dgv検索患者.DataSource = ds.Tables("患者検索")
        txt検索.Focus()

    End Sub

    Private Sub txt検索_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt検索.KeyPress

        ' Enter only moves focus to the search button; the search runs when that button is
        ' pressed.
        If e.KeyChar = vbCr Then
            btn検索.Focus()
        End If

    End Sub

    Private Sub btn登録_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn登録.Click

        Dim cn As SqlConnection
        Dim da1, da2 As SqlDataAdapter
        Dim ds As DataSet
        Dim dt1, dt2 As DataTable
        Dim dr1, dr2 As DataRow
        Dim cb As SqlCommandBuilder
        Dim strID, sqlstr As String
        Dim strYakkyokuNo As String
        Dim reg As xmlRead.RegistrationClass
        ' XML のファイル名
        Dim xmlFileName As String = "C:\ReseOnlineRegistration.xml"
        ' XML ファイルのOpen
        Dim fs As IO.FileStream = Nothing
        ' シリアル化クラスインスタンス生成
        Dim serializer As Xml.Serialization.XmlSerializer

        ' The limit uses the registered grid's current row count, so 51 rows trigger the check and
        ' 50 do not.
        If dgv登録患者.RowCount > 50 Then
            'XMLファイル
            If System.IO.File.Exists(xmlFileName) Then    '存在確認
                serializer = New System.Xml.Serialization.XmlSerializer(GetType(xmlRead.RegistrationClass))
                fs = New System.IO.FileStream(xmlFileName, IO.FileMode.Open)
                reg = serializer.Deserialize(fs)

                ' A code mismatch closes the form, while a missing file (below) only cancels this
                ' registration.
                If xmlRead.str認証コード <> reg.strRegistrationCode Then
                    MsgBox("５０人以上の登録は認証が必要です")
                    fs.Close()
                    Me.Close()
                    Exit Sub
                End If
                fs.Close()
            Else
                MsgBox("５０人以上の登録は認証が必要です")
                Exit Sub
            End If
        End If

        If dgv検索患者.RowCount = 0 Then
            Exit Sub
        End If

        ' The pharmacy and patient numbers come by column name from the search grid's current row.
        strID = dgv検索患者.Item("患者番号2", dgv検索患者.CurrentCell.RowIndex).Value
        strYakkyokuNo = dgv検索患者.Item("薬局番号2", dgv検索患者.CurrentCell.RowIndex).Value

        If strID = "" Then
            MsgBox("患者を左欄から選択して下さい")
            Exit Sub
        End If

        If cmb登録者.Text = "" Then
            MsgBox("[登録者]を入力または選択してください")
            Exit Sub
        End If

        'コネクション設定
        cn = New SqlConnection

        xmlRead.XmlReader("C:\DBSetting.xml")

        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        ds = New DataSet("患者検索")

        '追加済かチェック
        sqlstr = "SELECT * " _
        & "FROM レセ患者登録 as k " _
        & "WHERE k.薬局番号 = @yakkyoku" _
        & " AND k.患者番号 = @kanja"

        'データセットテーブルフィル
        da1 = New SqlDataAdapter(sqlstr, cn)
        ' Both numbers are needed because a registration is keyed on pharmacy plus patient number.
        da1.SelectCommand.Parameters.AddWithValue("@yakkyoku", strYakkyokuNo)
        da1.SelectCommand.Parameters.AddWithValue("@kanja", strID)
        da1.Fill(ds, "患者登録")

        'da1を元にコマンドオートビルダーを生成
        cb = New SqlCommandBuilder(da1)

        '行を取得
        dt1 = ds.Tables("患者登録")

        'すでに追加済みならメッセージ
        If dt1.Rows.Count >= 1 Then
            MsgBox(dgv検索患者.Item("患者氏名2", dgv検索患者.CurrentCell.RowIndex).Value _
            & "様(患者番号=" & strID & ")" _
            & "はすでに登録されています")
            Exit Sub
        End If

        ' NewRow takes its columns from the filled schema even when the duplicate check returned
        ' no rows.
        dr1 = dt1.NewRow()

        sqlstr = "SELECT * " _
        & "FROM レセ患者基本情報 as k " _
        & "WHERE k.薬局番号 = @yakkyoku" _
        & " AND k.患者番号 = @kanja"

        '上のデータセットにさらにテーブルフィル
        da2 = New SqlDataAdapter(sqlstr, cn)
        da2.SelectCommand.Parameters.AddWithValue("@yakkyoku", strYakkyokuNo)
        da2.SelectCommand.Parameters.AddWithValue("@kanja", strID)
        ' The base-information row goes into a second table of the same DataSet, and the name is
        ' taken from its first row.
        da2.Fill(ds, "患者検索")

        'da2を元にコマンドオートビルダーを生成
        cb = New SqlCommandBuilder(da2)

        '行を取得
        dt2 = ds.Tables("患者検索")
        dr2 = dt2.Rows(0)

        dr1("薬局番号") = strYakkyokuNo
        dr1("患者番号") = strID
        dr1("患者氏名") = dr2("患者氏名")
        ' The registration date is the client machine's current time.
        dr1("登録日") = Date.Now
        dr1("登録者") = cmb登録者.Text

        dt1.Rows.Add(dr1)

        ' Update sends one INSERT for the single added row and manages the connection itself.
        da1.Update(dt1)

        ' Refreshing updates the count label and the row count that the 50-patient check reads
        ' next time.
        Call 登録患者表示()

        cn.Close()

    End Sub

    Private Sub cmb登録者_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmb登録者.MouseDown
        ' Rebinding selects the first name, so what was typed (or left blank) is put back.
        Dim str登録者 As String = cmb登録者.Text
        ' Reloading on every mouse-down brings in registrant names saved since the form opened.
        Call 登録者コンボ設定()
        cmb登録者.Text = str登録者
    End Sub

    Private Sub dgv登録患者_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv登録患者.CellClick

        ' A click in the first column of a row starts the delete flow. The grid is refilled
        ' afterwards, whether the delete was confirmed or cancelled.
        If dgv登録患者.CurrentCell IsNot Nothing AndAlso dgv登録患者.CurrentCell.ColumnIndex = 0 Then
            Call 登録患者削除()
            Call 登録患者表示()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the current row's registration by pharmacy and patient number, but only after the
    ''' user confirms.
    ''' </summary>
    Private Sub 登録患者削除()
        Dim result As String
        Dim cmd As SqlCommand
        Dim strID, sqlstr As String
        Dim strYakkyokuNo As String
        Dim cn As SqlConnection


        If dgv登録患者.RowCount = 0 Then
            Exit Sub
        End If

        strID = dgv登録患者.Item("患者番号", dgv登録患者.CurrentCell.RowIndex).Value
        strYakkyokuNo = dgv登録患者.Item("薬局番号", dgv登録患者.CurrentCell.RowIndex).Value

        If strID = "" Then
            MsgBox("患者を選択して下さい")
            Exit Sub
        End If

        'コネクション設定
        cn = New SqlConnection

        xmlRead.XmlReader("C:\DBSetting.xml")

        cn.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        ' DefaultButton2 makes Cancel the default, so pressing Enter does not delete.
        result = MsgBox(dgv登録患者.Item("患者氏名", dgv登録患者.CurrentCell.RowIndex).Value _
        & "様(ID=" & strID & ")" & "を削除してもよろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2 _
        , "削除の確認")

        If result = vbOK Then
            sqlstr = "DELETE FROM レセ患者登録 " _
            & "WHERE 薬局番号 = @yakkyoku" _
            & " AND 患者番号 = @kanja"


            cmd = New SqlCommand(sqlstr, cn)
            cmd.Parameters.AddWithValue("@yakkyoku", strYakkyokuNo)
            cmd.Parameters.AddWithValue("@kanja", strID)
            ' ExecuteNonQuery needs an open connection, unlike the adapters' Fill and Update, so
            ' it is opened and closed explicitly.
            cn.Open()
            cmd.ExecuteNonQuery()
            cn.Close()

            MsgBox("削除しました")

        Else
            MsgBox("キャンセルしました")
        End If
    End Sub
End Class
