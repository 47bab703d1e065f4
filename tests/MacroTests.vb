''' <summary>
''' Exercises the macro format: a string of entries, each a comma, a four-character code and its
''' argument, played through Form1.RunMacro by Window.Run or recorded while the macro label is
''' active. Tests check the text and selection each step leaves, that invalid entries are skipped,
''' that an invalid pattern ends playback, and that a recording plays back to the same text.
''' </summary>
Public Class MacroTests
    <Fact>
    Public Sub RecordedMacroPlaysBackToTheSameText()
        Dim main = Window.Open()
        ' Label5 starts recording and shows 記録終了, and a second click stops it.
        Window.Click(main.Label5)
        Assert.Equal("記録終了", main.Label5.Text)
        Window.Focus(main)
        ' Typed keys are recorded too, and they reach the editor only because Focus made the
        ' window active.
        SendKeys.SendWait("one{ENTER}two")
        main.RichTextBox1.Select(4, 3)
        Window.Click(main.Label3)
        Dim search = TouchingEditor.My.MyProject.Forms.Search
        search.TextBox1.Text = "one"
        search.TextBox2.Text = "ONE1"
        Window.Click(search.Label4)
        search.Close()
        main.RichTextBox1.Select(1, 0)
        ' Duplicating the first line of "ONE1\ntwo" gives the text checked below.
        Window.Click(main.行複製CToolStripMenuItem)
        Window.Click(main.Label5)
        Assert.Equal("マクロ記録", main.Label5.Text)
        Dim recorded = main.RichTextBox1.Text
        Assert.Equal("ONE1" & vbLf & "ONE1" & vbLf & "two", recorded)
        Assert.Contains(",0000one", main.MacroText)
        ' The replace-all is stored as ",031a" with the pattern, followed by ",031b" with the
        ' replacement.
        Assert.Contains(",031aone,031bONE1", main.MacroText)
        ' Clearing the document first means the playback has to rebuild the whole text.
        Window.Run(main, ",0110")
        Window.Click(main.マクロの実行ToolStripMenuItem)
        Assert.Equal(recorded, main.RichTextBox1.Text)
    End Sub

    <Fact>
    Public Sub StartingARecordingClearsTheLastMacro()
        Dim main = Window.Open()
        main.MacroText = ",0000old"
        main.RichTextBox1.Text = "ab"
        Window.Click(main.Label5)
        ' Starting a recording empties MacroText, and a caret move is then recorded as ",000a"
        ' with its start and ",000b" with its length.
        Assert.Equal("", main.MacroText)
        main.RichTextBox1.Select(1, 0)
        Assert.Equal(",000a1,000b0", main.MacroText)
    End Sub

    <Fact>
    Public Sub StepsTakeTheirArgumentsAndSkipWhatTheyDoNotKnow()
        Dim main = Window.Open()
        ' Entries shorter than four characters and unknown codes are skipped; codes ignore case.
        Window.Run(main, ",x,9999zzz,0000hello world,000A6,000b5")
        Assert.Equal("hello world", main.RichTextBox1.Text)
        Assert.Equal("world", main.RichTextBox1.SelectedText)
        ' ",032t" searches from the top and ",032k" from the caret: the first finds the l at 2,
        ' and the pair after it ends on the l at 9.
        Window.Run(main, ",032tl")
        Assert.Equal(2, main.RichTextBox1.SelectionStart)
        Window.Run(main, ",032kl,032kL")
        Assert.Equal(9, main.RichTextBox1.SelectionStart)
        ' ",036t" is a regex search from the top, and "[a-z]+d" first matches "world".
        Window.Run(main, ",036t[a-z]+d")
        Assert.Equal("world", main.RichTextBox1.SelectedText)
        main.RichTextBox1.Select(0, 0)
        ' ",036k" searches from the caret and ignores case, so "O\s" matches "o " at 4.
        Window.Run(main, ",036kO\s")
        Assert.Equal("o ", main.RichTextBox1.SelectedText)
    End Sub

    <Fact>
    Public Sub ReplaceStepsOfTheMacro()
        Dim main = Window.Open()
        ' ",033" replaces only the first match and keeps case, while ",031" then replaces every
        ' "ab" and "AB" alike.
        Window.Run(main, ",0000ab ab AB,033aab,033bX")
        Assert.Equal("X ab AB", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        Window.Run(main, ",031aAB,031bY")
        Assert.Equal("X Y Y", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        ' With the caret at 1 the first "cat" is passed over, so each ",034" replaces the next one
        ' after it.
        Window.Run(main, ",0000cat cat cat,000a1,000b0,034acat,034bdog,034acat,034bdog")
        Assert.Equal("cat dog dog", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        ' ",035" replaces every regex match and ",037" only the first, so "a1b22" becomes "a#b22".
        Window.Run(main, ",0000a1b22,035a\d+,035b#,0000a1b22,037a\d,037b#")
        Assert.Equal("a#b22", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        ' ",038" replaces from the caret and allows $1 groups; with the caret at 2 the first "x1"
        ' stays and the caret is not moved.
        Window.Run(main, ",0000x1x1,000a2,000b0,038ax(\d),038by$1")
        Assert.Equal("x1y1", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        Assert.Equal(2, main.RichTextBox1.SelectionStart)
        ' "\n" in a regex replacement is a line break.
        Window.Run(main, ",0000a-b-c,035a-,035bX\nY")
        Assert.Equal("aX|YbX|Yc", SearchTests.Lines(main))
        Window.Run(main, ",0000a-b-c,037a-,037bX\nY,000a3,000b0,038a-,038bX\nY")
        Assert.Equal("aX|YbX|Yc", SearchTests.Lines(main))
        ' An invalid pattern ends the macro.
        For Each code In {"035a", "036t", "036k", "037a", "038a"}
            Window.Run(main, "," & code & "(,0000not run")
            Assert.Equal("aX|YbX|Yc", SearchTests.Lines(main))
        Next
    End Sub

    <Fact>
    Public Sub RegexSearchStepsSelectTheMatchOrReportNotFound()
        Dim main = Window.Open()
        Window.Run(main, ",0000ab abc ab abc,036tab(?=c)")
        Assert.Equal(3, main.RichTextBox1.SelectionStart)
        Window.Run(main, ",036kab(?=c)")
        Assert.Equal(10, main.RichTextBox1.SelectionStart)
        For Each macro In {",036tz", ",036kz"}
            Window.Run(main, ",036tab(?=c)")
            ' When nothing matches, one message box is shown and the selection collapses to length
            ' 0.
            Assert.Equal(1, Window.Answer(DialogResult.OK, Sub() Window.Run(main, macro)))
            Assert.Equal(0, main.RichTextBox1.SelectionLength)
        Next
    End Sub

    <Fact>
    Public Sub EditStepsReplayTheContextMenu()
        Dim main = Window.Open()
        ' The steps after the text replay context-menu actions, and the result is the caret's line
        ' duplicated and then selected.
        Window.Run(main, ",0000x1+2x,000a1,000b3,051c,0000ab" & vbLf & "cd,000a4,000b0,026b,026a")
        Assert.Equal("ab" & vbLf & "cd" & vbLf & "cd", main.RichTextBox1.Text)
        Assert.Equal("cd", main.RichTextBox1.SelectedText)
        ' Only "ab" is upper-cased, and then the whole text is made full width.
        Window.Run(main, ",0000abc,000a0,000b2,053c,0260,053e")
        Assert.Equal("ＡＢｃ", main.RichTextBox1.Text)
    End Sub
End Class
