' Receipt import (レセオンラインデータ取り込み), the menu's held-months list and its delete.
<Collection("db")>
Public Class ImportTests

    ' The test's receipt files, in tests/data (Shift_JIS).
    Private Shared Function DataFile(name As String) As String
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "..", "..", "..", "data", name))
    End Function

    ' A copy of the 社保 file with another header line, in the run's folder.
    Private Shared Function WithHeader(header As String) As String
        Dim enc = Text.Encoding.GetEncoding("Shift_JIS")
        Dim lines = File.ReadAllLines(DataFile("shaho.CYO"), enc)
        lines(0) = header
        Dim target = Path.Combine(Ui.Folder, "header.CYO")
        File.WriteAllLines(target, lines, enc)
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
        Ui.Run(Sub()
                   Ui.Forms.frmMenu.Show()
                   Application.DoEvents()
               End Sub)
        Try
            action(Ui.Forms.frmMenu)
        Finally
            Ui.Run(Sub() Ui.Forms.frmMenu.Close())
        End Try
    End Sub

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
    Public Sub ImportRefusesNoFileAForeignFileAnUnknownPayerAndACancel()
        Db.Ready()
        WithMenu(Sub(menu)
                     Assert.Equal({"読み込むファイルを指定してください"}, Import("", Ui.OK))
                     Dim notYK = Path.Combine(Ui.Folder, "list.txt")
                     File.WriteAllText(notYK, "患者一覧" & vbCrLf & "1,山田" & vbCrLf)
                     Assert.Equal({"レセプトオンラインデータではありません。" & vbCrLf & "データを確認してください"}, Import(notYK, Ui.OK))
                     Assert.Equal({"レセプトオンラインデータではありません。" & vbCrLf & "データを確認してください"}, Import(WithHeader("YK,1,13,4,123456,さくら薬局,50604,00,0312345678"), Ui.OK))
                     Assert.Equal({"支払機関がわかりません" & vbCrLf & "データを確認してください"}, Import(WithHeader("YK,3,13,4,1234567,さくら薬局,50604,00,0312345678"), Ui.OK))
                     Dim seen = Import(DataFile("kokuho.CYO"), Ui.Cancel, Ui.OK)
                     Assert.Contains("保険者:国民健康保険団体連合会", seen(0))
                     Assert.Equal("読み込みをキャンセルしました", seen(1))
                 End Sub)
        Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ患者基本情報"))
        Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ来局情報"))
    End Sub
End Class
