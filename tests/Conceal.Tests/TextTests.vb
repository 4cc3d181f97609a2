''' <summary>The text panel's jobs: Form1 with Form4 (encrypt) and Form5 (open).</summary>
Public Class TextTests

    <Fact>
    Sub Text_encrypted_to_wxx_opens_again_with_its_password()
        Flow(Sub()
                 Dim F = Forms()
                 Dim dir = TempDir()
                 F.Form1.RichTextBox1.Text = "meet at noon"
                 Raise(F.Form1.Button1)
                 F.Form4.TextBox1.Text = "pass"
                 Answers.Enqueue(Path.Combine(dir, "notes"))
                 Raise(F.Form4.Button1)
                 Assert.True(File.Exists(Path.Combine(dir, "notes.wxx")), ShownText())
                 Assert.Equal("", F.Form1.RichTextBox1.Text)

                 Answers.Enqueue(Path.Combine(dir, "notes.wxx"))
                 Raise(F.Form1.Button2)
                 F.Form5.TextBox1.Text = "pass"
                 Raise(F.Form5.Button1)
                 Assert.Equal("meet at noon", F.Form1.RichTextBox1.Text)
             End Sub)
    End Sub
End Class
