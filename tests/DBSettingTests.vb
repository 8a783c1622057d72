''' <summary>
''' Drives the database setup dialog, DBSetting, from the menu and at start-up, and checks its
''' messages, the settings file it writes and the RDB tables it makes. In every test the messages
''' come back as a list whose first entry is the dialog's form name and whose second is the message
''' box text. The settings file and the RDB folder under Ui.Folder are shared with every other test
''' of the "db" collection. Tests that point the file elsewhere therefore put Db.Location back in a
''' Finally block.
''' </summary>
<Collection("db")>
Public Class DBSettingTests

    ' A first start: no settings file, no RDB, and no pooled connection to the old one.
    Private Sub RemoveTheSettingsFileAndRDB()
        File.Delete(Path.Combine(Ui.Folder, "C:\DBSetting.xml"))
        ' The folder is made first because Directory.GetFiles throws on a missing directory;
        ' deleting RDB.sqlite here also makes the next Db.Ready run Setup again.
        Directory.CreateDirectory(Path.Combine(Ui.Folder, "db"))
        Data.SqlClient.SqlConnection.ClearAllPools()
        For Each f In Directory.GetFiles(Path.Combine(Ui.Folder, "db"), "RDB*")
            File.Delete(f)
        Next
    End Sub

    <Fact>
    Public Sub SetupCreatesTheDatabaseAndTablesOnceAndSaysSo()
        RemoveTheSettingsFileAndRDB()
        Assert.Equal({"DBSetting", "データベースを作成・追加しました"}, Db.Setup())
        Assert.Contains("<strDBLocation>" & Db.Location & "</strDBLocation>", File.ReadAllText(Path.Combine(Ui.Folder, "C:\DBSetting.xml")))
        For Each table In Db.Tables
            Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM " & table))
        Next
        ' A second run on the same database finds every table present and adds none.
        Assert.Equal({"DBSetting", "追加するデータベースはありませんでした"}, Db.Setup())

        ' A forecast table alone missing is made again, and said so.
        Db.Execute("DROP TABLE レセ来局予測データ")
        Assert.Equal({"DBSetting", "データベースを作成・追加しました"}, Db.Setup())
        Assert.Equal(0, Db.Scalar("SELECT COUNT(*) FROM レセ来局予測データ"))
    End Sub

    <Fact>
    Public Sub StartWithoutTheSettingsFileOpensTheDatabaseDialogFirst()
        ' No RDB yet either: the dialog makes it, and the menu reads it as soon as its message is
        ' answered.
        RemoveTheSettingsFileAndRDB()
        Dim kokuho = "", shaho = ""
        Dim closed = False
        Dim seen = Ui.Answer(Sub()
                                 Dim menu = Ui.Forms.frmMenu
                                 menu.Show()
                                 kokuho = menu.txt国保最終日.Text
                                 shaho = menu.txt社保最終日.Text
                                 ' 終了 closes the menu, the program's last form.
                                 menu.終了qToolStripMenuItem.PerformClick()
                                 closed = menu.IsDisposed
                             End Sub,
                             Sub(f)
                                 Dim dialog = DirectCast(f, seltetra.DBSetting)
                                 dialog.txtDBLocation.Text = Db.Location
                                 dialog.btn設定.PerformClick()
                             End Sub,
                             Ui.OK)
        Assert.Equal({"DBSetting", "データベースを作成・追加しました"}, seen)
        Assert.Equal("NoData", kokuho)
        Assert.Equal("NoData", shaho)
        Assert.True(closed)
    End Sub

    <Fact>
    Public Sub TheSettingsFileChosenInTheDialogIsTheOneItReads()
        Db.Ready()
        ' The default file still names a server that is not there.
        Db.WriteSetting("127.0.0.1,1")
        Try
            Assert.Equal({"DBSetting", "追加するデータベースはありませんでした"}, Db.Setup(settings:="C:\other.xml"))
            Assert.Contains("<strDBLocation>" & Db.Location & "</strDBLocation>", File.ReadAllText(Path.Combine(Ui.Folder, "C:\other.xml")))
        Finally
            Db.WriteSetting(Db.Location)
        End Try
    End Sub

    <Fact>
    Public Sub AnEmptyFieldIsRefused()
        ' Setup's If(location, Db.Location) replaces only Nothing, so the empty string reaches the
        ' dialog's text box as typed.
        Dim seen = Db.Setup("")
        Assert.Equal({"DBSetting", "データを入力してください"}, seen)
    End Sub

    <Fact>
    Public Sub AServerThatDoesNotAnswerGivesTheFailureMessage()
        ' Port 0 lets the system pick a free port; stopping the listener at once leaves that port
        ' with nothing listening, so the dialog's connection fails.
        Dim closed As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        closed.Start()
        Dim port = CType(closed.LocalEndpoint, Net.IPEndPoint).Port
        closed.Stop()
        Try
            Dim seen = Db.Setup("127.0.0.1," & port)
            Assert.Equal(2, seen.Count)
            Assert.StartsWith("データベースの作成に失敗しました。", seen(1))
        Finally
            Db.WriteSetting(Db.Location)
        End Try
    End Sub
End Class
