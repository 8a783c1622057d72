''' <summary>
''' Shows the application's title and "Version " followed by its full version number, and closes on
''' OK.
''' </summary>
Public Class frmVersion

    Private Sub frmVersion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblタイトル.Text = My.Application.Info.Title
        lblバージョン.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
