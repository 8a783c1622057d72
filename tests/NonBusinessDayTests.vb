' 設定 > 非営業日設定 (frm非営業日設定): weekdays of a year, a named date, the list by year, deletion.
<Collection("db")>
Public Class NonBusinessDayTests

    ' Opens the form from the menu with pharmacies in レセ患者基本情報, runs a step on it and closes
    ' it; the further answers go to the message boxes the step opens. Returns what was seen.
    Private Shared Function WithForm(pharmacies As String(), work As Action(Of seltetra.frm非営業日設定), ParamArray answers() As Action(Of Form)) As List(Of String)
        ' Each pharmacy number gets one patient row, bound as @p0 through Db.Execute; the first
        ' test expects exactly these numbers in the form's 薬局番号 list.
        For Each p In pharmacies
            Db.Execute("INSERT INTO レセ患者基本情報 (薬局番号, 患者番号, 患者氏名) VALUES (@p0, '1', '患者')", p)
        Next
        Return Ui.WithDialog(Sub() Ui.Forms.frmMenu.非営業日ToolStripMenuItem.PerformClick(), work, answers)
    End Function

    ''' <summary>
    ''' Switches the form from weekday to date mode before filling month, day and name as text, so
    ''' the form's own checks see raw input such as "13".
    ''' </summary>
    Private Shared Sub AddDate(f As seltetra.frm非営業日設定, month As String, day As String, name As String)
        f.chk曜日.Checked = False
        f.chk日付.Checked = True
        f.txt月.Text = month
        f.txt日.Text = day
        f.txt名称.Text = name
        f.btn非営業日追加.PerformClick()
    End Sub

    Private Shared Function Shown(f As seltetra.frm非営業日設定) As List(Of Date)
        Return f.dgv非営業日.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDate(r.Cells("非営業日").Value)).ToList()
    End Function

    <Fact>
    Public Sub EveryGivenWeekdayOfTheYearIsAddedOnceAndListed()
        Db.Ready()
        Dim y = Year(Now)
        ' Counts the Sundays of the current year by walking every day from 1 January; a year has
        ' 53 only when it starts on a Sunday, or on a Saturday in a leap year, otherwise 52.
        Dim sundays = Enumerable.Range(0, If(Date.IsLeapYear(y), 366, 365)).Count(Function(d) New Date(y, 1, 1).AddDays(d).DayOfWeek = DayOfWeek.Sunday)
        Dim pharmacies As New List(Of String), listed As New List(Of Date)
        Dim seen = WithForm({"1234567", "7654321"},
                            Sub(f)
                                pharmacies = f.cmb薬局番号.Items.Cast(Of DataRowView)().Select(Function(r) CStr(r("薬局番号"))).ToList()
                                f.cmb週.Text = "日曜日"
                                f.btn非営業日追加.PerformClick()
                                ' The second press of the same weekday must add nothing: the row
                                ' count and the distinct-date count both equal the Sunday count,
                                ' and no message box appears in seen.
                                f.btn非営業日追加.PerformClick()
                                listed = Shown(f)
                            End Sub)
        Assert.Equal({"frm非営業日設定"}, seen)
        Assert.Equal({"1234567", "7654321"}, pharmacies.OrderBy(Function(p) p))
        Assert.InRange(sundays, 52, 53)
        ' Two pharmacies are in the list but only one set of Sundays is written, so the rows
        ' belong to a single pharmacy.
        Assert.Equal(sundays, Db.Scalar("SELECT COUNT(*) FROM レセ非営業日"))
        Assert.Equal(sundays, Db.Scalar("SELECT COUNT(DISTINCT 非営業日) FROM レセ非営業日"))
        Assert.Equal(sundays, listed.Count)
        Assert.True(listed.All(Function(d) d.Year = y AndAlso d.DayOfWeek = DayOfWeek.Sunday))
    End Sub

    <Fact>
    Public Sub ADateIsAddedWithItsNameRenamedAndThenSaidToBeHeld()
        Db.Ready()
        Dim y = Year(Now)
        Dim seen = WithForm({"1234567"},
                            Sub(f)
                                AddDate(f, "5", "3", "憲法記念日")
                                ' The same date added again with another name replaces the name;
                                ' added a third time with an empty name it is refused, with the
                                ' held name in the message, and one row stays.
                                AddDate(f, "5", "3", "祝日")
                                AddDate(f, "5", "3", "")
                            End Sub, Ui.OK)
        Assert.Equal(New Date(y, 5, 3).ToString("yyyy/MM/dd(ddd)") & "祝日はすでに登録されています", seen(1))
        Assert.Equal(1, Db.Scalar("SELECT COUNT(*) FROM レセ非営業日 WHERE 非営業日 = @p0", New Date(y, 5, 3)))
        Assert.Equal(1, Db.Scalar("SELECT COUNT(*) FROM レセ非営業日"))
        Assert.Equal("祝日", Db.Scalar("SELECT 名称 FROM レセ非営業日 WHERE 薬局番号 = '1234567'"))
    End Sub

    <Fact>
    Public Sub TheListShowsTheChosenYearAndADayIsDeletedOnlyAfterOK()
        Db.Ready()
        Dim y = Year(Now)
        ' Two dates in this year and one in the next show the year filter: index 0 is this year as
        ' the form opens, index 1 the next.
        For Each d In {New Date(y, 1, 1), New Date(y, 12, 31), New Date(y + 1, 1, 1)}
            Db.Execute("INSERT INTO レセ非営業日 (薬局番号, 非営業日) VALUES ('1234567', @p0)", d)
        Next
        Dim thisYear As New List(Of Date), nextYear As New List(Of Date), afterDelete As New List(Of Date)
        Dim seen = WithForm({"1234567"},
                            Sub(f)
                                thisYear = Shown(f)
                                ' Row 1 is 31 December; the first click is answered Cancel and
                                ' then OK to the cancel notice, and the second click's OK deletes
                                ' it with no further message.
                                Ui.ClickCell(f.dgv非営業日, 0, 1)
                                Ui.ClickCell(f.dgv非営業日, 0, 1)
                                afterDelete = Shown(f)
                                f.cmb対象年.SelectedIndex = 1
                                nextYear = Shown(f)
                            End Sub, Ui.Cancel, Ui.OK, Ui.OK)
        Assert.Equal({New Date(y, 1, 1), New Date(y, 12, 31)}, thisYear)
        Assert.Equal({New Date(y, 1, 1)}, afterDelete)
        Assert.Equal({New Date(y + 1, 1, 1)}, nextYear)
        Assert.Equal({"frm非営業日設定", New Date(y, 12, 31).ToString("yyyy/MM/dd") & "を削除してもよろしいですか？", "キャンセルしました", New Date(y, 12, 31).ToString("yyyy/MM/dd") & "を削除してもよろしいですか？"}, seen)
        Assert.Equal(2, Db.Scalar("SELECT COUNT(*) FROM レセ非営業日"))
    End Sub

    <Fact>
    Public Sub TheInputChecksRefuseAndAddNothing()
        Db.Ready()
        ' With no pharmacy rows a notice comes before the form, which still opens; adding then
        ' asks for a pharmacy to be chosen.
        Dim seen = Ui.Answer(Sub() Ui.Forms.frmMenu.非営業日ToolStripMenuItem.PerformClick(), Ui.OK,
                             Sub(f)
                                 DirectCast(f, seltetra.frm非営業日設定).btn非営業日追加.PerformClick()
                                 f.Close()
                             End Sub, Ui.OK)
        Assert.Equal({"薬局番号がありません。レセオンラインデータ取り込みを実行してください。", "frm非営業日設定", "薬局番号を選択してください"}, seen)

        seen = WithForm({"1234567"},
                        Sub(f)
                            f.chk曜日.Checked = False
                            f.btn非営業日追加.PerformClick()
                            AddDate(f, "13", "1", "")
                            AddDate(f, "0", "1", "")
                            AddDate(f, "1", "32", "")
                            AddDate(f, "1", "0", "")
                            ' Month 4 and day 31 each pass their range checks, but April has only
                            ' 30 days, so the date itself is refused.
                            AddDate(f, "4", "31", "")
                        End Sub, Ui.OK, Ui.OK, Ui.OK, Ui.OK, Ui.OK, Ui.OK)
        Assert.Equal({"frm非営業日設定", "曜日か日付にチェックを入れてください", "月の値が正しくありません", "月の値が正しくありません", "日の値が正しくありません", "日の値が正しくありません", "日付が正しい値ではありません"}, seen)
        Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ非営業日"))
    End Sub
End Class
