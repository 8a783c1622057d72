' Lets the user pick the SQL Server instance that holds the RDB database, saves that choice as
' XML, and then makes sure the database and its tables exist. On load, the form fills its two text
' boxes from C:\DBSetting.xml through XmlSerializer and DBLocationClass, or with defaults when the
' file is absent. The settings button writes the same class back to the path in the box and reads
' the location again through xmlRead. It then opens RDB or creates it through master, and creates
' each missing table. The file must be written before xmlRead.XmlReader is called, because every
' connection string is built from xmlRead.DBLocation.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Data.SqlClient

Public Class DBSetting

    ''' <summary>
    ''' Shows the saved server location when the settings file exists. The path box shows
    ''' C:\DBSetting.xml in both branches, so a save goes there unless the user edits it.
    ''' </summary>
    Private Sub DBSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If File.Exists("C:\DBSetting.xml") Then
            '・DBSetting.xmlファイルが存在する場合

            'XMLファイルから、情報を読み込んで、テキストボックスに表示する
            Dim xmlSerial As XmlSerializer = New XmlSerializer(GetType(DBLocationClass))
            Using fs = New FileStream("C:\DBSetting.xml", FileMode.Open)
                ' The file must hold a serialized DBLocationClass. Only its strDBLocation field is
                ' read back into the form.
                Dim DBloca = CType(xmlSerial.Deserialize(fs), DBLocationClass)
                txtXMLDirectory.Text = "C:\DBSetting.xml"
                txtDBLocation.Text = DBloca.strDBLocation
            End Using
        Else
            '・DBSetting.xmlファイルが存在しない場合

            '規定値を表示する
            txtXMLDirectory.Text = "C:\DBSetting.xml"
            ' This default is shown when no settings file exists yet: the SQLExpress named
            ' instance on the local machine.
            txtDBLocation.Text = "(local)\SQLExpress"
        End If
    End Sub

    'ボタン:設定が押されたときの処理
    'DBロケーション、XML情報をはき、DBの設定を行う
    Private Sub btn設定_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn設定.Click
        Dim con As SqlConnection
        Dim cmd As SqlCommand

        'データをXMLに書き込む
        Try
            '空欄チェック
            If txtDBLocation.Text = "" Or txtXMLDirectory.Text = "" Then
                MsgBox("データを入力してください")
                Exit Sub
            End If

            ' Only the location is stored. The path in txtXMLDirectory is not saved; it only
            ' chooses where the file goes.
            Dim xml As New DBLocationClass

            xml.strDBLocation = txtDBLocation.Text

            Dim x As XmlSerializer = New XmlSerializer(GetType(DBLocationClass))
            ' FileMode.Create replaces any existing file at that path, so the previous setting is
            ' overwritten. A bad directory or denied access throws, and the Catch below reports it
            ' and ends the handler before any connection is tried.
            Dim fs As FileStream = New FileStream(txtXMLDirectory.Text, FileMode.Create)

            x.Serialize(fs, xml)
            fs.Close()

        Catch
            MsgBox("書き込みエラー" & vbCrLf & "書き込みのディレクトリを確認してください")
            Exit Sub
        End Try

        'コネクション作成
        con = New SqlConnection

        ' The Data Source comes from xmlRead.DBLocation, read back from the file just written.
        Call xmlRead.XmlReader(txtXMLDirectory.Text)

        '最初はRDBに繋いで、失敗したらmasterに繋いで、RDBを作る
        con.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        ' The first attempt opens RDB directly. A failure is taken to mean the database does not
        ' exist yet, so the Catch switches to master and creates it. The Finally closes the
        ' connection in every case, including the Exit Sub below, so the table phase always starts
        ' from a closed connection.
        Try
            con.Open()
        Catch ex As Exception
            '・RDBデータベースに繋げられなかった時:master繋ぎ
            Call xmlRead.XmlReader(txtXMLDirectory.Text)
            ' master is present on every SQL Server instance, which is why it is the target for
            ' CREATE DATABASE.
            con.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=master;Integrated Security=true"

            'RDBデータベースの作成
            Dim cmd_new_create As New SqlCommand("CREATE DATABASE RDB", con)
            'コネクションオープン
            Try
                con.Open()
                ' If RDB already exists but the first open failed for another reason, this
                ' statement fails too and the message below is shown.
                cmd_new_create.ExecuteNonQuery()
                con.Close()
                ' The failed open of RDB above leaves its connection string blocked in the
                ' client's pool for a few seconds; clear the pools so the new RDB opens at once.
                SqlConnection.ClearAllPools()
            Catch ex2 As Exception
                ' ex2.ToString is used instead of Message, so the full exception text, including
                ' the stack trace, appears in the box.
                MsgBox("データベースの作成に失敗しました。" & vbCrLf & vbCrLf & _
                        "SQLServerExpressがインストールされているかどうか確認してください。" & vbCrLf & vbCrLf & _
                        ex2.ToString)
                con.Close()
                Exit Sub
            End Try

        Finally
            'コネクションクローズ
            con.Close()
        End Try

        'マスターから、
        'RDBを使用出来るか？
        Call xmlRead.XmlReader(txtXMLDirectory.Text)
        ' This is the connection for the table checks. Unlike the first two, it also passes a
        ' fixed user name and the password typed into txtPassWord.
        con.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true;User ID=Administrator;Password=" & txtPassWord.Text

        Try
            '全テーブルの確認を行う
            Dim Flg As Boolean = False
            con.Open()
            '全テーブルの確認を行う
            Dim da As New SqlDataAdapter("sp_help", con)
            Dim ds As New DataSet
            ' sp_help without arguments returns several result sets. Fill names the first one T
            ' and the rest T1, T2 and so on. That first set lists the objects in RDB with a name
            ' column, which is what the filters below search.
            da.Fill(ds, "T")
            ' The row filter keeps only rows whose name equals the table name, so a Count of 0
            ' means no object of that name exists yet. For example, on a freshly created RDB every
            ' filter returns 0 and all eight tables are created.
            Dim dv As New DataView(ds.Tables("T"), "name='レセ患者基本情報'", "", DataViewRowState.CurrentRows)

            '「レセ患者基本情報」の確認
            If dv.Count = 0 Then

                'テーブルが未作成なら、テーブル「レセ患者基本情報」を新たに作る

                '一包化 0 果実 1
                '無料 0 有料 1
                '性別 男 0 女 1
                cmd = New SqlCommand("CREATE TABLE " & _
                                     "レセ患者基本情報" & _
                                     "(薬局番号 nvarchar(7), " & _
                                     "患者番号 nvarchar(20), " & _
                                     "患者氏名 nvarchar(40), " & _
                                     "患者性別 nvarchar(1), " & _
                                     "生年月日 nvarchar(8), " & _
                                     "一包化フラグ bit, " & _
                                     "無料フラグ bit, " & _
                                     "PRIMARY KEY (薬局番号, 患者番号))", _
                                     con)
                ' Tables are created one at a time on the open connection. If one CREATE fails,
                ' the Catch at the end reports it, and the tables made before it remain.
                cmd.ExecuteNonQuery()

                ' Flg records whether at least one table was created this time, and it picks
                ' between the two messages at the end.
                Flg = True
            End If

            ' The same DataSet from the single sp_help call is reused; each new DataView only
            ' changes the filter text.
            dv = New DataView(ds.Tables("T"), "name='レセ患者登録'", "", DataViewRowState.CurrentRows)

            '「レセ患者登録」の確認
            If dv.Count = 0 Then

                'テーブルが未作成なら、テーブル「レセ患者登録」を新たに作る
                cmd = New SqlCommand("CREATE TABLE " & _
                                     "レセ患者登録" & _
                                     "(薬局番号 nvarchar(7), " & _
                                     "患者番号 nvarchar(20), " & _
                                     "患者氏名 nvarchar(40), " & _
                                     "登録日 datetime, " & _
                                     "登録者 nvarchar(20), " & _
                                     "メモ nvarchar(MAX), " & _
                                     "PRIMARY KEY (薬局番号, 患者番号))", _
                                     con)
                cmd.ExecuteNonQuery()

                Flg = True
            End If

            dv = New DataView(ds.Tables("T"), "name='レセ来局情報'", "", DataViewRowState.CurrentRows)

            '「レセ来局情報」の確認
            If dv.Count = 0 Then

                'テーブルが未作成なら、テーブル「レセ来局情報」を新たに作る
                cmd = New SqlCommand("CREATE TABLE " & _
                                     "レセ来局情報" & _
                                     "(薬局番号 nvarchar(7), " & _
                                     "患者番号 nvarchar(20), " & _
                                     "支払機関コード nvarchar(1), " & _
                                     "医療機関名 nvarchar(40), " & _
                                     "調剤年月 nvarchar(5), " & _
                                     "処方番号 nvarchar(2), " & _
                                     "処方箋受付回 int, " & _
                                     "剤形コード nvarchar(1), " & _
                                     "医師名 nvarchar(40), " & _
                                     "処方日 datetime, " & _
                                     "調剤日 datetime, " & _
                                     "調剤数量 int, " & _
                                     "PRIMARY KEY (薬局番号, 患者番号, 支払機関コード, 医療機関名, 調剤年月, 処方番号, 処方箋受付回, 調剤日))", _
                                     con)
                ' The key spans eight columns. Two visit rows clash only when pharmacy, patient,
                ' payer code, institution, dispensing month, prescription number, reception count
                ' and dispensing date all match.
                cmd.ExecuteNonQuery()

                Flg = True
            End If

            dv = New DataView(ds.Tables("T"), "name='レセ来局予測データ'", "", DataViewRowState.CurrentRows)

            '「レセ来局予測データ」の確認
            If dv.Count = 0 Then

                'テーブルが未作成なら、テーブル「レセ来局予測データ」を新たに作る
                cmd = New SqlCommand("CREATE TABLE " & _
                                     "レセ来局予測データ" & _
                                     "(薬局番号 nvarchar(7), " & _
                                     "患者番号 nvarchar(20), " & _
                                     "患者氏名 nvarchar(40), " & _
                                     "医療機関名 nvarchar(40), " & _
                                     "医師名 nvarchar(40), " & _
                                     "剤形コード nvarchar(10), " & _
                                     "処方日 datetime, " & _
                                     "調剤日 datetime, " & _
                                     "調剤数量 int, " & _
                                     "来局予測日 datetime, " & _
                                     "コメント nvarchar(20), " & _
                                     "カラー nvarchar(20) , " & _
                                     "PRIMARY KEY (薬局番号, 患者番号))", _
                                     con)
                ' The key is pharmacy and patient only, so this table holds at most one forecast
                ' row per patient.
                cmd.ExecuteNonQuery()
                Flg = True
            End If

            dv = New DataView(ds.Tables("T"), "name='レセ全患者来局予測データ'", "", DataViewRowState.CurrentRows)

            '「レセ全患者来局予測データ」の確認
            If dv.Count = 0 Then

                'テーブルが未作成なら、テーブル「レセ全患者来局予測データ」を新たに作る
                cmd = New SqlCommand("CREATE TABLE " & _
                                     "レセ全患者来局予測データ" & _
                                     "(薬局番号 nvarchar(7), " & _
                                     "患者番号 nvarchar(20), " & _
                                     "患者氏名 nvarchar(40), " & _
                                     "医療機関名 nvarchar(40), " & _
                                     "医師名 nvarchar(40), " & _
                                     "剤形コード nvarchar(10), " & _
                                     "処方日 datetime, " & _
                                     "調剤日 datetime, " & _
                                     "調剤数量 int, " & _
                                     "来局予測日 datetime, " & _
                                     "コメント nvarchar(20), " & _
                                     "カラー nvarchar(20) , " & _
                                     "PRIMARY KEY (薬局番号, 患者番号))", _
                                     con)
                ' This table has the same columns and key as the previous forecast table but is
                ' kept separate.
                cmd.ExecuteNonQuery()
                Flg = True
            End If

            dv = New DataView(ds.Tables("T"), "name='レセ非営業日'", "", DataViewRowState.CurrentRows)

            '「レセ非営業日」の確認
            If dv.Count = 0 Then

                'テーブルが未作成なら、テーブル「レセ非営業日」を新たに作る
                cmd = New SqlCommand("CREATE TABLE " & _
                                     "レセ非営業日" & _
                                     "(薬局番号 nvarchar(7), " & _
                                     "非営業日 datetime, " & _
                                     "名称 nvarchar(6), " & _
                                     "PRIMARY KEY (薬局番号, 非営業日))", _
                                     con)
                ' The key is pharmacy and date, so the same non-business day cannot be entered
                ' twice for one pharmacy.
                cmd.ExecuteNonQuery()

                Flg = True
            End If

            dv = New DataView(ds.Tables("T"), "name='レセコメントマスター'", "", DataViewRowState.CurrentRows)

            '「レセコメントマスター」の確認
            If dv.Count = 0 Then

                'テーブルが未作成なら、テーブル「レセコメントマスター」を新たに作る
                cmd = New SqlCommand("CREATE TABLE " & _
                                     "レセコメントマスター" & _
                                     "(コメント番号 int, " & _
                                     "優先順位 int," & _
                                     "コメント nvarchar(20), " & _
                                     "略称 nvarchar(1), " & _
                                     "固定コメント bit, " & _
                                     "カラーコード nvarchar(20), " & _
                                     "削除 bit, " & _
                                     "PRIMARY KEY (コメント番号))", _
                                     con)
                ' The key is the comment number alone and there is no pharmacy column, so every
                ' pharmacy in RDB shares this comment master.
                cmd.ExecuteNonQuery()

                Flg = True
            End If

            dv = New DataView(ds.Tables("T"), "name='レセ患者コメント'", "", DataViewRowState.CurrentRows)

            '「レセ患者コメント」の確認
            If dv.Count = 0 Then

                'テーブルが未作成なら、テーブル「レセ患者コメント」を新たに作る
                cmd = New SqlCommand("CREATE TABLE " & _
                                     "レセ患者コメント" & _
                                     "(薬局番号 nvarchar(7), " & _
                                     "患者番号 nvarchar(20), " & _
                                     "コメント番号 int, " & _
                                     "PRIMARY KEY (薬局番号, 患者番号, コメント番号))", _
                                     con)
                ' The three-part key lets a patient carry several comments, with each comment
                ' number at most once.
                cmd.ExecuteNonQuery()

                Flg = True
            End If

            'コネクションクローズ
            con.Close()

            If Flg = True Then
                MessageBox.Show("データベースを作成・追加しました", "通知")
            Else
                MessageBox.Show("追加するデータベースはありませんでした", "確認")
            End If
            ' The form closes only after the table phase succeeds. On any failure it stays open so
            ' the user can change the location or password and retry.
            Me.Close()

        Catch ex As Exception
            'コネクションクローズ
            con.Close()

            ' Only ex.Message is shown here, and the form stays open.
            MessageBox.Show("SQLデータベースのテーブル作成に失敗しました" & vbCrLf & _
                            "SQL Server Expressがインストールされていることを確認して下さい。" & vbCrLf & _
                            ex.Message, "通知")
        End Try

    End Sub

    Private Sub データベース削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class

Public Class DBLocationClass
    ''' <summary>
    ''' This field holds the server location that XmlSerializer writes to and reads from the
    ''' settings file. XmlSerializer handles only public fields and properties, so it must stay
    ''' public to be saved.
    ''' </summary>
    Public strDBLocation As String
End Class
