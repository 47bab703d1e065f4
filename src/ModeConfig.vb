''' <summary>
''' Lets the user choose between html, css and text modes, stored as a string in Form1.Mode. On
''' load, it colors itself from Form1's menu RGB components and checks the radio button matching the
''' current mode. Label11 writes the checked choice back, calls Form1.TextColor and Form1.ModeColor
''' after Mode is set, and closes. Label12 closes without changes. Hovering over either label swaps
''' its foreground and background colors.
''' </summary>
Public Class ModeConfig
    Private Sub Label11_Click(sender As System.Object, e As System.EventArgs) Handles Label11.Click
        ' If no radio button is checked, Mode keeps its old value, but both Form1 calls still run.
        If RadioButton1.Checked = True Then
            Form1.Mode = "html"
        ElseIf RadioButton2.Checked = True Then
            Form1.Mode = "css"
        ElseIf RadioButton3.Checked = True Then
            Form1.Mode = "text"
        End If
        Form1.TextColor()
        Form1.ModeColor()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without touching Form1.Mode or calling Form1's color methods.
    ''' </summary>
    Private Sub Label12_Click(sender As System.Object, e As System.EventArgs) Handles Label12.Click
        Me.Close()
    End Sub

    Private Sub Label11_MouseEnter(sender As Object, e As System.EventArgs) Handles Label11.MouseEnter
        ' Hover inverts the label: the sub color becomes the background and the main color becomes
        ' the text, and MouseLeave restores the load-time scheme.
        Label11.BackColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label11.ForeColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
    End Sub

    Private Sub Label11_MouseLeave(sender As Object, e As System.EventArgs) Handles Label11.MouseLeave
        Label11.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label11.BackColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
    End Sub

    Private Sub Label12_MouseEnter(sender As Object, e As System.EventArgs) Handles Label12.MouseEnter
        Label12.BackColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label12.ForeColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
    End Sub

    Private Sub Label12_MouseLeave(sender As Object, e As System.EventArgs) Handles Label12.MouseLeave
        Label12.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label12.BackColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
    End Sub

    Private Sub ModeConfig_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Color.FromArgb with three arguments gives an opaque color and throws if any component is
        ' outside 0 to 255.
        Me.BackColor = Color.FromArgb(Form1.MenuMainR, Form1.MenuMainG, Form1.MenuMainB)
        RadioButton1.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        RadioButton2.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        RadioButton3.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label11.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        Label12.ForeColor = Color.FromArgb(Form1.MenuSubR, Form1.MenuSubG, Form1.MenuSubB)
        ' A Mode other than these three strings leaves the radio buttons in whatever state they
        ' start with.
        Select Case Form1.Mode
            Case "html"
                RadioButton1.Checked = True
            Case "css"
                RadioButton2.Checked = True
            Case "text"
                RadioButton3.Checked = True
        End Select
    End Sub
End Class
