''' <summary>
''' Checks the file side of the editor: the label pages, the encoding cycle and its registry copy,
''' opening, saving, printing, new files, drag and drop, the mode taken from extensions, and the
''' unsaved-changes mark. Tests reach the form through Window: Click for labels, Raise for protected
''' event methods such as OnPrintPage and OnDragDrop, and Run for macro strings. In those strings
''' ",0120" followed by a path opens that file and ",0140" followed by a path saves to it, as the
''' checks after them show. ColorAt, which the other test classes share, selects one character and
''' reads its colour.
''' </summary>
Public Class FileTests
    <Fact>
    Public Sub MenuPagesAndBack()
        Dim main = Window.Open()
        ' Label1 opens the file page and sets menu1 to its name, and Label5 (戻る) clears menu1
        ' again.
        Window.Click(main.Label1)
        Assert.Equal("ファイル", main.menu1)
        Assert.Equal({"新規", "開く", "保存", "文字コード" & vbNewLine & "Shift-JIS", "戻る", "終了"}, {main.Label1.Text, main.Label2.Text, main.Label3.Text, main.Label4.Text, main.Label5.Text, main.Label7.Text})
        Window.Click(main.Label5)
        Assert.Equal("", main.menu1)
        Assert.Equal("ファイル", main.Label1.Text)
        Window.Click(main.Label2)
        Assert.Equal({"元に戻す", "切り取り", "コピー", "貼り付け", "戻る", "行の編集", "すべて選択"}, {main.Label1.Text, main.Label2.Text, main.Label3.Text, main.Label4.Text, main.Label5.Text, main.Label6.Text, main.Label7.Text})
        ' Label6 on the edit page opens the nested line page, whose Label4 is blank.
        Window.Click(main.Label6)
        Assert.Equal("編集（行の編集）", main.menu1)
        Assert.Equal({"行の選択", "行の複製", "行の削除", "", "戻る"}, {main.Label1.Text, main.Label2.Text, main.Label3.Text, main.Label4.Text, main.Label5.Text})
        ' One 戻る from the line page goes straight to the root page, not back to the edit page.
        Window.Click(main.Label5)
        Assert.Equal({"", "編集", "マクロ記録"}, {main.menu1, main.Label2.Text, main.Label5.Text})
        ' Root page: 検索・置換 and モード open their dialogs; the blank Label7 does nothing.
        Window.Click(main.Label3)
        Assert.True(TouchingEditor.My.MyProject.Forms.Search.Visible)
        Window.Click(main.Label4)
        Assert.True(TouchingEditor.My.MyProject.Forms.ModeConfig.Visible)
        Window.Click(main.Label7)
        Assert.True(main.Visible)
    End Sub

    <Fact>
    Public Sub EncodingLabelCyclesAndOpenReadsEachEncoding()
        Dim main = Window.Open()
        Window.Click(main.Label1)
        ' Each Label4 click moves to the next name in this order and wraps from utf8 back to
        ' Shift-JIS, the starting value, and every choice is also written to the registry.
        For Each expected In {"jis", "euc", "unicode", "utf8", "Shift-JIS"}
            Window.Click(main.Label4)
            Assert.Equal(expected, main.Encode)
            Assert.Equal("文字コード" & vbNewLine & expected, main.Label4.Text)
            Assert.Equal(expected, Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TouchingEditor\Encode").GetValue("Encode"))
            Dim path = Window.TempFile(".txt")
            ' These are Windows code pages: 50220 ISO-2022-JP, 51932 EUC-JP, 1200 UTF-16LE, 65001
            ' UTF-8, 932 Shift-JIS.
            Dim codePage = New Dictionary(Of String, Integer) From {{"jis", 50220}, {"euc", 51932}, {"unicode", 1200}, {"utf8", 65001}, {"Shift-JIS", 932}}(expected)
            IO.File.WriteAllText(path, "日本語テキスト" & vbLf & "2行目", Text.Encoding.GetEncoding(codePage))
            ' The file is written in the encoding just chosen, so an exact read-back shows that
            ' opening decodes with the current Encode; the title then shows the path, and the line
            ' numbers match the two lines.
            Window.Run(main, ",0120" & path)
            Assert.Equal("日本語テキスト" & vbLf & "2行目", main.RichTextBox1.Text)
            Assert.Equal(path & " - TouchingEditor", main.Text)
            Assert.Equal("    1" & vbLf & "    2", main.RichTextBox2.Text)
        Next
    End Sub

    <Fact>
    Public Sub SaveWritesInTheChosenEncodingAndClearsTheMark()
        Dim main = Window.Open()
        Dim path = Window.TempFile(".txt")
        main.Filename = path
        main.RichTextBox1.Text = "保存する"
        ' Any edit puts "*" in front of the title.
        Assert.StartsWith("*", main.Text)
        Window.Click(main.Label1)
        ' Starting from Shift-JIS, four clicks pass through jis, euc and unicode and reach utf8.
        Window.Click(main.Label4)
        Window.Click(main.Label4)
        Window.Click(main.Label4)
        Window.Click(main.Label4)
        Window.Click(main.Label3)
        ' Skip(3) passes over the three bytes in front of the text, which is the size of the UTF-8
        ' byte order mark.
        Assert.Equal(Text.Encoding.UTF8.GetBytes("保存する"), IO.File.ReadAllBytes(path).Skip(3).ToArray())
        Assert.Equal(path & " - TouchingEditor", main.Text)
        ' WriteBefore takes the saved text; Window.Open sets it the same way before it replaces a
        ' window, so that closing the old one raises no question.
        Assert.Equal("保存する", main.WriteBefore)
    End Sub

    <Fact>
    Public Sub SaveUsesTheEncodingInForceWhenTheMacroStarted()
        Dim main = Window.Open()
        Dim path = Window.TempFile(".txt")
        main.RichTextBox1.Text = "あ"
        ' The macro switches to utf8 and then saves, yet the file holds Shift-JIS bytes, while
        ' Encode still ends up as utf8.
        Window.Run(main, ",0130utf8,0140" & path)
        Assert.Equal(Text.Encoding.GetEncoding(932).GetBytes("あ"), IO.File.ReadAllBytes(path))
        Assert.Equal("utf8", main.Encode)
    End Sub

    <Fact>
    Public Sub FileOpenedInEucSavesItsNewText()
        Dim main = Window.Open()
        Dim euc = Text.Encoding.GetEncoding(51932)
        Dim path = Window.TempFile(".txt")
        IO.File.WriteAllText(path, "古い", euc)
        Window.Click(main.Label1)
        ' Two clicks select euc before the open, so the file is read as EUC-JP and saved the same
        ' way.
        Window.Click(main.Label4)
        Window.Click(main.Label4)
        Window.Run(main, ",0120" & path)
        main.RichTextBox1.Text = "新しい"
        Window.Run(main, ",0140" & path)
        Assert.Equal("新しい", IO.File.ReadAllText(path, euc))
    End Sub

    <Fact>
    Public Sub PrintingPagesALongTextAndStartsOverForTheNextJob()
        Dim main = Window.Open()
        ' 120 lines do not fit on one page with a 900-pixel-high margin area, so printing has to
        ' go over more than one page.
        main.RichTextBox1.Text = String.Join(vbLf, Enumerable.Range(1, 120).Select(Function(n) "行" & n))
        Dim counts As New List(Of Integer)
        For job = 1 To 3
            ' The last job has every other line blank: blank lines take their room too.
            If job = 3 Then main.RichTextBox1.Text = String.Join(vbLf, Enumerable.Range(1, 120).Select(Function(n) If(n Mod 2 = 0, "", "行" & n)))
            Dim pages = 0
            Dim page As Printing.PrintPageEventArgs
            Do
                ' Every page gets new event args and a new bitmap graphics, with the margin bounds
                ' before the page bounds.
                page = New Printing.PrintPageEventArgs(Graphics.FromImage(New Bitmap(850, 1100)), New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
                Window.Raise(main.PrintDocument1, "OnPrintPage", page)
                pages += 1
            Loop While page.HasMorePages AndAlso pages < 20
            counts.Add(pages)
        Next
        Assert.InRange(counts(0), 2, 19)
        ' Equal counts show that each job starts again from the first line instead of continuing
        ' where the previous job stopped.
        Assert.Equal(counts(0), counts(1))
        Assert.Equal(counts(0), counts(2))
    End Sub

    <Fact>
    Public Sub NewFileClearsTextAndIsRecorded()
        Dim main = Window.Open()
        main.RichTextBox1.Text = "a" & vbLf & "b"
        main.Filename = "x.txt"
        ' Label5 starts macro recording, then Label1 opens the file page and its Label1 (新規)
        ' clears the document, which is recorded as ",0110".
        Window.Click(main.Label5)
        Window.Click(main.Label1)
        Window.Click(main.Label1)
        Assert.Equal("", main.RichTextBox1.Text)
        Assert.Equal("    1", main.RichTextBox2.Text)
        ' 無題 is the untitled name and is used for both the title and Filename.
        Assert.Equal("無題 - TouchingEditor", main.Text)
        Assert.Equal("無題", main.Filename)
        Assert.EndsWith(",0110", main.MacroText)
    End Sub

    <Fact>
    Public Sub DroppedFileOpensWithModeFromItsExtension()
        Dim main = Window.Open()
        ' The upper-case ".HTML" still selects html mode.
        Dim path = Window.TempFile(".HTML")
        IO.File.WriteAllText(path, "<p>x</p>", Text.Encoding.GetEncoding(932))
        Dim data As New DataObject(DataFormats.FileDrop, New String() {path})
        Dim enter As New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        ' Entering RichTextBox1 brings RichTextBox3 to the front, and the enter and the drop are
        ' then raised on RichTextBox3.
        Assert.True(main.RichTextBox1.AllowDrop And main.RichTextBox3.AllowDrop)
        Window.Raise(main.RichTextBox1, "OnDragEnter", enter)
        Assert.Equal(0, main.Controls.GetChildIndex(main.RichTextBox3))
        Window.Raise(main.RichTextBox3, "OnDragEnter", enter)
        Assert.Equal(DragDropEffects.Copy, enter.Effect)
        Window.Raise(main.RichTextBox3, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Assert.Equal("<p>x</p>", main.RichTextBox1.Text)
        Assert.Equal("html", main.Mode)
        Assert.Equal(path & " - TouchingEditor", main.Text)
        ' html mode colours the tag, so "<" at 0 is blue and the "x" at 3 stays black.
        Assert.Equal(Color.Blue.ToArgb(), ColorAt(main, 0))
        Assert.Equal(Color.Black.ToArgb(), ColorAt(main, 3))
    End Sub

    <Fact>
    Public Sub ModeFollowsTheExtensionAndKeepsItOtherwise()
        Dim main = Window.Open()
        ' Known extensions set the mode; "noextension" and ".vb" leave it at the html taken from
        ' "c.htm".
        For Each pair In {({"a.css", "css"}), ({"b.txt", "text"}), ({"c.htm", "html"}), ({"noextension", "html"}), ({"d.vb", "html"})}
            main.Filename = pair(0)
            main.modechange()
            Assert.Equal(pair(1), main.Mode)
        Next
    End Sub

    <Fact>
    Public Sub UnsavedMarkDecidesWhetherClosingAsks()
        Dim main = Window.Open()
        Assert.DoesNotContain("*", main.Text)
        ' Without the mark SaveCheck returns at once, with no question.
        main.SaveCheck()
        main.RichTextBox1.Text = "typed"
        Assert.Equal("*無題 - TouchingEditor", main.Text)
        ' A change of case alone is a change too: 終了 asks, and Yes saves in the file's encoding.
        Dim path = Window.TempFile(".txt")
        main.RichTextBox1.Text = "かなabc"
        ' Saving through the macro clears the mark and writes Shift-JIS, the default encoding.
        Window.Run(main, ",0140" & path)
        main.RichTextBox1.SelectAll()
        Window.Click(main.大文字に変換ToolStripMenuItem)
        Window.Click(main.Label1)
        ' Window.Answer replies Yes to every message box shown while 終了 (Label7 on the file page)
        ' runs, and exactly one is expected.
        Assert.Equal(1, Window.Answer(DialogResult.Yes, Sub() Window.Click(main.Label7)))
        Assert.True(main.IsDisposed)
        Assert.Equal(Text.Encoding.GetEncoding(932).GetBytes("かなABC"), IO.File.ReadAllBytes(path))
    End Sub

    ''' <summary>
    ''' Selects one character at index and returns its colour as ARGB, and that one-character
    ''' selection stays in place afterwards.
    ''' </summary>
    Friend Shared Function ColorAt(main As TouchingEditor.Form1, index As Integer) As Integer
        main.RichTextBox1.Select(index, 1)
        Return main.RichTextBox1.SelectionColor.ToArgb()
    End Function
End Class
