''' <summary>
''' Prompts for a password and encrypts through Form1. An empty password re-prompts, and cancelling
''' the save dialog does nothing. Otherwise the chosen path, given the ".wxx" suffix when it lacks
''' one, has its length stored in Form1.f_ln; Form1.compuhash1 then takes the password before
''' Form1.encrypt takes the path. Both buttons then hide and disable this form and re-enable Form1
''' and Form2, and Cancel also clears the password. Loading makes Form2 this form's owner.
''' </summary>
Public Class Form4

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            MsgBox("Enter a password", MsgBoxStyle.Information)
            TextBox1.Focus()
        ElseIf SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim tmp As String = SaveFileDialog1.FileName
            If Not tmp.EndsWith(".wxx") Then tmp = tmp + ".wxx"
            Form1.f_ln = tmp.Length
            Dim key As String = TextBox1.Text
            Form1.compuhash1(key)
            Form1.encrypt(tmp)
            Me.Hide()
            Me.Enabled = False
            Form1.Show()
            Form1.Enabled = True
            Form2.Enabled = True
            Form1.RichTextBox1.Enabled = True
        End If


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TextBox1.Clear()

        Me.Hide()
        Me.Enabled = False
        Form1.Show()
        Form1.Enabled = True
        Form2.Enabled = True

    End Sub


    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Owner = Form2
    End Sub
End Class
