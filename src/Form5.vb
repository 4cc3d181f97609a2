''' <summary>
''' Asks for the password of a .wxx text file and has Form1 decrypt it into its text box.
''' Form1.decrypt takes only a path, so the password reaches it only through the earlier call to
''' compuhash2. The file comes from Form1's dropped path when flag_drag is 1, or else from its
''' OpenFileDialog1. Both buttons end the same way: this form hides and disables itself, and Form1
''' and Form2 are enabled again. Load makes Form2 the owner.
''' </summary>
Public Class Form5

    ''' <summary>
    ''' An empty password is rejected; otherwise the .wxx chosen in Form1 (dropped or picked) is
    ''' decrypted into Form1's text box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            MsgBox("Enter a password", MsgBoxStyle.Information)
            TextBox1.Focus()
        Else
            ' The password is handed over first because decrypt receives nothing but the file
            ' path.
            Form1.compuhash2(TextBox1.Text)
            If Form1.flag_drag = 1 Then
                Form1.decrypt(Form1.path_str)
            Else
                Form1.decrypt(Form1.OpenFileDialog1.FileName)
            End If
            Me.Hide()
            Me.Enabled = False
            Form1.Show()
            Form1.Enabled = True
            Form2.Enabled = True
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Cancel clears the box so the password is not left there when the form is shown again.
        TextBox1.Clear()

        Me.Hide()
        Me.Enabled = False
        Form1.Show()
        Form1.Enabled = True
        Form2.Enabled = True
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Owner = Form2
    End Sub
End Class
