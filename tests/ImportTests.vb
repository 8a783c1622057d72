' Receipt import (レセオンラインデータ取り込み), the menu's held-months list and its delete.
<Collection("db")>
Public Class ImportTests

    ' The test's receipt files, in tests/data (Shift_JIS).
    Private Shared Function DataFile(name As String) As String
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "..", "..", "..", "data", name))
    End Function

    ' A copy of the 社保 file with one text replaced, in the run's folder.
    Private Shared Function Changed(text As String, replacement As String) As String
        Dim enc = Global.System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim target = Path.Combine(Ui.Folder, "changed.CYO")
        File.WriteAllText(target, File.ReadAllText(DataFile("shaho.CYO"), enc).Replace(text, replacement), enc)
        Return target
    End Function

    ' Loads a file through the menu's button and the import form's own button; the further
    ' answers go to the message boxes the load opens. Returns what was seen after the form.
    Private Shared Function Import(file As String, ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim all As New List(Of Action(Of Form)) From {
            Sub(f)
                Dim form = DirectCast(f, seltetra.frmImport)
                form.txtDirectory.Text = file
                form.btnデータ取り込み開始.PerformClick()
                form.btn閉じる.PerformClick()
            End Sub}
        all.AddRange(answers)
        Dim seen = Ui.Answer(Sub() Ui.Forms.frmMenu.btnレセデータ取り込み.PerformClick(), all.ToArray())
        Assert.Equal("frmImport", seen(0))
        Return seen.Skip(1).ToList()
    End Function

    ' Opens the menu as the program starts it, runs a step on it, and closes it.
    Private Shared Sub WithMenu(action As Action(Of seltetra.frmMenu))
        Dim menu As seltetra.frmMenu = Nothing
        Ui.Run(Sub()
                   menu = Ui.Forms.frmMenu
                   menu.Show()
                   Application.DoEvents()
               End Sub)
        Try
            action(menu)
        Finally
            Ui.Run(Sub() menu.Close())
        End Try
    End Sub

    ' The menu's grid as "shown month payer" lines, then the last 社保 and 国保 dates.
    Private Shared Function Shown(menu As seltetra.frmMenu) As String()
        Dim lines As New List(Of String)
        Ui.Run(Sub()
                   For Each r As DataGridViewRow In menu.dgvレセデータ.Rows
                       lines.Add(r.Cells("調剤年月").Value & " " & r.Cells("支払機関名").Value)
                   Next
                   lines.Add("社保 " & menu.txt社保最終日.Text)
                   lines.Add("国保 " & menu.txt国保最終日.Text)
               End Sub)
        Return lines.ToArray()
    End Function

    ' A click on the 削除 button of a row of the menu's grid.
    Private Shared Function Delete(menu As seltetra.frmMenu, row As Integer, ParamArray answers() As Action(Of Form)) As List(Of String)
        Return Ui.Answer(Sub() Ui.ClickCell(menu.dgvレセデータ, 0, row), answers)
    End Function

    <Fact>
    Public Sub ImportWritesPatientsAndVisitsAndASecondLoadReplaces()
        Db.Ready()
        WithMenu(Sub(menu)
                     For i = 1 To 2
                         Dim seen = Import(DataFile("shaho.CYO"), Ui.OK, Ui.OK)
                         Assert.Equal(2, seen.Count)
                         Assert.Contains("保険者:社会保険診療報酬支払基金", seen(0))
                         Assert.Contains("薬局コード:1234567", seen(0))
                         Assert.Contains("請求年月:06年04月", seen(0))
                         Assert.StartsWith("読み込み成功", seen(1))
                         Assert.Equal(2, Db.Scalar("SELECT COUNT(*) FROM レセ患者基本情報"))
                         Assert.Equal(3, Db.Scalar("SELECT COUNT(*) FROM レセ来局情報"))
                     Next
                 End Sub)
        Assert.Equal("山田　太郎", Db.Scalar("SELECT 患者氏名 FROM レセ患者基本情報 WHERE 患者番号 = 'P001'"))
        Assert.Equal("19700101", Db.Scalar("SELECT 生年月日 FROM レセ患者基本情報 WHERE 患者番号 = 'P001'"))
        Assert.Equal("男", Db.Scalar("SELECT 患者性別 FROM レセ患者基本情報 WHERE 患者番号 = 'P001'"))
        Assert.Equal("女", Db.Scalar("SELECT 患者性別 FROM レセ患者基本情報 WHERE 患者番号 = 'P002'"))
        ' P001's second prescription: its own prescriber, clinic, dates and quantity.
        Dim visit = " FROM レセ来局情報 WHERE 患者番号 = 'P001' AND 処方番号 = '02'"
        Assert.Equal("鈴木花子", Db.Scalar("SELECT 医師名" & visit))
        Assert.Equal("さくら医院", Db.Scalar("SELECT 医療機関名" & visit))
        Assert.Equal("50604", Db.Scalar("SELECT 調剤年月" & visit))
        Assert.Equal(New Date(2024, 3, 10), Db.Scalar("SELECT 処方日" & visit))
        Assert.Equal(New Date(2024, 3, 11), Db.Scalar("SELECT 調剤日" & visit))
        Assert.Equal(7, Db.Scalar("SELECT 調剤数量" & visit))
        Assert.Equal(2, Db.Scalar("SELECT 処方箋受付回" & visit))
    End Sub

    <Fact>
    Public Sub ImportRefusesNoFileAForeignFileAnUnknownPayerACancelAndANoAtAGap()
        Db.Ready()
        WithMenu(Sub(menu)
                     Assert.Equal({"読み込むファイルを指定してください"}, Import("", Ui.OK))
                     Dim notYK = Path.Combine(Ui.Folder, "list.txt")
                     File.WriteAllText(notYK, "患者一覧" & vbCrLf & "1,山田" & vbCrLf)
                     Assert.Equal({"レセプトオンラインデータではありません。" & vbCrLf & "データを確認してください"}, Import(notYK, Ui.OK))
                     Assert.Equal({"レセプトオンラインデータではありません。" & vbCrLf & "データを確認してください"}, Import(Changed(",1234567,", ",123456,"), Ui.OK))
                     Assert.Equal({"支払機関がわかりません" & vbCrLf & "データを確認してください"}, Import(Changed("YK,1,", "YK,3,"), Ui.OK))
                     Dim seen = Import(DataFile("kokuho.CYO"), Ui.Cancel, Ui.OK)
                     Assert.Contains("保険者:国民健康保険団体連合会", seen(0))
                     Assert.Equal("読み込みをキャンセルしました", seen(1))
                     Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ来局情報"))
                     ' A gap in the receipt numbers asks; No stops with what was written so far.
                     seen = Import(Changed("RE,2,", "RE,3,"), Ui.OK, Sub(f) f.DialogResult = DialogResult.No)
                     Assert.Equal("レセプト番号が続き番号ではありませんが、処理を継続しますか", seen(1))
                 End Sub)
        Assert.Equal("P001", Db.Scalar("SELECT 患者番号 FROM レセ患者基本情報"))
        Assert.Equal(2, Db.Scalar("SELECT COUNT(*) FROM レセ来局情報"))
    End Sub

    <Fact>
    Public Sub MenuListsTheHeldMonthsAndLastDatesAndDeletesOneAfterOK()
        Db.Ready()
        Dim both = {"0604 社会保険診療報酬支払基金", "0604 国民健康保険団体連合会", "社保 2024/03/11", "国保 2024/03/22"}
        WithMenu(Sub(menu)
                     Assert.Equal({"社保 NoData", "国保 NoData"}, Shown(menu))
                     Import(DataFile("shaho.CYO"), Ui.OK, Ui.OK)
                     Import(DataFile("kokuho.CYO"), Ui.OK, Ui.OK)
                     Assert.Equal(both, Shown(menu))
                 End Sub)
        Assert.Equal(4, Db.Scalar("SELECT COUNT(*) FROM レセ来局情報"))
        ' As the program starts with them
        WithMenu(Sub(menu)
                     Assert.Equal(both, Shown(menu))
                     Assert.Equal({"(0604)「国民健康保険団体連合会」のデータを削除します", "キャンセルしました"}, Delete(menu, 1, Ui.Cancel, Ui.OK))
                     Assert.Equal(both, Shown(menu))
                     Assert.Equal({"(0604)「国民健康保険団体連合会」のデータを削除します"}, Delete(menu, 1, Ui.OK))
                     Assert.Equal({"0604 社会保険診療報酬支払基金", "社保 2024/03/11", "国保 NoData"}, Shown(menu))
                 End Sub)
        Assert.Equal(3, Db.Scalar("SELECT COUNT(*) FROM レセ来局情報"))
        Assert.Equal(3, Db.Scalar("SELECT COUNT(*) FROM レセ患者基本情報"))
    End Sub
End Class
