Public Class Form8
    ' The encryption dialog, the twin of Form9: it hands Form2 the password, the destination and
    ' the delete option, then starts Form2.start_encrypt.

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            TextBox2.Text = SaveFileDialog1.FileName
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Fast Encrypt changes the source in place, so only the password is asked for; otherwise the
    ''' file is written to "name.part" and renamed to "name.xcon" when done.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        If TextBox2.Text = "" And Form7.CheckBox1.Checked = False Then
            MsgBox("Destination not specified", MsgBoxStyle.Critical)
            TextBox2.Focus()
        ElseIf TextBox1.Text = "" Then
            MsgBox("Password Cannot be left blank", MsgBoxStyle.Critical)
            TextBox1.Focus()
        Else
            Form2.fstring2 = TextBox2.Text & ".part"
            Form2.set_new_path(TextBox2.Text & ".xcon")
            Form2.set_delete_source(CheckBox1.Checked)
            Form2.Show()
            Form2.WindowState = FormWindowState.Normal
            Form2.Focus()
            Form2.Enabled = True
            Form1.Enabled = True
            Form2.start_encrypt(TextBox1.Text)
            Me.Close()
        End If
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        Form2.Show()
        Form2.WindowState = FormWindowState.Normal
        Form2.Focus()
        Form2.Enabled = True
        Form1.Enabled = True

        Form2.Panel3.BackgroundImage = My.Resources.backpic2
        Form2.Label7.Text = "Double click or Drag here to start Encrypting"
        Form2.Label3.Text = "Double Click"
        Form2.Label10.Text = "Or"
        Me.Close()
    End Sub

    Private Sub Form8_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Owner = Form2
    End Sub
End Class
