' Holds module-wide settings and helpers that read a database server name from an XML file,
' convert dates between Gregorian and Japanese-era digit strings, and build patient
' visit-prediction tables in the RDB database. Each database routine first calls XmlReader so that
' DBLocation is current, then builds an Integrated Security connection string from it. The two
' prediction builders take each patient's latest dispensing row, add the dispensed day count to
' its 調剤日 to get 来局予測日, and insert or update one prediction row per patient. For the comment and
' colour columns they call getCommentNew or getCommentReNew, which return their results through
' the shared fields strComment and strColor.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Globalization

Public Module xmlRead
    Public str認証コード As String = "YOUR_AUTH_CODE"

    ''' <summary>
    ''' Server name put into every connection string as Data Source. XmlReader sets it, and each
    ''' database routine here calls XmlReader again before connecting.
    ''' </summary>
    Public DBLocation As String
    Public strID As String
    Public strKengen As String
    Public chkFlg As Boolean ' 印刷確認メッセージ設定
    Public str薬局 As String
    Public str患者 As String
    Public str処方日 As String
    Public str印刷種類 As String

    ''' <summary>
    ''' Outputs of getCommentNew and getCommentReNew. Callers must read them right after the call,
    ''' because the next call for another patient overwrites them.
    ''' </summary>
    Public strComment As String
    Public strColor As String

    ''' <summary>
    ''' Shape for XmlSerializer: the file's root element is DBLocationClass with a child
    ''' strDBLocation. The field must stay public for the serializer to fill it.
    ''' </summary>
    Public Class DBLocationClass
        Public strDBLocation As String
    End Class

    ''' <summary>
    ''' Same XmlSerializer pattern, mapping a root RegistrationClass element with a child
    ''' strRegistrationCode.
    ''' </summary>
    Public Class RegistrationClass
        Public strRegistrationCode As String
    End Class


    ''' <summary>
    ''' If the settings file is missing, only a message is shown. DBLocation keeps its previous
    ''' value, and the caller goes on to build a connection string from it.
    ''' </summary>
    Public Sub XmlReader(ByVal strPath As String)
        Dim dblc As DBLocationClass

        If File.Exists(strPath) Then
            Dim xrs1 As New XmlSerializer(GetType(DBLocationClass))
            Using fsrs = New FileStream(strPath, FileMode.Open)
                ' Deserialize returns Object, so this assignment is late-bound. Malformed XML
                ' makes the serializer throw InvalidOperationException, which goes to the caller.
                ' Using closes the file before DBLocation changes.
                dblc = xrs1.Deserialize(fsrs)
            End Using
            DBLocation = dblc.strDBLocation
        Else
            MsgBox("データベースの初期設定ファイル" & vbCrLf _
                   & "[C:\DBSetting.xml]がありません")
        End If
    End Sub

    ''' <summary>
    ''' Converts in both directions by input length. Seven digits (era, 2-digit year in era, month,
    ''' day) become Gregorian yyyyMMdd. Eight digits (yyyyMMdd) become the seven-digit era form.
    ''' Empty input, any other length, and any parse or calendar error return "".
    ''' </summary>
    Public Function convertEra(ByVal strDate As String) As String
        Dim strbuf As String = ""
        Dim intEra As Integer ' 元号
        Dim intYear As Integer ' 年
        Dim intMonth As Integer ' 月
        Dim intDay As Integer ' 日
        Dim JpCal As JapaneseCalendar ' 和暦取得
        Dim dtmDate As Date ' 日付型
        If strDate <> "" Then
            Try
                Select Case strDate.Length
                    Case 7
                        intEra = Integer.Parse(strDate.Substring(0, 1))
                        intYear = Integer.Parse(strDate.Substring(1, 2))
                        intMonth = Integer.Parse(strDate.Substring(3, 2))
                        intDay = Integer.Parse(strDate.Substring(5, 2))
                        JpCal = New JapaneseCalendar()
                        ' The last argument picks the era, so the two-digit year counts within
                        ' that era, not from year 1 of the Gregorian calendar.
                        dtmDate = JpCal.ToDateTime(intYear, intMonth, intDay, 0, 0, 0, 0, intEra)
                        strbuf = dtmDate.ToString("yyyyMMdd")
                    Case 8
                        intYear = Integer.Parse(strDate.Substring(0, 4))
                        intMonth = Integer.Parse(strDate.Substring(4, 2))
                        intDay = Integer.Parse(strDate.Substring(6, 2))
                        JpCal = New JapaneseCalendar()
                        ' Parsed as Gregorian; JpCal is only used below to read the era, year and
                        ' month from this value.
                        dtmDate = New DateTime(intYear, intMonth, intDay)
                        ' 元号
                        intEra = JpCal.GetEra(dtmDate)
                        ' 和暦情報
                        intYear = JpCal.GetYear(dtmDate)
                        intMonth = JpCal.GetMonth(dtmDate)
                        ' Year and month are padded to two digits and the day is taken from the
                        ' Gregorian date, which is the same in both calendars. For example, era 4,
                        ' year 7, month 3, day 9 gives "4070309". The era itself is not padded.
                        strbuf = intEra.ToString & intYear.ToString("00") & intMonth.ToString("00") _
                                 & dtmDate.ToString("dd")
                End Select
            Catch ex As Exception
                strbuf = ""
            End Try
        Else
            strbuf = ""
        End If

        Return strbuf

    End Function

    ''' <summary>
    ''' For every patient in レセ患者登録, finds the newest visit with 剤形コード 1 or 8 and writes a
    ''' prediction to レセ来局予測データ. A patient with no prediction row gets a new one. An existing row is
    ''' overwritten only when the newest visit's 調剤日 has reached its stored 来局予測日. Patients with no
    ''' matching visit are skipped.
    ''' </summary>
    Public Sub 来局患者予測DB作成()
        Dim cn As New SqlClient.SqlConnection
        Dim strSql As String
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As New DataSet("来局患者予測")
        Dim cb As SqlClient.SqlCommandBuilder

        'データベース設定読込
        XmlReader("C:\DBSetting.xml")
        ' The connection is never opened here; each SqlDataAdapter opens it for Fill or Update and
        ' closes it again when it found it closed.
        cn.ConnectionString = "Data Source=" & DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

        '登録抽出
        strSql = "SELECT * FROM レセ患者登録"
        da = New SqlClient.SqlDataAdapter(strSql, cn)
        da.Fill(ds, "登録済患者")
        cb = New SqlClient.SqlCommandBuilder(da)
        Dim dt1 As DataTable
        Dim dr1 As DataRow
        dt1 = ds.Tables("登録済患者")
        For Each dr1 In dt1.Rows

            'データセット読込(来局情報)
            strSql = "SELECT * FROM レセ来局情報 as r WHERE r.薬局番号 = @st AND r.患者番号 = @pt AND (r.剤形コード = '1' OR r.剤形コード = '8') ORDER BY r.調剤日 DESC, r.剤形コード DESC, r.調剤数量 DESC"
            da = New SqlClient.SqlDataAdapter(strSql, cn)
            da.SelectCommand.Parameters.AddWithValue("@st", dr1.Item("薬局番号"))
            da.SelectCommand.Parameters.AddWithValue("@pt", dr1.Item("患者番号"))
            ' Fill appends to the same named DataTable on every pass, so the Clear calls at the
            ' end of the loop body are what keep Rows(0) belonging to the current patient.
            da.Fill(ds, "来局情報")
            cb = New SqlClient.SqlCommandBuilder(da)
            Dim dtb As DataTable
            Dim dra As DataRow
            dtb = ds.Tables("来局情報")
            '予測データ読込(来局患者予測データ)
            If dtb.Rows.Count > 0 Then
                ' Item(0)が最新来局日のデータ
                dra = dtb.Rows(0)
                strSql = "SELECT * FROM レセ来局予測データ as r WHERE r.薬局番号 = @st AND r.患者番号 = @pt"
                da = New SqlClient.SqlDataAdapter(strSql, cn)
                da.SelectCommand.Parameters.AddWithValue("@st", dr1.Item("薬局番号"))
                da.SelectCommand.Parameters.AddWithValue("@pt", dr1.Item("患者番号"))
                da.Fill(ds, "予測データ")
                ' The builder gives this adapter the INSERT and UPDATE commands that da.Update
                ' uses below. It works from the single-table SELECT just set, so the prediction
                ' table needs a primary key for updates.
                cb = New SqlClient.SqlCommandBuilder(da)
                Dim dt As DataTable
                Dim dr As DataRow
                Dim dtm As DateTime
                dt = ds.Tables("予測データ")
                If dtb.Rows.Count > 0 Then
                    If dt.Rows.Count = 0 Then
                        dr = dt.NewRow
                        dr("薬局番号") = dr1.Item("薬局番号")
                        dr("患者番号") = dr1.Item("患者番号")
                        dr("患者氏名") = dr1.Item("患者氏名")
                        dr("医療機関名") = dra.Item("医療機関名")
                        dr("医師名") = dra.Item("医師名")
                        If dra.Item("剤形コード") = "1" Then
                            dr("剤形コード") = "内服薬"
                        ElseIf dra.Item("剤形コード") = "8" Then
                            dr("剤形コード") = "一包化"
                        End If
                        dr("処方日") = dra.Item("処方日")
                        dr("調剤日") = dra.Item("調剤日")
                        dr("調剤数量") = dra.Item("調剤数量")
                        ' Must run before the two assignments below, which copy the shared
                        ' strComment and strColor it fills.
                        getCommentNew(dr1.Item("薬局番号"), dr1.Item("患者番号"))
                        dr("コメント") = strComment
                        dr("カラー") = strColor

                        ' MOD STR 2015.1.29 調剤数量が端数の場合に７で割れないときの処理は７で割れないときの処理追加
                        If dra.Item("調剤数量") Mod 7 = 0 Then
                            dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量"), CDate(dra.Item("調剤日")))
                            'MOD STR 2015.9.26 調剤数量313日の場合に演算が誤るのを補正
                        ElseIf dra.Item("調剤数量") Mod 7 <> 0 And (dra.Item("調剤数量")) > 7 Then
                            'MOD STR 2015.9.26 調剤数量313日の場合に演算が誤るのを補正
                            dtm = DateAdd(DateInterval.Day, (dra.Item("調剤数量")) - (dra.Item("調剤数量") Mod 7), CDate(dra.Item("調剤日")))
                            'Ed STR 2015.9.26 調剤数量313日の場合に演算が誤るのを補正
                        Else
                            dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量"), CDate(dra.Item("調剤日")))
                        End If
                        ' MOD END 2015.1.29

                        dr("来局予測日") = dtm
                        dt.Rows.Add(dr)
                        ' Sends the new row through the builder's INSERT on this patient's
                        ' adapter.
                        da.Update(dt)
                    Else
                        dr = dt.Rows(0)
                        ' Keeps the stored prediction until the patient's newest dispensing date
                        ' reaches or passes it. An earlier visit leaves the row unchanged.
                        If dra.Item("調剤日") >= dr.Item("来局予測日") Then
                            '予測日データ更新(医療機関,医師名,剤形コード,処方日,調剤日,調剤数量,来局予測日,コメント)
                            dr("医療機関名") = dra.Item("医療機関名")
                            dr("医師名") = dra.Item("医師名")
                            If dra.Item("剤形コード") = "1" Then
                                dr("剤形コード") = "内服薬"
                            ElseIf dra.Item("剤形コード") = "8" Then
                                dr("剤形コード") = "一包化"
                            End If
                            dr("処方日") = dra.Item("処方日")
                            dr("調剤日") = dra.Item("調剤日")
                            dr("調剤数量") = dra.Item("調剤数量")
                            ' Unlike getCommentNew, this first deletes the patient's non-fixed
                            ' comment links in the database, so only fixed comments appear in
                            ' strComment.
                            getCommentReNew(dr1.Item("薬局番号"), dr1.Item("患者番号"))
                            dr("コメント") = strComment
                            dr("カラー") = strColor
                            ' MOD STR 2015.1.29 調剤数量が端数の場合に７で割れないときの処理は７で割れないときの処理追加
                            If dra.Item("調剤数量") Mod 7 = 0 Then
                                dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量"), CDate(dra.Item("調剤日")))
                                'MOD STR 2015.9.26 調剤数量313日の場合に演算が誤るのを補正
                            ElseIf dra.Item("調剤数量") Mod 7 <> 0 And (dra.Item("調剤数量")) > 7 Then
                                'MOD STR 2015.9.26 調剤数量313日の場合に演算が誤るのを補正
                                dtm = DateAdd(DateInterval.Day, (dra.Item("調剤数量")) - (dra.Item("調剤数量") Mod 7), CDate(dra.Item("調剤日")))
                                'Ed STR 2015.9.26 調剤数量313日の場合に演算が誤るのを補正
                            Else
                                dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量"), CDate(dra.Item("調剤日")))
                            End If
                            ' MOD END 2015.1.29
                            dr("来局予測日") = dtm
                            da.Update(dt)
                        End If

                    End If
                End If
                ' Clearing both tables stops the next patient's Fill from appending behind this
                ' patient's rows. Patients skipped by the outer If never added rows here, so
                ' nothing needs clearing for them.
                dtb.Clear()
                dt.Clear()

            End If

        Next
        cn.Close()

    End Sub

    ''' <summary>
    ''' Rebuilds レセ全患者来局予測データ from scratch for every patient in レセ患者基本情報, with any dispensing form
    ''' and a progress bar on frmMenu. Any exception anywhere in the run hides the bar and shows the
    ''' database-setup message instead.
    ''' </summary>
    Public Sub 全患者来局患者予測DB作成()
        Try
            Dim cn As New SqlClient.SqlConnection
            Dim strSql As String
            Dim da As SqlClient.SqlDataAdapter
            Dim ds As New DataSet("来局患者予測")
            Dim cb As SqlClient.SqlCommandBuilder
            Dim cm As SqlClient.SqlCommand

            'データベース設定読込
            XmlReader("C:\DBSetting.xml")
            cn.ConnectionString = "Data Source=" & DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            '全登録抽出
            strSql = "DELETE FROM レセ全患者来局予測データ"
            ' Empties the table first. Because of this, the lookup below normally finds no row and
            ' takes the insert branch. The update branch is reached only for a pharmacy and
            ' patient pair already written earlier in this same run.
            cm = New SqlClient.SqlCommand(strSql, cn)
            ' A SqlCommand does not open its connection itself, unlike the adapters, so it is
            ' opened and closed around this call.
            cn.Open()
            cm.ExecuteNonQuery()
            cn.Close()

            '患者マスター読込
            strSql = "SELECT * FROM レセ患者基本情報"
            da = New SqlClient.SqlDataAdapter(strSql, cn)
            da.Fill(ds, "患者")
            cb = New SqlClient.SqlCommandBuilder(da)

            Dim dt1 As DataTable
            Dim dr1 As DataRow
            Dim intcnt As Integer
            dt1 = ds.Tables("患者")
            ' The bar's value is the row index, so its range is 0 to Count - 1 (0 to 0 with no patients).
            frmMenu.pgb全患者リストビュー.Maximum = Math.Max(dt1.Rows.Count - 1, 0)
            frmMenu.pgb全患者リストビュー.Visible = True
            ' Runs on the UI thread, so Refresh is what repaints the bar between iterations.
            For intcnt = 0 To dt1.Rows.Count - 1
                frmMenu.pgb全患者リストビュー.Value = intcnt
                frmMenu.pgb全患者リストビュー.Refresh()
                dr1 = dt1.Rows.Item(intcnt)
                'データセット読込(来局情報)
                strSql = "SELECT * FROM レセ来局情報 as r WHERE r.薬局番号 = @st AND r.患者番号 = @pt ORDER BY r.調剤日 DESC, r.調剤数量 DESC"
                da = New SqlClient.SqlDataAdapter(strSql, cn)
                da.SelectCommand.Parameters.AddWithValue("@st", dr1.Item("薬局番号"))
                da.SelectCommand.Parameters.AddWithValue("@pt", dr1.Item("患者番号"))
                da.Fill(ds, "来局情報")
                cb = New SqlClient.SqlCommandBuilder(da)
                Dim dtb As DataTable
                Dim dra As DataRow
                dtb = ds.Tables("来局情報")
                '予測データ読込(来局患者予測データ)
                If dtb.Rows.Count > 0 Then
                    ' Item(0)が最新来局日のデータ
                    dra = dtb.Rows(0)
                    strSql = "SELECT * FROM レセ全患者来局予測データ as r WHERE r.薬局番号 = @st AND r.患者番号 = @pt"
                    da = New SqlClient.SqlDataAdapter(strSql, cn)
                    da.SelectCommand.Parameters.AddWithValue("@st", dr1.Item("薬局番号"))
                    da.SelectCommand.Parameters.AddWithValue("@pt", dr1.Item("患者番号"))
                    da.Fill(ds, "予測データ")
                    cb = New SqlClient.SqlCommandBuilder(da)
                    Dim dt As DataTable
                    Dim dr As DataRow
                    Dim dtm As DateTime
                    dt = ds.Tables("予測データ")
                    If dtb.Rows.Count > 0 Then
                        If dt.Rows.Count = 0 Then
                            dr = dt.NewRow
                            dr("薬局番号") = dr1.Item("薬局番号")
                            dr("患者番号") = dr1.Item("患者番号")
                            dr("患者氏名") = dr1.Item("患者氏名")
                            dr("医療機関名") = dra.Item("医療機関名")
                            dr("医師名") = dra.Item("医師名")
                            ' The insert branch maps every code from 0 to 9 to a label. Any other
                            ' code leaves the column as the new row's default.
                            If dra.Item("剤形コード") = "1" Then
                                dr("剤形コード") = "内服薬"
                                'MOD STR 新しい内シロップフラグ剤形コード2（内滴）追加
                            ElseIf dra.Item("剤形コード") = "2" Then
                                dr("剤形コード") = "内滴"
                                'MOD END
                            ElseIf dra.Item("剤形コード") = "3" Then
                                dr("剤形コード") = "屯服"
                            ElseIf dra.Item("剤形コード") = "4" Then
                                dr("剤形コード") = "注射"
                            ElseIf dra.Item("剤形コード") = "5" Then
                                dr("剤形コード") = "外用"
                            ElseIf dra.Item("剤形コード") = "6" Then
                                dr("剤形コード") = "浸煎"
                            ElseIf dra.Item("剤形コード") = "7" Then
                                dr("剤形コード") = "湯"
                            ElseIf dra.Item("剤形コード") = "0" Then
                                dr("剤形コード") = "内服"
                            ElseIf dra.Item("剤形コード") = "9" Then
                                dr("剤形コード") = "材料"
                            ElseIf dra.Item("剤形コード") = "8" Then
                                dr("剤形コード") = "一包化"
                            End If
                            dr("処方日") = dra.Item("処方日")
                            dr("調剤日") = dra.Item("調剤日")
                            dr("調剤数量") = dra.Item("調剤数量")
                            getCommentNew(dr1.Item("薬局番号"), dr1.Item("患者番号"))
                            dr("コメント") = strComment
                            dr("カラー") = strColor

                            ' MOD STR 2015.1.29 調剤数量が端数の場合に７で割れないときの処理は７で割れないときの処理追加
                            If dra.Item("調剤数量") Mod 7 = 0 Then
                                dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量"), CDate(dra.Item("調剤日")))
                                'MOD 2016.10.07 #104
                            ElseIf dra.Item("調剤数量") Mod 7 <> 0 And (dra.Item("調剤数量") > 7) Then
                                dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量") - (dra.Item("調剤数量") Mod 7), CDate(dra.Item("調剤日")))
                            Else
                                dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量"), CDate(dra.Item("調剤日")))
                            End If
                            ' MOD END 2015.1.29

                            dr("来局予測日") = dtm
                            dt.Rows.Add(dr)
                            da.Update(dt)
                        Else
                            dr = dt.Rows(0)
                            If dra.Item("調剤日") >= dr.Item("来局予測日") Then
                                '予測日データ更新(医療機関,医師名,剤形コード,処方日,調剤日,調剤数量,来局予測日,コメント)
                                dr("医療機関名") = dra.Item("医療機関名")
                                dr("医師名") = dra.Item("医師名")
                                ' The update branch maps only codes 1 and 8. For any other code
                                ' the row keeps its earlier 剤形コード text while the other columns
                                ' change.
                                If dra.Item("剤形コード") = "1" Then
                                    dr("剤形コード") = "内服薬"
                                ElseIf dra.Item("剤形コード") = "8" Then
                                    dr("剤形コード") = "一包化"
                                End If
                                dr("処方日") = dra.Item("処方日")
                                dr("調剤日") = dra.Item("調剤日")
                                dr("調剤数量") = dra.Item("調剤数量")
                                getCommentReNew(dr1.Item("薬局番号"), dr1.Item("患者番号"))
                                dr("コメント") = strComment
                                dr("カラー") = strColor

                                ' MOD STR 2015.1.29 調剤数量が端数の場合に７で割れないときの処理は７で割れないときの処理追加
                                If dra.Item("調剤数量") Mod 7 = 0 Then
                                    dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量"), CDate(dra.Item("調剤日")))
                                    'MOD 2016.10.07 #104
                                ElseIf dra.Item("調剤数量") Mod 7 <> 0 And (dra.Item("調剤数量") > 7) Then
                                    dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量") - (dra.Item("調剤数量") Mod 7), CDate(dra.Item("調剤日")))
                                Else
                                    dtm = DateAdd(DateInterval.Day, dra.Item("調剤数量"), CDate(dra.Item("調剤日")))
                                End If
                                ' MOD END 2015.1.29

                                dr("来局予測日") = dtm
                                da.Update(dt)
                            End If

                        End If
                    End If
                    ' Same reset as in 来局患者予測DB作成, so that the next Fill starts from an empty
                    ' table.
                    dtb.Clear()
                    dt.Clear()

                End If

            Next
            cn.Close()
            ' Resets and hides the bar only after a full run; the Catch below hides it on failure.
            frmMenu.pgb全患者リストビュー.Value = 0
            frmMenu.pgb全患者リストビュー.Visible = False

        Catch ex As Exception
            frmMenu.pgb全患者リストビュー.Visible = False
            MessageBox.Show("データベースの設定が必要です" & vbCrLf _
                   & "データベース設定メニューを実行してください")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Collects the patient's comments that are not deleted, ordered by 優先順位. 略称 values are joined
    ''' with no separator. strColor takes the first non-null カラーコード, so rows with no colour, then
    ''' red, then blue give red. A patient with no comments leaves both fields "".
    ''' </summary>
    Public Sub getCommentNew(ByVal strSt As String, ByVal strPt As String)
        strComment = ""
        strColor = ""
        Dim CnnStr As New SqlClient.SqlConnection                               'データベース接続オブジェクト
        'データベース設定読込
        XmlReader("C:\DBSetting.xml")
        CnnStr.ConnectionString = "Data Source=" & DBLocation & ";Initial Catalog=RDB;Integrated Security=true"
        Dim strSql As String
        Dim da As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Dim ds1 As New DataSet("患者コメント")
        Dim cb As SqlClient.SqlCommandBuilder

        ' The concatenated False becomes the text 'False', which SQL Server converts to bit 0 when
        ' it is compared with 削除.
        strSql = "SELECT pt.薬局番号, pt.患者番号,  m.優先順位, m.略称, m.固定コメント, m.カラーコード, m.削除" _
                 & " FROM レセコメントマスター as m INNER JOIN レセ患者コメント as pt ON m.コメント番号 = pt.コメント番号" _
                 & " WHERE pt.薬局番号 = @st AND pt.患者番号 = @pt AND m.削除 = '" & False & "' ORDER BY m.優先順位"
        da = New SqlClient.SqlDataAdapter(strSql, CnnStr)
        ' Nothing is sent as "", so the query still runs and simply matches no row for a missing
        ' number.
        da.SelectCommand.Parameters.AddWithValue("@st", If(strSt, ""))
        da.SelectCommand.Parameters.AddWithValue("@pt", If(strPt, ""))
        da.Fill(ds1, "コメント")
        cb = New SqlClient.SqlCommandBuilder(da)
        Dim dt As DataTable
        Dim boolColor As Boolean
        dt = ds1.Tables("コメント")
        If dt.Rows.Count = 0 Then
            'コメントデータが無い場合何もしない
            Exit Sub
        Else
            boolColor = False
            Dim lngCnt As Integer
            For lngCnt = 0 To dt.Rows.Count - 1
                dr = dt.Rows(lngCnt)
                If IsDBNull(dr("略称")) = False Then
                    strComment = strComment & dr("略称")
                End If
                ' boolColor locks in the first colour found; later rows can still add their 略称 but
                ' cannot change strColor.
                If IsDBNull(dr("カラーコード")) = False And boolColor = False Then
                    strColor = dr("カラーコード")
                    boolColor = True
                End If
            Next
        End If
        CnnStr.Close()
    End Sub

    ''' <summary>
    ''' Changes data as well as reading it. It removes the patient's links to comments that are not
    ''' fixed and not deleted, then rebuilds strComment and strColor from the fixed comments that
    ''' remain, in the same way as getCommentNew.
    ''' </summary>
    Public Sub getCommentReNew(ByVal strSt As String, ByVal strPt As String)
        Dim CnnStr As New SqlClient.SqlConnection                               'データベース接続オブジェクト
        'データベース設定読込
        XmlReader("C:\DBSetting.xml")
        CnnStr.ConnectionString = "Data Source=" & DBLocation & ";Initial Catalog=RDB;Integrated Security=true"
        Dim strSql As String
        Dim da As SqlClient.SqlDataAdapter
        Dim cm As SqlClient.SqlCommand
        Dim dr As DataRow
        Dim ds1 As New DataSet("患者コメント")
        Dim cb As SqlClient.SqlCommandBuilder

        '既存データ削除処理
        strSql = "DELETE FROM レセ患者コメント FROM レセ患者コメント as pt INNER JOIN レセコメントマスター as m ON pt.コメント番号 = m.コメント番号" _
                 & " WHERE pt.薬局番号 = @st AND pt.患者番号 = @pt AND m.固定コメント = 'false' AND m.削除 = 'false'"
        cm = New SqlClient.SqlCommand(strSql, CnnStr)
        cm.Parameters.AddWithValue("@st", If(strSt, ""))
        cm.Parameters.AddWithValue("@pt", If(strPt, ""))
        ' Opened by hand for ExecuteNonQuery. The adapter below then finds it open and leaves it
        ' open, so both exits must close it.
        CnnStr.Open()
        cm.ExecuteNonQuery()

        ' Cleared only after the delete succeeds; if the delete throws, callers keep the previous
        ' patient's values.
        strComment = ""
        strColor = ""
        ds1 = New DataSet("患者コメント")
        strSql = "SELECT pt.薬局番号, pt.患者番号,  m.優先順位, m.略称, m.固定コメント, m.カラーコード, m.削除" _
                 & " FROM レセコメントマスター as m INNER JOIN レセ患者コメント as pt ON m.コメント番号 = pt.コメント番号" _
                 & " WHERE pt.薬局番号 = @st AND pt.患者番号 = @pt AND m.固定コメント = 'true' AND m.削除 = 'false' ORDER BY m.優先順位"
        da = New SqlClient.SqlDataAdapter(strSql, CnnStr)
        da.SelectCommand.Parameters.AddWithValue("@st", If(strSt, ""))
        da.SelectCommand.Parameters.AddWithValue("@pt", If(strPt, ""))
        da.Fill(ds1, "コメント")
        cb = New SqlClient.SqlCommandBuilder(da)
        Dim dt As DataTable
        Dim boolColor As Boolean
        dt = ds1.Tables("コメント")
        If dt.Rows.Count = 0 Then
            'コメントデータが無い場合何もしない
            CnnStr.Close()
            Exit Sub
        Else
            boolColor = False
            Dim lngCnt As Integer
            For lngCnt = 0 To dt.Rows.Count - 1
                dr = dt.Rows(lngCnt)
                If IsDBNull(dr("略称")) = False Then
                    strComment = strComment & dr("略称")
                End If
                If IsDBNull(dr("カラーコード")) = False And boolColor = False Then
                    strColor = dr("カラーコード")
                    boolColor = True
                End If
            Next
        End If
        CnnStr.Close()

    End Sub

    ''' <summary>
    ''' Returns the newest 調剤日 among visits with 支払機関コード '1', converted to String, or "NoData" when
    ''' there are none. All matching rows are loaded just to read the first one.
    ''' </summary>
    Public Function 社保最終調剤日() As String
        Dim CnnStr As New SqlClient.SqlConnection                               'データベース接続オブジェクト
        'データベース設定読込
        XmlReader("C:\DBSetting.xml")
        CnnStr.ConnectionString = "Data Source=" & DBLocation & ";Initial Catalog=RDB;Integrated Security=true"
        Dim strSql As String
        Dim da As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Dim ds1 As New DataSet("最終調剤日")
        Dim cb As SqlClient.SqlCommandBuilder


        strSql = "SELECT * FROM レセ来局情報 as r WHERE r.支払機関コード = '1' ORDER BY r.調剤日 DESC"
        da = New SqlClient.SqlDataAdapter(strSql, CnnStr)
        da.Fill(ds1, "社保")
        cb = New SqlClient.SqlCommandBuilder(da)
        Dim dt As DataTable
        dt = ds1.Tables("社保")
        If dt.Rows.Count = 0 Then
            Return "NoData"
        Else
            dr = dt.Rows(0)
            Return dr("調剤日")
        End If

    End Function

    ''' <summary>
    ''' Same as 社保最終調剤日 but for 支払機関コード '2', also returning "NoData" when no row matches.
    ''' </summary>
    Public Function 国保最終調剤日() As String
        Dim CnnStr As New SqlClient.SqlConnection                               'データベース接続オブジェクト
        'データベース設定読込
        XmlReader("C:\DBSetting.xml")
        CnnStr.ConnectionString = "Data Source=" & DBLocation & ";Initial Catalog=RDB;Integrated Security=true"
        Dim strSql As String
        Dim da As SqlClient.SqlDataAdapter
        Dim dr As DataRow
        Dim ds1 As New DataSet("最終調剤日")
        Dim cb As SqlClient.SqlCommandBuilder


        strSql = "SELECT * FROM レセ来局情報 as r WHERE r.支払機関コード = '2' ORDER BY r.調剤日 DESC"
        da = New SqlClient.SqlDataAdapter(strSql, CnnStr)
        da.Fill(ds1, "国保")
        cb = New SqlClient.SqlCommandBuilder(da)
        Dim dt As DataTable
        dt = ds1.Tables("国保")
        If dt.Rows.Count = 0 Then
            Return "NoData"
        Else
            dr = dt.Rows(0)
            Return dr("調剤日")
        End If

    End Function

End Module
