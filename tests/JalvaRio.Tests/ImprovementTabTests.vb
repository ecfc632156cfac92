''' <summary>
''' Checks search and replace over the translation grid: Filled loads three rows into a new window
''' with message boxes turned on, and each test drives the buttons, then reads the selection or the
''' grid.
''' </summary>
Public Class ImprovementTabTests
    Private Function Filled() As JalvaRio.InitForm
        Dim main = Started()
        main.GInteractiveMode = True
        main.DataGridView1.Rows.Add("a red cat", "un rouge chat")
        main.DataGridView1.Rows.Add("a blue dog", "un bleu chien")
        main.DataGridView1.Rows.Add("a red dog", "un rouge chien")
        Return main
    End Function

    Private Function Selected(ByVal main As JalvaRio.InitForm) As Integer()
        ' Flattens each selected cell into its row then column index, so a single selected cell at
        ' row 1, column 1 reads {1, 1}.
        Return main.DataGridView1.SelectedCells.Cast(Of DataGridViewCell)().SelectMany(Function(c) {c.RowIndex, c.ColumnIndex}).ToArray()
    End Function

    <Fact>
    Public Sub SearchAndNextGoFromMatchToMatchAndWrap()
        Dim main = Filled()
        main.TextBoxFrom.Text = "chien"
        ' "chien" sits in the translation column of rows 1 and 2, so Search lands on row 1, Next
        ' moves to row 2, and the second Next wraps back to row 1.
        Assert.Empty(MessagesOf(Sub() ClickOn(main.ButtonSearch)))
        Assert.Equal({1, 1}, Selected(main))
        Assert.Empty(MessagesOf(Sub() ClickOn(main.ButtonNext)))
        Assert.Equal({2, 1}, Selected(main))
        Assert.Empty(MessagesOf(Sub() ClickOn(main.ButtonNext)))
        Assert.Equal({1, 1}, Selected(main))
        main.TextBoxFrom.Text = "dog"
        ' "dog" occurs only in the source column, and both Search and Next are still expected to
        ' report Not Found.
        Assert.Equal({"Not Found"}, MessagesOf(Sub() ClickOn(main.ButtonSearch)))
        Assert.Equal({"Not Found"}, MessagesOf(Sub() ClickOn(main.ButtonNext)))
    End Sub

    <Fact>
    Public Sub ReplaceAllChangesEveryTranslationThatHoldsTheText()
        Dim main = Filled()
        main.TextBoxFrom.Text = "rouge"
        main.TextBoxTo.Text = "vert"
        ClickOn(main.ButtonReplace)
        ' "rouge" is in rows 0 and 2, so both change while row 1 keeps "bleu".
        Assert.Equal({({"a red cat", "un vert chat"}), ({"a blue dog", "un bleu chien"}), ({"a red dog", "un vert chien"})}, Grid())
    End Sub

    <Fact>
    Public Sub ReplaceChangesOnlyTheSelectedCell()
        Dim main = Filled()
        main.DataGridView1.ClearSelection()
        ' Only row 2's translation cell is selected, so row 0 must keep "rouge".
        main.DataGridView1.Rows(2).Cells(1).Selected = True
        main.TextBoxFrom.Text = "rouge"
        main.TextBoxTo.Text = "vert"
        ClickOn(main.ButtonReplaceSingle)
        Assert.Equal({({"a red cat", "un rouge chat"}), ({"a blue dog", "un bleu chien"}), ({"a red dog", "un vert chien"})}, Grid())
    End Sub
End Class
