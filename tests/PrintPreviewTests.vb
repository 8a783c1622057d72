' 印刷 from the schedule list and the two list views: the previews show the forecast rows asked for.
<Collection("db")>
Public Class PrintPreviewTests

    Private Shared Sub Forecast(table As String, day As Date, ParamArray numbers() As String)
        For Each number In numbers
            Db.Execute("INSERT INTO " & table & " (薬局番号, 患者番号, 患者氏名, 来局予測日, コメント, カラー) VALUES ('1234567', @p0, '患者', @p1, '', '')", number, day)
        Next
    End Sub

    ' The 患者番号 of the rows that the report viewer shows.
    Private Shared Function Shown(viewer As Control) As String()
        ' Single throws unless the viewer holds exactly one DataGridView among its direct child
        ' controls, so a preview laid out differently fails here rather than giving an empty list.
        Dim grid = viewer.Controls.OfType(Of DataGridView)().Single()
        ' Sorted, so the asserts do not depend on the order the report lists its rows.
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("患者番号").Value)).OrderBy(Function(s) s).ToArray()
    End Function

    <Fact>
    Public Sub TheScheduleListPrintsAllRowsOrThoseInItsDateRange()
        Db.Ready()
        ' Rows fall on the 10th, 12th, 20th and 21st, so the range set below (12th to 20th) must
        ' keep B and C and drop A and D, which checks that both ends of the range are inclusive.
        Forecast("レセ来局予測データ", #1/10/2030#, "A")
        Forecast("レセ来局予測データ", #1/12/2030#, "B")
        Forecast("レセ来局予測データ", #1/20/2030#, "C")
        Forecast("レセ来局予測データ", #1/21/2030#, "D")
        Dim all As String() = Nothing, ranged As String() = Nothing
        Ui.Answer(Sub()
                      Dim menu = Ui.Forms.frmMenu
                      menu.Show()
                      menu.btn来局予定一覧.PerformClick()
                      Dim list = Ui.Forms.frm来局予定一覧
                      list.btn印刷.PerformClick()
                      ' The preview is read after PerformClick returns, so it opens without
                      ' blocking; it is closed before the range print opens the next one.
                      all = Shown(Ui.Forms.frmプレビュー.ReportViewer1)
                      Ui.Forms.frmプレビュー.Close()
                      list.chk日付制限.Checked = True
                      list.dtp開始日.Value = #1/12/2030#
                      list.dtp終了日.Value = #1/20/2030#
                      list.btn印刷.PerformClick()
                      ranged = Shown(Ui.Forms.frmプレビュー.ReportViewer1)
                      Ui.Forms.frmプレビュー.Close()
                      list.Close()
                      Ui.Forms.frmMenu.Close()
                  End Sub)
        Assert.Equal({"A", "B", "C", "D"}, all)
        Assert.Equal({"B", "C"}, ranged)
    End Sub

    <Fact>
    Public Sub TheListViewPrintsTheRegisteredPatientsOfTheChosenDay()
        Db.Ready()
        ' Row 3 of the calendar, picked below, is expected to be this day, with today as row 0.
        Dim day = Date.Today.AddDays(3)
        Forecast("レセ来局予測データ", day, "A", "B")
        Forecast("レセ来局予測データ", day.AddDays(1), "C")
        ' X is only in the all-patients table and C falls a day later, so neither may be printed.
        Forecast("レセ全患者来局予測データ", day, "X")
        Dim rows As String() = Nothing
        ' This preview is modal, so it is reached through the answer, which reads its rows and
        ' closes it; seen then holds its form name.
        Dim seen = Ui.Answer(Sub()
                                 Dim menu = Ui.Forms.frmMenu
                                 menu.Show()
                                 menu.btnリストビュー.PerformClick()
                                 Dim view = Ui.Forms.frmリストビュー
                                 view.dgvカレンダー.CurrentCell = view.dgvカレンダー("日付", 3)
                                 view.btn印刷.PerformClick()
                                 view.Close()
                                 Ui.Forms.frmMenu.Close()
                             End Sub,
                             Sub(f)
                                 rows = Shown(DirectCast(f, seltetra.frmリストプレビュー).ReportViewer1)
                                 f.Close()
                             End Sub)
        Assert.Equal({"frmリストプレビュー"}, seen)
        Assert.Equal({"A", "B"}, rows)
    End Sub

    <Fact>
    Public Sub TheAllPatientsListViewPrintsTheAllPatientsForecastOfTheChosenDay()
        Db.Ready()
        Db.Execute("INSERT INTO レセ患者基本情報 (薬局番号, 患者番号, 患者氏名) VALUES ('1234567', 'X', '患者')")
        Dim day = Date.Today.AddDays(5)
        Dim rows As String() = Nothing
        Dim seen = Ui.Answer(Sub()
                                 Dim view = Ui.Forms.frm全患者リストビュー
                                 view.Show()
                                 ' Its start rebuilds the all-patients forecast, so the rows come after.
                                 Forecast("レセ全患者来局予測データ", day, "X", "Y")
                                 ' Z, a day earlier, and A, in the registered patients' table,
                                 ' must both be left out.
                                 Forecast("レセ全患者来局予測データ", day.AddDays(-1), "Z")
                                 Forecast("レセ来局予測データ", day, "A")
                                 view.dgvカレンダー.CurrentCell = view.dgvカレンダー("日付", 5)
                                 view.btn印刷.PerformClick()
                                 view.Close()
                                 Ui.Forms.frmMenu.Close()
                             End Sub,
                             Sub(f)
                                 rows = Shown(DirectCast(f, seltetra.frmリストプレビュー).ReportViewer1)
                                 f.Close()
                             End Sub)
        Assert.Equal({"frmリストプレビュー"}, seen)
        ' Y has no row in レセ患者基本情報 yet is expected, so the print follows the forecast table alone.
        Assert.Equal({"X", "Y"}, rows)
    End Sub
End Class
