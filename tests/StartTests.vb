Imports System.Reflection

''' <summary>
''' Checks start-up: the program's own OnCreateMainForm makes the Form1 default instance the main
''' form, and loading reads the theme colours and the encoding from the registry, with defaults when
''' the key is absent. A macro stores twelve colour components and an encoding, and a window opened
''' with keepSettings reads them back.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowLoadsThroughTheProgramsStart()
        ' The key is removed without an error if it is missing, so loading falls back to the
        ' defaults.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\TouchingEditor", False)
        Dim app As New TouchingEditor.My.MyApplication
        ' OnCreateMainForm is not public, so it is called through reflection.
        app.GetType().GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        Dim main = TouchingEditor.My.MyProject.Forms.Form1
        Assert.Same(main, app.ApplicationContext.MainForm)
        main = Window.Open()
        Assert.Equal("無題 - TouchingEditor", main.Text)
        Assert.Equal("    1", main.RichTextBox2.Text)
        Assert.Equal({"ファイル", "編集", "検索・置換", "モード", "マクロ記録"}, {main.Label1.Text, main.Label2.Text, main.Label3.Text, main.Label4.Text, main.Label5.Text})
        Assert.Equal(Color.FromArgb(80, 80, 80), main.TableLayoutPanel1.BackColor)
        Assert.Equal(Color.FromArgb(200, 200, 200), main.Label1.ForeColor)
        Assert.Equal("Shift-JIS", main.Encode)
        Assert.Equal("text", main.Mode)
    End Sub

    <Fact>
    Public Sub ThemeAndEncodingAreReadBackAtTheNextStart()
        Dim main = Window.Open()
        ' The twelve components are read three at a time as four RGB colours, which the checks
        ' below find on the menu back, menu fore, line-number back and line-number fore.
        Window.Run(main, ",041a1,041b2,041c3,041d4,041e5,041f6,041g7,041h8,041i9,041j10,041k11,041l12,0130euc")
        main = Window.Open(keepSettings:=True)
        Assert.Equal(Color.FromArgb(1, 2, 3), main.TableLayoutPanel1.BackColor)
        Assert.Equal(Color.FromArgb(1, 2, 3), main.Label6.BackColor)
        Assert.Equal(Color.FromArgb(4, 5, 6), main.Label6.ForeColor)
        Assert.Equal(Color.FromArgb(4, 5, 6), main.BackColor)
        Assert.Equal(Color.FromArgb(7, 8, 9), main.RichTextBox2.BackColor)
        Assert.Equal(Color.FromArgb(10, 11, 12), main.RichTextBox2.ForeColor)
        Assert.Equal("euc", main.Encode)
        ' The dialogs take the theme through the Form1 default instance.
        TouchingEditor.My.MyProject.Forms.Search.Show()
        Assert.Equal(Color.FromArgb(1, 2, 3), TouchingEditor.My.MyProject.Forms.Search.BackColor)
        Assert.Equal(Color.FromArgb(4, 5, 6), TouchingEditor.My.MyProject.Forms.Search.Label3.ForeColor)
        ' Opens a window with default settings again, so the theme does not carry into later
        ' tests.
        Window.Open()
    End Sub

    <Fact>
    Public Sub ThemeOutOfRangeThrowsBeforeAnythingIsSaved()
        Dim main = Window.Open()
        ' 256 is outside the 0 to 255 range of a colour component; the run throws and the registry
        ' still holds the default 80, so nothing was stored before the error.
        Assert.Throws(Of ArgumentException)(Sub() Window.Run(main, ",041a256,041b0,041c0,041d0,041e0,041f0,041g0,041h0,041i0,041j0,041k0,041l0"))
        Assert.Equal(80, Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\TouchingEditor\Color").GetValue("MenuMainR"))
    End Sub
End Class
