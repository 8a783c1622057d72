' The visit forecast, its list, the calendar view and the two list views.
<Collection("db")>
Public Class VisitForecastTests
    ''' <summary>
    ''' Pharmacy number of every row the helpers below insert.
    ''' </summary>
    Private Const Ph = "0123456"
    ''' <summary>
    ''' Read once, so every helper and assert counts days from the same date.
    ''' </summary>
    Private Shared ReadOnly Today As Date = Date.Today

    ' A patient in レセ患者基本情報, registered (レセ患者登録) unless told otherwise.
    Private Shared Sub Patient(no As String, name As String, Optional registered As Boolean = True)
        Db.Execute("INSERT INTO レセ患者基本情報 (薬局番号, 患者番号, 患者氏名) VALUES (@p0, @p1, @p2)", Ph, no, name)
        ' Registered patients also get a レセ患者登録 row dated today; with registered False the patient
        ' exists only in レセ患者基本情報.
        If registered Then Db.Execute("INSERT INTO レセ患者登録 (薬局番号, 患者番号, 患者氏名, 登録日, 登録者) VALUES (@p0, @p1, @p2, @p3, '薬剤師')", Ph, no, name, Today)
    End Sub

    ' A visit dispensed on a day (from today) for a number of days, of a 剤形コード and payer.
    Private Shared Sub Visit(no As String, day As Integer, days As Integer, Optional form As String = "1", Optional payer As String = "1")
        ' 処方日 and 調剤日 are both today plus day, and 調剤数量 is days; the other columns are the same
        ' for every visit.
        Db.Execute("INSERT INTO レセ来局情報 (薬局番号, 患者番号, 支払機関コード, 医療機関名, 調剤年月, 処方番号, 処方箋受付回, 剤形コード, 医師名, 処方日, 調剤日, 調剤数量)" &
                   " VALUES (@p0, @p1, @p2, '中央病院', '50601', '01', 1, @p3, '山田', @p4, @p4, @p5)", Ph, no, payer, form, Today.AddDays(day), days)
    End Sub

    Private Shared Sub Comment(no As Integer, priority As Integer, text As String, abbr As String, color As String, Optional fixed As Boolean = False)
        ' There is no column list, so the values must come in the table's own column order: this
        ' method's parameters in order, then a trailing 0.
        Db.Execute("INSERT INTO レセコメントマスター VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0)", no, priority, text, abbr, fixed, color)
    End Sub

    ' Opens a screen with its menu button, as the user does, runs the steps on it and closes it;
    ' closing it shows the menu again, which is closed too.
    Private Shared Sub OnScreen(Of T As Form)(button As Func(Of seltetra.frmMenu, Control), steps As Action(Of T))
        ' The screen is opened on the forms' thread; DoEvents handles the messages the click left
        ' pending, and the newest open form is taken as the screen. The steps then run on the test
        ' thread, so they must reach the controls through Ui.Run themselves.
        Dim shown As Form = Nothing
        Try
            Ui.Run(Sub()
                       Ui.Forms.frmMenu.Show()
                       DirectCast(button(Ui.Forms.frmMenu), Button).PerformClick()
                       Application.DoEvents()
                       shown = Application.OpenForms.Cast(Of Form)().Last()
                   End Sub)
            steps(DirectCast(shown, T))
        Finally
            Ui.Run(Sub()
                       ' Closes every open form newest first, even when a step failed; ToList
                       ' copies the list first, because closing a form changes
                       ' Application.OpenForms.
                       For Each open In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                           open.Close()
                           Application.DoEvents()
                       Next
                       Ui.Forms.frmMenu.Close()
                   End Sub)
        End Try
    End Sub

    ' The rows of a grid as "patient:value" of a column, a date as its days from today.
    Private Shared Function Rows(grid As DataGridView, column As String) As String()
        ' For example, patient 2 forecast four days ahead gives "2:4", and a non-date value such
        ' as a name gives "2:二郎".
        Return Enumerable.Range(0, grid.RowCount).Select(Function(i) CStr(grid("患者番号", i).Value & ":" & FromToday(grid(column, i).Value))).ToArray()
    End Function

    Private Shared Function FromToday(v As Object) As String
        Return If(TypeOf v Is Date, CStr(DateDiff(DateInterval.Day, Today, v)), CStr(v))
    End Function

    ' Each row's comment, カラー and the comment cell's colour.
    Private Shared Function Tags(grid As DataGridView) As String()
        ' Gives "comment/カラー/back colour", e.g. "固/Red/Red"; a row with neither comment nor colour
        ' reads "//White".
        Return Enumerable.Range(0, grid.RowCount).Select(Function(i) CStr(grid("コメント", i).Value & "/" & grid("カラー", i).Value & "/" & grid("コメント", i).Style.BackColor.Name)).ToArray()
    End Function


    ' Right-clicks a row of a grid and picks an item of the menu it brings.
    Private Shared Function Tag(grid As DataGridView, row As Integer, item As Integer, ParamArray answers() As Action(Of Form)) As List(Of String)
        ' Builds the request for column 0 of the row and fires it, so the grid's own handler
        ' supplies its menu. The menu's source control is then set to the grid, as opening it over
        ' the grid would, and the item's click is raised. Any confirmation the item brings goes to
        ' answers, and the message texts are returned.
        Return Ui.Answer(Sub()
                             Dim needed As New DataGridViewCellContextMenuStripNeededEventArgs(0, row)
                             Ui.Fire(grid, "OnCellContextMenuStripNeeded", needed)
                             Ui.Fire(needed.ContextMenuStrip, "SetSourceControl", grid)
                             Ui.Fire(needed.ContextMenuStrip, "OnItemClicked", New ToolStripItemClickedEventArgs(needed.ContextMenuStrip.Items(item)))
                             needed.ContextMenuStrip.Close()
                             Application.DoEvents()
                         End Sub, answers)
    End Function

    <Fact>
    Public Sub ScheduleListForecastsRegisteredPatientsFromTheMenu()
        Db.Ready()
        ' Expected offsets match day plus days for patients 1, 3 and 4 (−7+7=0, −14+14=0, −1+5=4);
        ' patient 5 is not registered and must be missing.
        Patient("1", "七日") : Visit("1", -7, 7)
        Patient("2", "十日") : Visit("2", -3, 10) : Visit("2", -1, 3, "5")
        Patient("3", "十四日") : Visit("3", -14, 14, "8")
        Patient("4", "五日") : Visit("4", -1, 5)
        Patient("5", "未登録", False) : Visit("5", -1, 5)
        Dim all = {""}, ranged = {""}
        OnScreen(Of seltetra.frm来局予定一覧)(Function(m) m.btn来局予定一覧,
            Sub(f) Ui.Run(
                Sub()
                    all = Rows(f.dgv来局予定者一覧, "来局予測日")
                    f.chk日付制限.Checked = True
                    ' A range of days 1 to 10 keeps only the two forecasts at 4.
                    f.dtp開始日.Value = Today.AddDays(1)
                    f.dtp終了日.Value = Today.AddDays(10)
                    ranged = Rows(f.dgv来局予定者一覧, "来局予測日")
                End Sub))
        ' Sorts by the offset and then by the whole text, so "1:0" comes before "3:0";
        ' Substring(2) relies on one-character patient numbers.
        Assert.Equal({"1:0", "3:0", "2:4", "4:4"}, all.OrderBy(Function(s) s.Substring(2) & s))
        Assert.Equal({"2:4", "4:4"}, ranged.OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub ANewerVisitReplacesAReachedForecastAndDropsNonFixedComments()
        Db.Ready()
        Comment(1, 1, "固定", "固", "Red", True)
        Comment(2, 2, "一時", "一", "Blue")
        Patient("1", "到達") : Visit("1", -1, 7)
        Patient("2", "未到達") : Visit("2", -1, 7)
        ' 2's kept forecast has no colour.
        For Each no In {"1", "2"}
            ' Patient 1's kept forecast is yesterday, already reached, and patient 2's is three
            ' days ahead; both carry the abbreviations of both comments.
            Db.Execute("INSERT INTO レセ来局予測データ (薬局番号, 患者番号, 来局予測日, コメント, カラー) VALUES (@p0, @p1, @p2, '固一', @p3)", Ph, no, Today.AddDays(If(no = "1", -1, 3)), If(no = "1", "Red", CObj(DBNull.Value)))
            ' Links every master comment to the patient, making four links in all.
            Db.Execute("INSERT INTO レセ患者コメント SELECT @p0, @p1, コメント番号 FROM レセコメントマスター", Ph, no)
        Next
        Dim dates = {""}, comments = {""}, tagged = {""}
        OnScreen(Of seltetra.frm来局予定一覧)(Function(m) m.btn来局予定一覧,
            Sub(f) Ui.Run(
                Sub()
                    dates = Rows(f.dgv来局予定者一覧, "来局予測日")
                    comments = Rows(f.dgv来局予定者一覧, "コメント")
                    tagged = Tags(f.dgv来局予定者一覧)
                End Sub))
        ' Patient 1's reached forecast is replaced by the newer visit (−1+7=6) and keeps only the
        ' fixed comment, while patient 2's stays at 3 unchanged; the arrays are not sorted, so row
        ' order is checked too.
        Assert.Equal({"2:3", "1:6"}, dates)
        Assert.Equal({"2:固一", "1:固"}, comments)
        Assert.Equal({"固一//White", "固/Red/Red"}, tagged)
        ' Four links less patient 1's non-fixed one leaves three.
        Assert.Equal(3, Db.Scalar("SELECT COUNT(*) FROM レセ患者コメント"))
    End Sub

    <Fact>
    Public Sub ScheduleListTagsAPatientAndRemovesTheTagAfterOK()
        Db.Ready()
        Comment(1, 2, "要注意", "注", "ffff0000")
        Comment(2, 1, "粉砕", "粉", "Blue")
        Patient("1", "一郎") : Visit("1", -1, 7)
        Dim seen As New List(Of String), shown As New List(Of String)
        OnScreen(Of seltetra.frm来局予定一覧)(Function(m) m.btn来局予定一覧,
            Sub(f)
                ' Adding asks nothing; removing asks first.
                Dim answers = {Ui.OK, Ui.OK, Ui.Cancel, Ui.OK, Ui.OK}
                ' Item 1 toggles 注 and item 0 toggles 粉: add 注, add 粉, refuse to remove 粉, remove
                ' 粉, remove 注. Each Tag is its own Ui.Answer, so its one answer goes to the first
                ' dialog, and it goes unused on an add.
                For Each i In {0, 1, 2, 3, 4}
                    seen.AddRange(Tag(f.dgv来局予定者一覧, 0, {1, 0, 0, 0, 1}(i), answers(i)))
                    Ui.Run(Sub() shown.AddRange(Tags(f.dgv来局予定者一覧)))
                Next
            End Sub)
        ' With both comments, the abbreviations read 粉注 and the expected colour is Blue, that of
        ' 粉砕, whose priority is 1.
        Assert.Equal({"注/ffff0000/ffff0000", "粉注/Blue/Blue", "粉注/Blue/Blue", "注/ffff0000/ffff0000", "//White"}, shown)
        Assert.Equal({"[2] 粉砕 [ 粉 ]を削除します", "[2] 粉砕 [ 粉 ]を削除します", "[1] 要注意 [ 注 ]を削除します"}, seen)
        Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ患者コメント"))
    End Sub

    <Fact>
    Public Sub CalendarViewListsThePatientsOfAPickedDay()
        Db.Ready()
        Patient("1", "一郎") : Visit("1", -7, 14, payer:="2")
        Patient("2", "二郎") : Visit("2", -3, 10)
        Patient("3", "三郎") : Visit("3", -2, 9)
        Dim listed = {""}, dates = ""
        OnScreen(Of seltetra.frm来局予定日)(Function(m) m.btn来局カレンダー,
            Sub(f) Ui.Run(
                Sub()
                    dates = f.txt社保最終日.Text & "/" & f.txt国保最終日.Text
                    f.mcカレンダー.SetDate(Today.AddDays(4))
                    ' SetDate only moves the selection; OnDateSelected is raised as a mouse pick
                    ' would raise it, and the patient list is expected to fill from it.
                    Ui.Fire(f.mcカレンダー, "OnDateSelected", New DateRangeEventArgs(Today.AddDays(4), Today.AddDays(4)))
                    listed = Rows(f.dgv来局患者リスト, "患者氏名")
                End Sub))
        ' 社保最終日 is expected as the latest payer-1 visit (patient 3, two days ago) and 国保最終日 as
        ' patient 1's payer-2 visit seven days ago.
        Assert.Equal(CStr(Today.AddDays(-2)) & "/" & CStr(Today.AddDays(-7)), dates)
        Assert.Equal({"2:二郎"}, listed)
    End Sub

    <Fact>
    Public Sub ListViewShowsTwentyNineDaysWithCountsAndColoursListsADayAndMovesTheDays()
        Db.Ready()
        Comment(1, 1, "要注意", "注", "ffff0000")
        Patient("1", "一郎") : Visit("1", -7, 7)
        Patient("2", "二郎") : Visit("2", -4, 7)
        Patient("3", "三郎") : Visit("3", -4, 7)
        Db.Execute("INSERT INTO レセ患者コメント VALUES (@p0, '2', 1)", Ph)
        Db.Execute("INSERT INTO レセ非営業日 VALUES (@p0, @p1, '休み')", Ph, Today.AddDays(2))
        ' A kept forecast with no comment or colour.
        Db.Execute("INSERT INTO レセ来局予測データ (薬局番号, 患者番号, 患者氏名, 来局予測日) VALUES (@p0, '4', '四郎', @p1)", Ph, Today.AddDays(3))
        Dim days As New List(Of String), listed = {""}, tagged = {""}, firsts As New List(Of String)
        OnScreen(Of seltetra.frmリストビュー)(Function(m) m.btnリストビュー,
            Sub(f) Ui.Run(
                Sub()
                    For i = 0 To f.dgvカレンダー.RowCount - 1
                        Dim c = f.dgvカレンダー("日付", i)
                        ' Each entry is "offset:count:fore colour:back colour:is Saturday".
                        days.Add(FromToday(c.Value) & ":" & f.dgvカレンダー("患者数", i).Value & ":" & c.Style.ForeColor.Name & ":" & c.Style.BackColor.Name & ":" & (CDate(c.Value).DayOfWeek = DayOfWeek.Saturday))
                    Next
                    f.dgvカレンダー.CurrentCell = f.dgvカレンダー(0, 3)
                    Ui.Fire(f.dgvカレンダー, "OnCellClick", New DataGridViewCellEventArgs(0, 3))
                    listed = Rows(f.dgv患者リスト, "患者氏名")
                    tagged = Tags(f.dgv患者リスト)
                    ' the scroll bar, the wheel, and the arrow keys at the first and last rows
                    Dim first = Sub() firsts.Add(FromToday(f.dgvカレンダー("日付", 0).Value) & "/" & FromToday(f.dgvカレンダー("日付", 28).Value))
                    ' The scroll bar at 5 shows days 5 to 33. The wheel then moves a day down and
                    ' a day up, Up on the first row goes back a day, and Down on the last row goes
                    ' forward one.
                    f.vsbカレンダー.Value = 5
                    Ui.Fire(f.vsbカレンダー, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 5)) : first()
                    f.dgvカレンダー.CurrentCell = f.dgvカレンダー(0, 0)
                    Ui.Fire(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120)) : first()
                    Ui.Fire(f, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120)) : first()
                    Ui.Fire(f.dgvカレンダー, "OnKeyDown", New KeyEventArgs(Keys.Up)) : first()
                    f.dgvカレンダー.CurrentCell = f.dgvカレンダー(0, 28)
                    Ui.Fire(f.dgvカレンダー, "OnKeyDown", New KeyEventArgs(Keys.Down)) : first()
                End Sub))
        Assert.Equal(29, days.Count)
        ' Day 0 holds patient 1 (−7+7) and has an orange back colour.
        Assert.Matches("^0:1:(Black|Blue):Orange:", days(0))
        ' Day 2, the day in レセ非営業日, is expected red with no count.
        Assert.StartsWith("2::Red:", days(2))
        ' Day 3 counts patients 2 and 3 (−4+7) and the kept forecast of patient 4.
        Assert.StartsWith("3:3:", days(3))
        ' From day 3 on, and on day 1, a cell is expected blue exactly when it falls on a
        ' Saturday.
        Assert.All(days.Skip(3).Concat({days(1)}), Sub(d) Assert.Equal(d.EndsWith("True"), d.Contains(":Blue:")))
        Assert.Equal({"2:二郎", "3:三郎", "4:四郎"}, listed.OrderBy(Function(s) s))
        ' Only patient 2 has a comment linked.
        Assert.Equal({"//White", "//White", "注/ffff0000/ffff0000"}, tagged.OrderBy(Function(s) s))
        Assert.Equal({"5/33", "6/34", "5/33", "4/32", "5/33"}, firsts)
    End Sub

    <Fact>
    Public Sub ListViewTagsAPatientAndReleasesARegistrationAfterOK()
        Db.Ready()
        Comment(1, 1, "要注意", "注", "Red")
        Patient("1", "一郎") : Visit("1", -7, 7)
        Patient("2", "二郎") : Visit("2", -7, 7)
        Dim seen As New List(Of String), tagged = {""}, listed = {""}, count As Object = Nothing
        OnScreen(Of seltetra.frmリストビュー)(Function(m) m.btnリストビュー,
            Sub(f)
                Ui.Run(Sub()
                           f.dgvカレンダー.CurrentCell = f.dgvカレンダー(0, 0)
                           Ui.Fire(f.dgvカレンダー, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
                       End Sub)
                ' Tags patient 2 (row 1) with the only comment; adding asks nothing, so no answer
                ' is given.
                Tag(f.dgv患者リスト, 1, 0)
                Ui.Run(Sub() tagged = Tags(f.dgv患者リスト))
                ' The release is asked for patient 1 both times; Cancel keeps the registration and
                ' OK removes it.
                For Each reply In {Ui.Cancel, Ui.OK}
                    seen.AddRange(Ui.Answer(Sub()
                        f.dgv患者リスト.CurrentCell = f.dgv患者リスト(0, 0)
                        f.btn患者登録解除.PerformClick()
                    End Sub, reply))
                Next
                Ui.Run(Sub()
                           listed = Rows(f.dgv患者リスト, "患者氏名")
                           count = f.dgvカレンダー("患者数", 0).Value
                       End Sub)
            End Sub)
        Assert.Equal({"//White", "注/Red/Red"}, tagged)
        Assert.Equal({"一郎 様の登録を解除します", "一郎 様の登録を解除します"}, seen)
        Assert.Equal({"2:二郎"}, listed)
        ' The day's count drops from 2 to 1 once patient 1 is released, and its registration and
        ' forecast rows are gone.
        Assert.Equal(1, count)
        Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ患者登録 WHERE 患者番号 = '1'"))
        Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ来局予測データ WHERE 患者番号 = '1'"))
    End Sub

    <Fact>
    Public Sub AllPatientsListViewIsRefusedFromTheMenuWithoutTheFileOrWithAWrongCode()
        Db.Ready()
        Dim file = Path.Combine(Ui.Folder, "C:\ReseOnlineRegistration.xml")
        Dim seen As New List(Of String)
        Try
            ' First with no registration file, then with one holding a code that is not accepted;
            ' each time the menu button is refused with a message box, answered OK.
            For Each code In {Nothing, "WRONG-CODE"}
                If code Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, "<?xml version=""1.0""?><RegistrationClass><strRegistrationCode>" & code & "</strRegistrationCode></RegistrationClass>")
                seen.AddRange(Ui.Answer(Sub()
                    Ui.Forms.frmMenu.Show()
                    Ui.Forms.frmMenu.btn全患者リストビュー.PerformClick()
                          End Sub, Ui.OK))
            Next
        Finally
            ' The file is removed and the menu closed even if a step fails.
            IO.File.Delete(file)
            Ui.Run(Sub() Ui.Forms.frmMenu.Close())
        End Try
        Assert.Equal({"全患者リストビューは認証が必要です", "全患者リストビューは認証が必要です"}, seen)
    End Sub

    <Fact>
    Public Sub AllPatientsListViewForecastsEveryImportedPatientBehindTheCheck()
        Db.Ready()
        Comment(1, 1, "要注意", "注", "Red")
        Patient("1", "一郎", False) : Visit("1", -7, 7, "5")
        Patient("2", "二郎", False) : Visit("2", -3, 10, "3")
        Patient("3", "三郎") : Visit("3", -4, 7)
        Dim bar = "", counts = "", listed = {""}
        Dim f As seltetra.frm全患者リストビュー = Nothing
        Try
            Ui.Run(Sub()
                       ' Shown from its default instance rather than the menu button, so the
                       ' registration check is passed by.
                       f = Ui.Forms.frm全患者リストビュー
                       f.Show()
                       Application.DoEvents()
                       ' The menu's progress bar is expected to end hidden with a maximum of 2.
                       bar = Ui.Forms.frmMenu.pgb全患者リストビュー.Maximum & "/" & Ui.Forms.frmMenu.pgb全患者リストビュー.Visible
                       ' Day 0 counts unregistered patient 1 (−7+7) and day 3 registered patient 3
                       ' (−4+7), so both kinds are forecast.
                       counts = f.dgvカレンダー("患者数", 0).Value & "/" & f.dgvカレンダー("患者数", 3).Value & "/" & f.dgvカレンダー("患者数", 4).Value
                       f.dgvカレンダー.CurrentCell = f.dgvカレンダー(0, 3)
                       Ui.Fire(f.dgvカレンダー, "OnCellClick", New DataGridViewCellEventArgs(0, 3))
                       listed = Rows(f.dgv患者リスト, "剤形")
                   End Sub)
            ' Tags patient 3, the only row of day 3, with 注; the assert below finds it in
            ' レセ全患者来局予測データ with colour Red.
            Tag(f.dgv患者リスト, 0, 0)
        Finally
            Ui.Run(Sub()
                       ' ?. skips Close when f was never set.
                       f?.Close()
                       Application.DoEvents()
                       Ui.Forms.frmMenu.Close()
                   End Sub)
        End Try
        Assert.Equal("2/False", bar)
        Assert.Equal("1/1/1", counts)
        Assert.Equal({"3:内服薬"}, listed)
        Assert.Equal("注", Db.Scalar("SELECT コメント FROM レセ全患者来局予測データ WHERE 患者番号 = '3' AND カラー = 'Red'"))
        ' The all-patients view leaves レセ来局予測データ empty, even for registered patient 3.
        Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ来局予測データ"))
    End Sub
End Class
