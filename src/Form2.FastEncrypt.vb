Imports System.IO

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Public Sub fast_encrypt()
        Try
            encrypting = True
            PictureBox2.Enabled = True
            PictureBox2.Hide()
            PictureBox7.Image = My.Resources.close_final_disable
            ProgressBar1.Value = 0
            PictureBox7.Show()
            PictureBox7.Enabled = False
            Dim infile As New FileStream(fstring1, FileMode.Open, FileAccess.ReadWrite)
            Dim bufferlen As Integer
            If infile.Length > 4096 Then
                bufferlen = 2048
            Else
                bufferlen = infile.Length / 2
            End If
            Dim input As Byte
            Dim output As Integer
            Dim i As Integer
            Dim j As Integer
            Dim magic_n As String
            Dim key_magic As Byte()
            Dim byte_magic As Byte()
            Dim byte_size As Byte()
            Dim key_union As Byte()
            ProgressBar1.Enabled = True
            Dim time As Stopwatch = New Stopwatch()
            Dim l As Integer
            For l = 0 To fstring1.Length() - 1

                If fstring1(fstring1.Length() - 1 - l) = "\" Then
                    Exit For
                End If

            Next

            Dim file_name As String
            file_name = fstring1.Substring(fstring1.Length - l)
            Label7.Location = New Point(4, 125)
            Label7.Text = "Encrypting file" & vbCrLf & vbCrLf & file_name
            Do While i < bufferlen
                time.Start()
                input = infile.ReadByte()
                infile.Seek(-1, SeekOrigin.Current)
                output = (input + Convert.ToInt32(keyf(j Mod keyf.Length))) Mod 256
                infile.WriteByte(output)
                If i = 0 Then
                ProgressBar1.Value = 40
                Dim ts As Long = time.ElapsedMilliseconds
                Label1.Text = (ProgressBar1.Value).ToString() & "%  Encrypted"
                time.Stop()
                If ProgressBar1.Value = 0 Then
                    Label12.Text = ""
                Else
                    Dim seconds As Integer = (ts / 1000 / ProgressBar1.Value * (100 - ProgressBar1.Value))
                    If seconds >= 60 And seconds < 3600 Then
                        Label12.Location = New Point(352, 198)
                        Label12.Text = (seconds \ 60).ToString() & "  min.  " & seconds Mod 60 & "  sec. Remaining"
                    ElseIf seconds >= 3600 Then
                        Label12.Text = (seconds \ 3600).ToString() & "  hrs.  " & (seconds Mod 3600) \ 60 & "  min.  " & seconds Mod 60 & "  sec. Remaining"
                    ElseIf seconds < 60 Then
                        Label12.Location = New Point(392, 198)
                        Label12.Text = seconds.ToString() & "  sec. Remaining"
                    End If
                End If
                End If
                i = i + 1
                j = j + 1
            Loop
            i = 0
            j = 0
            infile.Seek(0 - bufferlen, SeekOrigin.End)
            Do While i < bufferlen
                time.Start()
                input = infile.ReadByte()
                infile.Seek(-1, SeekOrigin.Current)
                output = (input + Convert.ToInt32(keyf(j Mod keyf.Length))) Mod 256
                infile.WriteByte(output)
                If i = 0 Then
                ProgressBar1.Value = 90
                Dim ts As Long = time.ElapsedMilliseconds
                Label1.Text = (ProgressBar1.Value).ToString() & "%  Encrypted"
                time.Stop()
                If ProgressBar1.Value = 0 Then
                    Label12.Text = ""
                Else
                    Dim seconds As Integer = (ts / 1000 / ProgressBar1.Value * (100 - ProgressBar1.Value))
                    If seconds >= 60 And seconds < 3600 Then
                        Label12.Location = New Point(352, 198)
                        Label12.Text = (seconds \ 60).ToString() & "  min.  " & seconds Mod 60 & "  sec. Remaining"
                    ElseIf seconds >= 3600 Then
                        Label12.Text = (seconds \ 3600).ToString() & "  hrs.  " & (seconds Mod 3600) \ 60 & "  min.  " & seconds Mod 60 & "  sec. Remaining"
                    ElseIf seconds < 60 Then
                        Label12.Location = New Point(392, 198)
                        Label12.Text = seconds.ToString() & "  sec. Remaining"
                    End If
                End If
                End If
                i = i + 1
                j = j + 1
            Loop
            infile.Close()
            infile = New FileStream(fstring1, FileMode.Open, FileAccess.ReadWrite)
            infile.Seek(0, SeekOrigin.End)
            magic_n = "garnotro"
            key_magic = New Byte(7) {}
            i = 0
            Do While i < 8
                key_magic(i) = (Convert.ToInt32(magic_n(i)) + Convert.ToInt32(keyf(i Mod keyf.Length))) Mod 256
                i = i + 1
            Loop
            infile.Write(key_magic, 0, key_magic.Length)
            infile.Close()
            ProgressBar1.Value = 100
            Label1.Text = (ProgressBar1.Value).ToString() & "%  Encrypted"
            Label12.Text = "0  sec. Remaining"
            Me.Enabled = False
            Me.WindowState = FormWindowState.Minimized
            MsgBox("File successfully encrypted", MsgBoxStyle.Information)
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Label1.Text = ""
            Label12.Text = ""
            Me.Enabled = True
            Me.WindowState = FormWindowState.Normal
            infile = New FileStream(fstring1, FileMode.Open, FileAccess.Write)
            infile.Seek(0, SeekOrigin.End)
            infile.Write(keyg, 0, keyg.Length)
            infile.Close()
            infile = New FileStream(fstring1, FileMode.Open, FileAccess.Write)
            infile.Seek(0, SeekOrigin.End)
            byte_size = System.Text.Encoding.ASCII.GetBytes(CStr(substr2.Length))
            key_union = System.Text.Encoding.ASCII.GetBytes(substr2)
            byte_magic = System.Text.Encoding.ASCII.GetBytes("f#")
            infile.Write(key_union, 0, substr2.Length)
            infile.Write(byte_magic, 0, 2)
            infile.Write(byte_size, 0, 1)
            infile.Close()
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Dim f As Integer
            For f = 0 To fstring1.Length() - 1

                If fstring1(fstring1.Length() - 1 - f) = "\" Then
                    Exit For
                End If

            Next
            Dim new_name As String
            new_name = fstring1.Substring(fstring1.Length - f)
            Dim g As Integer
            Dim h As Integer
            Dim path_no_ext As String
            path_no_ext = String.Empty
            For g = fstring1.Length() - 1 To 0 Step -1
                If fstring1(g) = "." Then
                    Exit For
                End If
            Next
            For h = 0 To g - 1
                path_no_ext = path_no_ext & fstring1(h)
            Next


            Dim strs As String
            strs = path_no_ext & ".xcon"
            fstring3 = strs
            IO.File.Move(fstring1, strs)
            PictureBox2.Show()
            PictureBox7.Hide()
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            Panel3.Enabled = True
            Panel3.BackgroundImage = My.Resources.backpic2
            Label7.Location = New Point(4, 145)
            Label7.Text = "Double click or Drag here to start Encrypting"
            Label3.Text = "Double Click"
            Label10.Text = "Or"
            encrypting = False
        Catch ex As IO.IOException
            MsgBox(ex.ToString)
            MsgBox("Access Denied" & vbCrLf & "Encryption Aborted !")
            delete_source = False
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Panel3.Enabled = True
            Panel3.BackgroundImage = My.Resources.backpic2
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            Label7.Location = New Point(4, 145)
            Label7.Text = "Double click or Drag here to start Encrypting"
            Label3.Text = "Double Click"
            Label10.Text = "Or"
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Label1.Text = ""
            Label12.Text = ""
            Panel3.BackgroundImage = My.Resources.backpic2
            PictureBox7.Hide()
            PictureBox7.Enabled = False
            encrypting = False
        Catch ex As ObjectDisposedException
            delete_source = False
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Panel3.Enabled = True
            Panel3.BackgroundImage = My.Resources.backpic2
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            PictureBox7.Hide()
            Label7.Location = New Point(4, 145)
            Label7.Text = "Double click or Drag here to start Encrypting"
            Label3.Text = "Double Click"
            Label10.Text = "Or"
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Label1.Text = ""
            Label12.Text = ""
            encrypting = False
        Catch ex As Exception
            MsgBox(ex.ToString)
            MsgBox("Error reading source file", MsgBoxStyle.Critical)
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Label1.Text = ""
            Label12.Text = ""
            Panel3.Enabled = True
            Panel3.BackgroundImage = My.Resources.backpic2
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            Label7.Location = New Point(4, 145)
            Label7.Text = "Double click or Drag here to start Encrypting"
            Label3.Text = "Double Click"
            Label10.Text = "Or"
            Panel3.BackgroundImage = My.Resources.backpic2
            PictureBox7.Hide()
            PictureBox7.Enabled = False
            encrypting = False
        End Try
    End Sub

    Private Sub Form2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim proc As Process
        Dim processlist() As Process = Process.GetProcesses()
        Dim i As Integer
        For i = 0 To processlist.Length - 1
            proc = processlist(i)
            If proc.ProcessName = "Encryption" Then
                proc.Kill()
                proc.WaitForExit()
            Else
            End If
        Next
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        TextBox3.Enabled = True
        TextBox3.Focus()

        With OpenFileDialog2

            If OpenFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
                fstring3 = OpenFileDialog2.FileName
                TextBox3.Text = fstring3
                TextBox3.Enabled = False

            End If


        End With

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        TextBox4.Enabled = True
        TextBox4.Focus()

        fstring4 = Nothing
        substr1 = Nothing
        substr4 = Nothing

        With SaveFileDialog2
            Dim i As Integer
            If (SaveFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                fstring4 = SaveFileDialog2.FileName
                len4 = fstring3.Length()
                ptr4 = len4 - 1
                Do While ptr4 >= 0
                    If fstring3(ptr4) = "_" Then
                        Exit Do
                    End If
                    ptr4 = ptr4 - 1
                Loop
                substr4 = fstring3.Substring(ptr4 + 1)
                len1 = substr4.Length()
                ptr1 = len1 - 1
                Do While ptr1 >= 0
                    If substr4(ptr1) = "." Then
                        Exit Do
                    End If
                    ptr1 = ptr1 - 1
                Loop

                For i = 0 To ptr1 - 1
                    substr1 = substr1 & substr4(i)
                Next

                TextBox4.Text = SaveFileDialog2.FileName & "." & substr1

                fstring4 = TextBox4.Text
                TextBox4.Enabled = False
            End If
        End With

    End Sub
    Public Sub set_part_path(ByVal strstr As String)
    fstring4 = Nothing
    fstring4 = strstr

    End Sub

End Class
