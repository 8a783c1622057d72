' 設定 > コメント編集 (frmコメント編集): the comment master, added, edited, coloured, deleted and restored.
<Collection("db")>
Public Class CommentMasterTests

    ' Opens the form from the menu, runs a step on it and closes it; the further answers go to the
    ' modal forms the step opens. Returns what was seen.
    Private Shared Function WithForm(work As Action(Of seltetra.frmコメント編集), ParamArray answers() As Action(Of Form)) As List(Of String)
        Return Ui.WithDialog(Sub() Ui.Forms.frmMenu.コメント編集cToolStripMenuItem.PerformClick(), work, answers)
    End Function

    ' Types a value into a cell and leaves it, as the user does.
    Private Shared Sub Edit(grid As DataGridView, column As String, row As Integer, value As String)
        grid.CurrentCell = grid(column, row)
        grid.BeginEdit(True)
        grid.EditingControl.Text = value
        grid.EndEdit()
    End Sub

    Private Shared Function Column(grid As DataGridView, name As String) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToList()
    End Function

    ' Picks a colour in the colour dialog and presses OK.
    Private Shared ReadOnly PickColour As Action(Of Form) =
        Sub(f)
            Dim dialog = DirectCast(f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ColorDialog)
            dialog.Color = Drawing.Color.FromArgb(255, 64, 128, 192)
            f.DialogResult = DialogResult.OK
        End Sub

    <Fact>
    Public Sub ACommentIsAddedEditedColouredDeletedAndRestored()
        Db.Ready()
        ' Numbers with a gap: the new comment takes the one after the highest.
        Db.Execute("INSERT INTO レセコメントマスター (コメント番号, 優先順位, コメント, 削除) VALUES (2, 5, '既存', 0)")
        Dim numbers As New List(Of String), comments As New List(Of String), deleted As New List(Of String), back As Drawing.Color
        Dim seen = WithForm(Sub(f)
                                Dim grid = f.dgvコメント編集
                                f.btn追加.PerformClick()
                                numbers = Column(grid, "コメント番号")
                                Edit(grid, "コメント", 0, "在宅")
                                Edit(grid, "優先順位", 0, "2")
                                f.btn再表示.PerformClick()
                                comments = Column(grid, "コメント")
                                Ui.ClickCell(grid, 7, 0)
                                f.btn再表示.PerformClick()
                                back = grid("カラーコード", 0).Style.BackColor
                                Ui.ClickCell(grid, 0, 0)
                                Ui.ClickCell(grid, 0, 0)
                                f.chk削除表示.Checked = True
                                deleted = Column(grid, "コメント")
                                Ui.ClickCell(grid, 0, 0)
                            End Sub, PickColour, Ui.Cancel, Ui.OK, Ui.OK, Ui.OK)
        Assert.Equal({"3", "2"}, numbers)
        Assert.Equal({"在宅", "既存"}, comments)
        Assert.Equal(Drawing.Color.FromArgb(255, 64, 128, 192).ToArgb(), back.ToArgb())
        Assert.Equal({"在宅"}, deleted)
        ' the colour dialog's form has no name
        Assert.Equal({"frmコメント編集", "", "[在宅]を削除してもよろしいですか?", "キャンセルしました", "[在宅]を削除してもよろしいですか?", "[在宅]を復活します!"}, seen)
        Assert.Equal("ff4080c0", Db.Scalar("SELECT カラーコード FROM レセコメントマスター WHERE コメント番号 = 3"))
        Assert.Equal(2, Db.Scalar("SELECT 優先順位 FROM レセコメントマスター WHERE コメント番号 = 3"))
        Assert.Equal(False, Db.Scalar("SELECT 削除 FROM レセコメントマスター WHERE コメント番号 = 3"))
    End Sub

    <Fact>
    Public Sub APriorityThatIsNotANumberIsNotSaved()
        Db.Ready()
        Db.Execute("INSERT INTO レセコメントマスター (コメント番号, 優先順位, コメント, 削除) VALUES (1, 5, '既存', 0)")
        Dim seen = WithForm(Sub(f) Edit(f.dgvコメント編集, "優先順位", 0, "abc"), Ui.OK, Ui.OK)
        Assert.Equal(5, Db.Scalar("SELECT 優先順位 FROM レセコメントマスター WHERE コメント番号 = 1"))
        Assert.Equal(2, seen.Count)
        Assert.StartsWith("入力中にエラーが発生しました。", seen(1))
    End Sub
End Class
