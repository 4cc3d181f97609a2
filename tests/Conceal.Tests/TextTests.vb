''' <summary>The text panel's jobs: Form1 with Form4 (encrypt) and Form5 (open).</summary>
Public Class TextTests

    <Fact>
    Sub Text_encrypted_to_wxx_opens_again_with_its_password_only()
        Flow(Sub()
                 Dim F = Forms()
                 Dim dir = TempDir()
                 F.Form1.RichTextBox1.Text = "meet at noon"
                 ' Button1 of Form1 opens Form4; pressing its Button1 with an empty password is
                 ' refused.
                 Raise(F.Form1.Button1)
                 Raise(F.Form4.Button1)
                 Assert.Contains("Enter a password", ShownText())
                 F.Form4.TextBox1.Text = "pass"
                 ' The save dialog gets "notes"; the .wxx extension is added to it.
                 Answers.Enqueue(Path.Combine(dir, "notes"))
                 Raise(F.Form4.Button1)
                 Assert.True(File.Exists(Path.Combine(dir, "notes.wxx")), ShownText())
                 ' After saving, the text box is emptied, so the later equality check proves
                 ' decryption.
                 Assert.Equal("", F.Form1.RichTextBox1.Text)

                 Answers.Enqueue(Path.Combine(dir, "notes.wxx"))
                 ' Button2 answers an open dialog with the .wxx and then shows Form5 for the
                 ' password.
                 Raise(F.Form1.Button2)
                 F.Form5.TextBox1.Text = "wrong"
                 Raise(F.Form5.Button1)
                 Assert.Contains("Invalid Password", ShownText())

                 Answers.Enqueue(Path.Combine(dir, "notes.wxx"))
                 Raise(F.Form1.Button2)
                 F.Form5.TextBox1.Text = "pass"
                 Raise(F.Form5.Button1)
                 Assert.Equal("meet at noon", F.Form1.RichTextBox1.Text)
                 ' The password must not appear in any message box.
                 Assert.DoesNotContain("pass", Shown)

                 ' A shorter text encrypted over the same file replaces it whole, accents and all.
                 F.Form1.RichTextBox1.Text = "café"
                 ' Encrypting "café" over the same notes.wxx must replace it whole, so nothing of
                 ' the longer first text is left.
                 Raise(F.Form1.Button1)
                 F.Form4.TextBox1.Text = "pass"
                 Answers.Enqueue(Path.Combine(dir, "notes"))
                 Raise(F.Form4.Button1)
                 Answers.Enqueue(Path.Combine(dir, "notes.wxx"))
                 Raise(F.Form1.Button2)
                 F.Form5.TextBox1.Text = "pass"
                 Raise(F.Form5.Button1)
                 Assert.Equal("café", F.Form1.RichTextBox1.Text)
             End Sub)
    End Sub

    <Fact>
    Sub Dropped_files_open_as_wxx_go_on_to_encryption_as_txt_and_are_refused_otherwise()
        Flow(Sub()
                 Dim F = Forms()
                 Dim dir = TempDir()
                 F.Form1.Show()
                 File.WriteAllText(Path.Combine(dir, "list.txt"), "milk, eggs")
                 ' A dropped .txt is loaded into the box and goes straight on to Form4 for
                 ' encryption.
                 Drop(F.Form1, Path.Combine(dir, "list.txt"))
                 Assert.Equal("milk, eggs", F.Form1.RichTextBox1.Text)
                 Assert.True(F.Form4.Visible)
                 F.Form4.TextBox1.Text = "shop"
                 Answers.Enqueue(Path.Combine(dir, "list"))
                 Raise(F.Form4.Button1)

                 ' A dropped .wxx goes to Form5 instead, and its password opens the text again.
                 Drop(F.Form1, Path.Combine(dir, "list.wxx"))
                 F.Form5.TextBox1.Text = "shop"
                 Raise(F.Form5.Button1)
                 Assert.Equal("milk, eggs", F.Form1.RichTextBox1.Text)

                 ' Any other extension is refused; the file need not exist.
                 Drop(F.Form1, Path.Combine(dir, "picture.png"))
                 Assert.Contains("Invalid File", ShownText())
             End Sub)
    End Sub

    <Fact>
    Sub Save_writes_the_box_to_a_new_file_and_refuses_an_empty_box()
        Flow(Sub()
                 Dim F = Forms()
                 Dim saved = Path.Combine(TempDir(), "memo.txt")
                 ' Button3 with an empty box is refused before any dialog opens.
                 Raise(F.Form1.Button3)
                 Assert.Contains("File contents not entered!", ShownText())
                 F.Form1.RichTextBox1.Text = "call the plumber"
                 Answers.Enqueue(saved)
                 Raise(F.Form1.Button3)
                 ' Contains rather than Equal, because only the text itself is checked in the
                 ' saved file.
                 Assert.Contains("call the plumber", File.ReadAllText(saved))
             End Sub)
    End Sub
End Class
