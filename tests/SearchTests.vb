''' <summary>
''' Drives the Search dialog against the main window's editor: OpenSearch puts text in the editor,
''' opens the dialog from the root page's Label3, and fills in the find and replace boxes and the
''' regex check box. In the dialog Label3 finds, Label6 replaces one match and Label4 replaces all,
''' while RadioButton1 and RadioButton2 choose searching from the top or from the caret. Lines
''' flattens the editor text for comparison, and the last test drives the mode dialog the same way.
''' </summary>
Public Class SearchTests
    Private Shared Function OpenSearch(main As TouchingEditor.Form1, text As String, find As String, replace As String, Optional regex As Boolean = False) As TouchingEditor.Search
        main.RichTextBox1.Text = text
        Window.Click(main.Label3)
        ' The default instance is used, and Window.Open disposes it between tests.
        Dim search = TouchingEditor.My.MyProject.Forms.Search
        search.TextBox1.Text = find
        search.TextBox2.Text = replace
        search.CheckBox1.Checked = regex
        Return search
    End Function

    ' Replaces colour the text through an RTF round trip, which under Mono ends it with blank
    ' lines: the replace tests compare the text without them.
    <Fact>
    Public Sub FindFromTheTopThenFromTheCaret()
        Dim main = Window.Open()
        Dim search = OpenSearch(main, "ab Ab ab", "ab", "")
        ' The first find starts at the top and then switches the dialog to searching from the
        ' caret, so the next click continues after the match.
        Window.Click(search.Label3)
        Assert.Equal(0, main.RichTextBox1.SelectionStart)
        Assert.True(search.RadioButton2.Checked)
        ' Plain search is case-sensitive, so "Ab" is passed over.
        Window.Click(search.Label3)
        Assert.Equal(6, main.RichTextBox1.SelectionStart)
        Assert.Equal(2, main.RichTextBox1.SelectionLength)
    End Sub

    <Fact>
    Public Sub RegexFindIgnoresCase()
        Dim main = Window.Open()
        Dim search = OpenSearch(main, "xx AB1 ab22", "ab\d+", "", regex:=True)
        main.RichTextBox1.Select(0, 0)
        ' The search ignores case, so "AB1" is found before "ab22".
        Window.Click(search.Label3)
        Assert.Equal("AB1", main.RichTextBox1.SelectedText)
        Window.Click(search.Label3)
        Assert.Equal("ab22", main.RichTextBox1.SelectedText)
    End Sub

    <Fact>
    Public Sub ReplaceFirstAndReplaceAll()
        Dim main = Window.Open()
        Dim search = OpenSearch(main, "a.a.A", "a", "b")
        ' Plain replacing keeps case, so "A" is never replaced.
        Window.Click(search.Label6)
        Assert.Equal("b.a.A", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        Window.Click(search.Label4)
        Assert.Equal("b.b.A", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        search.CheckBox1.Checked = True
        search.TextBox1.Text = "(\w)\.(\w)"
        search.TextBox2.Text = "$2$1"
        ' In "b.b.A" the first match is "b.b", and $2$1 turns it into "bb".
        Window.Click(search.Label6)
        Assert.Equal("bb.A", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        search.TextBox1.Text = "[ab]"
        search.TextBox2.Text = "c"
        Window.Click(search.Label4)
        Assert.Equal("cc.A", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
    End Sub

    <Fact>
    Public Sub ReplaceFromTheCaretStopsWhenNothingIsLeft()
        Dim main = Window.Open()
        Dim search = OpenSearch(main, "xa xa xa", "xa", "y")
        search.RadioButton2.Checked = True
        ' From the caret at 1 the first "xa" is passed over, and the third click finds nothing
        ' left and changes nothing.
        main.RichTextBox1.Select(1, 0)
        Window.Click(search.Label6)
        Assert.Equal("xa y xa", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        Window.Click(search.Label6)
        Assert.Equal("xa y y", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        Window.Click(search.Label6)
        Assert.Equal("xa y y", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
    End Sub

    <Fact>
    Public Sub RegexReplaceFromTheCaretKeepsTheTextBefore()
        Dim main = Window.Open()
        Dim search = OpenSearch(main, "1 2 3", "\d", "#", regex:=True)
        search.RadioButton2.Checked = True
        main.RichTextBox1.Select(1, 0)
        Window.Click(search.Label6)
        Assert.Equal("1 # 3", main.RichTextBox1.Text.TrimEnd(ChrW(10)))
        ' The "1" before the caret keeps its place, and the caret returns to 1 after the replace.
        Assert.Equal(1, main.RichTextBox1.SelectionStart)
    End Sub

    <Fact>
    Public Sub RegexReplacementsTurnBackslashNIntoALineBreak()
        Dim main = Window.Open()
        For Each fromTheTop In {True, False}
            ' OpenSearch resets the text on each pass, while the dialog keeps its settings.
            Dim search = OpenSearch(main, "a-b-c", "-", "X\nY", regex:=True)
            Window.Click(search.Label4)
            Assert.Equal("aX|YbX|Yc", Lines(main))
            main.RichTextBox1.Text = "a-b-c"
            search.RadioButton1.Checked = fromTheTop
            search.RadioButton2.Checked = Not fromTheTop
            ' With the caret at 2, replacing from the top takes the first "-" and replacing from
            ' the caret takes the second.
            main.RichTextBox1.Select(2, 0)
            Window.Click(search.Label6)
            Assert.Equal(If(fromTheTop, "aX|Yb-c", "a-bX|Yc"), Lines(main))
        Next
    End Sub

    <Fact>
    Public Sub RegexSearchSelectsTheMatchItselfAndAnInvalidPatternDoesNothing()
        Dim main = Window.Open()
        Dim search = OpenSearch(main, "ab abc ab abc", "ab(?=c)", "", regex:=True)
        Window.Click(search.Label3)
        Assert.Equal(3, main.RichTextBox1.SelectionStart)
        Window.Click(search.Label3)
        Assert.Equal(10, main.RichTextBox1.SelectionStart)
        ' "(" is not a valid pattern, so with regex on no button changes the text, whether
        ' searching from the top or from the caret.
        search.TextBox1.Text = "("
        For Each fromTheTop In {True, False}
            search.RadioButton1.Checked = fromTheTop
            search.RadioButton2.Checked = Not fromTheTop
            For Each label In {search.Label6, search.Label4, search.Label3}
                Window.Click(label)
                Assert.Equal("ab abc ab abc", main.RichTextBox1.Text)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The editor's lines joined by "|", without the blank lines the RTF round trip leaves at the end.
    ''' </summary>
    Friend Shared Function Lines(main As TouchingEditor.Form1) As String
        ' Carriage returns are removed first, so CRLF and LF breaks split the same way.
        Return String.Join("|", main.RichTextBox1.Text.Replace(vbCr, "").TrimEnd(ChrW(10)).Split(ChrW(10)))
    End Function

    <Fact>
    Public Sub ModeConfigSetsTheModeAndColoursTheText()
        Dim main = Window.Open()
        main.RichTextBox1.Text = "<b>x</b> p { color: red; }"
        ' Each pair gives a mode and a flag for each of the ten sampled positions, where 1 means
        ' blue.
        For Each pair In {({"html", "1100000000"}), ({"css", "1111111000"}), ({"text", "0000000000"})}
            Window.Click(main.Label4)
            Dim dialog = TouchingEditor.My.MyProject.Forms.ModeConfig
            dialog.RadioButton1.Checked = pair(0) = "html"
            dialog.RadioButton2.Checked = pair(0) = "css"
            dialog.RadioButton3.Checked = pair(0) = "text"
            ' Label11 applies the chosen radio button, and Label12 cancels.
            Window.Click(dialog.Label11)
            Assert.Equal(pair(0), main.Mode)
            Dim blue = String.Concat({0, 1, 8, 9, 10, 13, 15, 19, 21, 25}.Select(Function(i) If(FileTests.ColorAt(main, i) = Color.Blue.ToArgb(), "1", "0")))
            Assert.Equal(pair(1), blue)
        Next
        ' Cancel leaves the mode as it is.
        Window.Click(main.Label4)
        TouchingEditor.My.MyProject.Forms.ModeConfig.RadioButton1.Checked = True
        Window.Click(TouchingEditor.My.MyProject.Forms.ModeConfig.Label12)
        Assert.Equal("text", main.Mode)
        ' Typed text is coloured as it is typed.
        main.Mode = "html"
        main.RichTextBox1.Text = "<i>"
        Window.Focus(main)
        main.RichTextBox1.Select(3, 0)
        SendKeys.SendWait("y")
        ' Typing after "<i>" recolours the tag as the key arrives, so the "i" at 1 turns blue.
        Assert.Equal(Color.Blue.ToArgb(), FileTests.ColorAt(main, 1))
    End Sub
End Class
