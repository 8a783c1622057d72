' 患者登録 from the menu, searching the imported patients, registering and deleting them.
<Collection("db")>
Public Class PatientRegistrationTests

    Private Shared Sub Patients()
        Db.Ready()
        ' Tests start without the registration file; the last test writes one after checking the
        ' limit without it. The three patients' numbers, names and birth dates let one search text
        ' pick out each of them.
        File.Delete(Path.Combine(Ui.Folder, "C:\ReseOnlineRegistration.xml"))
        Db.Execute("INSERT INTO レセ患者基本情報 (薬局番号, 患者番号, 患者氏名, 生年月日) VALUES ('1234567', '0012', '山田太郎', '19500304'), ('1234567', '1203', '鈴木花子', '19600405'), ('1234567', '0099', '佐藤一郎', '19701030')")
    End Sub

    ' Opens 患者登録 from the menu and runs the steps on it; returns the messages seen on the way.
    Private Shared Function OnForm(steps As Action(Of seltetra.frm患者登録), ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim all As New List(Of Action(Of Form)) From {
            Sub(f)
                ' The first answer is the registration form itself: the steps run on it, and it is
                ' closed only if still visible, since a refused registration can close it first.
                steps(DirectCast(f, seltetra.frm患者登録))
                If f.Visible Then f.Close()
            End Sub}
        all.AddRange(answers)
        Dim seen = Ui.Answer(Sub()
                                 Dim menu = Ui.Forms.frmMenu
                                 menu.Show()
                                 menu.btn患者登録.PerformClick()
                                 ' The menu is closed once the form returns; the first entry of
                                 ' seen must be the form's name, and only the messages after it
                                 ' are returned.
                                 menu.Close()
                             End Sub, all.ToArray())
        Assert.Equal("frm患者登録", seen(0))
        Return seen.Skip(1).ToList()
    End Function

    Private Shared Function Search(form As seltetra.frm患者登録, text As String) As String()
        form.txt検索.Text = text
        form.btn検索.PerformClick()
        ' Numbers are sorted so the search grid's own row order does not matter; this grid names
        ' the column 患者番号2, the registered list 患者番号.
        Return form.dgv検索患者.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("患者番号2").Value)).OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Sub Register(form As seltetra.frm患者登録, number As String, registrant As String)
        Search(form, number)
        ' The patient's row in the search results becomes the current cell, the row 登録 then
        ' registers; a Nothing registrant leaves the box as it is, while an empty string clears
        ' it.
        form.dgv検索患者.CurrentCell = form.dgv検索患者.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("患者番号2").Value) = number).Cells("患者番号2")
        If registrant IsNot Nothing Then form.cmb登録者.Text = registrant
        ' A click on the box after typing keeps what was typed, or left blank.
        Ui.Fire(form.cmb登録者, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        form.btn登録.PerformClick()
    End Sub

    ' A click on the list's 削除 column of a patient's row.
    Private Shared Sub ClickDelete(form As seltetra.frm患者登録, number As String)
        Dim grid = form.dgv登録患者
        Dim row = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("患者番号").Value) = number).Index
        Ui.ClickCell(grid, 0, row)
    End Sub

    Private Shared Function Registered() As Integer
        Return CInt(Db.Scalar("SELECT COUNT(*) FROM レセ患者登録"))
    End Function

    <Fact>
    Public Sub SearchRegisterAndDeleteFromTheMenu()
        Patients()
        ' A registration by 田中 already exists, so after 高橋 registers 1203 the count reads two and
        ' both names are offered in the registrant box.
        Db.Execute("INSERT INTO レセ患者登録 (薬局番号, 患者番号, 患者氏名, 登録日, 登録者) VALUES ('1234567', '0099', '佐藤一郎', '2020-01-01', '田中')")
        Dim found As New List(Of String())
        Dim label = "", names As String() = Nothing
        Dim seen = OnForm(Sub(form)
                              ' "12" finds only 0012 and not 1203, "花" finds by name and "1970" by
                              ' birth date; an empty search lists all three.
                              found.Add(Search(form, "12"))
                              found.Add(Search(form, "花"))
                              found.Add(Search(form, "1970"))
                              found.Add(Search(form, ""))
                              Register(form, "1203", "高橋")
                              label = form.lbl登録患者数.Text
                              Ui.Fire(form.cmb登録者, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                              names = form.cmb登録者.Items.Cast(Of Object).Select(Function(i) form.cmb登録者.GetItemText(i)).OrderBy(Function(s) s).ToArray()
                              ClickDelete(form, "0099")
                              ' The first delete click is answered Cancel and then OK to the
                              ' notice; the second is confirmed, leaving only 1203 registered.
                              ClickDelete(form, "0099")
                          End Sub, Ui.Cancel, Ui.OK, Ui.OK, Ui.OK)
        Assert.Equal({"0012"}, found(0))
        Assert.Equal({"1203"}, found(1))
        Assert.Equal({"0099"}, found(2))
        Assert.Equal({"0012", "0099", "1203"}, found(3))
        Assert.Equal("現在の登録患者数:  2人", label)
        Assert.Equal({"高橋", "田中"}, names)
        Assert.Equal({"佐藤一郎様(ID=0099)を削除してもよろしいですか？", "キャンセルしました", "佐藤一郎様(ID=0099)を削除してもよろしいですか？", "削除しました"}, seen)
        Assert.Equal(1, Registered())
        Assert.Equal("高橋", Db.Scalar("SELECT 登録者 FROM レセ患者登録 WHERE 患者番号 = '1203'"))
        Assert.Equal("鈴木花子", Db.Scalar("SELECT 患者氏名 FROM レセ患者登録 WHERE 患者番号 = '1203'"))
        ' Only the date part of 登録日 is compared, the registration being stamped with today.
        Assert.Equal(Date.Today, CDate(Db.Scalar("SELECT 登録日 FROM レセ患者登録 WHERE 患者番号 = '1203'")).Date)
    End Sub

    <Fact>
    Public Sub AnEmptyRegistrantAndAnAlreadyRegisteredPatientAddNothing()
        Patients()
        Db.Execute("INSERT INTO レセ患者登録 (薬局番号, 患者番号, 患者氏名, 登録日, 登録者) VALUES ('1234567', '0012', '山田太郎', '2020-01-01', '田中')")
        Dim seen = OnForm(Sub(form)
                              Register(form, "1203", Nothing)
                              Register(form, "1203", "")
                              Register(form, "0012", "高橋")
                          End Sub, Ui.OK, Ui.OK, Ui.OK)
        Assert.Equal({"[登録者]を入力または選択してください", "[登録者]を入力または選択してください", "山田太郎様(患者番号=0012)はすでに登録されています"}, seen)
        Assert.Equal(1, Registered())
    End Sub

    <Fact>
    Public Sub PastFiftyARegistrationNeedsTheRegistrationFile()
        Patients()
        ' Fifty registrations under another pharmacy: the next one, 0012, is still added, making
        ' 51, and the one after is refused, so the count spans pharmacies.
        For i = 1 To 50
            Db.Execute("INSERT INTO レセ患者登録 (薬局番号, 患者番号, 患者氏名, 登録日, 登録者) VALUES ('7654321', @p0, '患者', '2020-01-01', '田中')", "P" & i)
        Next
        Dim seen = OnForm(Sub(form)
                              Register(form, "0012", "高橋")
                              Register(form, "1203", "高橋")
                          End Sub, Ui.OK)
        Assert.Equal({"５０人以上の登録は認証が必要です"}, seen)
        Assert.Equal(51, Registered())

        ' A registration file whose code is not accepted gives the same refusal, and the form
        ' closes itself.
        File.WriteAllText(Path.Combine(Ui.Folder, "C:\ReseOnlineRegistration.xml"),
            "<?xml version=""1.0""?><RegistrationClass><strRegistrationCode>WRONG</strRegistrationCode></RegistrationClass>")
        Dim open = True
        seen = OnForm(Sub(form)
                          Register(form, "1203", "高橋")
                          open = form.Visible
                      End Sub, Ui.OK)
        Assert.Equal({"５０人以上の登録は認証が必要です"}, seen)
        Assert.False(open)
        Assert.Equal(51, Registered())
    End Sub
End Class
