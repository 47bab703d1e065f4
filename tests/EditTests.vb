''' <summary>
''' Drives the editor's edit operations through its menu labels, context-menu items and line
''' routines on a fresh main window from Window.Open, then checks the text, selection, clipboard and
''' fields that result. The label pages decide what a click does: on the root page Label2 opens the
''' edit page, whose labels act as undo, cut, copy, paste and select all, and that page's Label6
''' opens the line page. Line deletion works through keys sent to the active window, so those tests
''' call Window.Focus before it and Window.Pump after it. Tests that open a tweet window close it
''' before they end.
''' </summary>
Public Class EditTests
    <Fact>
    Public Sub CopyPasteCutUndoAndSelectAllFromTheEditPage()
        Dim main = Window.Open()
        main.RichTextBox1.Text = "abc-def"
        ' Label2 opens the edit page, where Label7 is すべて選択, so all seven characters end up
        ' selected.
        Window.Click(main.Label2)
        Window.Click(main.Label7)
        Assert.Equal(7, main.RichTextBox1.SelectionLength)
        ' The first three characters are made red before Label3 (コピー) copies them, so the paste
        ' check below can see whether that colour is carried over.
        main.RichTextBox1.Select(0, 3)
        main.RichTextBox1.SelectionColor = Color.Red
        Window.Click(main.Label3)
        ' The caret at 7 is the end of "abc-def", so Label4 (貼り付け) appends "abc", and index 8 is
        ' the pasted "b".
        main.RichTextBox1.Select(7, 0)
        Window.Click(main.Label4)
        ' Pasted text arrives in black whatever it was copied as.
        Assert.StartsWith("abc-defabc", main.RichTextBox1.Text)
        Assert.Equal(Color.Black.ToArgb(), FileTests.ColorAt(main, 8))
        ' On the edit page Label2 is 切り取り, so "abc-" is removed and becomes the clipboard text.
        main.RichTextBox1.Select(0, 4)
        Window.Click(main.Label2)
        Assert.StartsWith("defabc", main.RichTextBox1.Text)
        Assert.Equal("abc-", Clipboard.GetText())
        ' Mono's undo brings the cut text back but for its last character.
        Window.Click(main.Label1)
        Assert.StartsWith("abc", main.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub ContextMenuItemsRunTheirHandlers()
        Dim main = Window.Open()
        ' Position 5 is inside "two" because the break sits at 3, so 行選択 selects the second line
        ' without its break and コピー copies exactly "two".
        main.RichTextBox1.Text = "one" & vbLf & "two"
        main.RichTextBox1.Select(5, 0)
        Window.Click(main.行選択SToolStripMenuItem)
        Window.Click(main.コピーToolStripMenuItem)
        Assert.Equal("two", Clipboard.GetText())
        ' The tweet item stores the encoded selection in TweetValue and opens a tweet window;
        ' "two" needs no encoding.
        Window.Click(main.Twitterで選択範囲をつぶやくToolStripMenuItem)
        Assert.Equal("two", main.TweetValue)
        ' After すべて選択 the selection starts at 0, so the paste replaces the whole text with "two".
        Window.Click(main.すべて選択ToolStripMenuItem)
        Assert.Equal(0, main.RichTextBox1.SelectionStart)
        Window.Click(main.貼り付けToolStripMenuItem)
        Assert.StartsWith("two", main.RichTextBox1.Text)
        main.RichTextBox1.SelectAll()
        ' Cutting everything empties the text, and undo must then bring back at least "tw".
        Window.Click(main.切り取りToolStripMenuItem)
        Assert.Equal("", main.RichTextBox1.Text)
        Window.Click(main.元に戻すUToolStripMenuItem)
        Assert.StartsWith("tw", main.RichTextBox1.Text)
        ' 行削除 acts through keys sent to the active window, so the editor needs the focus now and a
        ' pump afterwards, and the check only requires that the text changed.
        Window.Focus(main)
        main.RichTextBox1.Select(1, 0)
        Window.Click(main.行削除DToolStripMenuItem)
        Window.Pump()
        Assert.False(main.RichTextBox1.Text.StartsWith("tw"))
        ' Closes every tweet window opened above, so none is left for the next test.
        Application.OpenForms.OfType(Of TouchingEditor.Tweet)().ToList().ForEach(Sub(tweet) tweet.Close())
    End Sub

    <Fact>
    Public Sub SelectDuplicateAndDeleteTheCaretsLine()
        Dim main = Window.Open()
        main.RichTextBox1.Text = "one" & vbLf & "two" & vbLf & "three"
        ' Label2 and then Label6 reach the line page, whose Label1, Label2 and Label3 select,
        ' duplicate and delete the caret's line.
        Window.Click(main.Label2)
        Window.Click(main.Label6)
        ' Breaks sit at 3 and 7, so 5 is inside "two".
        main.RichTextBox1.Select(5, 0)
        Window.Click(main.Label1)
        Assert.Equal("two", main.RichTextBox1.SelectedText)
        main.RichTextBox1.Select(5, 0)
        Window.Click(main.Label2)
        ' The copy of the line goes in after it with its own break, and the line-number box grows
        ' to four entries, each right-aligned in five characters.
        Assert.Equal("one" & vbLf & "two" & vbLf & "two" & vbLf & "three", main.RichTextBox1.Text)
        Assert.Equal("    1" & vbLf & "    2" & vbLf & "    3" & vbLf & "    4", main.RichTextBox2.Text)
        Window.Focus(main)
        main.RichTextBox1.Select(5, 0)
        Window.Click(main.Label3)
        Window.Pump()
        ' One "two" is gone but its break stays, which leaves a blank second line.
        Assert.Equal("one" & vbLf & vbLf & "two" & vbLf & "three", main.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub LineOperationsAtTheVeryStart()
        Dim main = Window.Open()
        main.RichTextBox1.Text = "one" & vbLf & "two"
        main.RichTextBox1.Select(0, 0)
        main.SelectRow()
        ' With the caret at 0 no line is selected, and the selection stays empty instead of
        ' failing.
        Assert.Equal(0, main.RichTextBox1.SelectionLength)
        ' On the first line after the start, the line runs from the text's start to its break.
        main.RichTextBox1.Select(2, 0)
        main.SelectRow()
        Assert.Equal("one", main.RichTextBox1.SelectedText)
        ' Duplicating there does nothing, and the editor is back in front of its snapshot.
        main.RichTextBox1.Select(0, 0)
        main.Copyrow()
        Assert.Equal("one" & vbLf & "two", main.RichTextBox1.Text)
        ' Child index 0 is the front of the z-order.
        Assert.Equal(0, main.Controls.GetChildIndex(main.RichTextBox1))
        ' Deleting there deletes the first line, whatever line an earlier operation found.
        main.RichTextBox1.Select(5, 0)
        ' This selects the second line first, so the check below shows that the caret at 0 decides
        ' which line is deleted.
        main.SelectRow()
        Window.Focus(main)
        main.RichTextBox1.Select(0, 0)
        main.deleterow()
        Window.Pump()
        ' The break after "one" stays, as with Label3 in the previous test.
        Assert.Equal(vbLf & "two", main.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub FullScreenOnAndOff()
        Dim main = Window.Open()
        ' On the root page Label6 switches between borderless full screen, labelled 通常表示, and a
        ' sizable window, labelled 全画面 over 表示.
        Window.Click(main.Label6)
        Assert.Equal(FormBorderStyle.None, main.FormBorderStyle)
        Assert.Equal("通常表示", main.Label6.Text)
        ' The label keeps its text across menu pages.
        Window.Click(main.Label1)
        Window.Click(main.Label5)
        Assert.Equal("通常表示", main.Label6.Text)
        Window.Click(main.Label6)
        Assert.Equal(FormBorderStyle.Sizable, main.FormBorderStyle)
        Assert.Equal("全画面" & vbNewLine & "表示", main.Label6.Text)
        ' A third click goes back to full screen, so the toggle works more than once.
        Window.Click(main.Label6)
        Assert.Equal(FormBorderStyle.None, main.FormBorderStyle)
    End Sub

    <Fact>
    Public Sub LineNumbersFollowTheText()
        Dim main = Window.Open()
        main.RichTextBox1.Text = String.Join(vbLf, Enumerable.Repeat("x", 10))
        Assert.Equal(10, main.RichTextBox2.Lines.Length)
        Assert.Equal("   10", main.RichTextBox2.Lines(9))
        ' Empty text still shows the number of one line.
        main.RichTextBox1.Text = ""
        Assert.Equal("    1", main.RichTextBox2.Text)
    End Sub

    <Fact>
    Public Sub CalculationReplacesAndInserts()
        Dim main = Window.Open()
        ' Full-width digits and operators, including ×, are accepted, and 12+3×2 gives 18, so the
        ' multiplication is done before the addition.
        main.RichTextBox1.Text = "１２＋３×２"
        main.RichTextBox1.SelectAll()
        Window.Click(main.計算結果と置き換えToolStripMenuItem)
        Assert.Equal("18", main.RichTextBox1.Text)
        main.RichTextBox1.Text = "7/2"
        main.RichTextBox1.SelectAll()
        ' 計算結果を入力 keeps the expression and appends "=" and the result.
        Window.Click(main.計算結果を入力ToolStripMenuItem)
        ' The result is rounded to an Integer, halves to even.
        Assert.Equal("7/2=4", main.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub CaseAndWidthConversionOfTheSelection()
        Dim main = Window.Open()
        main.RichTextBox1.Text = "xAbCx"
        ' Only the three selected characters change, the x on each side stays as it is, and the
        ' selection still covers the same three characters afterwards.
        main.RichTextBox1.Select(1, 3)
        Window.Click(main.小文字に変換ToolStripMenuItem)
        Assert.Equal("xabcx", main.RichTextBox1.Text)
        Window.Click(main.大文字に変換ToolStripMenuItem)
        Assert.Equal("xABCx", main.RichTextBox1.Text)
        Assert.Equal("ABC", main.RichTextBox1.SelectedText)
        Window.Click(main.全角に変換ToolStripMenuItem)
        Assert.Equal("xＡＢＣx", main.RichTextBox1.Text)
        Window.Click(main.半角に変換ToolStripMenuItem)
        Assert.Equal("xABCx", main.RichTextBox1.Text)
        ' The VB literal is the three characters \, " and '; converting them to full width gives
        ' ￥, U+201D and ’.
        main.RichTextBox1.Text = "\""'"
        main.RichTextBox1.SelectAll()
        Window.Click(main.全角に変換ToolStripMenuItem)
        Assert.Equal("￥" & ChrW(&H201D) & "’", main.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub TweetEncodesTheSelectionAndOpensTheTweetWindow()
        Dim main = Window.Open()
        ' The space becomes + and & becomes %26, the form-style encoding a query string needs.
        main.RichTextBox1.Text = "a b&c"
        main.RichTextBox1.SelectAll()
        Window.Click(main.選択範囲をつぶやくToolStripMenuItem)
        Assert.Equal("a+b%26c", main.TweetValue)
        Dim tweets = Application.OpenForms.OfType(Of TouchingEditor.Tweet)().ToList()
        Assert.NotEmpty(tweets)
        tweets.ForEach(Sub(tweet) tweet.Close())
    End Sub
End Class
