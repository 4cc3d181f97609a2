Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on a worker thread that start_decrypt starts after it fills keyg1_rc2 and keyg1_rc2_iv.
    ''' It shortens the encrypted file in place to strip its trailer and a 12-byte key block. It
    ''' then streams the rest through an RC2 decryptor into fstring4 and writes both blocks back, so
    ''' a finished run leaves the source as it was. Each exit path, the catch included, resets the
    ''' same controls and clears decrypting and bool_rc2.
    ''' </summary>
    Sub rc2_decrypt()
        ' Trailers cut off the .xcon so far: 1 the extension, 2 the key as well.
        Dim cut As Integer = 0
        Try
            decrypting = True
            bool_rc2 = True

            ' The close button stays disabled for the whole run and is re-enabled on each exit
            ' path unless an encryption is still running.
            PictureBox2.Enabled = False
            PictureBox2.Image = My.Resources.close_final_disable

            PictureBox7.Show()
            PictureBox7.Enabled = True

            TextBox3.Enabled = False
            TextBox4.Enabled = False
            TextBox6.Enabled = False

            ' These counters are shared fields, so they are zeroed here to keep totals from an
            ' earlier run out of the progress loop.
            countbyte2 = 0
            flen2 = 0
            currentbyte2 = 0

            ' The source is opened ReadWrite because it is truncated and regrown in place. The
            ' output uses OpenOrCreate, so an existing file at fstring4 is reused and then emptied
            ' at the key check.
            fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
            fstream4 = New FileStream(fstring4, FileMode.OpenOrCreate, FileAccess.Write)

            ' The trailer is getextlen4 + 3 bytes long, so each branch reads that many bytes from
            ' the end into its own array before cutting them off. For example, getextlen4 = 3
            ' reads 6 bytes into rc2_readbyt3. That array is kept so the same bytes can be
            ' appended again on every later exit.
            If getextlen4 = 1 Then
                fstream3.Seek(-4, SeekOrigin.End)
                fstream3.Read(rc2_readbyt1, 0, 4)
                fstream3.SetLength(fstream3.Length - 4)
                fstream3.Close()
            ElseIf getextlen4 = 2 Then
                fstream3.Seek(-5, SeekOrigin.End)
                fstream3.Read(rc2_readbyt2, 0, 5)
                fstream3.SetLength(fstream3.Length - 5)
                fstream3.Close()
            ElseIf getextlen4 = 3 Then
                fstream3.Seek(-6, SeekOrigin.End)
                fstream3.Read(rc2_readbyt3, 0, 6)
                fstream3.SetLength(fstream3.Length - 6)
                fstream3.Close()
            ElseIf getextlen4 = 4 Then
                fstream3.Seek(-7, SeekOrigin.End)
                fstream3.Read(rc2_readbyt4, 0, 7)
                fstream3.SetLength(fstream3.Length - 7)
                fstream3.Close()
            ElseIf getextlen4 = 5 Then
                fstream3.Seek(-8, SeekOrigin.End)
                fstream3.Read(rc2_readbyt5, 0, 8)
                fstream3.SetLength(fstream3.Length - 8)
                fstream3.Close()
            ElseIf getextlen4 = 6 Then
                fstream3.Seek(-9, SeekOrigin.End)
                fstream3.Read(rc2_readbyt6, 0, 9)
                fstream3.SetLength(fstream3.Length - 9)
                fstream3.Close()
            ElseIf getextlen4 = 7 Then
                fstream3.Seek(-10, SeekOrigin.End)
                fstream3.Read(rc2_readbyt7, 0, 10)
                fstream3.SetLength(fstream3.Length - 10)
                fstream3.Close()
            ElseIf getextlen4 = 8 Then
                fstream3.Seek(-11, SeekOrigin.End)
                fstream3.Read(rc2_readbyt8, 0, 11)
                fstream3.SetLength(fstream3.Length - 11)
                fstream3.Close()
            ElseIf getextlen4 = 9 Then
                fstream3.Seek(-12, SeekOrigin.End)
                fstream3.Read(rc2_readbyt9, 0, 12)
                fstream3.SetLength(fstream3.Length - 12)
                fstream3.Close()
            Else
                ' A value outside 1 to 9 stops here before anything is truncated, so only the
                ' streams and the UI need resetting.
                MsgBox("Unsupported Extension", MsgBoxStyle.Critical)
                MsgBox("Decryption Failed", MsgBoxStyle.Critical)
                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()

                fstream3.Close()
                fstream4.Close()

                Panel4.Enabled = True

                PictureBox2.Enabled = True
                PictureBox2.Image = My.Resources.close_2

                ProgressBar2.Value = 0

                Label_d.Text = ""
                Panel4.BackgroundImage = My.Resources.backpic
                Label8.Text = "Double click or Drag here to start Decrypting"
                Label9.Text = "Double Click"
                Label11.Text = "Or"

                decrypting = False
                bool_rc2 = False

                Exit Sub
            End If
            cut = 1

            fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
            ' With the trailer gone, the last 12 bytes of the file are the stored key block.
            fstream3.Seek(-12, SeekOrigin.End)
            fstream3.Read(header_rc2, 0, 12)
            fstream3.Close()

            ' A match with the RC2 key derived from the entered passphrase is the only password
            ' check here; a mismatch goes to the Invalid Password branch.
            If String.Compare(Encoding.ASCII.GetString(header_rc2), Encoding.ASCII.GetString(keyg1_rc2)) = 0 Then
                ' OpenOrCreate keeps any existing bytes, and a shorter decrypted result would
                ' otherwise leave a tail of old content.
                fstream4.SetLength(0)

                fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                ' Cutting the key block leaves only ciphertext, so flen2 is the exact number of
                ' bytes to feed the decryptor.
                fstream3.SetLength(fstream3.Length - 12)
                cut = 2
                flen2 = fstream3.Length

                crypt6 = New RC2CryptoServiceProvider
                crypt6.Key = keyg1_rc2
                crypt6.IV = keyg1_rc2_iv

                ' In write mode, ciphertext written into crypt_stream6 comes out decrypted in
                ' fstream4. The final block and its padding are only handled when the stream
                ' closes, so a wrong key or damaged data can throw there, with cut still at 2.
                crypt_stream6 = New CryptoStream(fstream4, crypt6.CreateDecryptor, CryptoStreamMode.Write)

                Dim new_int As Integer = 0
                ' If the path has no backslash, the loop ends with new_int at -1, so Substring(0)
                ' shows the whole path.
                For new_int = fstring3.Length - 1 To 0 Step -1
                    If fstring3(new_int) = "\" Then
                        Exit For
                    End If
                Next

                Dim new_string As String = fstring3.Substring(new_int + 1)

                Label8.Location = New Point(4, 125)
                Label8.Text = "Decrypting File" & ControlChars.NewLine & ControlChars.NewLine & new_string
                Label9.Text = ""
                Label11.Text = ""
                ProgressBar2.Enabled = True

                Dim stopwatch_dec As New Stopwatch
                Dim stopwatch_timer_dec As New Stopwatch
                Dim time_elapsed As Long
                Dim time_remaining_int As Integer

                ' Each pass reads up to 1,000,000 bytes, so buffer2 must hold at least that many.
                ' The loop ends once countbyte2 reaches flen2.
                While countbyte2 < flen2
                    stopwatch_dec.Start()
                    stopwatch_timer_dec.Start()

                    currentbyte2 = fstream3.Read(buffer2, 0, 1000000)
                    crypt_stream6.Write(buffer2, 0, currentbyte2)
                    countbyte2 += currentbyte2

                    ' This is the share of ciphertext consumed: 2,500,000 of 10,000,000 bytes
                    ' gives 25.
                    ProgressBar2.Value = CInt(countbyte2 / flen2 * 100)
                    ' stopwatch_dec is started again each pass without a Reset, so this value
                    ' accumulates over all chunks so far.
                    time_elapsed = stopwatch_dec.ElapsedMilliseconds

                    Label_d.Text = (ProgressBar2.Value).ToString & "% Decrypted"

                    stopwatch_dec.Stop()

                    If ProgressBar2.Value = 0 Then
                        Label13.Text = ""

                    Else
                        ' Seconds per percent times percent left: 5000 ms at 25 gives 5 / 25 * 75
                        ' = 15 seconds.
                        time_remaining_int = (time_elapsed / 1000 / ProgressBar2.Value) * (100 - ProgressBar2.Value)
                        If time_remaining_int >= 60 And time_remaining_int < 3600 Then
                            Label13.Location = New Point(322, 239)
                            ' For example, 125 seconds shows as 2 min 5 sec.
                            Label13.Text = (time_remaining_int \ 60).ToString & "  min.  " & time_remaining_int Mod 60 & "  sec. Remaining"

                        ElseIf time_remaining_int >= 3600 Then
                            ' For example, 3725 seconds shows as 1 hrs 2 min 5 sec; this case
                            ' keeps the label where it already is.
                            Label13.Text = (time_remaining_int \ 3600).ToString & "  hrs.  " & (time_remaining_int Mod 3600) \ 60 & "  min.  " & time_remaining_int Mod 60 & "  sec. Remaining"

                        ElseIf time_remaining_int < 60 Then
                            Label13.Location = New Point(392, 239)
                            Label13.Text = time_remaining_int.ToString & "  sec. Remaining"
                        End If
                    End If
                End While

                ' After a full read the percentage is exactly 100, which is the only state that
                ' finalizes the output and restores the source.
                If ProgressBar2.Value = 100 Then
                    ' Closing flushes the last decrypted block into fstream4 before the source
                    ' file is touched again.
                    crypt_stream6.Close()

                    stopwatch_timer_dec.Stop()

                    ' The key block goes back first, so the trailer appended next lands after it
                    ' as in the original layout.
                    fstream3.SetLength(fstream3.Length + 12)
                    fstream3.Seek(-12, SeekOrigin.End)
                    fstream3.Write(header_rc2, 0, 12)
                    fstream3.Close()
                    cut = 1

                    fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                    ' Grows the file by the trailer length and seeks to the start of the new tail,
                    ' which is then filled with the saved bytes.
                    fstream3.SetLength(fstream3.Length + (getextlen4 + 3))
                    fstream3.Seek(-(getextlen4 + 3), SeekOrigin.End)

                    ' The sized array is replaced by whichever saved trailer array matches
                    ' getextlen4, and only getextlen4 + 3 bytes of it are written.
                    Dim rc2_read_bytes As Byte() = New Byte(getextlen4 + 3) {}
                    If getextlen4 = 1 Then
                        rc2_read_bytes = rc2_readbyt1
                    ElseIf getextlen4 = 2 Then
                        rc2_read_bytes = rc2_readbyt2
                    ElseIf getextlen4 = 3 Then
                        rc2_read_bytes = rc2_readbyt3
                    ElseIf getextlen4 = 4 Then
                        rc2_read_bytes = rc2_readbyt4
                    ElseIf getextlen4 = 5 Then
                        rc2_read_bytes = rc2_readbyt5
                    ElseIf getextlen4 = 6 Then
                        rc2_read_bytes = rc2_readbyt6
                    ElseIf getextlen4 = 7 Then
                        rc2_read_bytes = rc2_readbyt7
                    ElseIf getextlen4 = 8 Then
                        rc2_read_bytes = rc2_readbyt8
                    ElseIf getextlen4 = 9 Then
                        rc2_read_bytes = rc2_readbyt9
                    End If

                    fstream3.Write(rc2_read_bytes, 0, getextlen4 + 3)
                    fstream3.Close()
                    ' The source is whole again, so with cut at 0 the catch restores nothing if
                    ' File.Move or Kill throw.
                    cut = 0

                    fstream4.Close()

                    ' The form is disabled and minimized while the message box is shown; the time
                    ' comes from stopwatch_timer_dec, which runs across the whole loop, rounded to
                    ' whole seconds.
                    Me.Enabled = False
                    Me.WindowState = FormWindowState.Minimized
                    MsgBox("File Successfully Decrypted using RC2 in :  " & (Convert.ToInt32(stopwatch_timer_dec.ElapsedMilliseconds / 1000)) & "  seconds", MsgBoxStyle.Information)

                    ProgressBar2.Value = 0
                    ProgressBar2.Enabled = False

                    Label_d.Text = ""
                    Label13.Text = ""
                    Panel4.BackgroundImage = My.Resources.backpic

                    Me.Enabled = True
                    Me.WindowState = FormWindowState.Normal
                    Me.Show()
                    Me.Focus()

                    ProgressBar2.Value = 0
                    Label_d.Text = ""
                    Label13.Text = ""

                    Label8.Location = New Point(4, 145)
                    Label8.Text = "Double click or Drag here to start Decrypting"
                    Label9.Text = "Double Click"
                    Label11.Text = "Or"

                    Label_d.Text = ""

                    ' File.Move throws if new_path2 already exists, which lands in the catch with
                    ' the source already restored.
                    File.Move(fstring4, new_path2)

                    ' The encrypted source is deleted only after the decrypted file has its final
                    ' name, and only when delete_encrypted is set.
                    If delete_encrypted = True Then
                        Kill(fstring3)
                    End If

                    Panel4.Enabled = True

                    ' If an encryption is still running, its control stays shown and the close
                    ' button stays disabled.
                    If encrypting = False Then
                        PictureBox7.Hide()
                        PictureBox7.Enabled = False

                        PictureBox2.Enabled = True
                        PictureBox2.Image = My.Resources.close_2
                    Else
                        PictureBox7.Show()
                        PictureBox7.Enabled = True

                        PictureBox2.Enabled = False
                        PictureBox2.Image = My.Resources.close_final_disable
                    End If

                    decrypting = False
                    bool_rc2 = False
                End If
            Else
                MsgBox("Invalid Password", MsgBoxStyle.Critical)
                delete_encrypted = False
                ' The key block was only read, not cut (cut is 1), so only the trailer has to be
                ' appended back.
                fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                fstream3.SetLength(fstream3.Length + (getextlen4 + 3))
                fstream3.Seek(-(getextlen4 + 3), SeekOrigin.End)

                Dim rc2_read_bytes As Byte() = New Byte(getextlen4 + 3) {}
                If getextlen4 = 1 Then
                    rc2_read_bytes = rc2_readbyt1
                ElseIf getextlen4 = 2 Then
                    rc2_read_bytes = rc2_readbyt2
                ElseIf getextlen4 = 3 Then
                    rc2_read_bytes = rc2_readbyt3
                ElseIf getextlen4 = 4 Then
                    rc2_read_bytes = rc2_readbyt4
                ElseIf getextlen4 = 5 Then
                    rc2_read_bytes = rc2_readbyt5
                ElseIf getextlen4 = 6 Then
                    rc2_read_bytes = rc2_readbyt6
                ElseIf getextlen4 = 7 Then
                    rc2_read_bytes = rc2_readbyt7
                ElseIf getextlen4 = 8 Then
                    rc2_read_bytes = rc2_readbyt8
                ElseIf getextlen4 = 9 Then
                    rc2_read_bytes = rc2_readbyt9
                End If

                fstream3.Write(rc2_read_bytes, 0, getextlen4 + 3)
                fstream3.Close()
                cut = 0

                fstream4.Close()

                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()

                fstream3.Close()
                fstream4.Close()

                ' Nothing was decrypted into the output, so the file that OpenOrCreate may have
                ' made is removed.
                Kill(fstring4)

                Panel4.Enabled = True

                If encrypting = False Then
                    PictureBox7.Hide()
                    PictureBox7.Enabled = False

                    PictureBox2.Enabled = True
                    PictureBox2.Image = My.Resources.close_2
                Else
                    PictureBox7.Show()
                    PictureBox7.Enabled = True

                    PictureBox2.Enabled = False
                    PictureBox2.Image = My.Resources.close_final_disable
                End If

                ProgressBar2.Value = 0
                ProgressBar2.Enabled = False

                Label_d.Text = ""
                Label13.Text = ""
                Panel4.BackgroundImage = My.Resources.backpic
                Label8.Location = New Point(4, 145)
                Label8.Text = "Double click or Drag here to start Decrypting"
                Label9.Text = "Double Click"
                Label11.Text = "Or"

                decrypting = False
                bool_rc2 = False
                Exit Sub
            End If

        Catch ex As Exception
            ' cut records how far the source was shortened: 2 means the key block and the trailer,
            ' 1 means the trailer only. Both are put back in that order, so the trailer again ends
            ' the file.
            MsgBox("Decryption Failed", MsgBoxStyle.Critical)
            delete_encrypted = False
            If fstream3 IsNot Nothing Then fstream3.Close()

            ' If the failure came before any truncation, or after a finished run set cut to 0, the
            ' source is left as it is and no output is deleted.
            If cut > 0 AndAlso File.Exists(fstring3) Then
                If cut = 2 Then
                    ' The key block is written back before the trailer so the file layout matches
                    ' what start_decrypt and this method expect.
                    fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                    fstream3.SetLength(fstream3.Length + 12)
                    fstream3.Seek(-12, SeekOrigin.End)
                    fstream3.Write(header_rc2, 0, 12)
                    fstream3.Close()
                End If

                fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                fstream3.SetLength(fstream3.Length + (getextlen4 + 3))
                fstream3.Seek(-(getextlen4 + 3), SeekOrigin.End)

                Dim rc2_read_bytes As Byte() = New Byte(getextlen4 + 3) {}
                If getextlen4 = 1 Then
                    rc2_read_bytes = rc2_readbyt1
                ElseIf getextlen4 = 2 Then
                    rc2_read_bytes = rc2_readbyt2
                ElseIf getextlen4 = 3 Then
                    rc2_read_bytes = rc2_readbyt3
                ElseIf getextlen4 = 4 Then
                    rc2_read_bytes = rc2_readbyt4
                ElseIf getextlen4 = 5 Then
                    rc2_read_bytes = rc2_readbyt5
                ElseIf getextlen4 = 6 Then
                    rc2_read_bytes = rc2_readbyt6
                ElseIf getextlen4 = 7 Then
                    rc2_read_bytes = rc2_readbyt7
                ElseIf getextlen4 = 8 Then
                    rc2_read_bytes = rc2_readbyt8
                ElseIf getextlen4 = 9 Then
                    rc2_read_bytes = rc2_readbyt9
                End If

                fstream3.Write(rc2_read_bytes, 0, getextlen4 + 3)
                fstream3.Close()

                fstream4.Close()

                ' The partial output is deleted so no half-decrypted file remains.
                Kill(fstring4)
            End If

            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()

            ' These closes also cover paths where cut was 0 and the block above did not run.
            If fstream3 IsNot Nothing Then fstream3.Close()
            If fstream4 IsNot Nothing Then fstream4.Close()

            Panel4.Enabled = True

            If encrypting = False Then
                PictureBox7.Hide()
                PictureBox7.Enabled = False

                ' Show is called as well because this path may be reached from any state of the
                ' close button.
                PictureBox2.Show()
                PictureBox2.Enabled = True
                PictureBox2.Image = My.Resources.close_2
            Else
                PictureBox7.Show()
                PictureBox7.Enabled = True

                PictureBox2.Show()
                PictureBox2.Enabled = False
                PictureBox2.Image = My.Resources.close_final_disable
            End If

            ProgressBar2.Value = 0
            ProgressBar2.Enabled = False

            Label_d.Text = ""
            Label13.Text = ""
            Panel4.BackgroundImage = My.Resources.backpic
            Label8.Location = New Point(4, 145)
            Label8.Text = "Double click or Drag here to start Decrypting"
            Label9.Text = "Double Click"
            Label11.Text = "Or"

            decrypting = False
            bool_rc2 = False
            Exit Sub
        End Try
    End Sub

End Class
