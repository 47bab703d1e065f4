' Runs a macro held in RunMacroText as a sequence of editor commands, split into items at each
' comma. Each item begins with a four-character code that picks the action, and the rest of the
' item is its argument. Commands that need more arguments read the items after it and advance the
' loop index past them. Actions work on RichTextBox1 and then call other Form1 members such as
' LineNumber, ModeColor and Search.ChangeText to refresh line numbers and coloring, while
' RichTextBox3 and RichTextBox5 serve as scratch boxes. Encoding and color settings a macro
' changes are also written under the current user's registry key. Option Compare Text makes every
' = comparison on strings in this file case-insensitive, including the code match, so "000A"
' selects the same branch as "000a".
Option Compare Text

Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'マクロを実行
    Public Sub RunMacro()
        'マクロを実行
        'Splitメソッドで「,」で区切った配列にして代入
        Dim strArray As String() = RunMacroText.Split(","c)

        ' Enc2 snapshots Encode before any command runs, so save (0140) uses the encoding in
        ' effect when the macro started. Open (0120) reads Encode live, so a 0130 earlier in the
        ' same macro affects opening but not saving.
        Dim Enc2 As String
        Enc2 = Encode

        '配列の内容を順に表示する
        Dim i As Integer
        ' Multi-item commands add to i inside the body to skip the items they consumed; the upper
        ' bound is fixed when the loop starts. An argument can never contain a comma, because the
        ' split would cut it into separate items.
        For i = 0 To strArray.Length - 1

            Dim itemstr As String
            itemstr = strArray(i)
            'マクロ最初の4文字を取得
            Try
                ' An item shorter than four characters makes Substring throw; the empty catch
                ' keeps the whole item, which then matches no code, so that item is silently
                ' skipped.
                itemstr = itemstr.Substring(0, 4)
            Catch ex As Exception

            End Try
            'すべてのテキストを取得
            If itemstr = "0000" Then
                ' The argument is everything after the code and replaces the whole text; for
                ' example "0000hello" leaves the text as "hello".
                Dim RunMacroRST1 = strArray(i)
                RunMacroRST1 = RunMacroRST1.Substring(4)
                RichTextBox1.Text = RunMacroRST1

                LineNumber()
                'ウィンドウを最大化
            ElseIf itemstr = "0010" Then
                WindowState = FormWindowState.Maximized
                'ウィンドウを最小化
            ElseIf itemstr = "0020" Then
                WindowState = FormWindowState.Minimized
                'フルスクリーン（On)
            ElseIf itemstr = "0030" Then
                ' The current state and border style are saved in form fields so that 0040 can
                ' restore them. A maximized window is first made Normal so that the size recorded
                ' next is the restored window size rather than the screen size.
                prevFormState = Me.WindowState
                prevFormStyle = Me.FormBorderStyle
                If Me.WindowState = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Normal
                End If
                ' The client area is set to the window's outer width and height, and that size is
                ' what 0040 later puts back.
                Me.ClientSize = New Size(Me.Width, Me.Height)
                prevFormSize = Me.ClientSize
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                Me.WindowState = FormWindowState.Maximized

                _bScreenMode = True
                FullS = "On"
                'フルスクリーン(Off)
            ElseIf itemstr = "0040" Then
                ' This depends on prevFormSize, prevFormState and prevFormStyle set by an earlier
                ' 0030; because they are form fields, that 0030 may have come from a previous
                ' macro run.
                Me.ClientSize = prevFormSize
                ' When the remembered state is Maximized, the window is put in Normal before the
                ' border is restored and then set back to Maximized, so the restored border takes
                ' effect.
                If prevFormState = FormWindowState.Maximized Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                End If
                Me.FormBorderStyle = prevFormStyle
                Me.WindowState = prevFormState
                _bScreenMode = False
                FullS = "Off"
                'チェックエリア
            ElseIf itemstr = "000a" Then
                'チェック開始位置
                Dim CheckShift As String
                ' This command needs a following item. The first argument becomes SelectionStart
                ' and the second becomes SelectionLength, so it is a length, not an end position.
                ' Both strings are converted to Integer implicitly, so "000a5,000a3" selects 3
                ' characters starting at offset 5. The i + 1 then skips the second item.
                CheckShift = strArray(i)
                CheckShift = CheckShift.Substring(4)

                'チェック終了位置
                Dim CheckEnd As String
                CheckEnd = strArray(i + 1)
                CheckEnd = CheckEnd.Substring(4)

                RichTextBox1.SelectionStart = CheckShift
                RichTextBox1.SelectionLength = CheckEnd
                i = i + 1
                '新規ファイル
            ElseIf itemstr = "0110" Then
                ' The line-number box is reset to a single padded "1" to match the empty text, and
                ' the untitled name goes into both the title bar and Filename.
                RichTextBox1.Text = ""
                RichTextBox2.Text = "    1"
                Me.Text = "無題 - " + softname
                Filename = "無題"

                'ファイルを開く
            ElseIf itemstr = "0120" Then
                RichTextBox1.Text = ""
                RichTextBox3.Rtf = RichTextBox1.Rtf
                RichTextBox3.BringToFront()
                Dim FileOpenP As String
                ' The argument is the file path, and it also becomes Filename for later titles.
                FileOpenP = strArray(i)
                FileOpenP = FileOpenP.Substring(4)
                Filename = FileOpenP

                ' The reader is opened first with the default code page. If Encode names another
                ' encoding, it is closed and reopened with that encoding, so the default applies
                ' only when Encode matches none of the four keys.
                Dim sr As New System.IO.StreamReader(Filename, System.Text.Encoding.GetEncoding(932))

                If Encode = "jis" Then
                    sr.Close()
                    sr = New System.IO.StreamReader(Filename, System.Text.Encoding.GetEncoding(50220))
                ElseIf Encode = "euc" Then
                    sr.Close()
                    sr = New System.IO.StreamReader(Filename, System.Text.Encoding.GetEncoding(51932))
                ElseIf Encode = "unicode" Then
                    sr.Close()
                    sr = New System.IO.StreamReader(Filename, System.Text.Encoding.GetEncoding(1200))
                ElseIf Encode = "utf8" Then
                    sr.Close()
                    sr = New System.IO.StreamReader(Filename, System.Text.Encoding.GetEncoding(65001))
                End If

                ' RichTextBox3 receives a copy of RichTextBox1's RTF and is brought to the front,
                ' so it is what shows while RichTextBox1 is reloaded and recolored. RichTextBox1
                ' comes back to the front at the end.
                RichTextBox3.Rtf = RichTextBox1.Rtf
                RichTextBox3.BringToFront()
                RichTextBox1.Text = ""
                RichTextBox1.Text = sr.ReadToEnd()
                ' WriteBefore holds the text exactly as loaded; saving (0140) sets it to the text
                ' just written.
                WriteBefore = RichTextBox1.Text
                sr.Close()
                Me.Text = Filename + " - " + softname
                LineNumber()
                ' FileOpen is "On" only while modechange and ModeColor run, which lets those
                ' members tell that they were called during a file open.
                FileOpen = "On"
                modechange()
                ModeColor()
                FileOpen = "Off"
                RichTextBox1.BringToFront()
                'エンコード変更
            ElseIf itemstr = "0130" Then
                ' The argument replaces the Encode field directly, so later opens in this macro
                ' use it immediately.
                Encode = strArray(i)
                Encode = Encode.Substring(4)

                ' CreateSubKey opens the key or creates it if it is absent, so the value is saved
                ' even on first use.
                Dim EncodeReg = Microsoft.Win32.Registry. _
CurrentUser.CreateSubKey("Software\TouchingEditor\Encode")

                EncodeReg.SetValue("Encode", Encode)
                EncodeReg.Close()
                'ファイルを保存
            ElseIf itemstr = "0140" Then

                Dim FileSaveP As String
                ' The argument is the save path; StreamWriter with append False creates the file
                ' or overwrites it.
                FileSaveP = strArray(i)
                FileSaveP = FileSaveP.Substring(4)
                Filename = FileSaveP

                ' The encoding is chosen from Enc2, the value captured at macro start. Any value
                ' other than the four keys falls back to the named default.
                Dim enc As Encoding
                'エンコード設定（デフォルト)
                enc = System.Text.Encoding.GetEncoding("Shift-JIS")
                'エンコード設定変更
                If Enc2 = "jis" Then
                    enc = System.Text.Encoding.GetEncoding(50220)
                ElseIf Enc2 = "euc" Then
                    enc = System.Text.Encoding.GetEncoding(51932)
                ElseIf Enc2 = "unicode" Then
                    enc = System.Text.Encoding.GetEncoding(1200)
                ElseIf Enc2 = "utf8" Then
                    enc = System.Text.Encoding.GetEncoding(65001)
                End If

                Dim sw As New System.IO.StreamWriter(Filename, False, enc)
                'TextBox1の内容を書き込む
                sw.Write(RichTextBox1.Text)
                '閉じる
                sw.Close()

                ' After the write, WriteBefore is updated to match the saved text, and the title
                ' shows the new path.
                WriteBefore = RichTextBox1.Text
                Me.Text = Filename + " - " + softname
                'ファイルを印刷
            ElseIf itemstr = "0150" Then
                PrintDocument1.Print()
                'もとに戻す
            ElseIf itemstr = "0210" Then
                ' Undo, redo, cut and copy can change the number of lines, so LineNumber is called
                ' after each of them.
                RichTextBox1.Undo()
                LineNumber()
                'やり直し
            ElseIf itemstr = "0220" Then
                RichTextBox1.Redo()
                LineNumber()
                'カット
            ElseIf itemstr = "0230" Then
                RichTextBox1.Cut()
                LineNumber()
                'コピー
            ElseIf itemstr = "0240" Then
                RichTextBox1.Copy()
                LineNumber()
                'ペースト
            ElseIf itemstr = "0250" Then
                ' Pasting goes through RichTextBox5: the clipboard is pasted there, restyled to
                ' Meiryo UI 12 in black, and cut back to the clipboard before it is pasted into
                ' RichTextBox1. Pasted text therefore arrives in one uniform style, and the
                ' clipboard keeps the restyled version afterward.
                RichTextBox3.Rtf = RichTextBox1.Rtf
                RichTextBox3.BringToFront()
                RichTextBox5.Paste()
                RichTextBox5.SelectAll()
                RichTextBox5.SelectionFont = New Font("Meiryo UI", 12)
                RichTextBox5.SelectionColor = Color.Black
                RichTextBox5.Cut()
                RichTextBox1.Paste()
                LineNumber()
                ModeColor()
                RichTextBox1.BringToFront()
                'すべてを選択
            ElseIf itemstr = "0260" Then
                RichTextBox1.SelectAll()
                '１行抽出
            ElseIf itemstr = "026a" Then
                SelectRow()
                '１行コピー
            ElseIf itemstr = "026b" Then
                Copyrow()
                '１行削除
            ElseIf itemstr = "026c" Then
                deleterow()
                'すべて置換
            ElseIf itemstr = "031a" Then

                Dim SearchStr, ChangeStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                'Changeストライングの取得
                ChangeStr = strArray(i + 1)
                ChangeStr = ChangeStr.Substring(4)

                ' Start 1 and Count -1 replace every match across the whole text, ignoring case.
                ' For example, with "Abc abc", "ABC" and "x", the text becomes "x x". This command
                ' needs the following item for the replacement text.
                RichTextBox1.Text = Replace(RichTextBox1.Text, SearchStr, ChangeStr, 1,
                                            -1, CompareMethod.Text)
                Search.ChangeText()
                LineNumber()
                i = i + 1
                '次へ検索
            ElseIf itemstr = "032k" Then

                Dim SearchStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                Dim SearchStart As Integer
                ' InStr is 1-based, so selection end plus 1 starts the search just after the
                ' current selection. For example, with SelectionStart 4 and SelectionLength 3, the
                ' search starts at position 8; a hit at 10 sets SelectionStart to 9.
                SearchStart = InStr((RichTextBox1.SelectionStart +
                    RichTextBox1.SelectionLength + 1), RichTextBox1.Text,
                        SearchStr, CompareMethod.Text)

                ' An Integer compared with Nothing is compared with 0, and 0 is what InStr returns
                ' when the string is absent.
                If SearchStart = Nothing Then
                    MsgBox("検索文字列は見つかりませんでした。")
                Else
                    RichTextBox1.SelectionStart = SearchStart - 1
                    RichTextBox1.SelectionLength = Len(SearchStr)
                End If
                '先頭から検索
            ElseIf itemstr = "032t" Then

                Dim SearchStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                Dim SearchStart As Integer = 1
                ' The search always starts at position 1, so the first match in the whole text is
                ' selected whatever the caret position.
                SearchStart = InStr(SearchStart, RichTextBox1.Text,
                        SearchStr, CompareMethod.Text)

                If SearchStart = Nothing Then
                    MsgBox("検索文字列は見つかりませんでした。")
                Else
                    RichTextBox1.SelectionStart = SearchStart - 1
                    RichTextBox1.SelectionLength = Len(SearchStr)
                End If

                '次へ置換
            ElseIf itemstr = "033a" Then

                Dim SearchStr, ChangeStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                'Changeストライングの取得
                ChangeStr = strArray(i + 1)
                ChangeStr = ChangeStr.Substring(4)

                ' Count 1 replaces only the first match, counted from the start of the text and
                ' not from the caret.
                RichTextBox1.Text = Replace(RichTextBox1.Text, SearchStr, ChangeStr, 1,
                                            1, CompareMethod.Text)

                ' A round trip through RichTextBox3 turns all text black before Search.ChangeText
                ' and LineNumber run, which clears any earlier coloring.
                RichTextBox3.Rtf = RichTextBox1.Rtf
                RichTextBox3.SelectAll()
                RichTextBox3.SelectionColor = Color.Black
                RichTextBox1.Rtf = RichTextBox3.Rtf
                Search.ChangeText()
                LineNumber()
                i = i + 1
                '最後から置換
            ElseIf itemstr = "034a" Then

                Dim SearchStr, ChangeStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                'Changeストライングの取得
                ChangeStr = strArray(i + 1)
                ChangeStr = ChangeStr.Substring(4)

                ' NextSearch is a form field that keeps its value between calls. When it is 0, the
                ' replace starts at the caret; otherwise it continues from the previous
                ' replacement.
                If NextSearch = 0 Then
                    NextSearch = RichTextBox1.SelectionStart
                End If

                Dim RichTextBox1Bfr As String
                RichTextBox1Bfr = RichTextBox1.Text.Substring(0, NextSearch)

                Dim RichTextBox1mid As String
                ' Replace with a Start argument returns only the text from that position onward,
                ' with the first match there replaced. The text before Start is added back from
                ' RichTextBox1Bfr.
                RichTextBox1mid = Replace(RichTextBox1.Text, SearchStr, ChangeStr,
                                          NextSearch + 1, 1, CompareMethod.Text)

                ' NextSearch becomes the 1-based position of that same match in the unchanged
                ' text, and RichTextBox1Aft is everything after it.
                NextSearch = InStr((NextSearch + 1), RichTextBox1.Text,
                        SearchStr, CompareMethod.Text)

                Dim RichTextBox1Aft As String
                RichTextBox1Aft = RichTextBox1.Text.Substring(NextSearch - 1 + Len(SearchStr))

                Try
                    ' Trimming mid by the length of Aft leaves only the part from NextSearch
                    ' through the replacement. Example: text "ab-ab-ab", caret 3, "ab" to "X". Bfr
                    ' is "ab-", mid is "X-ab", NextSearch is 4 and Aft is "-ab", so mid trims to
                    ' "X" and the result is "ab-X-ab". If this trim throws, the rest of the macro
                    ' is abandoned.
                    RichTextBox1mid = RichTextBox1mid.Substring(0, Len(RichTextBox1mid) - Len(RichTextBox1Aft))

                Catch ex As Exception
                    Exit Sub
                End Try

                RichTextBox1.Text = RichTextBox1Bfr + RichTextBox1mid + RichTextBox1Aft

                ' The caret goes to NextSearch, the 1-based match position used as a 0-based
                ' offset. In the example above it lands at 4, just after "X", and the next call
                ' continues from there.
                RichTextBox1.SelectionStart = NextSearch

                RichTextBox3.Rtf = RichTextBox1.Rtf
                RichTextBox3.SelectAll()
                RichTextBox3.SelectionColor = Color.Black
                RichTextBox1.Rtf = RichTextBox3.Rtf
                Search.ChangeText()
                LineNumber()
                i = i + 1
                '正規表現（すべて置換）
            ElseIf itemstr = "035a" Then

                Dim SearchStr, ChangeStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                'Changeストライングの取得
                ChangeStr = strArray(i + 1)
                ChangeStr = ChangeStr.Substring(4)

                ' An invalid pattern ends the whole macro, as a failing match does in 036t.
                Dim reg3 As System.Text.RegularExpressions.Regex
                Try
                    ' Unlike the 036 searches, the pattern is built without IgnoreCase, so
                    ' matching here depends on letter case.
                    reg3 = New System.Text.RegularExpressions.Regex(SearchStr)
                Catch ex As Exception
                    Exit Sub
                End Try
                Dim changenlfind As Integer

                ' A literal backslash-n in the replacement argument is turned into a real line
                ' break by splitting on it and joining the pieces with CRLF. For example, "a\nb"
                ' becomes "a", CRLF, "b".
                changenlfind = InStr(ChangeStr, "\n", CompareMethod.Text)

                If changenlfind = 0 Then
                Else
                    Dim changestrarray As String()
                    changestrarray = Split(ChangeStr, "\n")
                    Dim changestrarrayi As Integer
                    changestrarrayi = 1
                    ChangeStr = changestrarray(0)
                    Do Until changestrarray.Length = changestrarrayi
                        ChangeStr = ChangeStr + vbCrLf + changestrarray(changestrarrayi)
                        changestrarrayi = changestrarrayi + 1
                    Loop
                End If

                ' The replacement string goes to Regex.Replace, so substitution tokens such as $1
                ' in it are expanded. Every match in the text is replaced.
                RichTextBox1.Text = reg3.Replace(RichTextBox1.Text, ChangeStr)

                RichTextBox3.Rtf = RichTextBox1.Rtf
                RichTextBox3.SelectAll()
                RichTextBox3.SelectionColor = Color.Black
                RichTextBox1.Rtf = RichTextBox3.Rtf
                Search.ChangeText()
                LineNumber()
                i = i + 1
                '正規表現（先頭から検索)
            ElseIf itemstr = "036t" Then

                Dim SearchStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                Dim SelectedLen As Integer ' 検索をスルーする文字数

                ' The selection collapses to its end. This is then overridden when SelectionStart
                ' is set to 0 below, so this command always searches from the top.
                SelectedLen = RichTextBox1.SelectionLength

                Dim CancelFlg As String
                CancelFlg = "Off"

                RichTextBox1.SelectionLength = 0
                RichTextBox1.SelectionStart = RichTextBox1.SelectionStart + SelectedLen

                '入力文字が0な場合は終了
                If Len(SearchStr) = 0 Then
                    Exit Sub
                Else
                    ' CancelFlg is "On" whenever the code gets past this check, since an empty
                    ' pattern exits, so the match position always comes from match.Index.
                    CancelFlg = "On"
                End If

                Dim SearchStart As Integer
                SearchStart = 1
                ' SearchStart starts at 1, so a failed match never triggers the first message; the
                ' zero-length selection check reports it instead.
                RichTextBox1.SelectionStart = 0

                Dim match As System.Text.RegularExpressions.Match

                Try
                    Dim reg As New System.Text.RegularExpressions.Regex(
        SearchStr, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    ' An invalid pattern makes the Regex constructor throw, and the catch stops
                    ' the whole macro. Matching here ignores case.
                    match = reg.Match(RichTextBox1.Text, RichTextBox1.SelectionStart)
                Catch ex As Exception
                    Exit Sub
                End Try

                If match.Success Then

                    If CancelFlg = "On" Then
                        '検索開始場所を取得
                        SearchStart = match.Index + 1
                        CancelFlg = "Off"
                    Else
                        '検索開始場所を取得
                        SearchStart = InStr(RichTextBox1.SelectionStart,
                                            RichTextBox1.Text, match.Value,
                                            CompareMethod.Text)
                    End If

                    '検索文字長さを取得
                    LenLong = Len(match.Value)

                Else
                    ' Nothing is selected, so the zero-length check below reports not found.
                    LenLong = 0
                End If

                ' SearchStart is 1-based, so subtracting 1 gives the 0-based SelectionStart. A
                ' match at index 5 gives SearchStart 6 and selects from offset 5.
                If SearchStart = Nothing Then
                    MsgBox("検索文字列は見つかりませんでした。")

                Else
                    RichTextBox1.SelectionStart = SearchStart - 1
                    RichTextBox1.SelectionLength = LenLong

                End If

                ' A match of zero length also gives a zero selection, so a pattern that only
                ' matches empty text is reported as not found.
                If RichTextBox1.SelectionLength = Nothing Then
                    MsgBox("検索文字列は見つかりませんでした。")
                End If

                '正規表現（次へ検索）
            ElseIf itemstr = "036k" Then

                Dim SearchStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                Dim SelectedLen As Integer ' 検索をスルーする文字数

                SelectedLen = RichTextBox1.SelectionLength

                Dim CancelFlg As String
                CancelFlg = "Off"

                RichTextBox1.SelectionLength = 0
                ' Moving the caret to the end of the current selection makes the search continue
                ' after it. For example, a selection at 5 with length 3 leaves the caret at 8, and
                ' matching starts there.
                RichTextBox1.SelectionStart = RichTextBox1.SelectionStart + SelectedLen

                '入力文字が0な場合は終了
                If Len(SearchStr) = 0 Then
                    Exit Sub
                End If

                Dim SearchStart As Integer
                ' If nothing matches, SearchStart stays at caret plus 1, so the selection below
                ' collapses back onto the caret with length 0 and the length check reports not
                ' found.
                SearchStart = RichTextBox1.SelectionStart +
                    RichTextBox1.SelectionLength + 1

                Dim match As System.Text.RegularExpressions.Match

                Try
                    Dim reg As New System.Text.RegularExpressions.Regex(
        SearchStr, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    match = reg.Match(RichTextBox1.Text, RichTextBox1.SelectionStart)
                Catch ex As Exception
                    Exit Sub
                End Try

                If match.Success Then

                    ' CancelFlg is never set to "On" in this branch, so the match position always
                    ' comes from match.Index plus 1.
                    If CancelFlg = "On" Then
                        '検索開始場所を取得
                        SearchStart = InStr(RichTextBox1.Text, match.Value, CompareMethod.Text)
                        CancelFlg = "Off"
                    Else
                        '検索開始場所を取得
                        SearchStart = match.Index + 1
                    End If

                    '検索文字長さを取得
                    LenLong = Len(match.Value)

                Else
                    ' Nothing is selected, so the zero-length check below reports not found.
                    LenLong = 0
                End If

                If SearchStart = Nothing Then
                    MsgBox("検索文字列は見つかりませんでした。")

                Else
                    RichTextBox1.SelectionStart = SearchStart - 1
                    RichTextBox1.SelectionLength = LenLong

                End If

                If RichTextBox1.SelectionLength = Nothing Then
                    MsgBox("検索文字列は見つかりませんでした。")
                End If
                '正規表現（次へ置換）
            ElseIf itemstr = "037a" Then

                Dim SearchStr, ChangeStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                'Changeストライングの取得
                ChangeStr = strArray(i + 1)
                ChangeStr = ChangeStr.Substring(4)

                Dim reg3 As System.Text.RegularExpressions.Regex
                Try
                    reg3 = New System.Text.RegularExpressions.Regex(SearchStr)
                Catch ex As Exception
                    Exit Sub
                End Try
                Dim changenlfind As Integer

                changenlfind = InStr(ChangeStr, "\n", CompareMethod.Text)

                If changenlfind = 0 Then
                Else
                    Dim changestrarray As String()
                    changestrarray = Split(ChangeStr, "\n")
                    Dim changestrarrayi As Integer
                    changestrarrayi = 1
                    ChangeStr = changestrarray(0)
                    Do Until changestrarray.Length = changestrarrayi
                        ChangeStr = ChangeStr + vbCrLf + changestrarray(changestrarrayi)
                        changestrarrayi = changestrarrayi + 1
                    Loop
                End If

                ' Count 1 replaces only the first match from the start of the text; the \n
                ' handling and the invalid-pattern exit work as in 035a.
                RichTextBox1.Text = reg3.Replace(RichTextBox1.Text, ChangeStr, 1)

                RichTextBox3.Rtf = RichTextBox1.Rtf
                RichTextBox3.SelectAll()
                RichTextBox3.SelectionColor = Color.Black
                RichTextBox1.Rtf = RichTextBox3.Rtf
                Search.ChangeText()
                LineNumber()
                i = i + 1
                '正規表現（正規表現（最後から))
            ElseIf itemstr = "038a" Then

                Dim SearchStr, ChangeStr As String

                'Searchストライングの取得
                SearchStr = strArray(i)
                SearchStr = SearchStr.Substring(4)

                'Changeストライングの取得
                ChangeStr = strArray(i + 1)
                ChangeStr = ChangeStr.Substring(4)
                Dim reg3 As System.Text.RegularExpressions.Regex
                Try
                    reg3 = New System.Text.RegularExpressions.Regex(SearchStr)
                Catch ex As Exception
                    Exit Sub
                End Try
                Dim changenlfind As Integer

                changenlfind = InStr(ChangeStr, "\n", CompareMethod.Text)

                If changenlfind = 0 Then
                Else
                    Dim changestrarray As String()
                    changestrarray = Split(ChangeStr, "\n")
                    Dim changestrarrayi As Integer
                    changestrarrayi = 1
                    ChangeStr = changestrarray(0)
                    Do Until changestrarray.Length = changestrarrayi
                        ChangeStr = ChangeStr + vbCrLf + changestrarray(changestrarrayi)
                        changestrarrayi = changestrarrayi + 1
                    Loop
                End If

                Dim selectionstartR As Integer
                ' The caret is saved because replacing Text resets the selection; it is put back
                ' after the recoloring round trip.
                selectionstartR = RichTextBox1.SelectionStart

                ' The start offset makes this replace the first match at or after the caret,
                ' leaving earlier matches unchanged.
                RichTextBox1.Text = reg3.Replace(RichTextBox1.Text, ChangeStr, 1, RichTextBox1.SelectionStart)

                RichTextBox3.Rtf = RichTextBox1.Rtf
                RichTextBox3.SelectAll()
                RichTextBox3.SelectionColor = Color.Black
                RichTextBox1.Rtf = RichTextBox3.Rtf
                RichTextBox1.SelectionStart = selectionstartR
                Search.ChangeText()
                LineNumber()
                i = i + 1
                '色の取得
            ElseIf itemstr = "041a" Then

                Dim RunMacroRST2 As String

                ' This command consumes twelve items in a fixed order: menu main RGB, menu sub
                ' RGB, line main RGB and line sub RGB. All of them must be present, and each value
                ' must be 0 to 255 for Color.FromArgb to accept it.
                RunMacroRST2 = strArray(i)
                MenuMainR = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 1)
                MenuMainG = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 2)
                MenuMainB = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 3)
                MenuSubR = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 4)
                MenuSubG = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 5)
                MenuSubB = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 6)
                LineMainR = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 7)
                LineMainG = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 8)
                LineMainB = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 9)
                LineSubR = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 10)
                LineSubG = RunMacroRST2.Substring(4)

                RunMacroRST2 = strArray(i + 11)
                LineSubB = RunMacroRST2.Substring(4)

                ' The main menu color fills TableLayoutPanel1 and the label backgrounds, and the
                ' sub color is used for the form background and the label text. RichTextBox2, the
                ' line-number box, takes the two line colors.
                TableLayoutPanel1.BackColor = Color.FromArgb(MenuMainR, MenuMainG, MenuMainB)
                Me.BackColor = Color.FromArgb(MenuSubR, MenuSubG, MenuSubB)
                Label1.BackColor =
    Color.FromArgb(MenuMainR, MenuMainG, MenuMainB)

                Label1.ForeColor =
    Color.FromArgb(MenuSubR, MenuSubG, MenuSubB)

                Label2.BackColor =
    Color.FromArgb(MenuMainR, MenuMainG, MenuMainB)

                Label2.ForeColor =
    Color.FromArgb(MenuSubR, MenuSubG, MenuSubB)

                Label3.BackColor =
    Color.FromArgb(MenuMainR, MenuMainG, MenuMainB)

                Label3.ForeColor =
    Color.FromArgb(MenuSubR, MenuSubG, MenuSubB)

                Label4.BackColor =
    Color.FromArgb(MenuMainR, MenuMainG, MenuMainB)

                Label4.ForeColor =
    Color.FromArgb(MenuSubR, MenuSubG, MenuSubB)

                Label5.BackColor =
    Color.FromArgb(MenuMainR, MenuMainG, MenuMainB)

                Label5.ForeColor =
    Color.FromArgb(MenuSubR, MenuSubG, MenuSubB)

                Label6.BackColor =
    Color.FromArgb(MenuMainR, MenuMainG, MenuMainB)

                Label6.ForeColor =
    Color.FromArgb(MenuSubR, MenuSubG, MenuSubB)

                RichTextBox2.BackColor =
    Color.FromArgb(LineMainR, LineMainG, LineMainB)

                RichTextBox2.ForeColor =
    Color.FromArgb(LineSubR, LineSubG, LineSubB)

                ' All twelve values are saved under the Color key so that the same colors can be
                ' restored from the registry.
                Dim reg As Microsoft.Win32.RegistryKey =
           Microsoft.Win32.Registry.CurrentUser.CreateSubKey(
               "Software\TouchingEditor\Color")

                reg.SetValue("MenuMainR", MenuMainR)
                reg.SetValue("MenuMainG", MenuMainG)
                reg.SetValue("MenuMainB", MenuMainB)
                reg.SetValue("MenuSubR", MenuSubR)
                reg.SetValue("MenuSubG", MenuSubG)
                reg.SetValue("MenuSubB", MenuSubB)
                reg.SetValue("LineMainR", LineMainR)
                reg.SetValue("LineMainG", LineMainG)
                reg.SetValue("LineMainB", LineMainB)
                reg.SetValue("LineSubR", LineSubR)
                reg.SetValue("LineSubG", LineSubG)
                reg.SetValue("LineSubB", LineSubB)
                reg.Close()
                ' This skips the eleven extra color items; the loop's own step passes the twelfth.
                i = i + 11
                '計算置換
            ElseIf itemstr = "051a" Then
                CalcReplace()
                '計算コピー
            ElseIf itemstr = "051b" Then
                CalcMsg()
                '計算挿入
            ElseIf itemstr = "051c" Then
                CalcInsert()
                '文書フォルダを開く
            ElseIf itemstr = "052a" Then
                ' Process.Start on a folder path opens that folder in the shell, here the user's
                ' Documents folder.
                Process.Start(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
                'Tweet
            ElseIf itemstr = "053a" Then
                TweetSelected()
                '小字
            ElseIf itemstr = "053b" Then
                lowchange()
                '大字
            ElseIf itemstr = "053c" Then
                capitalChange()
                '全角
            ElseIf itemstr = "053d" Then
                halfChange()
                '半角
            ElseIf itemstr = "053e" Then
                fullchange()
            End If
        Next
    End Sub

End Class
