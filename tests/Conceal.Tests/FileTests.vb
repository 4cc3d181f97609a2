''' <summary>The main window's file jobs: Panel3 -> Form8 -> Form2.start_encrypt, Panel4 -> Form9 -> Form2.start_decrypt.</summary>
Public Class FileTests

    ''' <summary>Picks the file (double click, OpenFileDialog3) or drops it on Panel3, then fills Form8.</summary>
    Friend Shared Sub Encrypt(ByVal source As String, ByVal destination As String, ByVal password As String, Optional ByVal deleteSource As Boolean = False, Optional ByVal pick As Boolean = False)
        ' The destination is queued, and Form8's Button1 is raised, only while that button is
        ' enabled. This lets the same helper serve Fast Encrypt flows, which pass Nothing as the
        ' destination. Label3 starts the job. WaitWorkers then blocks until Form2's worker threads
        ' end, so the assertions see finished files.
        Dim F = Forms()
        PickOrDrop(F.Form2.Panel3, source, pick)
        If F.Form8.Button1.Enabled Then
            Answers.Enqueue(destination)
            Raise(F.Form8.Button1)
        End If
        F.Form8.TextBox1.Text = password
        F.Form8.CheckBox1.Checked = deleteSource
        Raise(F.Form8.Label3)
        WaitWorkers(F.Form2)
    End Sub

    ''' <summary>
    ''' Mirrors Encrypt with Panel4 and Form9; here TextBox2 holds the password and CheckBox1 asks
    ''' for the .xcon to be deleted.
    ''' </summary>
    Friend Shared Sub Decrypt(ByVal xcon As String, ByVal destination As String, ByVal password As String, Optional ByVal deleteEncrypted As Boolean = False, Optional ByVal pick As Boolean = False)
        Dim F = Forms()
        PickOrDrop(F.Form2.Panel4, xcon, pick)
        If F.Form9.Button1.Enabled Then
            Answers.Enqueue(destination)
            Raise(F.Form9.Button1)
        End If
        F.Form9.TextBox2.Text = password
        F.Form9.CheckBox1.Checked = deleteEncrypted
        Raise(F.Form9.Label3)
        WaitWorkers(F.Form2)
    End Sub

    ''' <summary>
    ''' With pick, the path is queued for the open dialog that double-clicking the panel shows;
    ''' otherwise it arrives as a FileDrop, as if dragged from a file manager.
    ''' </summary>
    Private Shared Sub PickOrDrop(ByVal panel As Panel, ByVal file As String, ByVal pick As Boolean)
        If pick Then
            Answers.Enqueue(file)
            Raise(panel, "OnDoubleClick")
        Else
            Drop(panel, file)
        End If
    End Sub

    ''' <summary>
    ''' Seeding Random with the size makes each size give the same bytes on every run; for example,
    ''' Sample(dir, "report.txt", 3000) writes 3000 bytes and returns them for later comparison.
    ''' </summary>
    Private Shared Function Sample(ByVal dir As String, ByVal name As String, ByVal size As Integer) As Byte()
        Dim data(size - 1) As Byte
        Call New Random(size).NextBytes(data)
        File.WriteAllBytes(Path.Combine(dir, name), data)
        Return data
    End Function

    ''' <summary>
    ''' No Form7 box is checked, so this runs the DES path.
    ''' </summary>
    <Fact>
    Sub Des_round_trip_restores_the_file_and_its_extension_and_a_wrong_password_changes_nothing()
        Flow(Sub()
                 Dim dir = TempDir()
                 Dim data = Sample(dir, "report.txt", 3000)
                 Encrypt(Path.Combine(dir, "report.txt"), Path.Combine(dir, "secret"), "password1")
                 Dim xcon = Path.Combine(dir, "secret.xcon")
                 Assert.True(File.Exists(xcon), ShownText())
                 ' Output goes to secret.part during the job and is renamed to secret.xcon at the
                 ' end, so no .part may remain.
                 Assert.False(File.Exists(Path.Combine(dir, "secret.part")))
                 Dim sealed = File.ReadAllBytes(xcon)

                 ' A wrong password must leave the .xcon byte for byte, even with deleteEncrypted
                 ' set.
                 Decrypt(xcon, Path.Combine(dir, "wrong"), "password2", deleteEncrypted:=True)
                 Assert.Contains("Invalid Password", ShownText())
                 Assert.Equal(sealed, File.ReadAllBytes(xcon))
                 ' The output would have taken the stored extension, "wrong" plus ".txt", so this
                 ' checks that nothing was written under that name.
                 Assert.False(File.Exists(Path.Combine(dir, "wrong.txt")))

                 Decrypt(xcon, Path.Combine(dir, "back"), "password1")
                 ' The destination was given as "back"; the ".txt" comes from the .xcon itself.
                 Assert.Equal(data, File.ReadAllBytes(Path.Combine(dir, "back.txt")))
                 ' deleteSource defaults to False, so the source survives encryption.
                 Assert.True(File.Exists(Path.Combine(dir, "report.txt")))

                 ' Decrypting onto an existing file fails: the .xcon stays whole and the output stays as .part.
                 Decrypt(xcon, Path.Combine(dir, "back"), "password1")
                 ' back.txt now exists, so the rename from .part fails and the decrypted bytes
                 ' stay in back.part.
                 Assert.Contains("Decryption Failed", ShownText())
                 Assert.Equal(sealed, File.ReadAllBytes(xcon))
                 Assert.Equal(data, File.ReadAllBytes(Path.Combine(dir, "back.part")))
             End Sub)
    End Sub

    ''' <summary>
    ''' A passphrase far longer than a block or key size must still round-trip.
    ''' </summary>
    <Fact>
    Sub A_long_passphrase_encrypts_and_decrypts()
        Flow(Sub()
                 Dim dir = TempDir()
                 Dim data = Sample(dir, "notes.txt", 100)
                 Dim passphrase = "the quick brown fox jumps over the lazy dog and runs far away"
                 Encrypt(Path.Combine(dir, "notes.txt"), Path.Combine(dir, "long"), passphrase)
                 Decrypt(Path.Combine(dir, "long.xcon"), Path.Combine(dir, "back"), passphrase)
                 Assert.Equal(data, File.ReadAllBytes(Path.Combine(dir, "back.txt")))
             End Sub)
    End Sub

    <Theory>
    <InlineData(2, "docx")>
    <InlineData(3, "pdf")>
    <InlineData(4, "html")>
    Sub Aes_rc2_and_tripledes_round_trip_and_leave_the_xcon_decryptable(ByVal option7 As Integer, ByVal extension As String)
        Flow(Sub()
                 Dim F = Forms()
                 ' Selects CheckBox2, 3 or 4 on Form7, which Form2.start_encrypt reads as AES, RC2
                 ' and TripleDES.
                 CType(F.Form7.Controls("CheckBox" & option7), CheckBox).Checked = True
                 Dim dir = TempDir()
                 Dim data = Sample(dir, "page." & extension, 5000)
                 Encrypt(Path.Combine(dir, "page." & extension), Path.Combine(dir, "sealed"), "a longer password", pick:=True)
                 Dim xcon = Path.Combine(dir, "sealed.xcon")
                 Dim sealed = File.ReadAllBytes(xcon)
                 ' The .xcon ends with the extension, one cipher letter, "#" and the extension's
                 ' length. The letter is taken from "aXrXtX" at index option7*2-4: 2 gives index
                 ' 0, "a", so docx ends "docxa#4"; 3 gives index 2, "r", "pdfr#3"; 4 gives index
                 ' 4, "t", "htmlt#4".
                 Assert.Equal(extension & "aXrXtX".Substring(option7 * 2 - 4, 1) & "#" & extension.Length, Text.Encoding.ASCII.GetString(sealed, sealed.Length - extension.Length - 3, extension.Length + 3))

                 ' An output that cannot be opened fails before anything is cut off the .xcon.
                 Directory.CreateDirectory(Path.Combine(dir, "locked.part"))
                 ' A directory named locked.part stands where the output file would be opened, so
                 ' decryption has to fail at that point.
                 Decrypt(xcon, Path.Combine(dir, "locked"), "a longer password", pick:=True)
                 Assert.Contains("Decryption Failed", ShownText())
                 Assert.Equal(sealed, File.ReadAllBytes(xcon))

                 ' Without deleteEncrypted, a successful decryption leaves the .xcon unchanged and
                 ' usable again.
                 Decrypt(xcon, Path.Combine(dir, "back"), "a longer password", pick:=True)
                 Assert.Equal(data, File.ReadAllBytes(Path.Combine(dir, "back." & extension)))
                 Assert.Equal(sealed, File.ReadAllBytes(xcon))

                 ' back.<extension> now exists, so this second run ends like the DES case: the
                 ' .xcon stays whole and the output remains as back.part.
                 Decrypt(xcon, Path.Combine(dir, "back"), "a longer password", pick:=True)
                 Assert.Equal(sealed, File.ReadAllBytes(xcon))
                 Assert.Equal(data, File.ReadAllBytes(Path.Combine(dir, "back.part")))
             End Sub)
    End Sub

    <Fact>
    Sub Fast_encrypt_changes_the_source_in_place_and_decrypting_restores_it()
        Flow(Sub()
                 Dim F = Forms()
                 F.Form2.Show()
                 PumpMessages = True
                 ' CheckBox1 on Form7 is Fast Encrypt, which works on the source itself, so no
                 ' destination is given.
                 F.Form7.CheckBox1.Checked = True
                 Dim dir = TempDir()
                 Dim source = Path.Combine(dir, "photo.jpeg")
                 Dim data = Sample(dir, "photo.jpeg", 100000)
                 ' The accented password checks that non-ASCII characters survive the key and the
                 ' check value.
                 Encrypt(source, Nothing, "secrét")
                 ' Fast Encrypt replaces the source with a .xcon of the same base name in the same
                 ' folder.
                 Dim xcon = Path.Combine(dir, "photo.xcon")
                 Assert.False(File.Exists(source), ShownText())
                 ' The trailer uses "f" as the cipher letter, so with jpeg it reads "jpegf#4".
                 Assert.Equal("jpegf#4", File.ReadAllText(xcon).Substring(File.ReadAllText(xcon).Length - 7))

                 Decrypt(xcon, Nothing, "secrét")
                 ' Decryption in place removes the .xcon and brings back photo.jpeg with the
                 ' original bytes.
                 Assert.False(File.Exists(xcon), ShownText())
                 Assert.Equal(data, File.ReadAllBytes(source))
             End Sub)
    End Sub

    <Fact>
    Sub Fast_decryption_that_fails_appends_nothing()
        Flow(Sub()
                 Dim F = Forms()
                 F.Form7.CheckBox1.Checked = True
                 Dim dir = TempDir()
                 Dim source = Path.Combine(dir, "photo.jpeg")
                 Dim data = Sample(dir, "photo.jpeg", 10000)
                 Encrypt(source, Nothing, "secrét")
                 Dim xcon = Path.Combine(dir, "photo.xcon")

                 ' "secrèt" gives the same key as "secrét" but not the same check value.
                 Dim sealed = File.ReadAllBytes(xcon)
                 Decrypt(xcon, Nothing, "secrèt")
                 Assert.Contains("Invalid Password", ShownText())
                 ' The failed attempt must leave the .xcon exactly as it was.
                 Assert.Equal(sealed, File.ReadAllBytes(xcon))

                 ' When a file of the original name has come back, the decrypted bytes stay in the .xcon.
                 File.WriteAllText(source, "newer")
                 Decrypt(xcon, Nothing, "secrét")
                 ' The original name is taken, so the .xcon now holds the plain bytes while the
                 ' newer file is left alone.
                 Assert.Equal(data, File.ReadAllBytes(xcon))
                 Assert.Equal("newer", File.ReadAllText(source))
             End Sub)
    End Sub

    <Fact>
    Sub Delete_options_remove_the_source_and_then_the_encrypted_file()
        Flow(Sub()
                 Dim dir = TempDir()
                 Dim data = Sample(dir, "plan.odt", 1200)
                 ' With deleteSource, plan.odt is removed once plan.xcon is written.
                 Encrypt(Path.Combine(dir, "plan.odt"), Path.Combine(dir, "plan"), "password1", deleteSource:=True)
                 Assert.False(File.Exists(Path.Combine(dir, "plan.odt")))
                 Decrypt(Path.Combine(dir, "plan.xcon"), Path.Combine(dir, "plan"), "password1", deleteEncrypted:=True)
                 Assert.False(File.Exists(Path.Combine(dir, "plan.xcon")))
                 Assert.Equal(data, File.ReadAllBytes(Path.Combine(dir, "plan.odt")))

                 ' Without either delete option, both the restored plan.odt and again.xcon remain.
                 Encrypt(Path.Combine(dir, "plan.odt"), Path.Combine(dir, "again"), "password1")
                 Decrypt(Path.Combine(dir, "again.xcon"), Path.Combine(dir, "again"), "password1")
                 Assert.True(File.Exists(Path.Combine(dir, "plan.odt")))
                 Assert.True(File.Exists(Path.Combine(dir, "again.xcon")))
             End Sub)
    End Sub

    <Fact>
    Sub Panels_refuse_files_that_they_cannot_take()
        Flow(Sub()
                 Dim F = Forms()
                 ' These are, in order, an already encrypted file, a partial output, a ten-letter
                 ' extension and a name with an empty extension. None of them has to exist,
                 ' because the refusal comes from the name alone.
                 For Each name In {"done.xcon", "half.part", "long.abcdefghij", "dot."}
                     Drop(F.Form2.Panel3, Path.Combine(Path.GetTempPath(), name))
                     Assert.Equal("Invalid file" & vbNewLine & "Cannot Encrypt", F.Form2.Label7.Text)
                 Next
                 ' The decrypt panel takes only .xcon files.
                 Drop(F.Form2.Panel4, Path.Combine(Path.GetTempPath(), "plain.txt"))
                 Assert.Equal("Invalid file" & vbNewLine & "Cannot Decrypt", F.Form2.Label8.Text)
                 ' Dragged text is no file: the decrypt panel and the text panel take no drop of it.
                 Dim text As New DragEventArgs(New DataObject(DataFormats.Text, "words"), 0, 0, 0, DragDropEffects.Move, DragDropEffects.None)
                 ' Both handlers must leave the effect at None, which the drag args were created
                 ' with.
                 Raise(F.Form2.Panel4, "OnDragEnter", text)
                 Raise(F.Form1, "OnDragEnter", text)
                 Assert.Equal(DragDropEffects.None, text.Effect)
                 ' Form8 and Form9 stay in OpenForms while hidden, so only a visible instance
                 ' counts as opened.
                 Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(open) open.Visible AndAlso (TypeOf open Is Conceal.Form8 OrElse TypeOf open Is Conceal.Form9))
             End Sub)
    End Sub

    <Fact>
    Sub An_xcon_removed_after_its_drop_is_reported_by_Form9()
        Flow(Sub()
                 Dim F = Forms()
                 Dim xcon = Path.Combine(TempDir(), "gone.xcon")
                 ' The text ends like a trailer, "txt3", so the drop on Panel4 is accepted.
                 File.WriteAllText(xcon, "sealed bytes txt3")
                 Drop(F.Form2.Panel4, xcon)
                 ' The file is removed between the drop and Form9 reading it.
                 File.Delete(xcon)
                 Answers.Enqueue(Path.Combine(Path.GetDirectoryName(xcon), "back"))
                 ' Button1 opens the save dialog, answered from the queue, and then reads the
                 ' .xcon, which is gone.
                 Raise(F.Form9.Button1)
                 Assert.Contains("Error Reading Encrypted File", ShownText())
                 F.Form9.TextBox1.Text = "back.txt"
                 F.Form9.TextBox2.Text = "password1"
                 ' Starting anyway reaches Form2's decryption, which reports the missing file
                 ' through the exception's type name.
                 Raise(F.Form9.Label3)
                 Assert.Contains("FileNotFoundException", ShownText())
             End Sub)
    End Sub

    <Fact>
    Sub Forgot_password_reads_the_xpwd_file_into_the_password_box()
        Flow(Sub()
                 Dim xpwd = Path.Combine(TempDir(), "key.xpwd")
                 ' A file that is no password file is reported and leaves the box as it was.
                 File.WriteAllText(xpwd, "not a password file")
                 ' Form9's PictureBox1 opens a dialog for the password file, answered with this
                 ' path.
                 Answers.Enqueue(xpwd)
                 Raise(Forms().Form9.PictureBox1)
                 Assert.NotEqual("", ShownText())
                 Assert.Equal("", Forms().Form9.TextBox2.Text)
                 ' Writes a password file as the program reads it: the password bytes encrypted
                 ' with TripleDES under the key and IV given here.
                 Using tdes As New Security.Cryptography.TripleDESCryptoServiceProvider,
                       output As New FileStream(xpwd, FileMode.Create),
                       crypt As New Security.Cryptography.CryptoStream(output, tdes.CreateEncryptor(Text.Encoding.ASCII.GetBytes("cipher07swordfishtriple7"), Text.Encoding.ASCII.GetBytes("cipher07")), Security.Cryptography.CryptoStreamMode.Write)
                     Dim secret = Text.Encoding.ASCII.GetBytes("horse battery")
                     crypt.Write(secret, 0, secret.Length)
                 End Using
                 Answers.Enqueue(xpwd)
                 Raise(Forms().Form9.PictureBox1)
                 ' The decrypted bytes end up in Form9's password box.
                 Assert.Equal("horse battery", Forms().Form9.TextBox2.Text)
             End Sub)
    End Sub

    <Fact>
    Sub Abort_stops_a_running_encryption_and_removes_its_part_file()
        Flow(Sub()
                 Dim F = Forms()
                 Dim dir = TempDir()
                 Dim source = Path.Combine(dir, "movie.avi")
                 ' SetLength makes a 300 MB file without writing data, so the encryption runs long
                 ' enough to be aborted.
                 Using big As New FileStream(source, FileMode.Create)
                     big.SetLength(300000000)
                 End Using
                 Drop(F.Form2.Panel3, source)
                 Answers.Enqueue(Path.Combine(dir, "movie"))
                 Raise(F.Form8.Button1)
                 F.Form8.TextBox1.Text = "password1"
                 Raise(F.Form8.Label3)
                 ' Busy-waits until Form2 reports the worker has begun, so the abort lands
                 ' mid-job.
                 While Not F.Form2.encrypting
                     Threading.Thread.Sleep(10)
                 End While
                 ' The abort asks for confirmation; SayYes makes the closer click Yes.
                 SayYes = True
                 Raise(F.Form2.PictureBox7)
                 WaitWorkers(F.Form2)
                 Assert.Contains("Encryption Aborted", ShownText())
                 ' Aborting removes the partial output, writes no .xcon and keeps the source; the
                 ' test then deletes the large file itself.
                 Assert.False(File.Exists(Path.Combine(dir, "movie.part")))
                 Assert.False(File.Exists(Path.Combine(dir, "movie.xcon")))
                 Assert.True(File.Exists(source))
                 File.Delete(source)
             End Sub)
    End Sub
End Class
