''' <summary>
''' Checks the menu's version and registration dialogs and the era converter. Each dialog opens from
''' its menu item inside Ui.Answer, whose callback runs on the forms' thread, reads or fills the
''' dialog and ends it with its button or Close. The registration tests delete the registration file
''' first, so the first dialog shows an empty code; registering writes the code into the file's
''' strRegistrationCode element, and reopening shows it again. Registering with no code instead
''' raises a message box and writes no file. convertEra turns eight-digit dates into seven-digit
''' ones and back, and a six-digit input gives an empty string.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub VersionDialogShowsTitleAndVersionAndClosesOnOK()
        Dim title = "", version = ""
        Dim seen = Ui.Answer(Sub() Ui.Forms.frmMenu.バージョン情報vToolStripMenuItem.PerformClick(),
                             Sub(f)
                                 Dim dialog = DirectCast(f, seltetra.frmVersion)
                                 title = dialog.lblタイトル.Text
                                 version = dialog.lblバージョン.Text
                                 dialog.btnOK.PerformClick()
                             End Sub)
        Assert.Equal({"frmVersion"}, seen)
        Assert.Equal(seltetra.My.MyProject.Application.Info.Title, title)
        Assert.Equal("Version " & seltetra.My.MyProject.Application.Info.Version.ToString, version)
    End Sub

    <Fact>
    Public Sub RegistrationDialogSavesTheCodeAndShowsItAgain()
        Dim path = IO.Path.Combine(Ui.Folder, "C:\ReseOnlineRegistration.xml")
        File.Delete(path)
        Dim shown = "?"
        Ui.Answer(Sub() Ui.Forms.frmMenu.認証コード設定ToolStripMenuItem.PerformClick(),
                  Sub(f)
                      Dim dialog = DirectCast(f, seltetra.frmRegistration)
                      shown = dialog.txt認証コード.Text
                      dialog.txt認証コード.Text = "ABC-123"
                      dialog.btn登録.PerformClick()
                  End Sub)
        Assert.Equal("", shown)
        Assert.Contains("<strRegistrationCode>ABC-123</strRegistrationCode>", File.ReadAllText(path))

        Ui.Answer(Sub() Ui.Forms.frmMenu.認証コード設定ToolStripMenuItem.PerformClick(),
                  Sub(f)
                      shown = DirectCast(f, seltetra.frmRegistration).txt認証コード.Text
                      f.Close()
                  End Sub)
        Assert.Equal("ABC-123", shown)
    End Sub

    <Fact>
    Public Sub RegistrationDialogRefusesAnEmptyCode()
        Dim path = IO.Path.Combine(Ui.Folder, "C:\ReseOnlineRegistration.xml")
        File.Delete(path)
        Dim seen = Ui.Answer(Sub() Ui.Forms.frmMenu.認証コード設定ToolStripMenuItem.PerformClick(),
                             Sub(f)
                                 DirectCast(f, seltetra.frmRegistration).btn登録.PerformClick()
                                 f.Close()
                             End Sub,
                             Ui.OK)
        Assert.Equal({"frmRegistration", "認証コードを入力してください"}, seen)
        Assert.False(File.Exists(path))
    End Sub

    <Fact>
    Public Sub ConvertEraGoesBothWays()
        Assert.Equal("4120101", seltetra.xmlRead.convertEra("20000101"))
        Assert.Equal("20000101", seltetra.xmlRead.convertEra("4120101"))
        Assert.Equal("20190501", seltetra.xmlRead.convertEra("5010501"))
        Assert.Equal("", seltetra.xmlRead.convertEra("200001"))
    End Sub
End Class
