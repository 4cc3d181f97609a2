Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decrypts the .xcon at fstring3 into fstring4 with TripleDES, using keyg1_tdes and
    ''' keyg1_tdes_iv. The file is laid out as ciphertext, then the 24-byte key, then a trailer of
    ''' getextlen5+3 bytes. The method cuts off the trailer and the key, checks the key against
    ''' keyg1_tdes, and streams the rest through a decryptor. It then writes the key and trailer
    ''' back so the .xcon is left as it was. new_path2 and delete_encrypted are read here, so set
    ''' them first through the setters below.
    ''' </summary>
    Sub tdes_decrypt()
        ' Trailers cut off the .xcon so far: 1 the extension, 2 the key as well.
        Dim cut As Integer = 0
        Try

            decrypting = True
            bool_tdes = True

            ' PictureBox2 is disabled and PictureBox7 shown for the whole run; each ending branch
            ' restores them depending on whether encrypting is also True.
            Me.PictureBox2.Enabled = False
            Me.PictureBox2.Image = My.Resources.close_final_disable

            Me.PictureBox7.Show()
            Me.PictureBox7.Enabled = True
            Me.TextBox3.Enabled = False
            Me.TextBox4.Enabled = False
            Me.TextBox6.Enabled = False

            ' These progress counters are shared fields, so they are zeroed to keep a previous
            ' run's totals out of this run's percentages.
            countbyte2 = 0
            flen2 = 0
            currentbyte2 = 0

            ' fstream3 needs ReadWrite because the trailer and key are cut off and later appended
            ' again in place. fstream4 uses OpenOrCreate, which keeps any old content until the
            ' SetLength(0) below.
            fstream3 = New IO.FileStream(fstring3, IO.FileMode.Open, IO.FileAccess.ReadWrite)
            fstream4 = New IO.FileStream(fstring4, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
            ' Each branch reads the last getextlen5+3 bytes into its own tdes_readbytN buffer and
            ' truncates them from the file. For example, getextlen5 = 3 reads and cuts 6 bytes,
            ' which tdes_encrypt wrote as 3 text bytes, "t#" and one length digit. The matching
            ' buffer must hold at least that many bytes, because it is written back later.
            If getextlen5 = 1 Then

                fstream3.Seek(-4, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt1, 0, 4)
                fstream3.SetLength(fstream3.Length - 4)
                fstream3.Close()

            ElseIf getextlen5 = 2 Then

                fstream3.Seek(-5, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt2, 0, 5)
                fstream3.SetLength(fstream3.Length - 5)
                fstream3.Close()

            ElseIf getextlen5 = 3 Then

                fstream3.Seek(-6, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt3, 0, 6)
                fstream3.SetLength(fstream3.Length - 6)
                fstream3.Close()

            ElseIf getextlen5 = 4 Then

                fstream3.Seek(-7, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt4, 0, 7)
                fstream3.SetLength(fstream3.Length - 7)
                fstream3.Close()

            ElseIf getextlen5 = 5 Then

                fstream3.Seek(-8, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt5, 0, 8)
                fstream3.SetLength(fstream3.Length - 8)
                fstream3.Close()

            ElseIf getextlen5 = 6 Then

                fstream3.Seek(-9, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt6, 0, 9)
                fstream3.SetLength(fstream3.Length - 9)
                fstream3.Close()

            ElseIf getextlen5 = 7 Then

                fstream3.Seek(-10, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt7, 0, 10)
                fstream3.SetLength(fstream3.Length - 10)
                fstream3.Close()

            ElseIf getextlen5 = 8 Then

                fstream3.Seek(-11, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt8, 0, 11)
                fstream3.SetLength(fstream3.Length - 11)
                fstream3.Close()

            ElseIf getextlen5 = 9 Then

                fstream3.Seek(-12, IO.SeekOrigin.End)
                fstream3.Read(tdes_readbyt9, 0, 12)
                fstream3.SetLength(fstream3.Length - 12)
                fstream3.Close()

            Else
                ' Values outside 1 to 9 stop here before anything has been cut, so the .xcon needs
                ' no repair; only the streams are closed and the UI reset.
                MsgBox(getextlen5)
                MsgBox("Unsupported Extension", MsgBoxStyle.Critical)
                MsgBox("Decryption Failed", MsgBoxStyle.Critical)
                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()
                fstream3.Close()
                fstream4.Close()
                Me.Panel4.Enabled = True
                Me.PictureBox2.Enabled = True
                Me.PictureBox2.Image = My.Resources.close_2
                Me.ProgressBar2.Value = 0
                Me.Label_d.Text = ""
                Me.Panel4.BackgroundImage = My.Resources.backpic
                Me.Label8.Text = "Double click or Drag here to start Decrypting"
                Me.Label9.Text = "Double Click"
                Me.Label11.Text = "Or"

                decrypting = False
                bool_tdes = False

                Exit Sub

            End If
            ' From here on the trailer is missing from disk, so the Catch block must append it
            ' again if anything fails.
            cut = 1

            fstream3 = New IO.FileStream(fstring3, IO.FileMode.Open, IO.FileAccess.ReadWrite)
            ' With the trailer gone, the last 24 bytes are the TripleDES key that tdes_encrypt
            ' appended after the ciphertext.
            fstream3.Seek(-24, IO.SeekOrigin.End)
            fstream3.Read(header_tdes, 0, 24)
            fstream3.Close()

            ' The stored key is compared as ASCII text with keyg1_tdes. This match is the only
            ' password check; a mismatch goes to the Invalid Password branch without decrypting
            ' anything.
            If String.Compare(System.Text.Encoding.ASCII.GetString(header_tdes), System.Text.Encoding.ASCII.GetString(keyg1_tdes)) = 0 Then

                ' OpenOrCreate does not truncate, so an older, longer file at fstring4 would
                ' otherwise keep stale bytes past the new plaintext.
                fstream4.SetLength(0)
                fstream3 = New IO.FileStream(fstring3, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                ' Cutting the key leaves only ciphertext, so flen2, taken after the cut, is
                ' exactly the number of bytes fed to the decryptor.
                fstream3.SetLength(fstream3.Length - 24)
                cut = 2
                flen2 = fstream3.Length
                crypt8 = New Security.Cryptography.TripleDESCryptoServiceProvider
                crypt8.Key = keyg1_tdes
                crypt8.IV = keyg1_tdes_iv
                ' The CryptoStream writes plaintext into fstream4 as ciphertext is pushed in; the
                ' last block and its padding are handled only when it is closed after the loop.
                crypt_stream8 = New Security.Cryptography.CryptoStream(fstream4, crypt8.CreateDecryptor, Security.Cryptography.CryptoStreamMode.Write)
                Dim len As Integer = 0

                ' Scans back to the last backslash so only the file name is shown; with no
                ' backslash the loop ends at -1 and Substring(0) keeps the whole path.
                For len = fstring3.Length - 1 To 0 Step -1

                    If fstring3(len) = "\" Then

                        Exit For

                    End If
                Next
                Dim s As String
                s = fstring3.Substring(len + 1)

                Me.Label8.Location = New Point(4, 125)
                Me.Label8.Text = "Decrypting File" + vbCrLf + vbCrLf + s

                Me.Label9.Text = ""
                Me.Label11.Text = ""
                Me.ProgressBar2.Enabled = True
                Dim fsw As New Stopwatch
                Dim fsw2 As New Stopwatch
                Dim time_millisec_2 As Long
                Dim time_remain_sec_2 As Integer
                ' Each pass reads up to 1,000,000 bytes, so buffer2 must be at least that large.
                ' Progress is the rounded percentage of bytes consumed: 3,000,000 of 8,000,000
                ' gives 37.5, which VB rounds to the even value 38.
                While countbyte2 < flen2

                    ' fsw is started and stopped on each pass, so it adds up only time spent
                    ' inside the loop. fsw2 keeps running until the end and gives the total shown
                    ' in the success message.
                    fsw.Start()
                    fsw2.Start()
                    currentbyte2 = fstream3.Read(buffer2, 0, 1000000)
                    crypt_stream8.Write(buffer2, 0, currentbyte2)
                    countbyte2 += currentbyte2
                    Me.ProgressBar2.Value = (countbyte2 / flen2) * 100
                    time_millisec_2 = fsw.ElapsedMilliseconds
                    Me.Label_d.Text = Me.ProgressBar2.Value.ToString + "% Decrypted"

                    fsw.Stop()
                    If Me.ProgressBar2.Value = 0 Then
                        Me.Label13.Text = ""
                    Else
                        ' Remaining time scales elapsed time by the share still left: 4,000 ms at
                        ' 25% gives 4/25*75 = 12 seconds. Integer division and Mod split it, so
                        ' 3,725 s shows as 1 hrs. 2 min. 5 sec.
                        time_remain_sec_2 = ((time_millisec_2 / 1000) / Me.ProgressBar2.Value) * (100 - Me.ProgressBar2.Value)
                        If time_remain_sec_2 >= 60 And time_remain_sec_2 < 3600 Then

                            ' Label13 is moved to a different x position depending on text length;
                            ' the hours case keeps whatever position the last update left.
                            Me.Label13.Location = New Point(322, 239)

                            Me.Label13.Text = (time_remain_sec_2 \ 60).ToString & "  min.  " & (time_remain_sec_2 Mod 60) & "  sec. Remaining"

                        ElseIf time_remain_sec_2 >= 3600 Then
                            Me.Label13.Text = (time_remain_sec_2 \ 3600).ToString & "  hrs.  " & ((time_remain_sec_2 Mod 3600) \ 60) & "  min.  " & (time_remain_sec_2 Mod 60) & "  sec. Remaining"
                        ElseIf time_remain_sec_2 < 60 Then
                            Me.Label13.Location = New Point(392, 239)
                            Me.Label13.Text = time_remain_sec_2.ToString + "  sec. Remaining"
                        End If
                    End If
                End While

                ' Finishing work (restoring the .xcon, moving the output) runs only once the bar
                ' reads 100.
                If Me.ProgressBar2.Value = 100 Then

                    ' Closing the CryptoStream processes the final block, strips the padding and
                    ' closes fstream4 beneath it, so the plaintext is complete on disk.
                    crypt_stream8.Close()

                    fsw2.Stop()
                    ' The key is appended first and the trailer after it, rebuilding the
                    ' ciphertext, key, trailer layout that a later decryption expects. cut drops
                    ' to 1 once the key is back.
                    fstream3.SetLength((fstream3.Length + 24))
                    fstream3.Seek(-24, IO.SeekOrigin.End)
                    fstream3.Write(header_tdes, 0, 24)
                    fstream3.Close()
                    cut = 1

                    fstream3 = New IO.FileStream(fstring3, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                    ' The file grows by getextlen5+3 bytes, and the buffer saved for this
                    ' getextlen5 is chosen and written into that space.
                    fstream3.SetLength(fstream3.Length + (getextlen5 + 3))
                    fstream3.Seek(-(getextlen5 + 3), IO.SeekOrigin.End)
                    Dim byte_chk1 As Byte()
                    ReDim byte_chk1(getextlen5 + 3)

                    If getextlen5 = 1 Then
                        byte_chk1 = tdes_readbyt1

                    ElseIf getextlen5 = 2 Then
                        byte_chk1 = tdes_readbyt2

                    ElseIf getextlen5 = 3 Then
                        byte_chk1 = tdes_readbyt3

                    ElseIf getextlen5 = 4 Then
                        byte_chk1 = tdes_readbyt4

                    ElseIf getextlen5 = 5 Then
                        byte_chk1 = tdes_readbyt5

                    ElseIf getextlen5 = 6 Then
                        byte_chk1 = tdes_readbyt6

                    ElseIf getextlen5 = 7 Then
                        byte_chk1 = tdes_readbyt7

                    ElseIf getextlen5 = 8 Then
                        byte_chk1 = tdes_readbyt8

                    ElseIf getextlen5 = 9 Then
                        byte_chk1 = tdes_readbyt9

                    Else


                    End If
                    fstream3.Write(byte_chk1, 0, getextlen5 + 3)
                    fstream3.Close()
                    cut = 0

                    ' cut is 0 here, so the .xcon is whole again before the output is moved and
                    ' the form restored.
                    fstream4.Close()
                    ' The form is disabled and minimized while the success message is shown, then
                    ' enabled and restored.
                    Me.Enabled = False
                    Me.WindowState = FormWindowState.Minimized

                    MsgBox("File Successfully Decrypted using TripleDES in :  " + Convert.ToInt32((fsw2.ElapsedMilliseconds / 1000)).ToString + "  seconds", MsgBoxStyle.Information)

                    Me.ProgressBar2.Value = 0
                    Me.ProgressBar2.Enabled = False
                    Me.Label_d.Text = ""

                    Me.Label13.Text = ""
                    Me.Enabled = True
                    Me.WindowState = FormWindowState.Normal
                    Me.Show()
                    Me.Focus()

                    Me.ProgressBar2.Value = 0
                    Me.Label_d.Text = ""

                    Me.Label13.Text = ""
                    Me.Panel4.BackgroundImage = My.Resources.backpic
                    Me.Label8.Location = New Point(4, 145)
                    Me.Label8.Text = "Double click or Drag here to start Decrypting"
                    Me.Label9.Text = "Double Click"
                    Me.Label11.Text = "Or"
                    Me.Label_d.Text = ""
                    Me.Label13.Text = ""

                    ' The plaintext is moved from the working path fstring4 to new_path2; the
                    ' .xcon is deleted only when delete_encrypted is True.
                    IO.File.Move(fstring4, new_path2)

                    If delete_encrypted = True Then
                        Kill(fstring3)
                    End If

                    Me.Panel4.Enabled = True
                    ' If an encryption is running at the same time, PictureBox7 stays shown and
                    ' PictureBox2 stays disabled rather than being released.
                    If encrypting = False Then
                        Me.PictureBox7.Hide()
                        Me.PictureBox7.Enabled = False
                        Me.PictureBox2.Enabled = True
                        Me.PictureBox2.Image = My.Resources.close_2

                    Else
                        Me.PictureBox7.Show()
                        Me.PictureBox7.Enabled = True
                        Me.PictureBox2.Enabled = False

                        Me.PictureBox2.Image = My.Resources.close_final_disable

                    End If

                    decrypting = False
                    bool_tdes = False

                End If

            Else

                ' Only the trailer was cut at this point (cut is 1), so only it is appended back;
                ' the key bytes were never removed.
                MsgBox("Invalid Password", MsgBoxStyle.Critical)
                ' delete_encrypted is reset, so set_delete_encrypted must be called again before
                ' the next run.
                delete_encrypted = False

                fstream3 = New IO.FileStream(fstring3, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                fstream3.SetLength(fstream3.Length + (getextlen5 + 3))
                fstream3.Seek(-(getextlen5 + 3), IO.SeekOrigin.End)
                Dim byte_chk1 As Byte()
                ReDim byte_chk1(getextlen5 + 3)

                If getextlen5 = 1 Then
                    byte_chk1 = tdes_readbyt1

                ElseIf getextlen5 = 2 Then
                    byte_chk1 = tdes_readbyt2

                ElseIf getextlen5 = 3 Then
                    byte_chk1 = tdes_readbyt3

                ElseIf getextlen5 = 4 Then
                    byte_chk1 = tdes_readbyt4

                ElseIf getextlen5 = 5 Then
                    byte_chk1 = tdes_readbyt5

                ElseIf getextlen5 = 6 Then
                    byte_chk1 = tdes_readbyt6

                ElseIf getextlen5 = 7 Then
                    byte_chk1 = tdes_readbyt7

                ElseIf getextlen5 = 8 Then
                    byte_chk1 = tdes_readbyt8

                ElseIf getextlen5 = 9 Then
                    byte_chk1 = tdes_readbyt9

                Else

                End If
                fstream3.Write(byte_chk1, 0, getextlen5 + 3)
                fstream3.Close()
                cut = 0

                fstream4.Close()
                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()
                fstream3.Close()
                fstream4.Close()
                ' The output file at fstring4 holds nothing useful after a rejected password, so
                ' it is removed.
                Kill(fstring4)
                Me.Panel4.Enabled = True

                If encrypting = False Then
                    Me.PictureBox7.Hide()
                    Me.PictureBox7.Enabled = False
                    Me.PictureBox2.Enabled = True
                    Me.PictureBox2.Image = My.Resources.close_2

                Else
                    Me.PictureBox7.Show()
                    Me.PictureBox7.Enabled = True
                    Me.PictureBox2.Enabled = False
                    Me.PictureBox2.Image = My.Resources.close_final_disable

                End If
                Me.ProgressBar2.Value = 0
                Me.ProgressBar2.Enabled = False
                Me.Label_d.Text = ""
                Me.Label13.Text = ""
                Me.Panel4.BackgroundImage = My.Resources.backpic
                Me.Label8.Location = New Point(4, 145)
                Me.Label8.Text = "Double click or Drag here to start Decrypting"
                Me.Label9.Text = "Double Click"
                Me.Label11.Text = "Or"

                decrypting = False
                bool_tdes = False
                Exit Sub

            End If
        Catch ex As Exception
            ' Repairs the .xcon according to cut. With 2 the key is appended first and then the
            ' trailer; with 1 only the trailer is appended. This keeps the key before the trailer.
            MsgBox("Decryption Failed", MsgBoxStyle.Critical)
            delete_encrypted = False

            ' fstream3 is closed first so the file can be reopened for the repair.
            If fstream3 IsNot Nothing Then fstream3.Close()

            If cut > 0 AndAlso IO.File.Exists(fstring3) = True Then

                If cut = 2 Then
                    fstream3 = New IO.FileStream(fstring3, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                    fstream3.SetLength(fstream3.Length + 24)
                    fstream3.Seek(-24, IO.SeekOrigin.End)
                    fstream3.Write(header_tdes, 0, 24)
                    fstream3.Close()
                End If


                fstream3 = New IO.FileStream(fstring3, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                fstream3.SetLength(fstream3.Length + (getextlen5 + 3))
                fstream3.Seek(-(getextlen5 + 3), IO.SeekOrigin.End)
                Dim byte_chk1 As Byte()
                ReDim byte_chk1(getextlen5 + 3)

                If getextlen5 = 1 Then
                    byte_chk1 = tdes_readbyt1

                ElseIf getextlen5 = 2 Then
                    byte_chk1 = tdes_readbyt2

                ElseIf getextlen5 = 3 Then
                    byte_chk1 = tdes_readbyt3

                ElseIf getextlen5 = 4 Then
                    byte_chk1 = tdes_readbyt4

                ElseIf getextlen5 = 5 Then
                    byte_chk1 = tdes_readbyt5

                ElseIf getextlen5 = 6 Then
                    byte_chk1 = tdes_readbyt6

                ElseIf getextlen5 = 7 Then
                    byte_chk1 = tdes_readbyt7

                ElseIf getextlen5 = 8 Then
                    byte_chk1 = tdes_readbyt8

                ElseIf getextlen5 = 9 Then
                    byte_chk1 = tdes_readbyt9

                Else

                End If
                fstream3.Write(byte_chk1, 0, getextlen5 + 3)
                fstream3.Close()

                fstream4.Close()
                ' The output is deleted only when a repair was needed; if the failure came before
                ' anything was cut, fstring4 is just closed.
                Kill(fstring4)


            End If
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            If fstream3 IsNot Nothing Then fstream3.Close()
            If fstream4 IsNot Nothing Then fstream4.Close()
            Me.Panel4.Enabled = True

            If encrypting = False Then
                Me.PictureBox7.Hide()
                Me.PictureBox7.Enabled = False
                Me.PictureBox2.Show()
                Me.PictureBox2.Enabled = True
                Me.PictureBox2.Image = My.Resources.close_2

            Else
                Me.PictureBox7.Show()
                Me.PictureBox7.Enabled = True
                Me.PictureBox2.Show()
                Me.PictureBox2.Enabled = False
                Me.PictureBox2.Image = My.Resources.close_final_disable

            End If
            Me.ProgressBar2.Value = 0
            Me.ProgressBar2.Enabled = False
            Me.Label_d.Text = ""
            Me.Label13.Text = ""
            Me.Panel4.BackgroundImage = My.Resources.backpic
            Me.Label8.Location = New Point(4, 145)
            Me.Label8.Text = "Double click or Drag here to start Decrypting"
            Me.Label9.Text = "Double Click"
            Me.Label11.Text = "Or"
            decrypting = False
            bool_tdes = False
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Stores where tdes_decrypt moves the decrypted file.
    ''' </summary>
    Sub set_new_path2(ByVal str2 As String)
        new_path2 = str2
    End Sub
    ''' <summary>
    ''' Sets whether tdes_decrypt deletes the .xcon after a successful run; a failed run or a wrong
    ''' password resets it to False.
    ''' </summary>
    Sub set_delete_encrypted(ByVal bool_check2 As Boolean)
        delete_encrypted = bool_check2
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

    End Sub

End Class
