' Imports a Shift_JIS comma-separated receipt file into the RDB database on SQL Server, after the
' user picks the file and confirms its header. The import handler checks the YK header row and
' deletes the visit rows already stored for that pharmacy, payer and billing month. It then walks
' the remaining records. Each RE record replaces a patient row, CZ records fill an in-memory
' buffer, and a CO or KI record, or an SH record with a new prescription number, writes that
' buffer out as visit rows. Patient, prescribers, prescription number, dosage-form code and buffer
' are locals carried from record to record, so records are processed strictly in file order.
' convertEra converts dates between a 7-digit Japanese-era form and yyyyMMdd.
Imports System.Data.SqlClient

Public Class frmImport
    Private Sub btnOpenFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click
        Dim openFileDialog1 As New OpenFileDialog

        With openFileDialog1
            '初期表示するファイル名
            .FileName = "*.CYO"
            'ダイアログの初期表示するフォルダを設定する
            .InitialDirectory = "C:\"
            '表示するファイルの種類を設定する
            '(2つ目のフィルタが初期表示になる)
            .Filter = "CYOファイル(*.CYO)|*.CYO|すべてのファイル(*.*)|*.*"
            ' FilterIndex is 1-based, so 2 selects the all-files filter rather than the CYO
            ' filter; the FileName pattern still pre-fills *.CYO.
            .FilterIndex = 2

            ' ダイアログボックスのタイトルを設定する
            .Title = "レセプト電算ファイルを指定してください。"

            ' ダイアログボックスを閉じる前に現在のディレクトリを復元するようにする
            .RestoreDirectory = True

            ' 存在しないファイルの名前が指定されたとき警告を表示する
            ' デフォルトはTrue
            .CheckFileExists = True

            ' 存在しないパスが指定されたとき警告を表示する
            ' デフォルトはTrue
            .CheckPathExists = True

            ' ダイアログを表示する
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only the path is stored here; the import button opens the file later, so
                ' whatever text is in the box at that moment is used.
                txtDirectory.Text = openFileDialog1.FileName
            End If
        End With

    End Sub

    Private Sub btnデータ取り込み開始_Click(sender As Object, e As EventArgs) Handles btnデータ取り込み開始.Click

        ' Only an empty box is rejected; the path itself is not checked before the parser opens
        ' it.
        If (txtDirectory.Text = "") Then
            MsgBox("読み込むファイルを指定してください", vbOKOnly, "ファイル指定")
            Exit Sub
        End If

        ' Holds the payer name first and is then reused for the message-box answers.
        Dim strResult As String
        Dim db As SqlConnection
        lbl処理中.Text = "データ読込中"
        lbl処理中.Refresh()

        ' Leaving this Using block, including through the Exit Sub paths inside it, disposes the
        ' parser.
        Using myFileReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(txtDirectory.Text, System.Text.Encoding.GetEncoding("Shift_JIS"))

            myFileReader.TextFieldType = FileIO.FieldType.Delimited
            myFileReader.SetDelimiters(",")

            '基本情報データセットを複数取得する
            db = New SqlConnection()
            ' Only the server location comes from the settings file read here; the catalog RDB and
            ' Windows authentication are fixed.
            xmlRead.XmlReader("C:\DBSetting.xml")
            db.ConnectionString = "Data Source=" & xmlRead.DBLocation & ";Initial Catalog=RDB;Integrated Security=true"

            Dim da As SqlDataAdapter
            ' The DataSet has no tables yet, so table stays Nothing until the first Fill creates
            ' the Kihon table.
            Dim myData As DataSet = New DataSet("Kihon")
            Dim table As DataTable = myData.Tables("Kihon")
            Dim row As DataRow

            Dim currentRow As String()

            currentRow = myFileReader.ReadFields()

            ' The first record must be YK with a 7-character pharmacy code in field 4, otherwise
            ' nothing is written.
            If Not (currentRow(0) = "YK") OrElse currentRow(4).Length <> 7 Then
                MsgBox("レセプトオンラインデータではありません。" & vbCrLf & "データを確認してください")
                Exit Sub
            End If

            ' Field 1 selects the payer: 1 and 2 map to the two names shown in the confirmation,
            ' and any other value stops before the database is touched.
            If currentRow(1) = "1" Then
                strResult = "社会保険診療報酬支払基金"
            ElseIf currentRow(1) = "2" Then
                strResult = "国民健康保険団体連合会"
            Else
                MsgBox("支払機関がわかりません" & vbCrLf & "データを確認してください", vbOKOnly, "支払機関の確認")
                Exit Sub
            End If

            ' Field 6 is shown as characters 2–3 for the year and 4–5 for the month, so it must be
            ' at least 5 characters long or Substring throws.
            strResult = MsgBox("次のデータを読み込みます。" & vbCrLf & vbCrLf &
                               "保険者:" & strResult & vbCrLf & vbCrLf &
                               "都道府県No:" & currentRow(2) & vbCrLf & vbCrLf &
                               "薬局コード:" & currentRow(4) & vbCrLf & vbCrLf &
                               "薬局名:" & currentRow(5) & vbCrLf & vbCrLf &
                               "請求年月:" & currentRow(6).Substring(1, 2) & "年" & currentRow(6).Substring(3, 2) & "月" & vbCrLf & vbCrLf &
                               "電話番号:" & currentRow(8), MsgBoxStyle.OkCancel, "レセデータの確認")
            If strResult = vbCancel Then
                MsgBox("読み込みをキャンセルしました")
                lbl処理中.Text = "読み込み中止"
                lbl処理中.Refresh()
                Exit Sub
            End If

            Dim rowCount As Long = 0
            Dim shinryouShaName As String = ""
            ' Prescriber names from fields 14–33 of the current RE record; CZ records refer to
            ' them by a 1-based position.
            Dim chouzaiyaku(19) As String
            Dim renban As String = ""
            ' Current prescription number; it is reset to 01 for each patient, and an SH record
            ' carrying a different number triggers a flush.
            Dim raikyokuBangou As String = "01"
            Dim zaikeicode As String = ""
            ' Buffer of up to 31 dispensing entries with columns prescriber, prescribing date,
            ' dispensing date, reception count and quantity; chouzaiIndex is the number in use.
            Dim chouzai(30, 4) As String
            Dim chouzaiIndex As Integer = 0
            Dim chouzaiRows As Integer = 0
            ' Stays the failure text unless a GO record is read.
            Dim toroku As String = "読み込み失敗 (T_T)"
            Dim hoken As String = currentRow(1)
            Dim yakkyoku As String = currentRow(4)
            Dim fuzanYM As String = currentRow(6)

            ' Deleting the month's visit rows first means a re-import replaces them instead of
            ' duplicating them; patient rows are replaced one by one in the RE branch.
            Dim SQL As String = "DELETE FROM レセ来局情報 WHERE 薬局番号 = @yakkyoku AND 支払機関コード = @hoken AND 調剤年月 = @fuzanYM"
            Dim sqlCmd As New sqlClient.SqlCommand(SQL, db)
            sqlCmd.Parameters.AddWithValue("@yakkyoku", yakkyoku)
            sqlCmd.Parameters.AddWithValue("@hoken", hoken)
            sqlCmd.Parameters.AddWithValue("@fuzanYM", fuzanYM)
            db.Open()
            sqlCmd.ExecuteNonQuery()
            db.Close()

            Do While Not myFileReader.EndOfData

                '行番引用符で囲まれているフィールドの各値を取得して下さい。
                currentRow = myFileReader.ReadFields()

                ' Field 0 picks the branch; record types not listed are skipped.
                Select Case currentRow(0)
                    Case "RE"
                        raikyokuBangou = "01"
                        rowCount = rowCount + 1

                        ' Field 1 must equal the running RE count, e.g. the third RE record should
                        ' carry 3; answering No stops the import but keeps the rows already
                        ' written.
                        If rowCount <> CInt(currentRow(1)) Then
                            strResult = MsgBox("レセプト番号が続き番号ではありませんが、処理を継続しますか", MsgBoxStyle.YesNo, "処理継続の確認")
                            If strResult = vbNo Then
                                Exit Sub
                            End If
                        End If

                        SQL = "SELECT * FROM レセ患者基本情報 as r WHERE r.薬局番号 = @yakkyoku AND r.患者番号 = @kanjaBangou"
                        da = New SqlDataAdapter(SQL, db)
                        da.SelectCommand.Parameters.AddWithValue("@yakkyoku", yakkyoku)
                        da.SelectCommand.Parameters.AddWithValue("@kanjaBangou", currentRow(35).Trim())
                        ' Fill adds matching rows to Kihon in the Unchanged state, so the later
                        ' Update inserts only the new row.
                        da.Fill(myData, "Kihon")
                        ' Creating the builder registers it with the adapter so Update can
                        ' generate the INSERT; comb itself is never read.
                        Dim comb As SqlCommandBuilder = New SqlCommandBuilder(da)
                        table = myData.Tables("Kihon")

                        ' Exactly one stored row for this patient is deleted directly, so the
                        ' insert below replaces it.
                        If table.Rows.Count = 1 Then
                            SQL = "DELETE FROM レセ患者基本情報 WHERE 薬局番号 = @yakkyoku AND 患者番号 = @kanjaBangou"
                            Dim sqlCmd2 As New sqlClient.SqlCommand(SQL, db)
                            sqlCmd2.Parameters.AddWithValue("@yakkyoku", yakkyoku)
                            sqlCmd2.Parameters.AddWithValue("@kanjaBangou", currentRow(35).Trim())
                            db.Open()
                            sqlCmd2.ExecuteNonQuery()
                            db.Close()
                        End If
                        renban = currentRow(35).Trim()


                        row = table.NewRow

                        row("薬局番号") = yakkyoku
                        row("患者番号") = renban
                        row("患者氏名") = currentRow(4)

                        ' Any sex code other than 1 is stored as female.
                        If currentRow(5) = "1" Then
                            row("患者性別") = "男"
                        Else
                            row("患者性別") = "女"
                        End If

                        ' Stored as yyyyMMdd, or empty when the date cannot be converted.
                        row("生年月日") = convertEra(currentRow(6))

                        table.Rows.Add(row)
                        da.Update(table)
                        ' Clearing keeps Kihon empty so the next patient's Fill count reflects
                        ' only that patient.
                        table.Clear()

                        ' Kept for the visit rows and for CZ prescriber lookups until the next RE
                        ' record.
                        shinryouShaName = currentRow(12)
                        For k As Integer = 0 To 19
                            chouzaiyaku(k) = currentRow(14 + k)
                        Next

                    Case "SH"
                        ' A new prescription number flushes the entries buffered under the
                        ' previous one; this runs before zaikeicode is overwritten so those rows
                        ' keep the dosage-form code of the SH record that started them.
                        If raikyokuBangou <> currentRow(1) Then
                            'テーブル作成用のデータセットを取得する必要あり
                            da = New SqlDataAdapter("SELECT * FROM レセ来局情報", db)
                            ' Loads the visit table to get its schema; each new row is inserted
                            ' with Update and the table is then cleared.
                            da.Fill(myData, "Raikyoku")

                            Dim comb As SqlCommandBuilder = New SqlCommandBuilder(da)
                            table = myData.Tables("Raikyoku")

                            For j As Integer = 0 To chouzaiIndex - 1

                                row = table.NewRow
                                row("薬局番号") = yakkyoku
                                row("患者番号") = renban
                                row("支払機関コード") = hoken
                                row("医療機関名") = shinryouShaName
                                row("調剤年月") = fuzanYM
                                row("処方番号") = raikyokuBangou
                                row("剤形コード") = zaikeicode
                                row("処方箋受付回") = CInt(chouzai(j, 3))
                                row("医師名") = chouzai(j, 0)
                                ' chouzai holds yyyyMMdd from convertEra, e.g. 20190401 becomes
                                ' 2019/04/01 for CDate; an empty conversion result makes Substring
                                ' throw here.
                                row("処方日") = CDate(chouzai(j, 1).Substring(0, 4) & "/" & chouzai(j, 1).Substring(4, 2) & "/" & chouzai(j, 1).Substring(6, 2))
                                row("調剤日") = CDate(chouzai(j, 2).Substring(0, 4) & "/" & chouzai(j, 2).Substring(4, 2) & "/" & chouzai(j, 2).Substring(6, 2))
                                row("調剤数量") = CInt(chouzai(j, 4))
                                table.Rows.Add(row)
                                da.Update(table)
                                table.Clear()
                            Next
                            raikyokuBangou = currentRow(1)
                        End If

                        zaikeicode = currentRow(2)
                        ' The buffer restarts here even when the number is unchanged.
                        chouzaiIndex = 0


                    Case "CZ"
                        ' Field 1 is a 1-based prescriber position, so 1 picks chouzaiyaku(0) and
                        ' only 1–20 are in range.
                        chouzai(chouzaiIndex, 0) = chouzaiyaku(CInt(currentRow(1)) - 1)
                        chouzai(chouzaiIndex, 1) = convertEra(currentRow(2))
                        chouzai(chouzaiIndex, 2) = convertEra(currentRow(3))
                        chouzai(chouzaiIndex, 3) = currentRow(4)
                        chouzai(chouzaiIndex, 4) = currentRow(5)

                        chouzaiIndex += 1


                    Case "IY"
                        'IYレコード処理

                    Case "CO", "KI"
                        'CO・KIレコード処理

                        If chouzaiIndex > 0 Then
                            da = New SqlDataAdapter("SELECT * FROM レセ来局情報", db)
                            da.Fill(myData, "Raikyoku")

                            Dim comb As SqlCommandBuilder = New SqlCommandBuilder(da)
                            table = myData.Tables("Raikyoku")


                            For j As Integer = 0 To chouzaiIndex - 1

                                row = table.NewRow
                                row("薬局番号") = yakkyoku
                                row("患者番号") = renban
                                row("支払機関コード") = hoken
                                row("医療機関名") = shinryouShaName
                                row("調剤年月") = fuzanYM
                                row("処方番号") = raikyokuBangou
                                row("剤形コード") = zaikeicode
                                row("処方箋受付回") = CInt(chouzai(j, 3))
                                row("医師名") = chouzai(j, 0)
                                row("処方日") = CDate(chouzai(j, 1).Substring(0, 4) & "/" & chouzai(j, 1).Substring(4, 2) & "/" & chouzai(j, 1).Substring(6, 2))
                                row("調剤日") = CDate(chouzai(j, 2).Substring(0, 4) & "/" & chouzai(j, 2).Substring(4, 2) & "/" & chouzai(j, 2).Substring(6, 2))
                                row("調剤数量") = CInt(chouzai(j, 4))
                                table.Rows.Add(row)
                                da.Update(table)
                                table.Clear()
                            Next
                            chouzaiIndex = 0
                        End If

                    Case "GO"
                        toroku = "読み込み成功 (^o^)/"
                        'GOレコード処理

                End Select

                ' Shows how many RE records have been read so far.
                lbl2.Text = rowCount
                lbl2.Refresh()
            Loop

            MsgBox(toroku & vbCrLf & vbCrLf & "データの取り込みが完了しました。" & vbCrLf & vbCrLf & _
                   "続けて取り込み処理もできます。")

        End Using

        ' Labels are reset only when the loop finishes normally.
        lbl処理中.Text = ""
        lbl2.Text = ""
        lbl処理中.Refresh()
        lbl2.Refresh()
    End Sub

    Private Sub btn閉じる_Click(sender As Object, e As EventArgs) Handles btn閉じる.Click
        ' Closing raises FormClosed, which returns to the menu.
        Me.Close()
    End Sub

    Private Sub frmImport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Every way of closing the form ends here, so the menu form is shown again after this one
        ' is disposed.
        Me.Dispose()
        Call frmMenu.Show()
    End Sub

    ''' <summary>
    ''' Converts in both directions, choosing by input length, and returns an empty string for empty
    ''' or unconvertible input.
    ''' </summary>
    Function convertEra(ByVal strDate As String) As String
        Dim strResult As String = ""
        If strDate <> "" Then
            Try
                Dim year, month, day, era As Integer
                Dim dtJpCalendar As New DateTime
                Dim jpCalendar As New System.Globalization.JapaneseCalendar

                ' Any other length, a non-numeric part or an impossible date leaves the result
                ' empty through the Catch.
                Select Case strDate.Length
                    Case 7
                        ' Seven characters are era digit, era year, month and day: 4310401 is era
                        ' 4 year 31 April 1, which JapaneseCalendar turns into 2019-04-01 and
                        ' returns as 20190401.
                        era = Integer.Parse(strDate.Substring(0, 1))
                        year = Integer.Parse(strDate.Substring(1, 2))
                        month = Integer.Parse(strDate.Substring(3, 2))
                        day = Integer.Parse(strDate.Substring(5, 2))
                        'DateTime クラスに変換
                        dtJpCalendar = jpCalendar.ToDateTime(year, month, day, 0, 0, 0, 0, era)

                        strResult = dtJpCalendar.ToString("yyyyMMdd")

                    Case 8
                        ' Eight characters are a Gregorian date turned back into era form:
                        ' 20190401 gives era 4, year 31, month 04, day 01, i.e. 4310401.
                        year = Integer.Parse(strDate.Substring(0, 4))
                        month = Integer.Parse(strDate.Substring(4, 2))
                        day = Integer.Parse(strDate.Substring(6, 2))
                        dtJpCalendar = New DateTime(year, month, day)
                        era = jpCalendar.GetEra(dtJpCalendar)
                        year = jpCalendar.GetYear(dtJpCalendar)
                        month = jpCalendar.GetMonth(dtJpCalendar)
                        '成形
                        strResult = era.ToString & year.ToString("00") & month.ToString("00") & dtJpCalendar.ToString("dd")

                End Select
            Catch ex As Exception
                strResult = ""
            End Try
        Else
            strResult = ""
        End If
        Return strResult
    End Function

End Class
