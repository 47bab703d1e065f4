Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the main window the way the program does, as the Form1 default instance, and clicks
''' its controls so that the events reach the handlers the form registers.
''' </summary>
Module Window
    ''' <summary>
    ''' Closes the open main window and opens a new one. Unless keepSettings is set, the
    ''' program's registry key is removed first, so Load starts from the defaults.
    ''' </summary>
    Function Open(Optional keepSettings As Boolean = False) As TouchingEditor.Form1
        For Each dialog In {TouchingEditor.My.MyProject.Forms.m_Search, TouchingEditor.My.MyProject.Forms.m_ModeConfig}
            If dialog IsNot Nothing Then dialog.Dispose()
        Next
        Dim old = TouchingEditor.My.MyProject.Forms.m_Form1
        If old IsNot Nothing Then
            old.WriteBefore = old.RichTextBox1.Text
            TouchingEditor.My.MyProject.Forms.Form1 = Nothing
        End If
        If Not keepSettings Then
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\TouchingEditor", False)
        End If
        Dim main = TouchingEditor.My.MyProject.Forms.Form1
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Sub Click(target As Object)
        If TypeOf target Is ToolStripItem Then
            CType(target, ToolStripItem).PerformClick()
        Else
            Raise(target, "OnClick", EventArgs.Empty)
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Raises an event of a control or component through its protected On... method.
    ''' </summary>
    Sub Raise(target As Object, method As String, args As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' Runs a macro through Form1.RunMacro, as the program's labels and macro player do.
    ''' </summary>
    Sub Run(main As TouchingEditor.Form1, macro As String)
        main.RunMacroText = macro
        main.RunMacro()
    End Sub

    ''' <summary>
    ''' Makes the main window the active one with the caret in the editor, so that keys sent to
    ''' the active window (typing here, 行の削除's backspace) reach it.
    ''' </summary>
    Sub Focus(main As TouchingEditor.Form1)
        main.Activate()
        For wait = 1 To 50
            Application.DoEvents()
            If Form.ActiveForm Is main Then Exit For
            Threading.Thread.Sleep(20)
        Next
        main.RichTextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Lets the window handle the keys queued for it.
    ''' </summary>
    Sub Pump()
        For wait = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>
    ''' Runs an action that may show message boxes and answers each with the given button, as a
    ''' user would. Returns how many were shown.
    ''' </summary>
    Function Answer(reply As DialogResult, action As Action) As Integer
        Dim shown As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Not shown.Contains(f)).ToList()
                                       shown.Add(box)
                                       box.DialogResult = reply
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return shown.Count
    End Function

    Function TempFile(extension As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function
End Module
