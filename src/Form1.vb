' A tabbed-menu text editor window: seven labels act as large buttons whose meaning depends on the
' page named in menu1, which ShowPage sets and each LabelN_Click branches on. RichTextBox1 holds
' the text, RichTextBox2 shows its line numbers as rebuilt by LineNumber, and RichTextBox3,
' RichTextBox4 and RichTextBox5 serve as overlays or a scratch area for drops, line edits and
' pastes. While OnMacro is "On", each command appends a comma-led four-character step code, plus
' any argument, to MacroText. File, theme and replay actions hand such a string to RunMacro
' through RunMacroText, and Mode drives colouring through ModeColor and PaintText. Option Compare
' Text makes plain = and InStr comparisons here ignore case, which is why change detection calls
' StrComp with CompareMethod.Binary.
Option Compare Text
Imports System.Runtime.InteropServices
Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the label page on display: "" is the root page, otherwise "ファイル", "編集" or
    ''' "編集（行の編集）"; every LabelN_Click branches on it.
    ''' </summary>
    Public menu1 As String
    Public softname As String
    ''' <summary>
    ''' Path of the open file, or "無題" until a file is loaded; the title, SaveCheck, save and
    ''' modechange all read it.
    ''' </summary>
    Public Filename As String
    Public BeforeKeyAscii As Integer
    ''' <summary>
    ''' Character code of the last key handled by RichTextBox1_KeyPress; 8 (Backspace) triggers the
    ''' scroll copy there.
    ''' </summary>
    Public KeyAscii As Integer
    ''' <summary>
    ''' Text as it stood after the last load; TextChanged and FormClosing compare against it,
    ''' case-sensitively, to decide whether the text counts as changed.
    ''' </summary>
    Public WriteBefore As String
    ''' <summary>
    ''' "On" while a macro is being recorded, "Off" otherwise; command handlers append to MacroText
    ''' only when it is "On".
    ''' </summary>
    Public OnMacro As String
    ''' <summary>
    ''' Recorded macro: a run of steps, each a comma, a four-character code such as 0230 for cut,
    ''' then any argument, e.g. ",000a5,000b0,0230".
    ''' </summary>
    Public MacroText As String
    Public css As String
    Public html As String
    ''' <summary>
    ''' Set to "On" only around modechange in RichTextBox3_DragDrop, so ModeColor colours a freshly
    ''' loaded file even though no key set PutColor.
    ''' </summary>
    Public FileOpen As String
    ''' <summary>
    ''' Encoding name for reading and writing files, one of the five names Label4 cycles through;
    ''' Load reads it from the registry.
    ''' </summary>
    Public Encode As String
    ''' <summary>
    ''' 0 until full screen is first entered through the first branch of Label6_Click, 1 afterwards;
    ''' from then on _bScreenMode alone decides the toggle.
    ''' </summary>
    Public Full As Integer
    ''' <summary>
    ''' Mirrors _bScreenMode as "On" or "Off".
    ''' </summary>
    Public FullS As String
    ''' <summary>
    ''' "On" after a key press in the editor; while recording, TextChanged records the whole text
    ''' only when it is "On". The line commands set it back to "Off".
    ''' </summary>
    Public KeyPush As String
    ''' <summary>
    ''' "text", "html" or "css"; chosen by modechange and read by ModeColor.
    ''' </summary>
    Public Mode As String
    ''' <summary>
    ''' Request flag: set to "On" by keys, pastes and TextColor, and cleared by ModeColor once it
    ''' has run, so painting happens once per request.
    ''' </summary>
    Public PutColor As String
    ''' <summary>
    ''' Print stream kept open between PrintPage calls so each page continues where the previous one
    ''' stopped; Nothing when no print job is in progress.
    ''' </summary>
    Public Reader As System.IO.StreamReader
    ''' <summary>
    ''' Offset of the first character of the caret's line, as found by SelectRow, Copyrow and
    ''' deleterow.
    ''' </summary>
    Public Startpos As Integer
    ''' <summary>
    ''' URL-encoded selection, set by TweetSelected just before the Tweet window opens.
    ''' </summary>
    Public TweetValue As String
    ''' <summary>
    ''' "On" once the user has answered Yes in SaveCheck; nothing here resets it.
    ''' </summary>
    Public SaveYes As String
    ''' <summary>
    ''' Theme colours that step 041a sets and Load reads back from the registry. Search and
    ''' ModeConfig read the menu colours through the Form1 default instance.
    ''' </summary>
    Public MenuMainR, MenuMainG, MenuMainB, MenuSubR, MenuSubG, MenuSubB As Integer
    Public LineMainR, LineMainG, LineMainB, LineSubR, LineSubG, LineSubB As Integer
    ''' <summary>
    ''' Plain replace from the caret (034a): 0 starts at the caret. LenLong is the length of the
    ''' last regex match (036t, 036k). RunMacroText is the macro that RunMacro runs.
    ''' </summary>
    Public NextSearch As Integer
    Public LenLong As Integer
    Public RunMacroText As String

    ''' <summary>
    ''' Rich edit messages that read and set the scroll position as a POINT in lParam; KeyPress
    ''' copies the editor's position to the line-number box with them.
    ''' </summary>
    Private Const EM_GETSCROLLPOS As Integer = &H4DD
    Private Const EM_SETSCROLLPOS As Integer = &H4DE

    '＜一部スクロールバーが見える事象の解消対応＞ 
    <DllImport("USER32.dll", EntryPoint:="SendMessage")> _
    Private Shared Function SendMessage(ByVal hWnd As System.IntPtr, ByVal msg As Integer, ByVal wp As Integer, ByRef lp As System.Drawing.Point) As IntPtr
    End Function
    ''' <summary>
    ''' Integer-lParam overload; the scroll calls pass a Point and so bind to the ByRef Point
    ''' overload above, which lets Windows write the position into the variable.
    ''' </summary>
    Private Declare Function SendMessage Lib "User32.Dll" Alias "SendMessage" _
        (ByVal Hdl As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' True while the window is full screen; ShowRootPage picks Label6's text from it.
    ''' </summary>
    Private _bScreenMode As Boolean
    ''' <summary>
    ''' Window state, border style and client size from before full screen, put back when leaving
    ''' it.
    ''' </summary>
    Private prevFormState As FormWindowState
    Private prevFormStyle As FormBorderStyle
    Private prevFormSize As Size

    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents RichTextBox2 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox5 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox4 As System.Windows.Forms.RichTextBox
    Friend WithEvents RichTextBox3 As System.Windows.Forms.RichTextBox
   
    ''' <summary>
    ''' Loads the first dropped file into the editor. The file is opened as code page 932
    ''' (Shift-JIS) and reopened only when Encode names another encoding: 50220 for jis, 51932 for
    ''' euc, 1200 (UTF-16) for unicode, 65001 for utf8. Because of Option Compare Text, Encode
    ''' matches regardless of case.
    ''' </summary>
    Private Sub RichTextBox3_DragDrop(sender As Object, e As DragEventArgs) Handles RichTextBox3.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim Files = e.Data.GetData(DataFormats.FileDrop)
            ' Only the first path is used when several files are dropped; Files is late bound, so
            ' Files(0) indexes the string array at run time.
            Dim strFilePath As String = Files(0)
            Filename = strFilePath
            Dim sr As New StreamReader(Filename, System.Text.Encoding.GetEncoding(932))
            If Encode = "jis" Then
                sr.Close()
                sr = New StreamReader(Filename, System.Text.Encoding.GetEncoding(50220))
            ElseIf Encode = "euc" Then
                sr.Close()
                sr = New StreamReader(Filename, System.Text.Encoding.GetEncoding(51932))
            ElseIf Encode = "unicode" Then
                sr.Close()
                sr = New StreamReader(Filename, System.Text.Encoding.GetEncoding(1200))
            ElseIf Encode = "utf8" Then
                sr.Close()
                sr = New StreamReader(Filename, System.Text.Encoding.GetEncoding(65001))
            End If
            RichTextBox1.Text = ""
            RichTextBox1.Text = sr.ReadToEnd()
            ' Setting Text fired TextChanged, which put "*" in the title because WriteBefore still
            ' held the old text; rewriting the title here removes it, and WriteBefore is then
            ' updated so later edits are measured against the loaded text.
            Me.Text = Filename & " - " & softname
            sr.Close()
            RichTextBox3.BringToFront()
            WriteBefore = RichTextBox1.Text
            LineNumber()
            ' FileOpen "On" makes ModeColor paint the new text for the Mode that modechange picks
            ' from the extension; it is turned off straight after, so later calls again need
            ' PutColor.
            FileOpen = "On"
            modechange()
            FileOpen = "Off"
            RichTextBox1.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Clicking the overlay gives it focus; the editor is put back on top of it.
    ''' </summary>
    Private Sub RichTextBox3_GotFocus(sender As Object, e As EventArgs) Handles RichTextBox3.GotFocus
        RichTextBox1.BringToFront()
    End Sub

    ''' <summary>
    ''' Shows a copy of the editor in RichTextBox3 and lifts it over the editor, so a drop over it
    ''' is handled by RichTextBox3's DragEnter, which accepts a copy, and its DragDrop, which loads
    ''' the file.
    ''' </summary>
    Private Sub RichTextBox1_DragEnter(sender As Object, e As DragEventArgs) Handles RichTextBox1.DragEnter
        RichTextBox3.Rtf = RichTextBox1.Rtf
        RichTextBox3.BringToFront()
    End Sub

    ''' <summary>
    ''' The edit commands record their step code (0210 undo, 0230 cut, 0240 copy, 0250 paste, 0260
    ''' select all) before acting, then refresh the line numbers.
    ''' </summary>
    Private Sub 元に戻すUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 元に戻すUToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",0210"
        End If
        RichTextBox1.Undo()
        LineNumber()
    End Sub

    Private Sub 切り取りToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 切り取りToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",0230"
        End If
        RichTextBox1.Cut()
        
        LineNumber()


    End Sub


    Private Sub コピーToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles コピーToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",0240"
        End If

        RichTextBox1.Copy()
        LineNumber()
    End Sub

    Private Sub 貼り付けToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 貼り付けToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",0250"
        End If
        ' The snapshot in RichTextBox3 covers the editor while the clipboard is restyled in
        ' RichTextBox5.
        RichTextBox3.Rtf = RichTextBox1.Rtf
        RichTextBox3.BringToFront()
        ' Pasting into the scratch box, forcing Meiryo UI 12 in black and cutting it again
        ' replaces the clipboard with a restyled copy, so pasted text loses its own font and
        ' colour, and the clipboard keeps that restyled copy afterwards. The Cut also leaves
        ' RichTextBox5 empty for the next paste.
        RichTextBox5.Paste()
        RichTextBox5.SelectAll()
        RichTextBox5.SelectionFont = New System.Drawing.Font("Meiryo UI", 12)
        RichTextBox5.SelectionColor = System.Drawing.Color.Black
        RichTextBox5.Cut()
        RichTextBox1.Paste()
        LineNumber()
        ' PutColor "On" makes ModeColor repaint the whole text for the current Mode, the pasted
        ' part included.
        PutColor = "On"
        ModeColor()
        RichTextBox1.BringToFront()
    End Sub

    Private Sub すべて選択ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles すべて選択ToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",0260"
        End If

        RichTextBox1.SelectAll()
    End Sub

    Private Sub RichTextBox2_Click(sender As Object, e As EventArgs) Handles RichTextBox2.Click

    End Sub


    ''' <summary>
    ''' On the root page toggles full screen; on the ファイル page opens the print preview; on the 編集
    ''' page switches to the line-editing page.
    ''' </summary>
    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

        If menu1 = "" Then


            ' First entry into full screen: Full is still 0, so this branch runs regardless of
            ' _bScreenMode and then sets Full to 1.
            If Full = 0 Then
                prevFormState = Me.WindowState
                prevFormStyle = Me.FormBorderStyle
                ' Leaving Maximized first makes the saved client size that of the normal window;
                ' the border is removed before maximizing so the maximized window covers the whole
                ' screen.
                If Me.WindowState = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Normal
                End If
                prevFormSize = Me.ClientSize
                Me.FormBorderStyle = FormBorderStyle.None
                Me.WindowState = FormWindowState.Maximized
                Label6.Text = "通常表示"
                _bScreenMode = True
                Full = 1
                FullS = "On"
                If OnMacro = "On" Then
                    MacroText = MacroText & ",0030"
                End If
            Else
                If Me._bScreenMode = False Then
                    'デフォルトサイズを記憶
                    prevFormState = Me.WindowState
                    prevFormStyle = Me.FormBorderStyle
                    'フルスクリーン
                    If Me.WindowState = FormWindowState.Maximized Then
                        Me.WindowState = FormWindowState.Normal
                    End If
                    Me.ClientSize = New Size(Me.Width, Me.Height)
                    prevFormSize = Me.ClientSize
                    Me.FormBorderStyle = FormBorderStyle.None
                    Me.WindowState = FormWindowState.Maximized
                    Label6.Text = "通常表示"
                    Me._bScreenMode = True
                    If OnMacro = "On" Then
                        MacroText = MacroText & ",0030"
                    End If
                    FullS = "On"
                Else
                    '解除
                    Me.ClientSize = prevFormSize
                    ' When the earlier state was Maximized the window is first made Normal, so
                    ' that restoring the border and then Maximized again re-sizes it with its
                    ' border.
                    If prevFormState = FormWindowState.Maximized Then
                        Me.WindowState = FormWindowState.Normal
                    End If
                    Me.FormBorderStyle = prevFormStyle
                    Me.WindowState = prevFormState
                    Label6.Text = "全画面" & vbNewLine & "表示"
                    Me._bScreenMode = False
                    If OnMacro = "On" Then
                        MacroText = MacroText & ",0040"
                    End If
                    FullS = "Off"
                    Me.Height = Me.Height + 10
                End If
            End If
        ElseIf menu1 = "ファイル" Then
            ' PrintPage draws the preview pages too, so the preview fills Reader and closes it
            ' just as a print does.
            Dim ppVar As New Windows.Forms.PrintPreviewDialog
            ppVar.Document = PrintDocument1
            ppVar.Text = "印刷プレビュー"
            ppVar.MinimizeBox = True
            ppVar.WindowState = FormWindowState.Maximized
            ' Mono's preview leaves its own PrintController on PrintDocument1, and the print button
            ' of its ToolBar (the first) prints nothing: both are put right here. The .NET preview
            ' has no ToolBar.
            AddHandler ppVar.FormClosed, Sub() PrintDocument1.PrintController = New Printing.StandardPrintController
            For Each previewBar In ppVar.Controls.OfType(Of ToolBar)()
                AddHandler previewBar.ButtonClick, Sub(bar, args) If previewBar.Buttons.IndexOf(args.Button) = 0 Then PrintDocument1.PrintController = New Printing.StandardPrintController : PrintDocument1.Print()
            Next
            ' Show is modeless, so the preview stays open beside the editor.
            ppVar.Show()

        ElseIf menu1 = "編集" Then
            ' Sets the labels directly rather than through ShowPage; Label5 "戻る" leads back to the
            ' root page, not to 編集.
            Label1.Text = "行の選択"
            Label2.Text = "行の複製"
            Label3.Text = "行の削除"
            Label4.Text = ""
            Label5.Text = "戻る"
            Label6.Text = ""
            Label7.Text = ""
            menu1 = "編集（行の編集）"
        End If

    End Sub

    ''' <summary>
    ''' Prints RichTextBox1 page by page, wrapping lines at the margin width and using Reader to
    ''' remember where the previous page stopped.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim kariPath As String = ""

        ' First page of a job: the text is written to Print.txt beside the program in Shift-JIS
        ' and reopened, so characters that encoding cannot hold are not printed as typed.
        If IsNothing(Reader) Then
            kariPath = My.Application.Info.DirectoryPath & "\Print.txt"
            Dim sw As New StreamWriter(kariPath, False, System.Text.Encoding.GetEncoding("shift_jis"))
            sw.Write(RichTextBox1.Text)
            sw.Close()
            Reader = New StreamReader(kariPath, System.Text.Encoding.GetEncoding("Shift-JIS"))
        End If

        ' Mono's printer Graphics takes display units (1/100 inch) as points: they are scaled back
        ' so that a page holds what the preview shows.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not PrintDocument1.PrintController.IsPreview Then
            e.Graphics.ScaleTransform(0.72F, 0.72F)
        End If
        Dim PrintFont As New System.Drawing.Font("Meiryo UI", 12)
        Dim fontHeight As Single = PrintFont.GetHeight(e.Graphics)
        Dim charCode As Integer
        Dim line As String
        Dim lineWidth As Integer = 0
        Dim left As Integer = e.MarginBounds.X
        Dim top As Integer = e.MarginBounds.Y
        Do
            ' １行分を文字列として読み込む（ワードラップもここで行う）
            line = ""
            lineWidth = 0
            ' Builds one line a character at a time with Peek, consuming a character only once it
            ' is known to fit, so a character that overflows stays in the stream and starts the
            ' next line.
            Do While True
                charCode = Reader.Peek()
                ' データの末尾に達した
                If charCode < 0 Then
                    Exit Do
                End If
                Select Case charCode
                    ' 改行文字（CRとLFの両方）のとき入力終了
                    Case &HD, &HA
                        Reader.Read()
                        ' \r\nの両方が現れる場合は”\r\n”で１文字なので\nを飛ばす
                        If charCode = &HD AndAlso Reader.Peek = Asc(vbLf) Then
                            Reader.Read()
                        End If
                        Exit Do
                End Select
                ' ある文字を加えたことによる文字列の幅を取得する
                With e.Graphics.MeasureString(line & Convert.ToChar(charCode), PrintFont)
                    lineWidth = CInt(.Width)
                End With
                ' 印刷範囲を超えていたら入力終了
                If lineWidth > e.MarginBounds.Width Then
                    Exit Do
                End If
                ' Example: with MarginBounds.Width 650, if "…abc" measures 640 and "…abcd" 655,
                ' the loop stops before reading "d", so "…abc" is drawn and "d" opens the next
                ' line.
                Reader.Read()
                line = line & Convert.ToChar(charCode)
            Loop
            ' 印刷する文字がなくなった場合
            If Len(line) = 0 AndAlso charCode < 0 Then
                ' A blank line (nothing gathered but a CR or LF read) is still drawn, empty, and
                ' moves top down; only end of data with nothing gathered ends the page.
                Exit Do
            End If
            ' １行分印刷する
            e.Graphics.DrawString(line, PrintFont, _
                                  System.Drawing.Brushes.Black, left, top)
            ' 次の行の印刷開始位置を求める
            top = CInt(top + fontHeight)
            ' まだテキストが残っていて印刷範囲の下端になった場合
            If Reader.Peek >= 0 AndAlso _
                top + fontHeight > e.MarginBounds.Y + e.MarginBounds.Height Then
                ' 印刷を続けることを宣言する
                e.HasMorePages = True
                Exit Do
            End If
        Loop
        PrintFont.Dispose()
        ' 印刷文字がなくなった場合
        If Not e.HasMorePages Then
            ' ストリームを閉じてReaderを解放する
            Reader.Close()
            ' After the last page the stream is closed and Reader cleared, so the next PrintPage
            ' call starts a new job from the current text.
            Reader = Nothing
        End If
        If OnMacro = "On" Then
            ' Step 0150 is appended once per page rendered, preview pages included.
            MacroText = MacroText & ",0150"
        End If
    End Sub


    ''' <summary>
    ''' Every key marks the text for recolouring; KeyPush is set here only while recording, though
    ''' KeyPress sets it in every case.
    ''' </summary>
    Private Sub RichTextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles RichTextBox1.KeyDown
        PutColor = "On"
        If OnMacro = "On" Then
            KeyPush = "On"
        End If
    End Sub

    ''' <summary>
    ''' With menu1 "ファイル" the click closes the window, so FormClosing asks to save unsaved changes.
    ''' With "編集" it selects all text.
    ''' </summary>
    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
        If menu1 = "" Then
            Exit Sub
        ElseIf menu1 = "ファイル" Then
            Me.Close()
        ElseIf menu1 = "編集" Then
            If OnMacro = "On" Then
                MacroText = MacroText & ",0260"
            End If
            RichTextBox1.SelectAll()
        End If
        

    End Sub
  

   

    Private Sub Form1_Closing(sender As Object, e As EventArgs) Handles Me.FormClosing
        ' A binary comparison, so a change of case alone counts too. SaveCheck runs only when the
        ' text differs from what was loaded, and closing goes on whatever is answered.
        If StrComp(WriteBefore, RichTextBox1.Text, CompareMethod.Binary) = 0 Then

        Else

        SaveCheck()

        End If

    End Sub

    ''' <summary>
    ''' Looks for the "*" that TextChanged puts in the title; without it no question is asked.
    ''' </summary>
    Public Sub SaveCheck()
        Dim kazu As Integer
        Dim reply As DialogResult
        kazu = InStr(Me.Text, "*", CompareMethod.Text)
        If kazu <> 0 Then
            reply = MessageBox.Show(Filename & "への変更内容を保存しますか？", softname, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            If reply = Windows.Forms.DialogResult.Yes Then
                ' On No nothing is saved; on Yes an untitled file goes through save(), whose
                ' dialog may still be cancelled.
                SaveYes = "On"
                ' Filename "無題" goes to save(). Other files are overwritten through step 0140, in
                ' the encoding chosen on the ファイル page.
                If Filename = "無題" Then
                    save()
                Else
                    RunFileStep(",0140" & Filename)
                End If
            ElseIf reply = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
    End Sub


    ''' <summary>
    ''' Selects the caret's line without its line break. InStrRev searches 1-based positions 1 to
    ''' SelectionStart for the last LF, and that position equals the 0-based offset of the line's
    ''' first character; 0 means the first line. Example: text "ab"&amp;LF&amp;"cd", caret at 4: the
    ''' LF is at position 3, so Startpos is 3, Left gives "ab"&amp;LF, which splits into 2 parts,
    ''' and lines(1) = "cd" is selected from 3 for 2.
    ''' </summary>
    Public Sub SelectRow()

        Dim selectstring As String
        Dim selectlen As Integer
        Dim selectionstartR As Integer = RichTextBox1.SelectionStart
        Try
            ' InStrRev throws when its start is 0, that is with the caret at the very start; the
            ' selection is then left as it is.
            Startpos = InStrRev(RichTextBox1.Text, vbLf, selectionstartR)
        Catch ex As Exception
            Exit Sub
        End Try
        Dim textBefore As String = Strings.Left(RichTextBox1.Text, Startpos)
        Dim linesBefore() As String = textBefore.Split(vbLf)
        Dim lines() As String = RichTextBox1.Text.Split(vbLf)
        ' The number of parts in the text before the line start is the 1-based line number, so
        ' this indexes the caret's line.
        selectstring = lines(linesBefore.Length - 1)
        selectlen = Len(selectstring)
        RichTextBox1.SelectionStart = Startpos
        RichTextBox1.SelectionLength = selectlen
        KeyPush = "Off"
    End Sub

    ''' <summary>
    ''' Duplicates the caret's line above itself, finding the line as SelectRow does; RichTextBox4
    ''' shows a snapshot over the editor while the text is rewritten.
    ''' </summary>
    Public Sub Copyrow()
        RichTextBox4.Rtf = RichTextBox1.Rtf
        RichTextBox4.SelectionStart = RichTextBox1.SelectionStart
        RichTextBox4.BringToFront()
        Dim selectstring As String
        Dim selectlen As Integer
        Dim selectionstartR As Integer = RichTextBox1.SelectionStart
        Try
            Startpos = InStrRev(RichTextBox1.Text, vbLf, selectionstartR)
        Catch ex As Exception
            RichTextBox1.BringToFront()
            Exit Sub
        End Try
        Dim textBefore As String = Strings.Left(RichTextBox1.Text, Startpos)
        Dim linesBefore() As String = textBefore.Split(vbLf)
        Dim lines() As String = RichTextBox1.Text.Split(vbLf)
        selectstring = lines(linesBefore.Length - 1)
        selectlen = Len(selectstring)
        RichTextBox1.SelectionStart = Startpos
        RichTextBox1.SelectionLength = selectlen
        ' The line plus LF is inserted at the line start, so the copy sits above the original and
        ' the caret's old offset now falls on the same column of the copy. Assigning Text rewrites
        ' the whole content.
        RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, selectstring & vbLf)
        RichTextBox1.SelectionStart = selectionstartR
        LineNumber()
        RichTextBox1.BringToFront()
        KeyPush = "Off"
    End Sub

    ''' <summary>
    ''' Selects the caret's line and sends Backspace. SendKeys queues the key, so it is handled
    ''' after this method returns, by the control with focus. A line with text is emptied but keeps
    ''' its break; on an empty line the selection is empty, so Backspace removes the break before it
    ''' and joins it to the line above.
    ''' </summary>
    Public Sub deleterow()
        RichTextBox4.Rtf = RichTextBox1.Rtf
        RichTextBox4.SelectionStart = RichTextBox1.SelectionStart
        RichTextBox4.BringToFront()
        Dim selectstring As String
        Dim selectlen As Integer
        Dim selectionstartR As Integer = RichTextBox1.SelectionStart
        Try
            Startpos = InStrRev(RichTextBox1.Text, vbLf, selectionstartR)
        Catch ex As Exception
            ' The caret is at the very start, so its line starts there too.
            Startpos = 0
        End Try

        Dim textBefore As String = Strings.Left(RichTextBox1.Text, Startpos)
        Dim linesBefore() As String = textBefore.Split(vbLf)
        Dim lines() As String = RichTextBox1.Text.Split(vbLf)
        selectstring = lines(linesBefore.Length - 1)
        selectlen = Len(selectstring)
        RichTextBox1.SelectionStart = Startpos
        RichTextBox1.SelectionLength = selectlen
        SendKeys.Send("{BACKSPACE}")
        RichTextBox1.BringToFront()
        KeyPush = "Off"

    End Sub


    ''' <summary>
    ''' Evaluates the selection as arithmetic and puts the result in its place. × and ÷ become * and
    ''' /, and full-width characters are narrowed, so "１０÷４" becomes "10/4". A DataTable expression
    ''' column does the arithmetic; its value, stored as a String, is converted to Integer, so "2.5"
    ''' becomes 2 by banker's rounding.
    ''' </summary>
    Public Sub CalcReplace()
        ' 選択された文字列を取得
        Dim str As String = RichTextBox1.SelectedText
        If (str = "") Then
            MsgBox("選択範囲がありません。")
            Exit Sub
        End If
        str = Replace(str, "×", "*")
        str = Replace(str, "÷", "/")
        ' 半角に変換
        str = StrConv(str, VbStrConv.Narrow, 0)

        ' 計算・結果を表示
        Dim tab As DataTable = New DataTable
        Try
            ' A selection that is no valid expression (a word such as "abc" is read as an unknown
            ' column name), or whose value cannot be read as an Integer, throws here and only
            ' shows the message.
            tab.Columns.Add("数式", GetType(String), str)
            Dim res As Integer = tab.Rows.Add()("数式")
            RichTextBox1.SelectedText = res
        Catch ex As Exception
            MsgBox("計算できない文字が選択範囲に含まれています。")
        End Try

    End Sub

    ''' <summary>
    ''' Same evaluation as CalcReplace, but the result is only shown in a message box.
    ''' </summary>
    Public Sub CalcMsg()
        ' 選択された文字列を取得
        Dim str As String = RichTextBox1.SelectedText
        If (str = "") Then
            MsgBox("選択範囲がありません。")
            Exit Sub
        End If
        str = Replace(str, "×", "*")
        str = Replace(str, "÷", "/")
        ' 半角に変換
        str = StrConv(str, VbStrConv.Narrow, 0)

        ' 計算・結果を表示
        Dim tab As DataTable = New DataTable
        Try
            tab.Columns.Add("数式", GetType(String), str)
            Dim res As Integer = tab.Rows.Add()("数式")
            MsgBox("計算結果は" & res & "です。")
        Catch ex As Exception
            MsgBox("計算できない文字が選択範囲に含まれています。")
        End Try

    End Sub

    ''' <summary>
    ''' Same evaluation, keeping the original selection and appending "=" and the result, so "3×4"
    ''' becomes "3×4=12".
    ''' </summary>
    Public Sub CalcInsert()
        ' 選択された文字列を取得
        Dim str As String = RichTextBox1.SelectedText
        If (str = "") Then
            MsgBox("選択範囲がありません。")
            Exit Sub
        End If
        str = Replace(str, "×", "*")
        str = Replace(str, "÷", "/")
        ' 半角に変換
        str = StrConv(str, VbStrConv.Narrow, 0)

        ' 計算・結果を表示
        Dim tab As DataTable = New DataTable
        Try
            tab.Columns.Add("数式", GetType(String), str)
            Dim res As Integer = tab.Rows.Add()("数式")
            RichTextBox1.SelectedText = RichTextBox1.SelectedText & "=" & res
        Catch ex As Exception
            MsgBox("計算できない文字が選択範囲に含まれています。")
        End Try

    End Sub

    ''' <summary>
    ''' Records caret moves as step 000a with the start and 000b with the length, e.g.
    ''' ",000a12,000b0".
    ''' </summary>
    Private Sub RichTextBox1_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RichTextBox1.SelectionChanged
        If OnMacro = "On" Then
            MacroText = MacroText & ",000a" & RichTextBox1.SelectionStart & ",000b" & RichTextBox1.SelectionLength
        End If
    End Sub

    ''' <summary>
    ''' This menu item records no step; 選択範囲をつぶやく records 053a.
    ''' </summary>
    Private Sub Twitterで選択範囲をつぶやくToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Twitterで選択範囲をつぶやくToolStripMenuItem.Click
        TweetSelected()
    End Sub


    ''' <summary>
    ''' WebUtility.UrlEncode turns spaces into "+" and other reserved characters into %XX; the Tweet
    ''' window is modeless and owned by this form.
    ''' </summary>
    Public Sub TweetSelected()
        TweetValue = Net.WebUtility.UrlEncode(RichTextBox1.SelectedText)
        Dim twe As New Tweet()
        twe.Show(Me)
    End Sub

    Private Sub 選択範囲をつぶやくToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 選択範囲をつぶやくToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",053a"
        End If
        TweetSelected()
    End Sub


    ''' <summary>
    ''' Calculation steps 051a, 051b and 051c are appended after the call, so they are recorded even
    ''' when the calculation showed an error.
    ''' </summary>
    Private Sub 計算結果と置き換えToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 計算結果と置き換えToolStripMenuItem.Click
        CalcReplace()
        If OnMacro = "On" Then
            MacroText = MacroText & ",051a"
        End If
    End Sub

    Private Sub 計算結果を表示ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 計算結果を表示ToolStripMenuItem.Click
        CalcMsg()
        If OnMacro = "On" Then
            MacroText = MacroText & ",051b"
        End If

    End Sub

    Private Sub 計算結果を入力ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 計算結果を入力ToolStripMenuItem.Click
        CalcInsert()
        If OnMacro = "On" Then
            MacroText = MacroText & ",051c"
        End If
    End Sub


    ''' <summary>
    ''' Line steps 026a (select), 026b (duplicate) and 026c (delete) are recorded before the action.
    ''' </summary>
    Private Sub 行選択SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 行選択SToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",026a"
        End If
        SelectRow()

    End Sub

    Private Sub 行複製CToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 行複製CToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",026b"
        End If
        Copyrow()

    End Sub

    Private Sub 行削除DToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles 行削除DToolStripMenuItem.Click
        If OnMacro = "On" Then
            MacroText = MacroText & ",026c"
        End If
        deleterow()

    End Sub

    ''' <summary>
    ''' Lower-cases the selection by rebuilding Text with the selection removed and the converted
    ''' text inserted, then reselects it. ToLower maps each character to one character, so the old
    ''' length still covers the result. Each Text assignment fires TextChanged.
    ''' </summary>
    Public Sub lowchange()
        Dim select_point As Integer = RichTextBox1.SelectionStart
        Dim select_length As Integer = RichTextBox1.SelectionLength
        Dim selec_text As String = RichTextBox1.SelectedText
        Dim convertedText As String = selec_text.ToLower
        RichTextBox1.Text = RichTextBox1.Text.Remove(select_point, select_length)
        RichTextBox1.SelectionStart = select_point
        RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, convertedText)
        RichTextBox1.SelectionStart = select_point
        RichTextBox1.SelectionLength = select_length
    End Sub


    ''' <summary>
    ''' Upper-case counterpart of lowchange; the length again stays the same.
    ''' </summary>
    Public Sub capitalChange()
        Dim select_point As Integer = RichTextBox1.SelectionStart
        Dim select_length As Integer = RichTextBox1.SelectionLength
        Dim selec_text As String = RichTextBox1.SelectedText
        Dim convertedText As String = selec_text.ToUpper
        RichTextBox1.Text = RichTextBox1.Text.Remove(select_point, select_length)
        RichTextBox1.SelectionStart = select_point
        RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, convertedText)
        RichTextBox1.SelectionStart = select_point
        RichTextBox1.SelectionLength = select_length
    End Sub

    ''' <summary>
    ''' Narrows the selection the same way, selecting the result by its own length.
    ''' </summary>
    Public Sub halfChange()
        Dim select_point As Integer = RichTextBox1.SelectionStart
        Dim select_length As Integer = RichTextBox1.SelectionLength
        Dim selec_text As String = RichTextBox1.SelectedText
        ' Narrowing can change the length: "ガ" becomes "ｶﾞ", two characters, so the converted text
        ' is selected by its own length.
        Dim convertedText As String = StrConv(selec_text, VbStrConv.Narrow, 0)
        RichTextBox1.Text = RichTextBox1.Text.Remove(select_point, select_length)
        RichTextBox1.SelectionStart = select_point
        RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, convertedText)
        RichTextBox1.SelectionStart = select_point
        RichTextBox1.SelectionLength = Len(convertedText)
    End Sub

    ''' <summary>
    ''' Widens the selection through ToWide; widening can shorten the text, for example "ｶﾞ" (two
    ''' characters) becomes "ガ", so the result is selected by its own length.
    ''' </summary>
    Public Sub fullchange()
        Dim select_point As Integer = RichTextBox1.SelectionStart
        Dim select_length As Integer = RichTextBox1.SelectionLength
        Dim selec_text As String = RichTextBox1.SelectedText
        Dim convertedText As String = ToWide(selec_text)
        RichTextBox1.Text = RichTextBox1.Text.Remove(select_point, select_length)
        RichTextBox1.SelectionStart = select_point
        RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, convertedText)
        RichTextBox1.SelectionStart = select_point
        RichTextBox1.SelectionLength = Len(convertedText)
    End Sub

    ''' <summary>
    ''' Backslash, double quote and apostrophe are swapped for ￥, ” and ’ before StrConv widens the
    ''' rest, so those three come out as these characters whatever Wide would make of them.
    ''' </summary>
    Public Function ToWide(ByVal Value As String) As String
        Dim WideValue As String = Replace(Value, "\", "￥")
        WideValue = Replace(WideValue, Chr(34), ChrW(&H201D))
        WideValue = Replace(WideValue, "'", "’")
        Return StrConv(WideValue, VbStrConv.Wide)
    End Function

    ''' <summary>
    ''' Case and width steps 053b to 053e are appended after the conversion.
    ''' </summary>
    Private Sub 小文字に変換ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 小文字に変換ToolStripMenuItem.Click
        lowchange()
        If OnMacro = "On" Then
            MacroText = MacroText & ",053b"
        End If
    End Sub

    Private Sub 大文字に変換ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 大文字に変換ToolStripMenuItem.Click
        capitalChange()
        If OnMacro = "On" Then
            MacroText = MacroText & ",053c"
        End If
    End Sub

    Private Sub 半角に変換ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 半角に変換ToolStripMenuItem.Click
        halfChange()
        If OnMacro = "On" Then
            MacroText = MacroText & ",053d"
        End If
    End Sub

    Private Sub 全角に変換ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 全角に変換ToolStripMenuItem.Click
        fullchange()
        If OnMacro = "On" Then
            MacroText = MacroText & ",053e"
        End If
    End Sub
    ''' <summary>
    ''' Runs before the typed character reaches the text, so LineNumber and ModeColor here see the
    ''' text without it; TextChanged refreshes the numbers again afterwards.
    ''' </summary>
    Private Sub RichTextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RichTextBox1.KeyPress
        KeyAscii = AscW(e.KeyChar)
        ' On Backspace (code 8) the editor's scroll position is copied to RichTextBox2 so the line
        ' numbers stay level with the text.
        If KeyAscii = 8 Then
            Dim curPos As New System.Drawing.Point 'スクロールの現在位置を格納する変数
            'ＥＭ＿ＧＥＴＳＣＲＯＬＬＰＯＳメッセージ送信
            SendMessage(RichTextBox1.Handle, EM_GETSCROLLPOS, 0, curPos)
            SendMessage(RichTextBox2.Handle, EM_SETSCROLLPOS, 0, curPos)
        End If
        LineNumber()
        KeyPush = "On"
        ModeColor()
        BeforeKeyAscii = AscW(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Sets the untitled state and shows the root page, then applies the saved theme and reads the
    ''' saved encoding. OnMacro must be "Off" before ShowRootPage, which picks Label5's text from
    ''' it.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        softname = "TouchingEditor"
        Filename = "無題"
        Me.Text = Filename & " - " & softname
        Mode = "text"
        OnMacro = "Off"
        Full = 0
        ShowRootPage()
        ' The theme is read back from where step 041a writes it and applied through that step.
        Dim colorReg = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\TouchingEditor\Color")
        RunMacroText = ""
        For Each colorName In {"MenuMainR", "MenuMainG", "MenuMainB", "MenuSubR", "MenuSubG", "MenuSubB",
                               "LineMainR", "LineMainG", "LineMainB", "LineSubR", "LineSubG", "LineSubB"}
            ' CreateSubKey opens the key, or creates it on first run, so GetValue always has a key
            ' to read; a missing value falls back to 80 for the Main names and 200 for the others.
            ' Twelve ",041a<value>" steps are built in the order of the colour fields and run as
            ' one macro.
            RunMacroText = RunMacroText & ",041a" & colorReg.GetValue(colorName, If(colorName.Contains("Main"), 80, 200))
        Next
        RunMacro()
        ' Encode defaults to "Shift-JIS" when no value is stored.
        Encode = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\TouchingEditor\Encode").GetValue("Encode", "Shift-JIS")
    End Sub

    ''' <summary>
    ''' Root page: ファイル, 編集, 検索・置換 and モード on Label1 to Label4, the macro toggle on Label5, the
    ''' full-screen toggle on Label6, Label7 empty.
    ''' </summary>
    Private Sub ShowRootPage()
        ShowPage("", "ファイル", "編集", "検索・置換", "モード", If(OnMacro = "On", "記録終了", "マクロ記録"),
                 If(_bScreenMode, "通常表示", "全画面" & vbNewLine & "表示"), "")
    End Sub

    ''' <summary>
    ''' Shows a menu page: its name goes to menu1 and the texts to Label1 to Label7.
    ''' </summary>
    Private Sub ShowPage(ByVal page As String, ByVal ParamArray texts As String())
        ' texts needs at least seven entries, one per label; every caller passes exactly seven.
        menu1 = page
        Dim labels = {Label1, Label2, Label3, Label4, Label5, Label6, Label7}
        For i = 0 To labels.Length - 1
            labels(i).Text = texts(i)
        Next
    End Sub

    ''' <summary>
    ''' On the ファイル page Label1 runs step 0110; on the editing pages it undoes or selects the line.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        If menu1 = "" Then
            ShowPage("ファイル", "新規", "開く", "保存", "文字コード" & vbNewLine & Encode, "戻る", "印刷" & vbNewLine & "プレビュー", "終了")
        ElseIf menu1 = "ファイル" Then
            RunFileStep(",0110")
        ElseIf menu1 = "編集" Then
            元に戻すUToolStripMenuItem_Click(sender, e)
        ElseIf menu1 = "編集（行の編集）" Then
            行選択SToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' On the ファイル page a file is chosen first and its path appended to step 0120; a cancelled
    ''' dialog runs nothing.
    ''' </summary>
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        If menu1 = "" Then
            ShowPage("編集", "元に戻す", "切り取り", "コピー", "貼り付け", "戻る", "行の編集", "すべて選択")
        ElseIf menu1 = "ファイル" Then
            Dim dialog As New OpenFileDialog
            If dialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                RunFileStep(",0120" & dialog.FileName)
            End If
        ElseIf menu1 = "編集" Then
            切り取りToolStripMenuItem_Click(sender, e)
        ElseIf menu1 = "編集（行の編集）" Then
            行複製CToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click
        If menu1 = "" Then
            ' Search and ModeConfig are shown through their default instances.
            Search.Show()
        ElseIf menu1 = "ファイル" Then
            save()
        ElseIf menu1 = "編集" Then
            コピーToolStripMenuItem_Click(sender, e)
        ElseIf menu1 = "編集（行の編集）" Then
            行削除DToolStripMenuItem_Click_1(sender, e)
        End If
    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        If menu1 = "" Then
            ModeConfig.Show()
        ElseIf menu1 = "ファイル" Then
            ' Steps to the next name, wrapping round: "euc" (index 2) gives "unicode", "utf8"
            ' (index 4) gives (4+1) Mod 5 = 0, "Shift-JIS". Array.IndexOf compares exactly, so a
            ' name in other casing or not in the list gives -1 and thus "Shift-JIS". The label is
            ' rebuilt from Encode after the step has run.
            Dim encodes As String() = {"Shift-JIS", "jis", "euc", "unicode", "utf8"}
            RunFileStep(",0130" & encodes((Array.IndexOf(encodes, Encode) + 1) Mod encodes.Length))
            Label4.Text = "文字コード" & vbNewLine & Encode
        ElseIf menu1 = "編集" Then
            貼り付けToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' On the root page starts recording (clearing the last macro) or stops it; on the other
    ''' pages it is 戻る. Either way the root page is shown.
    ''' </summary>
    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        ' Starting a recording clears MacroText; stopping keeps it for マクロの実行.
        If menu1 = "" Then
            If OnMacro = "On" Then
                OnMacro = "Off"
            Else
                MacroText = ""
                OnMacro = "On"
            End If
        End If
        ShowRootPage()
    End Sub

    ''' <summary>
    ''' Runs a file step of RunMacro (0110, 0120, 0130, 0140) and records it while a macro is
    ''' being recorded.
    ''' </summary>
    Private Sub RunFileStep(ByVal macroStep As String)
        ' RunMacroText is overwritten, so any earlier value is lost; the step is appended to
        ' MacroText only after it has run.
        RunMacroText = macroStep
        RunMacro()
        If OnMacro = "On" Then
            MacroText = MacroText & macroStep
        End If
    End Sub

    ''' <summary>
    ''' Saves through step 0140; the untitled file "無題" asks for a name first.
    ''' </summary>
    Public Sub save()
        ' Cancelling the dialog saves and records nothing; Filename itself is not changed here.
        Dim path As String = Filename
        If Filename = "無題" Then
            Dim dialog As New SaveFileDialog
            If dialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            path = dialog.FileName
        End If
        RunFileStep(",0140" & path)
    End Sub

    Private Sub マクロの実行ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles マクロの実行ToolStripMenuItem.Click
        ' Replays the macro as it stands in MacroText.
        RunMacroText = MacroText
        RunMacro()
    End Sub

    ''' <summary>
    ''' Typed text is recorded as step 0000, which replays the whole text. A text that differs
    ''' from WriteBefore puts "*" in the title, which SaveCheck looks for.
    ''' </summary>
    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged
        ' Each recorded step carries the full text after the change, so typing "abc" records three
        ' steps ending in ",0000abc".
        If OnMacro = "On" And KeyPush = "On" Then
            MacroText = MacroText & ",0000" & RichTextBox1.Text
        End If
        If StrComp(WriteBefore, RichTextBox1.Text, CompareMethod.Binary) <> 0 Then
            ' Only this handler adds "*", and nothing here removes it; it stays until the title is
            ' rewritten, as the file drop does.
            Me.Text = "*" & Filename & " - " & softname
        End If
        LineNumber()
    End Sub

    Private Sub RichTextBox3_DragEnter(sender As Object, e As DragEventArgs) Handles RichTextBox3.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Writes "    1", "    2", ... into RichTextBox2, one for each line of RichTextBox1.
    ''' </summary>
    Public Sub LineNumber()
        Dim numbers As New System.Text.StringBuilder
        ' Splitting on LF gives one part more than there are line breaks: "ab"&LF&"cd"&LF gives
        ' three numbers, and empty text still gives "    1".
        For lineNo As Integer = 1 To RichTextBox1.Text.Split(vbLf).Length
            ' PadLeft(5) right-aligns numbers of up to five digits; numbers are joined by LF, with
            ' none before the first.
            numbers.Append(If(lineNo = 1, "", vbLf) & CStr(lineNo).PadLeft(5))
        Next
        RichTextBox2.Text = numbers.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole text in the plain colour; ModeColor then colours it for Mode.
    ''' </summary>
    Public Sub TextColor()
        PaintText(Nothing)
        PutColor = "On"
    End Sub

    ''' <summary>
    ''' Colours tags for html, and selectors and property names for css; text mode colours nothing.
    ''' </summary>
    Public Sub ModeColor()
        ' Paints only on request; PutColor is cleared even in text mode, where nothing is painted
        ' and earlier colours stay.
        If PutColor = "On" Or FileOpen = "On" Then
            If Mode = "html" Then
                ' Each tag from "<" to the next ">", attributes included, e.g. "<a href=x>".
                PaintText("<[^>]*>")
            ElseIf Mode = "css" Then
                ' Example: in "a:hover {color:red}" the first alternative marks "a:hover "
                ' (everything up to "{") and the second marks "color" before its colon; "red" is
                ' followed by neither and stays black.
                PaintText("[^{};]+(?=\{)|[\w-]+(?=\s*:)")
            End If
            PutColor = "Off"
        End If
    End Sub

    ''' <summary>
    ''' Paints the text black and the pattern's matches blue, keeping the caret and selection. The
    ''' selections made here are not recorded.
    ''' </summary>
    Private Sub PaintText(ByVal pattern As String)
        ' OnMacro is saved and switched off so the selections below add no 000a steps, then put
        ' back at the end.
        Dim recording As String = OnMacro
        Dim selStart As Integer = RichTextBox1.SelectionStart
        Dim selLength As Integer = RichTextBox1.SelectionLength
        OnMacro = "Off"
        ' Colouring works by selecting each range and setting SelectionColor, which is why the
        ' user's selection was saved above and is restored last.
        RichTextBox1.SelectAll()
        RichTextBox1.SelectionColor = Color.Black
        If pattern IsNot Nothing Then
            For Each found As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(RichTextBox1.Text, pattern)
                RichTextBox1.Select(found.Index, found.Length)
                RichTextBox1.SelectionColor = Color.Blue
            Next
        End If
        RichTextBox1.Select(selStart, selLength)
        OnMacro = recording
    End Sub

    ''' <summary>
    ''' Sets Mode from Filename's extension and colours the text again.
    ''' </summary>
    Public Sub modechange()
        ' Takes the text after the last "."; a name with no "." yields the whole name. Other
        ' extensions, and "無題", leave Mode as it was.
        Dim words As String() = Filename.Split(".")
        Dim extension As String = words(words.Length - 1)
        ' Option Compare Text makes this match "HTML" or "Htm" as well.
        If extension = "html" Or extension = "htm" Then
            Mode = "html"
        ElseIf extension = "css" Then
            Mode = "css"
        ElseIf extension = "txt" Then
            Mode = "text"
        End If
        ModeColor()
    End Sub

End Class
