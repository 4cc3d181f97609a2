Imports System.IO

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Public Sub fast_decrypt()
        ' Trailers cut off the .xcon so far: 1 the extension, 2 the key as well.
        Dim cut As Integer = 0
        Try
            decrypting = True
            bool_fast = True
            PictureBox7.Show()
            PictureBox7.Enabled = False
            PictureBox2.Enabled = False
            ProgressBar2.Value = 0
            Dim stream1 As New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
            If getextlen2 = 1 Then
                stream1.Seek(-4, SeekOrigin.End)
                stream1.Read(fast_readbyt1, 0, 4)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt1)
                part4 = extension_fast(0)
                stream1.SetLength(stream1.Length - 4)
                stream1.Close()
            ElseIf getextlen2 = 2 Then
                stream1.Seek(-5, SeekOrigin.End)
                stream1.Read(fast_readbyt2, 0, 5)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt2)
                part4 = extension_fast(0) + extension_fast(1)
                stream1.SetLength(stream1.Length - 5)
                stream1.Close()
            ElseIf getextlen2 = 3 Then
                stream1.Seek(-6, SeekOrigin.End)
                stream1.Read(fast_readbyt3, 0, 6)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt3)
                part4 = extension_fast(0) + extension_fast(1) + extension_fast(2)
                stream1.SetLength(stream1.Length - 6)
                stream1.Close()
            ElseIf getextlen2 = 4 Then
                stream1.Seek(-7, SeekOrigin.End)
                stream1.Read(fast_readbyt4, 0, 7)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt4)
                part4 = extension_fast(0) + extension_fast(1) + extension_fast(2) + extension_fast(3)
                stream1.SetLength(stream1.Length - 7)
                stream1.Close()
            ElseIf getextlen2 = 5 Then
                stream1.Seek(-8, SeekOrigin.End)
                stream1.Read(fast_readbyt5, 0, 8)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt5)
                part4 = extension_fast(0) + extension_fast(1) + extension_fast(2) + extension_fast(3) + extension_fast(4)
                stream1.SetLength(stream1.Length - 8)
                stream1.Close()
            ElseIf getextlen2 = 6 Then
                stream1.Seek(-9, SeekOrigin.End)
                stream1.Read(fast_readbyt6, 0, 9)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt6)
                part4 = extension_fast(0) + extension_fast(1) + extension_fast(2) + extension_fast(3) + extension_fast(4) + extension_fast(5)
                stream1.SetLength(stream1.Length - 9)
                stream1.Close()
            ElseIf getextlen2 = 7 Then
                stream1.Seek(-10, SeekOrigin.End)
                stream1.Read(fast_readbyt7, 0, 10)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt7)
                part4 = extension_fast(0) + extension_fast(1) + extension_fast(2) + extension_fast(3) + extension_fast(4) + extension_fast(5) + extension_fast(6)
                stream1.SetLength(stream1.Length - 10)
                stream1.Close()
            ElseIf getextlen2 = 8 Then
                stream1.Seek(-11, SeekOrigin.End)
                stream1.Read(fast_readbyt8, 0, 11)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt8)
                part4 = extension_fast(0) + extension_fast(1) + extension_fast(2) + extension_fast(3) + extension_fast(4) + extension_fast(5) + extension_fast(6) + extension_fast(7)
                stream1.SetLength(stream1.Length - 11)
                stream1.Close()
            ElseIf getextlen2 = 9 Then
                stream1.Seek(-12, SeekOrigin.End)
                stream1.Read(fast_readbyt9, 0, 12)
                extension_fast = System.Text.Encoding.ASCII.GetString(fast_readbyt9)
                part4 = extension_fast(0) + extension_fast(1) + extension_fast(2) + extension_fast(3) + extension_fast(4) + extension_fast(5) + extension_fast(6) + extension_fast(7) + extension_fast(8)
                stream1.SetLength(stream1.Length - 12)
                stream1.Close()

            Else
                stream1.Close()
                MsgBox("Unsupported Extension", MsgBoxStyle.Critical)
                PictureBox2.Enabled = True
                PictureBox2.Image = My.Resources.close_2
                MsgBox("Decryption Failed", MsgBoxStyle.Critical)
                ProgressBar2.Value = 0
                Label_d.Text = ""
                Panel4.BackgroundImage = My.Resources.backpic
                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()
                Label8.Text = "Double click or Drag here to start Decrypting"
                Label9.Text = "Double Click"
                Label11.Text = "Or"
                Panel4.Enabled = True
                decrypting = False
                bool_fast = False
                Exit Sub
            End If
            cut = 1

            Dim stream2 As New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
            stream2.Seek(-8, SeekOrigin.End)
            stream2.Read(header_fast, 0, 8)
            stream2.Close()
            Dim header_fast2 As String = System.Text.Encoding.ASCII.GetString(header_fast)
            Dim salt As String = System.Text.Encoding.ASCII.GetString(keyg1)
            If String.Compare(header_fast2, salt) = 0 Then
                Dim stream3 As New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                stream3.SetLength(stream3.Length - 8)
                cut = 2
                stream3.Seek(-8, SeekOrigin.End)
                Dim passwrd_read As Byte() = New Byte(7) {}
                stream3.Read(passwrd_read, 0, 8)
                stream3.Close()
                Dim x2 As Integer = 0
                Dim salty As String = ""
                ProgressBar2.Enabled = True
                For x2 = 0 To 7
                    Dim byt As Integer = (Convert.ToInt32(passwrd_read(x2)) - Convert.ToInt32(keyf1(x2 Mod keyf1.Length))) And 255
                    salty = salty & Convert.ToChar(byt)
                Next
                Dim salt2 As String = "garnotro"
                If String.Compare(salty, salt2) = 0 Then
                    Dim file As New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                    file.SetLength(file.Length - 8)
                    ' From here on the file is decrypted in place and can no longer take its trailers back.
                    cut = 0
                    Dim blockAmount As Integer
                    If file.Length > 4096 Then
                        blockAmount = 2048
                    Else
                        blockAmount = CInt(file.Length / 2)
                    End If
                    Dim b As Integer = 0
                    Dim a As Integer = 0
                    Dim stopt2 As New Stopwatch
                    While (a < blockAmount)
                        stopt2.Start()
                        Dim data As Byte = file.ReadByte
                        file.Seek(-1, SeekOrigin.Current)
                        Dim newByte As Integer = (data - Convert.ToInt32(keyf1(b Mod keyf1.Length))) Mod 256
                        If newByte < 0 Then
                            newByte = 256 + newByte
                        End If
                        file.WriteByte(CByte(newByte))
                        a = a + 1
                        b = b + 1
                        If a = 1 Then
                        ProgressBar2.Value = 40
                        Dim ts2 As Long = stopt2.ElapsedMilliseconds
                        Label_d.Text = ProgressBar2.Value.ToString & "%" + "  Decrypted"
                        stopt2.Stop()
                        If ProgressBar2.Value = 0 Then
                            Label13.Text = ""
                        Else
                            Dim TimeLeft As Integer = CInt(((ts2 / 1000) / (ProgressBar2.Value)) * (100 - ProgressBar2.Value))
                            If TimeLeft >= 60 And TimeLeft < 3600 Then
                                Label13.Location = New Point(322, 239)
                                Label13.Text = ((TimeLeft \ 60).ToString) & "  min.  " & (TimeLeft Mod 60) & "  sec. Remaining"
                            ElseIf TimeLeft >= 3600 Then
                                Label13.Text = ((TimeLeft \ 3600).ToString) & "  hrs.  " & ((TimeLeft Mod 3600) \ 60) & "  min.  " & (TimeLeft Mod 60) & "  sec. Remaining"
                            ElseIf TimeLeft < 60 Then
                                Label13.Location = New Point(392, 239)
                                Label13.Text = TimeLeft.ToString + "  sec. Remaining"
                            End If
                        End If
                        Dim i As Integer = 0
                        For i = fstring3.Length() - 1 To 0 Step -1
                            If fstring3(i) = "\" Then
                                Exit For
                            End If
                        Next
                        Dim getname As String = fstring3.Substring(i + 1)
                        Label8.Location = New Point(4, 125)
                        Label8.Text = "Decrypting File" + vbCrLf + vbCrLf + getname
                        Label9.Text = ""
                        Label11.Text = ""
                        End If
                    End While
                    a = 0
                    b = 0
                    file.Seek(-blockAmount, SeekOrigin.End)
                    While (a < blockAmount)
                        stopt2.Start()
                        Dim data2 As Byte = file.ReadByte
                        file.Seek(-1, SeekOrigin.Current)
                        Dim newByte2 As Integer = (data2 - Convert.ToInt32(keyf1(b Mod keyf1.Length))) Mod 256
                        If newByte2 < 0 Then
                            newByte2 = 256 + newByte2
                        End If
                        file.WriteByte(CByte(newByte2))

                        If a = 0 Then
                        ProgressBar2.Value = 90
                        Dim ts2 As Long = stopt2.ElapsedMilliseconds
                        Label_d.Text = ProgressBar2.Value.ToString & "%" + "  Decrypted"
                        stopt2.Stop()
                        If ProgressBar2.Value = 0 Then
                            Label13.Text = ""
                        Else
                            Dim TimeLeft2 As Integer = CInt(((ts2 / 1000) / (ProgressBar2.Value)) * (100 - ProgressBar2.Value))
                            If TimeLeft2 >= 60 And TimeLeft2 < 3600 Then
                                Label13.Location = New Point(322, 239)
                                Label13.Text = ((TimeLeft2 \ 60).ToString) & "  min.  " & (TimeLeft2 Mod 60) & "  sec. Remaining"
                            ElseIf TimeLeft2 >= 3600 Then
                                Label13.Text = ((TimeLeft2 \ 3600).ToString) & "  hrs.  " & ((TimeLeft2 Mod 3600) \ 60) & "  min.  " & (TimeLeft2 Mod 60) & "  sec. Remaining"
                            ElseIf TimeLeft2 < 60 Then
                                Label13.Location = New Point(392, 239)
                                Label13.Text = TimeLeft2.ToString + "  sec. Remaining"
                            End If
                        End If
                        End If
                        a = a + 1
                        b = b + 1
                        Label9.Text = ""
                        Label11.Text = ""
                    End While
                    file.Close()
                    ProgressBar2.Value = 100
                    Label_d.Text = ProgressBar2.Value.ToString & "%" + "  Decrypted"
                    Label13.Text = "0" + "  sec. Remaining"
                    Me.Enabled = False
                    Me.WindowState = FormWindowState.Minimized
                    MsgBox("File successfully decrypted", MsgBoxStyle.Information)
                    ProgressBar2.Value = 0
                    ProgressBar2.Enabled = False
                    Label_d.Text = ""
                    Label13.Text = ""
                    Panel4.BackgroundImage = My.Resources.backpic

                    Me.Enabled = True
                    Me.WindowState = FormWindowState.Normal
                    Me.Show()
                    Me.Focus()
                    Dim count1 As Integer = 0
                    For count1 = fstring3.Length() - 1 To 0 Step -1
                        If fstring3(count1) = "." Then
                            Exit For
                        End If
                    Next

                    Dim path_no_ext As String = ""
                    Dim count2 As Integer = 0
                    While count2 <= count1 - 1
                        path_no_ext = path_no_ext + fstring3(count2)
                        count2 += 1
                    End While
                    Dim fname As String = path_no_ext + "." + part4
                    fstring4 = fname
                    System.IO.File.Move(fstring3, fname)

                    Label8.Location = New Point(4, 145)
                    Label8.Text = "Double click or Drag here to start Decrypting"
                    Label9.Text = "Double Click"
                    Label11.Text = "Or"
                    Panel4.Enabled = True
                    If (encrypting = False) Then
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
                    bool_fast = False
                Else
                    Throw New Exception("Invalid Password")
                End If
            Else
                MsgBox("Invalid Password", MsgBoxStyle.Critical)
                Dim stream4 As New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                stream4.SetLength(stream4.Length + (getextlen2 + 3))
                stream4.Seek(-(getextlen2 + 3), SeekOrigin.End)
                Dim write4(CInt(getextlen2 + 3)) As Byte
                If getextlen2 = 1 Then
                    write4 = fast_readbyt1
                ElseIf getextlen2 = 2 Then
                    write4 = fast_readbyt2
                ElseIf getextlen2 = 3 Then
                    write4 = fast_readbyt3
                ElseIf getextlen2 = 4 Then
                    write4 = fast_readbyt4
                ElseIf getextlen2 = 5 Then
                    write4 = fast_readbyt5
                ElseIf getextlen2 = 6 Then
                    write4 = fast_readbyt6
                ElseIf getextlen2 = 7 Then
                    write4 = fast_readbyt7
                ElseIf getextlen2 = 8 Then
                    write4 = fast_readbyt8
                ElseIf getextlen2 = 9 Then
                    write4 = fast_readbyt9
                Else
                End If
                stream4.Write(write4, 0, CInt(getextlen2 + 3))
                stream4.Close()
                If (encrypting = False) Then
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
                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()
                Panel4.BackgroundImage = My.Resources.backpic
                Label8.Location = New Point(4, 145)
                Label8.Text = "Double click or Drag here to start Decrypting"
                Label9.Text = "Double Click"
                Label11.Text = "Or"
                Panel4.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
            MsgBox("Decryption Failed", MsgBoxStyle.Critical)
            If cut > 0 Then
                If cut = 2 Then
                    Dim stream6 As New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                    stream6.SetLength(stream6.Length + 8)
                    stream6.Seek(-8, SeekOrigin.End)
                    stream6.Write(header_fast, 0, 8)
                    stream6.Close()
                End If
                Dim stream4 As New FileStream(fstring3, FileMode.Open, FileAccess.ReadWrite)
                stream4.SetLength(stream4.Length + (getextlen2 + 3))
                stream4.Seek(-(getextlen2 + 3), SeekOrigin.End)
                Dim write4(CInt(getextlen2 + 3)) As Byte
                If getextlen2 = 1 Then
                    write4 = fast_readbyt1
                ElseIf getextlen2 = 2 Then
                    write4 = fast_readbyt2
                ElseIf getextlen2 = 3 Then
                    write4 = fast_readbyt3
                ElseIf getextlen2 = 4 Then
                    write4 = fast_readbyt4
                ElseIf getextlen2 = 5 Then
                    write4 = fast_readbyt5
                ElseIf getextlen2 = 6 Then
                    write4 = fast_readbyt6
                ElseIf getextlen2 = 7 Then
                    write4 = fast_readbyt7
                ElseIf getextlen2 = 8 Then
                    write4 = fast_readbyt8
                ElseIf getextlen2 = 9 Then
                    write4 = fast_readbyt9
                Else
                End If
                stream4.Write(write4, 0, CInt(getextlen2 + 3))
                stream4.Close()
            End If

            ProgressBar2.Value = 0
            ProgressBar2.Enabled = False
            Label_d.Text = ""
            Label13.Text = ""
            Panel4.BackgroundImage = My.Resources.backpic
            If (encrypting = False) Then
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
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Label8.Location = New Point(4, 145)
            Label8.Text = "Double click or Drag here to start Decrypting"
            Label9.Text = "Double Click"
            Label11.Text = "Or"
            Panel4.Enabled = True
            decrypting = False
            bool_fast = False
        End Try

    End Sub
End Class
