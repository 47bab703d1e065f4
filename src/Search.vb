''' <summary>
''' A search-and-replace dialog for the text in Form1.RichTextBox1, matching literally or by regular
''' expression (CheckBox1) and starting from the top (RadioButton1) or from the caret
''' (RadioButton2). Labels act as buttons: Label3 finds, Label6 replaces one hit, Label4 replaces
''' all, and Label5 closes the dialog. While Form1.OnMacro is "On", each action appends a tagged
''' entry with the typed search and replacement text to Form1.MacroText. Most replace paths pass the
''' text through RichTextBox3 to blacken it and then call ChangeText; every replace path ends with
''' Form1.LineNumber. The colors come from Form1's menu RGB fields, and NextSearch and LenLong carry
''' state between clicks.
''' </summary>
Public Class Search
    ''' <summary>
    ''' 0 means "start at the caret". Otherwise this holds the 1-based InStr position of the last
    ''' literal hit, which the next caret-mode Label6 click reuses as its split point.
    ''' </summary>
    Public NextSearch As Integer = 0
    ''' <summary>
    ''' Length of the latest successful regex match, used to size the selection because a regex hit
    ''' can differ in length from the pattern text.
    ''' </summary>
    Public LenLong As Integer
#Region "ラベルの色動的変化"
    ''' <summary>
    ''' Each hover pair swaps the menu main and sub colors on enter and puts back on leave the
    ''' colors set in Search_Load.
    ''' </summary>
    Private Sub Label3_MouseEnter(sender As Object, e As EventArgs) Handles Label3.MouseEnter
        Label3.BackColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label3.ForeColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
    End Sub
    Private Sub Label3_MouseLeave(sender As Object, e As EventArgs) Handles Label3.MouseLeave
        Label3.BackColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
        Label3.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
    End Sub
    Private Sub Label4_MouseEnter(sender As Object, e As EventArgs) Handles Label4.MouseEnter
        Label4.BackColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label4.ForeColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
    End Sub
    Private Sub Label4_MouseLeave(sender As Object, e As EventArgs) Handles Label4.MouseLeave
        Label4.BackColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
        Label4.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
    End Sub
    Private Sub Label5_MouseEnter(sender As Object, e As EventArgs) Handles Label5.MouseEnter
        Label5.BackColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label5.ForeColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
    End Sub
    Private Sub Label5_MouseLeave(sender As Object, e As EventArgs) Handles Label5.MouseLeave
        Label5.BackColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
        Label5.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
    End Sub
    Private Sub Label6_MouseEnter(sender As Object, e As EventArgs) Handles Label6.MouseEnter
        Label6.BackColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label6.ForeColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
    End Sub
    Private Sub Label6_MouseLeave(sender As Object, e As EventArgs) Handles Label6.MouseLeave
        Label6.BackColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
        Label6.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
    End Sub
#End Region
    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        'キャンセル
        Me.Close()
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        'すべてを置換
        If CheckBox1.Checked = False Then '普通の置換
            If Form1.OnMacro = "On" Then 'マクロの記録中なら記録する
                Form1.MacroText = Form1.MacroText & ",031a" & TextBox1.Text & ",031b" & TextBox2.Text
            End If

            Form1.RichTextBox1.Text = Replace(Form1.RichTextBox1.Text, TextBox1.Text, TextBox2.Text, 1, -1, CompareMethod.Binary)
            Form1.LineNumber()
        Else '正規表現を使用する場合
            If Form1.OnMacro = "On" Then 'マクロの記録中なら記録する
                Form1.MacroText = Form1.MacroText & ",035a" & TextBox1.Text & ",035b" & TextBox2.Text
            End If
            ' The pattern is used with default options, so it is case-sensitive, unlike the regex
            ' Find in Label3_Click.
            Dim regText As System.Text.RegularExpressions.Regex
            Try
                regText = New System.Text.RegularExpressions.Regex(TextBox1.Text) '指定文字列で初期化
            Catch ex As Exception
                ' An invalid pattern replaces nothing, as a failing search finds nothing.
                Exit Sub
            End Try

            Dim ChangeStr As String = TextBox2.Text
            ' A literal backslash-n typed into the replace box becomes a CRLF line break. For
            ' example, "a\nb" splits into {"a","b"} and is joined back as "a", CRLF, "b". The
            ' result still goes through Regex.Replace, so $ substitutions such as $1 keep working.
            Dim changenlfind As Integer = InStr(ChangeStr, "\n") '置き換え後の改行文字
            If changenlfind = 0 Then
            Else
                Dim changestrarray() As String = Split(TextBox2.Text, "\n")
                Dim changestrarrayi As Integer = 1
                ChangeStr = changestrarray(0)
                ' The loop starts at index 1 because piece 0 is already in ChangeStr, and it stops
                ' when the index reaches the array length.
                While Not changestrarray.Length = changestrarrayi
                    ChangeStr = ChangeStr + vbCrLf + changestrarray(changestrarrayi)
                    changestrarrayi = changestrarrayi + 1
                End While
            End If

            Form1.RichTextBox1.Text = regText.Replace(Form1.RichTextBox1.Text, ChangeStr)
            ' RichTextBox3 is a scratch copy: selecting all of it and setting the color to black,
            ' then copying the RTF back, resets the color of the whole text in the editor.
            Form1.RichTextBox3.Rtf = Form1.RichTextBox1.Rtf
            Form1.RichTextBox3.SelectAll()
            Form1.RichTextBox3.SelectionColor = Color.Black
            Form1.RichTextBox1.Rtf = Form1.RichTextBox3.Rtf
            ChangeText()
            Form1.LineNumber()
        End If
    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click
        '置換
        Dim RichTextBox1mid As String 'カーソルの後ろ
        Dim RichTextBox1Bfr As String '前
        If CheckBox1.Checked = False Then '普通の置換
            If RadioButton1.Checked = True Then '先頭から置換
                If Form1.OnMacro = "On" Then 'マクロの記録中なら記録する
                    Form1.MacroText = Form1.MacroText & ",033a" & TextBox1.Text & ",033b" & TextBox2.Text
                End If
                ' A start of 1 with a count of 1 replaces only the first occurrence in the text,
                ' wherever the caret is.
                Form1.RichTextBox1.Text = Replace(Form1.RichTextBox1.Text, TextBox1.Text, TextBox2.Text, 1, 1, CompareMethod.Binary)
                Form1.RichTextBox3.Rtf = Form1.RichTextBox1.Rtf
                Form1.RichTextBox3.SelectAll()
                Form1.RichTextBox3.SelectionColor = Color.Black
                Form1.RichTextBox1.Rtf = Form1.RichTextBox3.Rtf
                ChangeText()
            Else 'カーソルの位置から置換
                If Form1.OnMacro = "On" Then 'マクロの記録中なら記録する
                    Form1.MacroText = Form1.MacroText & ",034a" & TextBox1.Text & ",034b" & TextBox2.Text
                End If
                ' On the first click NextSearch is seeded from the caret, which is a 0-based
                ' index. Later clicks reuse the 1-based hit position stored below.
                If NextSearch = 0 Then
                    NextSearch = Form1.RichTextBox1.SelectionStart
                End If

                ' The text is rebuilt as before + replaced middle + after. Trace with "abcabc",
                ' "b"→"YY", caret 0: before="", middle=Replace from 1 = "aYYcabc", NextSearch=2,
                ' after=Substring(2)="cabc". Middle is then trimmed to "aYY", giving "aYYcabc". On
                ' the next click: before="aY", middle="YcaYYc", NextSearch=6, after="c", middle is
                ' trimmed to "YcaYY", and the result is "aYYcaYYc".
                RichTextBox1Bfr = Form1.RichTextBox1.Text.Substring(0, NextSearch)
                'カーソルより前を取得
                RichTextBox1mid = Replace(Form1.RichTextBox1.Text, TextBox1.Text, TextBox2.Text, NextSearch + 1, 1, CompareMethod.Binary)
                'カーソルより後ろか置換
                NextSearch = InStr(NextSearch + 1, Form1.RichTextBox1.Text, TextBox1.Text, CompareMethod.Binary)
                'カーソルの位置から検索

                Dim RichTextBox1Aft As String = Form1.RichTextBox1.Text.Substring(NextSearch - 1 + Len(TextBox1.Text))

                Try
                    ' When no match remains, NextSearch becomes 0 and RichTextBox1Aft is nearly the
                    ' whole text. The length then goes negative and Substring throws, so the method
                    ' returns with the text unchanged.
                    RichTextBox1mid = RichTextBox1mid.Substring(0, Len(RichTextBox1mid) - Len(RichTextBox1Aft))
                Catch ex As Exception
                    Return
                End Try
                Form1.RichTextBox1.Text = RichTextBox1Bfr + RichTextBox1mid + RichTextBox1Aft
                ' The 1-based hit position is used directly as a 0-based caret index, so the caret
                ' lands one character into the hit region.
                Form1.RichTextBox1.SelectionStart = NextSearch

                Form1.RichTextBox3.Rtf = Form1.RichTextBox1.Rtf
                Form1.RichTextBox3.SelectAll()
                Form1.RichTextBox3.SelectionColor = Color.Black
                Form1.RichTextBox1.Rtf = Form1.RichTextBox3.Rtf
                ChangeText()
            End If
        Else '正規表現を使用する場合
            If RadioButton1.Checked = True Then '先頭から置換
                If Form1.OnMacro = "On" Then 'マクロの記録中なら記録する
                    Form1.MacroText = Form1.MacroText & ",037a" & TextBox1.Text & ",037b" & TextBox2.Text
                End If

                Dim regText As System.Text.RegularExpressions.Regex
                Try
                    regText = New System.Text.RegularExpressions.Regex(TextBox1.Text) '指定文字列で初期化
                Catch ex As Exception
                    ' An invalid pattern replaces nothing, as a failing search finds nothing.
                    Exit Sub
                End Try

                Dim ChangeStr As String = TextBox2.Text
                Dim changenlfind As Integer = InStr(ChangeStr, "\n") '置き換え後の改行文字
                If changenlfind = 0 Then
                Else
                    Dim changestrarray() As String = Split(TextBox2.Text, "\n")
                    Dim changestrarrayi As Integer = 1
                    ChangeStr = changestrarray(0)
                    While Not changestrarray.Length = changestrarrayi
                        ChangeStr = ChangeStr + vbCrLf + changestrarray(changestrarrayi)
                        changestrarrayi = changestrarrayi + 1
                    End While
                End If

                ' A count of 1 replaces only the first match from the start of the text.
                Form1.RichTextBox1.Text = regText.Replace(Form1.RichTextBox1.Text, ChangeStr, 1)
                Form1.RichTextBox3.Rtf = Form1.RichTextBox1.Rtf
                Form1.RichTextBox3.SelectAll()
                Form1.RichTextBox3.SelectionColor = Color.Black
                Form1.RichTextBox1.Rtf = Form1.RichTextBox3.Rtf
                ChangeText()
            Else 'カーソルの位置から置換
                If Form1.OnMacro = "On" Then 'マクロの記録中なら記録する
                    Form1.MacroText = Form1.MacroText & ",038a" & TextBox1.Text & ",038b" & TextBox2.Text
                End If

                Dim regText As System.Text.RegularExpressions.Regex
                Try
                    regText = New System.Text.RegularExpressions.Regex(TextBox1.Text) '指定文字列で初期化
                Catch ex As Exception
                    ' An invalid pattern replaces nothing, as a failing search finds nothing.
                    Exit Sub
                End Try

                Dim ChangeStr As String = TextBox2.Text
                Dim changenlfind As Integer = InStr(ChangeStr, "\n") '置き換え後の改行文字
                If changenlfind = 0 Then
                Else
                    Dim changestrarray() As String = Split(TextBox2.Text, "\n")
                    Dim changestrarrayi As Integer = 1
                    ChangeStr = changestrarray(0)
                    While Not changestrarray.Length = changestrarrayi
                        ChangeStr = ChangeStr + vbCrLf + changestrarray(changestrarrayi)
                        changestrarrayi = changestrarrayi + 1
                    End While
                End If

                ' Assigning Text and Rtf moves the caret, so its position is saved here and
                ' restored after the rewrite.
                Dim selectionstartR As Integer = Form1.RichTextBox1.SelectionStart

                ' A count of 1 with startat set to the caret replaces the first match at or after
                ' the caret and leaves the text before it untouched.
                Form1.RichTextBox1.Text = regText.Replace(Form1.RichTextBox1.Text, ChangeStr, 1, startat:=Form1.RichTextBox1.SelectionStart)
                Form1.RichTextBox3.Rtf = Form1.RichTextBox1.Rtf
                Form1.RichTextBox3.SelectAll()
                Form1.RichTextBox3.SelectionColor = Color.Black
                Form1.RichTextBox1.Rtf = Form1.RichTextBox3.Rtf
                Form1.RichTextBox1.SelectionStart = selectionstartR
                ChangeText()
            End If
        End If

        Form1.LineNumber()
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click
        '検索
        Dim SelectedLen As Integer = Form1.RichTextBox1.SelectionLength

        Dim NormalSTA As Integer
        Dim NormalSearch As String = "Off"


        Form1.RichTextBox1.SelectionLength = 0
        Form1.RichTextBox1.SelectionStart = Form1.RichTextBox1.SelectionStart + SelectedLen

        ' An empty search string does nothing, and no macro entry is recorded.
        If Len(TextBox1.Text) = 0 Then
            Exit Sub
        End If

        ' In caret mode the 1-based InStr start is caret + 1, since SelectionLength is already 0.
        ' For example, a caret at index 5 starts the scan at character 6.
        If RadioButton1.Checked = False Then
            NormalSTA = Form1.RichTextBox1.SelectionStart + Form1.RichTextBox1.SelectionLength + 1

            If Form1.OnMacro = "On" Then 'マクロの記録中なら記録する
                If CheckBox1.Checked = False Then 'Regex OFF
                    Form1.MacroText = Form1.MacroText & ",032k" & TextBox1.Text
                Else 'Regex
                    Form1.MacroText = Form1.MacroText & ",036k" & TextBox1.Text
                End If
            End If
        Else
            ' A top search starts at position 1, then flips the radio buttons to caret mode so
            ' further clicks step forward through later hits.
            NormalSearch = "On"
            NormalSTA = 1
            RadioButton1.Checked = False
            RadioButton2.Checked = True
            If Form1.OnMacro = "On" Then 'マクロの記録中なら記録する
                If CheckBox1.Checked = False Then 'Regex OFF
                    Form1.MacroText = Form1.MacroText & ",032t" & TextBox1.Text
                Else 'Regex
                    Form1.MacroText = Form1.MacroText & ",036t" & TextBox1.Text
                End If
            End If
        End If

        '検索
        Dim SearchS As Integer
        If CheckBox1.Checked = False Then '正規表現を使用しない

            ' InStr returns the 1-based position of the hit, or 0 when there is none, which
            ' triggers the not-found message below.
            SearchS = InStr(NormalSTA, Form1.RichTextBox1.Text, TextBox1.Text, CompareMethod.Binary)
        Else '正規表現を使用する
            Dim match As System.Text.RegularExpressions.Match
            If NormalSearch = "On" Then
                ' For a top search the caret is moved to 0 because the regex Match below starts at
                ' SelectionStart.
                Form1.RichTextBox1.SelectionStart = 0
            End If
            Try
                ' The regex search ignores case, while the literal search is case-sensitive.
                Dim reg As New System.Text.RegularExpressions.Regex(TextBox1.Text, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                ' An invalid pattern or a failing match exits without a message.
                match = reg.Match(Form1.RichTextBox1.Text, Form1.RichTextBox1.SelectionStart)
            Catch ex As Exception
                Exit Sub
            End Try

            ' When the match fails, SearchS keeps its default 0 and the not-found message is
            ' shown.
            If match.Success Then
                '見つかった場合
                If NormalSearch = "On" Then
                    ' The match's own index, made 1-based like the InStr position of a plain search.
                    SearchS = match.Index + 1
                    NormalSearch = "Off"
                Else
                    SearchS = match.Index + 1
                End If

                LenLong = Len(match.Value)
            Else
            End If
        End If

        '見つかった→反転
        '見つからなかった→何もしない
        Dim ErrorText As String = "Off"
        If SearchS = 0 Then
            MsgBox("検索文字列は見つかりませんでした。")
            ErrorText = "On"
        Else
            ' The 1-based hit position is converted back to a 0-based selection start.
            Form1.RichTextBox1.SelectionStart = SearchS - 1
            If CheckBox1.Checked = False Then '正規表現を使用しない
                Form1.RichTextBox1.SelectionLength = Len(TextBox1.Text)
            Else
                Form1.RichTextBox1.SelectionLength = LenLong
            End If
        End If

        '見つからなかった時
        If Form1.RichTextBox1.SelectionLength = 0 And ErrorText = "Off" Then
            ' A hit that selects nothing, such as a regex like "x*" matching the empty string, is
            ' also reported as not found, but without a second message when one was already shown.
            MsgBox("検索文字列は見つかりませんでした。")
        End If
    End Sub

    ''' <summary>
    ''' TextBox.Paste puts the clipboard text into the search box, so the dialog opens ready to
    ''' search for whatever was last copied.
    ''' </summary>
    Private Sub Search_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Paste()
        Me.BackColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
        Label1.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label2.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label3.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label4.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label5.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label6.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)

        RadioButton1.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        RadioButton2.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)

    End Sub
    ''' <summary>
    ''' Called after the replace paths that rebuild the text through RichTextBox3. It raises
    ''' Form1.PutColor to "On" before calling Form1.modechange, and both members belong to Form1.
    ''' </summary>
    Sub ChangeText()
        'ヒストリー保存用
        Form1.PutColor = "On"
        Form1.modechange()
    End Sub
End Class
