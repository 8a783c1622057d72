''' <summary>
''' Lets the user view and store one registration code in an XML file at a fixed path. Loading fills
''' the text box from that file when it exists, and the register button serializes a
''' RegistrationClass holding the entered code back to the file, then closes the form.
''' </summary>
Public Class frmRegistration
    '全患者リストビューと患者登録が読む認証ファイル
    Private Const Filepath As String = "C:\ReseOnlineRegistration.xml"

    Private Sub frmRegistration_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts empty so that a missing file shows no code.
        txt認証コード.Text = ""
        '保存済みの認証コードを表示する
        If File.Exists(Filepath) Then
            Dim objXml As New XmlSerializer(GetType(xmlRead.RegistrationClass))
            Using objFile As New FileStream(Filepath, FileMode.Open)
                txt認証コード.Text = DirectCast(objXml.Deserialize(objFile), xmlRead.RegistrationClass).strRegistrationCode
            End Using
        End If
    End Sub

    Private Sub btn登録_Click(sender As Object, e As EventArgs) Handles btn登録.Click
        If txt認証コード.Text = "" Then
            MsgBox("認証コードを入力してください")
            Exit Sub
        End If

        Dim RegistrationInfo As New xmlRead.RegistrationClass
        RegistrationInfo.strRegistrationCode = txt認証コード.Text
        Dim objXml As New XmlSerializer(GetType(xmlRead.RegistrationClass))
        ' Create truncates an existing file, so each save fully replaces the previous code.
        Using objFile As New FileStream(Filepath, FileMode.Create)
            objXml.Serialize(objFile, RegistrationInfo)
        End Using
        Me.Close()
    End Sub
End Class
