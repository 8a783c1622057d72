''' <summary>
''' A browser window that opens a fixed download page when loaded and lets the user go back,
''' forward, reload or go to a typed address. After each completed navigation the address box is
''' overwritten with the page's actual URL, replacing whatever was typed. If the first navigation
''' throws, a message asks the user to load the downloaded CSV files from external media instead,
''' and the form closes.
''' </summary>
Public Class frmWebAccess

    Private Sub frmWebAccess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'レセオンラインサイトに接続
            WebBrowser1.Navigate("http://www.iryohoken.go.jp/shinryohoshu/downloadMenu/")
        Catch ex As Exception
            'エラーが発生した時実行
            MsgBox("表示されたURLに移動できません" + vbCrLf + _
                   "インターネットに接続しているかどうか確認してください。" + vbCrLf + _
                   vbCrLf + _
                   "インターネットに接続していない場合は" + vbCrLf + _
                   "診療報酬情報提供サービスサイトから" + vbCrLf + _
                   "ダウンロードしたy.csv,t.csv,m.csvファイルを" + vbCrLf + _
                   "外部メディアから読み込んでください" _
                   )
            ' Closing during Load ends the form before it is shown, and FormClosed then disposes
            ' it.
            Me.Close()
        End Try

    End Sub

    Private Sub btn戻る_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn戻る.Click
        'ひとつ前のページに戻る
        If WebBrowser1.CanGoBack Then
            WebBrowser1.GoBack()
        End If
    End Sub

    Private Sub btn進む_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn進む.Click
        'ひとつ後のページに進む
        If WebBrowser1.CanGoForward Then
            WebBrowser1.GoForward()
        End If
    End Sub

    Private Sub btn閉じる_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn閉じる.Click
        Me.Close()
    End Sub

    Private Sub btn再表示_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn再表示.Click
        '表示を更新する
        WebBrowser1.Refresh()
    End Sub

    ''' <summary>
    ''' Keeps the address box in step with the page reached, including redirects.
    ''' </summary>
    Private Sub WebBrowser1_Navigated(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) _
            Handles WebBrowser1.Navigated
        'ページの読み込みを完了したときに実行
        'アドレスを表示する
        txtURL.Text = WebBrowser1.Url.ToString()
    End Sub

    Private Sub btn移動_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn移動.Click
        Try
            ' Empty text is ignored, and other text goes to Navigate unchanged, so a malformed
            ' address raises an exception that is shown in full.
            If txtURL.Text = "" Then

            Else
                'URLに移動する
                WebBrowser1.Navigate(txtURL.Text)
            End If
        Catch ex As Exception
            'エラーが発生した時実行
            MsgBox("表示されたURLに移動できません" + vbCrLf + ex.ToString)
        End Try
    End Sub

    Private Sub frmWebAccess_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Disposing here means a closed instance cannot be shown again; a new one must be created.
        Me.Dispose()
    End Sub

End Class
