Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undoes the .xcon framing in place: it cuts a trailer of getextlen3+3 bytes from the end of
    ''' fstring3, then a 16-byte header that must match keyg1_aes. It AES-decrypts what remains into
    ''' fstring4, then writes both pieces back so fstring3 ends byte-for-byte as it began. cut
    ''' records how much is currently removed, so every exit path can restore the file.
    ''' </summary>
    Public Sub aes_decrypt()
        ' Trailers cut off the .xcon so far: 1 the extension, 2 the key as well.
        Dim cut As Integer = 0
        Try

            ' PictureBox7_Click reads these flags: when decrypting and bool_aes are set, an abort
            ' closes fstream3 and fstream4, and any later Read or Write on them throws into the
            ' Catch below.
            decrypting = True
            bool_aes = True
            ' While decrypting, the close button is disabled and the abort button is shown. The
            ' path and password boxes are locked so the shared fields they feed cannot change
            ' mid-run.
            Me.PictureBox2.Enabled = False
            Me.PictureBox2.Image = My.Resources.close_final_disable

            Me.PictureBox7.Show()
            Me.PictureBox7.Enabled = True
            Me.TextBox3.Enabled = False
            Me.TextBox4.Enabled = False
            Me.TextBox6.Enabled = False

            ' The counters are form fields shared with the progress loop, so they are reset here
            ' on every call to drop values left from an earlier run.
            Me.countbyte2 = 0
            Me.flen2 = 0
            Me.currentbyte2 = 0

            ' fstream3 needs write access because the trailer and header are cut off by SetLength.
            ' fstream4 uses OpenOrCreate, which keeps any existing content until the SetLength(0)
            ' further down.
            fstream3 = New FileStream(Me.fstring3, FileMode.Open, FileAccess.ReadWrite)
            fstream4 = New FileStream(Me.fstring4, FileMode.OpenOrCreate, FileAccess.Write)

            ' getextlen3 = N selects a trailer of N+3 bytes, stored in aes_readbytN for later
            ' restoration. For example, getextlen3 = 4 seeks to 7 bytes before the end, reads
            ' those 7 bytes into aes_readbyt4 and shortens the file by 7.
            If Me.getextlen3 = 1 Then
                fstream3.Seek(-4, SeekOrigin.End)
                fstream3.Read(aes_readbyt1, 0, 4)
                fstream3.SetLength(fstream3.Length - 4)
                fstream3.Close()
            ElseIf Me.getextlen3 = 2 Then
                fstream3.Seek(-5, SeekOrigin.End)
                fstream3.Read(aes_readbyt2, 0, 5)
                fstream3.SetLength(fstream3.Length - 5)
                fstream3.Close()
            ElseIf Me.getextlen3 = 3 Then
                fstream3.Seek(-6, SeekOrigin.End)
                fstream3.Read(aes_readbyt3, 0, 6)
                fstream3.SetLength(fstream3.Length - 6)
                fstream3.Close()
            ElseIf Me.getextlen3 = 4 Then
                fstream3.Seek(-7, SeekOrigin.End)
                fstream3.Read(aes_readbyt4, 0, 7)
                fstream3.SetLength(fstream3.Length - 7)
                fstream3.Close()
            ElseIf Me.getextlen3 = 5 Then
                fstream3.Seek(-8, SeekOrigin.End)
                fstream3.Read(aes_readbyt5, 0, 8)
                fstream3.SetLength(fstream3.Length - 8)
                fstream3.Close()
            ElseIf Me.getextlen3 = 6 Then
                fstream3.Seek(-9, SeekOrigin.End)
                fstream3.Read(aes_readbyt6, 0, 9)
                fstream3.SetLength(fstream3.Length - 9)
                fstream3.Close()
            ElseIf Me.getextlen3 = 7 Then
                fstream3.Seek(-10, SeekOrigin.End)
                fstream3.Read(aes_readbyt7, 0, 10)
                fstream3.SetLength(fstream3.Length - 10)
                fstream3.Close()
            ElseIf Me.getextlen3 = 8 Then
                fstream3.Seek(-11, SeekOrigin.End)
                fstream3.Read(aes_readbyt8, 0, 11)
                fstream3.SetLength(fstream3.Length - 11)
                fstream3.Close()
            ElseIf Me.getextlen3 = 9 Then
                fstream3.Seek(-12, SeekOrigin.End)
                fstream3.Read(aes_readbyt9, 0, 12)
                fstream3.SetLength(fstream3.Length - 12)
                fstream3.Close()
            Else
                ' Any value outside 1 to 9 reaches here before anything is truncated. cut is still
                ' 0, so it only closes both streams, resets the decrypt panel and clears the
                ' flags.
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
                Me.Label13.Text = ""

                Me.Panel4.BackgroundImage = My.Resources.backpic
                Me.Label8.Text = "Double click or Drag here to start Decrypting"
                Me.Label9.Text = "Double Click"
                Me.Label11.Text = "Or"

                Me.decrypting = False
                Me.bool_aes = False

                Exit Sub

            End If
            ' The trailer is now off the file, so a failure from here on must append it back.
            cut = 1

            ' Once the trailer is removed, the last 16 bytes of the file are the stored header,
            ' which is checked against the key derived from the password.
            fstream3 = New FileStream(Me.fstring3, FileMode.Open, FileAccess.ReadWrite)
            fstream3.Seek(-16, SeekOrigin.End)
            fstream3.Read(header_aes, 0, 16)
            fstream3.Close()

            ' Both byte arrays are turned into ASCII strings and compared. A result of 0 means the
            ' password matched; any other result goes to the Invalid Password branch.
            If String.Compare(System.Text.Encoding.ASCII.GetString(header_aes), System.Text.Encoding.ASCII.GetString(keyg1_aes)) = 0 Then

                ' This empties any earlier content at fstring4 that OpenOrCreate kept, so the
                ' output holds only this run's plaintext.
                fstream4.SetLength(0)

                fstream3 = New FileStream(Me.fstring3, FileMode.Open, FileAccess.ReadWrite)
                ' Removing the 16 header bytes leaves only ciphertext in fstring3. cut = 2 tells
                ' the Catch to restore both the header and the trailer.
                fstream3.SetLength(fstream3.Length - 16)
                cut = 2

                ' flen2 is the ciphertext length. It bounds the read loop and is the denominator
                ' of the progress percentage.
                Me.flen2 = fstream3.Length

                ' The same keyg1_aes bytes serve as both Key and IV, so the array must be a valid
                ' AES key length and also exactly 16 bytes, the IV size of the default 128-bit
                ' block.
                Me.crypt4 = New RijndaelManaged()
                crypt4.Key = Me.keyg1_aes
                crypt4.IV = Me.keyg1_aes

                ' In Write mode, ciphertext written to crypt_stream4 comes out as plaintext in
                ' fstream4. The last block and its padding are handled only when the stream is
                ' closed.
                crypt_stream4 = New CryptoStream(fstream4, crypt4.CreateDecryptor(), CryptoStreamMode.Write)

                Dim i As Integer = 0

                ' This scans back to the last backslash. With no backslash, i ends at -1 and
                ' Substring(0) shows the whole path.
                i = Me.fstring3.Length - 1

                While (i >= 0)
                    If (Me.fstring3(i) = "\") Then
                        Exit While
                    End If
                    i = i - 1
                End While

                Dim new_string3 As String = Me.fstring3.Substring((i) + 1)
                Me.Label8.Location = New Point(4, 125)
                Me.Label8.Text = "Decrypting File" & vbNewLine & vbNewLine & new_string3
                Me.Label9.Text = ""
                Me.Label11.Text = ""
                Me.ProgressBar2.Enabled = True
                Dim watch As Stopwatch = New Stopwatch()
                Dim watch4 As Stopwatch = New Stopwatch()

                Dim t As Long = 0
                ' Each pass reads at most 1,000,000 bytes, so buffer2 must be at least that large.
                ' For example, with flen2 = 2,500,000 the first pass reads 1,000,000 bytes and the
                ' bar shows 40.
                While (Me.countbyte2 < Me.flen2)

                    ' watch adds up only the time between Start and Stop in each pass. watch4 is
                    ' never stopped inside the loop, so it keeps measuring the total time shown in
                    ' the success message.
                    watch.Start()
                    watch4.Start()

                    Me.currentbyte2 = fstream3.Read(Me.buffer2, 0, 1000000)
                    crypt_stream4.Write(Me.buffer2, 0, Me.currentbyte2)
                    Me.countbyte2 = Me.countbyte2 + Me.currentbyte2
                    ProgressBar2.Value = Math.Round(Me.countbyte2 / Me.flen2 * 100)
                    t = watch.ElapsedMilliseconds
                    Me.Label_d.Text = Me.ProgressBar2.Value.ToString() & "%" & "  Decrypted"

                    watch.Stop()

                    If Me.ProgressBar2.Value = 0 Then
                        Me.Label13.Text = ""
                    Else

                        Dim t1 As Integer = 0
                        ' Remaining seconds equal elapsed seconds per percent times the percent
                        ' left. For example, 4000 ms at 40% gives 4 / 40 × 60 = 6 seconds.
                        t1 = Math.Round(t / 1000 / Me.ProgressBar2.Value * (100 - Me.ProgressBar2.Value))

                        ' t1 = 75 shows "1 min. 15 sec."; t1 = 3725 shows "1 hrs. 2 min. 5 sec.".
                        ' Only the minute and second cases move the label.
                        If t1 >= 60 And t1 < 3600 Then
                            Me.Label13.Location = New Point(322, 239)
                            Me.Label13.Text = (t1 \ 60).ToString & "  min.  " & (t1 Mod 60) & "  sec. Remaining"
                        ElseIf t1 >= 3600 Then
                            Me.Label13.Text = (t1 \ 3600).ToString & "  hrs.  " & ((t1 Mod 3600) \ 60) & "  min.  " & (t1 Mod 60) & "  sec. Remaining"
                        ElseIf t1 < 60 Then
                            Me.Label13.Location = New Point(392, 239)
                            Me.Label13.Text = t1.ToString & "  sec. Remaining"
                        End If

                    End If

                End While

                ' The completion steps run only when the rounded progress reads 100.
                If Me.ProgressBar2.Value = 100 Then
                    ' Closing the CryptoStream finishes the last block, so the plaintext file is
                    ' complete only after this call.
                    crypt_stream4.Close()
                    watch4.Stop()

                    ' fstream3 is still open at its ciphertext length. Growing it by 16 and
                    ' writing header_aes at the end puts the header back, and cut drops to 1.
                    fstream3.SetLength(fstream3.Length + 16)
                    fstream3.Seek(-16, SeekOrigin.End)
                    fstream3.Write(header_aes, 0, 16)
                    fstream3.Close()
                    cut = 1

                    fstream3 = New FileStream(Me.fstring3, FileMode.Open, FileAccess.ReadWrite)
                    ' The file grows by getextlen3+3 bytes and the saved trailer fills them. For
                    ' example, getextlen3 = 4 writes the 7 bytes of aes_readbyt4, which returns
                    ' fstring3 to its original length.
                    fstream3.SetLength(fstream3.Length + (CDbl(Me.getextlen3) + 3))
                    fstream3.Seek(-(CDbl(Me.getextlen3) + 3), SeekOrigin.End)

                    ' The Dim-created array is replaced by the saved trailer array, so the Write
                    ' below sends exactly the bytes that were cut off.
                    Dim readbyte2(Me.getextlen3 + 3) As Byte

                    If Me.getextlen3 = 1 Then
                        readbyte2 = Me.aes_readbyt1
                    ElseIf Me.getextlen3 = 2 Then
                        readbyte2 = Me.aes_readbyt2
                    ElseIf Me.getextlen3 = 3 Then
                        readbyte2 = Me.aes_readbyt3
                    ElseIf Me.getextlen3 = 4 Then
                        readbyte2 = Me.aes_readbyt4
                    ElseIf Me.getextlen3 = 5 Then
                        readbyte2 = Me.aes_readbyt5
                    ElseIf Me.getextlen3 = 6 Then
                        readbyte2 = Me.aes_readbyt6
                    ElseIf Me.getextlen3 = 7 Then
                        readbyte2 = Me.aes_readbyt7
                    ElseIf Me.getextlen3 = 8 Then
                        readbyte2 = Me.aes_readbyt8
                    ElseIf Me.getextlen3 = 9 Then
                        readbyte2 = Me.aes_readbyt9
                    Else

                    End If

                    fstream3.Write(readbyte2, 0, Me.getextlen3 + 3)
                    fstream3.Close()
                    ' With cut at 0, nothing is left to restore. A later exception, such as one
                    ' from File.Move, leaves both files as they are.
                    cut = 0

                    fstream4.Close()

                    ' The form stays disabled and minimized until the success message box is
                    ' dismissed, then it is restored.
                    Me.Enabled = False
                    Me.WindowState = FormWindowState.Minimized

                    MsgBox("File Successfully Decrypted using AES(Rijandael) in :  " & Convert.ToInt32(watch4.ElapsedMilliseconds / 1000) & "  seconds", MsgBoxStyle.Information)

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

                    ' The decrypted file is renamed to new_path2. The encrypted source is deleted
                    ' only when delete_encrypted was set beforehand.
                    File.Move(Me.fstring4, Me.new_path2)

                    If delete_encrypted = True Then
                        Kill(Me.fstring3)
                    Else

                    End If

                    Me.Panel4.Enabled = True

                    ' If an encryption is still running, its abort button stays visible and the
                    ' close button stays disabled.
                    If Me.encrypting = False Then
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

                    Me.decrypting = False
                    Me.bool_aes = False

                End If

            Else


                ' Here only the trailer was cut (cut = 1), so only the trailer is written back.
                ' delete_encrypted is cleared, and the file at fstring4 is deleted because it
                ' received no plaintext.
                MsgBox("Invalid Password", MsgBoxStyle.Critical)
                delete_encrypted = False

                fstream3 = New FileStream(Me.fstring3, FileMode.Open, FileAccess.ReadWrite)
                fstream3.SetLength(fstream3.Length + (CDbl(Me.getextlen3) + 3))
                fstream3.Seek(-(CDbl(Me.getextlen3) + 3), SeekOrigin.End)

                Dim readbyte7(Me.getextlen3 + 3) As Byte

                If Me.getextlen3 = 1 Then
                    readbyte7 = Me.aes_readbyt1
                ElseIf Me.getextlen3 = 2 Then
                    readbyte7 = Me.aes_readbyt2
                ElseIf Me.getextlen3 = 3 Then
                    readbyte7 = Me.aes_readbyt3
                ElseIf Me.getextlen3 = 4 Then
                    readbyte7 = Me.aes_readbyt4
                ElseIf Me.getextlen3 = 5 Then
                    readbyte7 = Me.aes_readbyt5
                ElseIf Me.getextlen3 = 6 Then
                    readbyte7 = Me.aes_readbyt6
                ElseIf Me.getextlen3 = 7 Then
                    readbyte7 = Me.aes_readbyt7
                ElseIf Me.getextlen3 = 8 Then
                    readbyte7 = Me.aes_readbyt8
                ElseIf Me.getextlen3 = 9 Then
                    readbyte7 = Me.aes_readbyt9
                Else

                End If

                fstream3.Write(readbyte7, 0, Me.getextlen3 + 3)
                fstream3.Close()
                cut = 0

                fstream4.Close()

                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()

                fstream3.Close()
                fstream4.Close()
                Kill(Me.fstring4)

                Me.Panel4.Enabled = True

                If Me.encrypting = False Then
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

                Me.decrypting = False
                Me.bool_aes = False
                Exit Sub

            End If

        Catch ex As Exception

            ' cut says what to undo: 2 means the header and then the trailer are appended back, 1
            ' means the trailer only, and 0 means the file is already whole. For example, an
            ' exception during the read loop gives cut = 2 and restores 16 + getextlen3 + 3 bytes.
            MsgBox("Decryption Failed", MsgBoxStyle.Critical)
            delete_encrypted = False

            ' This releases the handle from the failed step so fstring3 can be reopened below.
            If fstream3 IsNot Nothing Then fstream3.Close()

            If cut > 0 AndAlso File.Exists(Me.fstring3) Then

                If cut = 2 Then
                    fstream3 = New FileStream(Me.fstring3, FileMode.Open, FileAccess.ReadWrite)
                    fstream3.SetLength(fstream3.Length + 16)
                    fstream3.Seek(-16, SeekOrigin.End)
                    fstream3.Write(header_aes, 0, 16)
                    fstream3.Close()
                End If

                fstream3 = New FileStream(Me.fstring3, FileMode.Open, FileAccess.ReadWrite)
                fstream3.SetLength(fstream3.Length + (CDbl(Me.getextlen3) + 3))
                fstream3.Seek(-(CDbl(Me.getextlen3) + 3), SeekOrigin.End)

                Dim readbyte8(Me.getextlen3 + 3) As Byte

                If Me.getextlen3 = 1 Then
                    readbyte8 = Me.aes_readbyt1
                ElseIf Me.getextlen3 = 2 Then
                    readbyte8 = Me.aes_readbyt2
                ElseIf Me.getextlen3 = 3 Then
                    readbyte8 = Me.aes_readbyt3
                ElseIf Me.getextlen3 = 4 Then
                    readbyte8 = Me.aes_readbyt4
                ElseIf Me.getextlen3 = 5 Then
                    readbyte8 = Me.aes_readbyt5
                ElseIf Me.getextlen3 = 6 Then
                    readbyte8 = Me.aes_readbyt6
                ElseIf Me.getextlen3 = 7 Then
                    readbyte8 = Me.aes_readbyt7
                ElseIf Me.getextlen3 = 8 Then
                    readbyte8 = Me.aes_readbyt8
                ElseIf Me.getextlen3 = 9 Then
                    readbyte8 = Me.aes_readbyt9
                Else

                End If

                fstream3.Write(readbyte8, 0, Me.getextlen3 + 3)
                fstream3.Close()

                ' fstream4 is closed first so Kill can remove the partial output instead of
                ' failing on an open file.
                fstream4.Close()

                Kill(Me.fstring4)

            End If

            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()

            If fstream3 IsNot Nothing Then fstream3.Close()
            If fstream4 IsNot Nothing Then fstream4.Close()

            Me.Panel4.Enabled = True

            If Me.encrypting = False Then
                Me.PictureBox7.Hide()
                Me.PictureBox7.Enabled = False
                ' PictureBox2 is shown here as well, because the abort handler hides it when an
                ' encryption is also running.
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

            Me.decrypting = False
            Me.bool_aes = False

        End Try

    End Sub

End Class
