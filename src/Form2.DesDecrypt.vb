Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Security.Cryptography

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decrypts the DES file at fstring3 into fstring4 and moves the result to new_path2. The
    ''' encrypted file is edited in place: a trailer of getextlen + 1 bytes is cut off and saved,
    ''' and the next 8 bytes are compared with keyg1 and cut off. The rest is then decrypted, and
    ''' both cut pieces are written back so the file ends with its original bytes. Sets decrypting,
    ''' which aes_encrypt and rc2_encrypt read when they finish.
    ''' </summary>
    Public Sub decrypt()
        ' Trailers cut off the .xcon so far: 1 the extension, 2 the key as well.
        Dim cut As Integer = 0
        Try
            ' bool_des is cleared, together with decrypting, on the abort, success, wrong-password
            ' and error paths.
            decrypting = True
            bool_des = True

            PictureBox2.Enabled = False
            PictureBox2.Image = My.Resources.close_final_disable
            PictureBox7.Show()
            PictureBox7.Enabled = True
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            TextBox6.Enabled = False
            countbyte2 = 0
            flen2 = 0
            currentbyte2 = 0
            ' Opened ReadWrite because the trailer and key are removed from this file itself with
            ' SetLength. fstream4 is opened here but not truncated until the password has matched.
            fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
            fstream4 = New FileStream(fstring4, FileMode.OpenOrCreate, FileAccess.Write)
            ' The number of bytes stripped is always getextlen + 1. For getextlen = 3, the last 4
            ' bytes go into readbyt3, so each readbytN must hold at least N + 1 bytes. Each
            ' numbered branch closes fstream3 so the file can be reopened below.
            If getextlen = 1 Then
                fstream3.Seek(-2, SeekOrigin.End)
                fstream3.Read(readbyt1, 0, 2)
                fstream3.SetLength(fstream3.Length - 2)
                fstream3.Close()
            ElseIf getextlen = 2 Then
                fstream3.Seek(-3, SeekOrigin.End)
                fstream3.Read(readbyt2, 0, 3)
                fstream3.SetLength(fstream3.Length - 3)
                fstream3.Close()
            ElseIf getextlen = 3 Then
                fstream3.Seek(-4, SeekOrigin.End)
                fstream3.Read(readbyt3, 0, 4)
                fstream3.SetLength(fstream3.Length - 4)
                fstream3.Close()
            ElseIf getextlen = 4 Then
                fstream3.Seek(-5, SeekOrigin.End)
                fstream3.Read(readbyt4, 0, 5)
                fstream3.SetLength(fstream3.Length - 5)
                fstream3.Close()
            ElseIf getextlen = 5 Then
                fstream3.Seek(-6, SeekOrigin.End)
                fstream3.Read(readbyt5, 0, 6)
                fstream3.SetLength(fstream3.Length - 6)
                fstream3.Close()
            ElseIf getextlen = 6 Then
                fstream3.Seek(-7, SeekOrigin.End)
                fstream3.Read(readbyt6, 0, 7)
                fstream3.SetLength(fstream3.Length - 7)
                fstream3.Close()
            ElseIf getextlen = 7 Then
                fstream3.Seek(-8, SeekOrigin.End)
                fstream3.Read(readbyt7, 0, 8)
                fstream3.SetLength(fstream3.Length - 8)
                fstream3.Close()
            ElseIf getextlen = 8 Then
                fstream3.Seek(-9, SeekOrigin.End)
                fstream3.Read(readbyt8, 0, 9)
                fstream3.SetLength(fstream3.Length - 9)
                fstream3.Close()
            ElseIf getextlen = 9 Then
                fstream3.Seek(-10, SeekOrigin.End)
                fstream3.Read(readbyt9, 0, 10)
                fstream3.SetLength(fstream3.Length - 10)
                fstream3.Close()
            ElseIf getextlen > 9 Then
                ' Above 9 there is no buffer to save into, so the run is abandoned before anything
                ' is cut. cut is still 0 and fstring3 is unchanged.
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
                PictureBox2.Enabled = True
                ProgressBar2.Value = 0
                Label_d.Text = ""
                Label13.Text = ""
                Panel4.BackgroundImage = My.Resources.backpic
                Label8.Text = "Double click or Drag here to start Decrypting"
                Label9.Text = "Double Click"
                Label11.Text = "Or"
                decrypting = False
                bool_des = False
                Exit Sub
            End If
            ' From here on the trailer is missing from fstring3. The handler reads cut to know
            ' what to put back.
            cut = 1

            fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
            ' With the trailer gone, the last 8 bytes should be the DES key appended at
            ' encryption. 8 matches both the DES key size and the read into header.
            fstream3.Seek(-8, SeekOrigin.End)
            fstream3.Read(header, 0, 8)
            fstream3.Close()
            ' Compares the two as ASCII text. A match is taken as the right password; a mismatch
            ' goes to the Invalid Password branch, which restores only the trailer.
            If String.Compare(System.Text.Encoding.ASCII.GetString(header), System.Text.Encoding.ASCII.GetString(keyg1)) = 0 Then
                ' Only now, after the password matched, is any old content of fstring4 discarded.
                fstream4.SetLength(0)
                fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                ' Removing the key leaves just the ciphertext, so flen2 below is its exact length.
                ' Example: a 1,000-byte file with getextlen = 3 is 996 bytes after the trailer and
                ' 988 here.
                fstream3.SetLength(fstream3.Length - 8)
                cut = 2
                flen2 = fstream3.Length
                crypt2 = New System.Security.Cryptography.DESCryptoServiceProvider
                crypt2.Key = keyg1
                ' DESCryptoServiceProvider needs an 8-byte key and an 8-byte IV, and keyg1 serves
                ' as both.
                crypt2.IV = keyg1
                ' In Write mode over fstream4, ciphertext written in comes out decrypted in
                ' fstring4. The padding is removed only when the stream is closed.
                crypt_stream2 = New System.Security.Cryptography.CryptoStream(fstream4, crypt2.CreateDecryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                Dim x As Integer = 0
                ' Backward scan for the last backslash. If none exists, x ends at -1 and
                ' Substring(0) shows the whole path.
                For x = fstring3.Length - 1 To 0 Step -1
                    If fstring3.Chars(x) = "\" Then
                        Exit For
                    End If
                Next
                Dim get_file As String = fstring3.Substring(x + 1)
                Label8.Location = New Point(4, 125)
                Label8.Text = "Decrypting File" & vbCrLf & vbCrLf & get_file
                Label9.Text = ""
                Label11.Text = ""
                ProgressBar2.Enabled = True
                Dim MyTimer As New Stopwatch
                Dim MyTimer1 As New Stopwatch
                ' Each pass decrypts up to 1,000,000 bytes through buffer2. The loop ends once the
                ' counted bytes reach flen2, which was measured after the key was cut.
                Do Until countbyte2 >= flen2 ' Read and save the contents of the buffer to the file.
                    MyTimer.Start()
                    MyTimer1.Start()
                    currentbyte2 = fstream3.Read(buffer2, 0, 1000000)
                    crypt_stream2.Write(buffer2, 0, currentbyte2)
                    countbyte2 += currentbyte2
                    ProgressBar2.Value = CInt((countbyte2 / flen2) * 100)
                    Dim ET As Long = MyTimer.ElapsedMilliseconds
                    Label_d.Text = ProgressBar2.Value.ToString & "%  Decrypted"
                    MyTimer.Stop()
                    If ProgressBar2.Value = 0 Then
                        Label13.Text = ""
                    Else
                        Dim CT As Integer
                        ' Same linear estimate as the encrypt methods: 45 s elapsed at 60% gives
                        ' 45 / 60 * 40 = 30 seconds left.
                        CT = CInt((ET / 1000) / ProgressBar2.Value * (100 - ProgressBar2.Value))
                        If CT >= 60 And CT < 3600 Then
                            ' The minute, hour and second texts are placed at x 322, 302 and 392,
                            ' so wider texts start further left.
                            Label13.Location = New Point(322, 239)
                            Label13.Text = (CT \ 60).ToString & "  min.  " & CT Mod 60 & "  sec. Remaining"
                        ElseIf CT >= 3600 Then
                            Label13.Location = New Point(302, 239)
                            Label13.Text = (CT \ 3600).ToString & "  hrs.  " & ((CT Mod 3600) \ 60) & "  min.  " & (CT Mod 60) & "  sec. Remaining"
                        ElseIf CT < 60 Then
                            Label13.Location = New Point(392, 239)
                            Label13.Text = CT.ToString & "  sec. Remaining"
                        End If
                    End If
                Loop
                ' Completion is recognised only by the bar reaching 100, and the restore steps
                ' below run only inside this branch.
                If ProgressBar2.Value = 100 Then
                    ' Closing writes the last block without its padding and closes fstream4. A bad
                    ' final block throws here into the handler with cut still 2.
                    crypt_stream2.Close()
                    MyTimer1.Stop()
                    ' The restore reverses the removal: the 8-byte header goes back first, then
                    ' the trailer. Extending the file adds zero bytes that the write then
                    ' overwrites; in the example above, 988 bytes become 996 and then 1,000.
                    fstream3.SetLength(fstream3.Length + 8)
                    fstream3.Seek(-8, SeekOrigin.End)
                    fstream3.Write(header, 0, 8)
                    fstream3.Close()
                    cut = 1
                    fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                    ' Growing by getextlen + 1 and seeking that far back from the end places the
                    ' write exactly over the newly added bytes.
                    fstream3.SetLength(CLng(fstream3.Length + (getextlen + 1)))
                    fstream3.Seek(-(getextlen + 1), SeekOrigin.End)
                    Dim loadme As Byte()
                    ReDim loadme(CInt(getextlen + 1))
                    If getextlen = 1 Then
                        loadme = readbyt1
                    ElseIf getextlen = 2 Then
                        loadme = readbyt2
                    ElseIf getextlen = 3 Then
                        loadme = readbyt3
                    ElseIf getextlen = 4 Then
                        loadme = readbyt4
                    ElseIf getextlen = 5 Then
                        loadme = readbyt5
                    ElseIf getextlen = 6 Then
                        loadme = readbyt6
                    ElseIf getextlen = 7 Then
                        loadme = readbyt7
                    ElseIf getextlen = 8 Then
                        loadme = readbyt8
                    ElseIf getextlen = 9 Then
                        loadme = readbyt9
                    End If
                    fstream3.Write(loadme, 0, getextlen + 1)
                    fstream3.Close()
                    ' fstring3 now holds the same bytes as before the run, so later failures need
                    ' no restore.
                    cut = 0
                    fstream4.Close()
                    Me.Enabled = False
                    Me.WindowState = FormWindowState.Minimized
                    MsgBox("File Successfully Decrypted using DES in :  " & CInt(MyTimer1.ElapsedMilliseconds / 1000) & "  seconds", MsgBoxStyle.Information)
                    ProgressBar2.Value = 0
                    ProgressBar2.Enabled = False
                    Label_d.Text = ""
                    Label13.Text = ""
                    Me.Enabled = True
                    Me.WindowState = FormWindowState.Normal
                    Me.Show()
                    Me.Focus()
                    ProgressBar2.Value = 0
                    Label_d.Text = ""
                    Panel4.BackgroundImage = My.Resources.backpic
                    Label8.Location = New Point(4, 145)
                    Label8.Text = "Double click or Drag here to start Decrypting"
                    Label9.Text = "Double Click"
                    Label11.Text = "Or"
                    Label_d.Text = ""
                    Label13.Text = ""
                    ' The move happens after the success message. An existing new_path2 raises an
                    ' exception that lands in the handler with cut = 0, so only the UI is reset.
                    System.IO.File.Move(fstring4, new_path2)
                    ' The encrypted file is deleted only after decryption and the move have both
                    ' succeeded.
                    If delete_encrypted = True Then
                        Kill(fstring3)
                    End If
                    Panel4.Enabled = True
                    ' PictureBox7 stays shown and PictureBox2 disabled while an encryption is
                    ' still running.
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
                    bool_des = False
                End If
            Else
                ' Wrong password: only the trailer was cut (cut = 1), so only it is appended back,
                ' and the output file opened above is deleted.
                MsgBox("Invalid Password", MsgBoxStyle.Critical)
                delete_encrypted = False
                fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                fstream3.SetLength(CLng(fstream3.Length + (getextlen + 1)))
                fstream3.Seek(-(getextlen + 1), SeekOrigin.End)
                Dim loadme As Byte()
                ReDim loadme(CInt(getextlen + 1))
                If getextlen = 1 Then
                    loadme = readbyt1
                ElseIf getextlen = 2 Then
                    loadme = readbyt2
                ElseIf getextlen = 3 Then
                    loadme = readbyt3
                ElseIf getextlen = 4 Then
                    loadme = readbyt4
                ElseIf getextlen = 5 Then
                    loadme = readbyt5
                ElseIf getextlen = 6 Then
                    loadme = readbyt6
                ElseIf getextlen = 7 Then
                    loadme = readbyt7
                ElseIf getextlen = 8 Then
                    loadme = readbyt8
                ElseIf getextlen = 9 Then
                    loadme = readbyt9
                End If
                fstream3.Write(loadme, 0, getextlen + 1)
                fstream3.Close()
                cut = 0
                fstream4.Close()
                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()
                fstream3.Close()
                fstream4.Close()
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
                bool_des = False
                decrypting = False
                Exit Sub
            End If
        Catch ex As Exception
            ' Clearing delete_encrypted means the encrypted file is not deleted after an error.
            delete_encrypted = False
            MsgBox("Decryption Failed", MsgBoxStyle.Critical)
            ' fstream3 may still be open from the cut or the decrypt loop, so it is closed before
            ' being reopened for the repair.
            If fstream3 IsNot Nothing Then fstream3.Close()
            ' cut decides the repair: 2 puts the key header back before the trailer, 1 puts back
            ' only the trailer, and 0 means fstring3 was not changed.
            If cut > 0 AndAlso File.Exists(fstring3) Then
                If cut = 2 Then
                    fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                    fstream3.SetLength(fstream3.Length + 8)
                    fstream3.Seek(-8, SeekOrigin.End)
                    fstream3.Write(header, 0, 8)
                    fstream3.Close()
                End If
                ' Same trailer restore as the success path: extend by getextlen + 1 and write the
                ' saved bytes over the new tail.
                fstream3 = New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                fstream3.SetLength(CLng(fstream3.Length + (getextlen + 1)))
                fstream3.Seek(-(getextlen + 1), SeekOrigin.End)
                Dim loadme As Byte()
                ReDim loadme(CInt(getextlen + 1))
                If getextlen = 1 Then
                    loadme = readbyt1
                ElseIf getextlen = 2 Then
                    loadme = readbyt2
                ElseIf getextlen = 3 Then
                    loadme = readbyt3
                ElseIf getextlen = 4 Then
                    loadme = readbyt4
                ElseIf getextlen = 5 Then
                    loadme = readbyt5
                ElseIf getextlen = 6 Then
                    loadme = readbyt6
                ElseIf getextlen = 7 Then
                    loadme = readbyt7
                ElseIf getextlen = 8 Then
                    loadme = readbyt8
                ElseIf getextlen = 9 Then
                    loadme = readbyt9
                End If
                fstream3.Write(loadme, 0, getextlen + 1)
                fstream3.Close()
                ' The partial output is closed and deleted only when something had been cut; with
                ' cut = 0, fstring4 stays where it is.
                fstream4.Close()
                Kill(fstring4)
            End If
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            ' Closing here also covers the cut = 0 path, where the streams were not closed above.
            If fstream3 IsNot Nothing Then fstream3.Close()
            If fstream4 IsNot Nothing Then fstream4.Close()
            Panel4.Enabled = True
            ' Same button rule as the success path: the encryption controls stay busy while
            ' encrypting is still True.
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
            bool_des = False
        End Try
    End Sub

End Class
