Imports System.Text
Imports System.IO
Imports System.Security.Cryptography


Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form only when the splash screen is not visible. Every path box starts disabled,
    ''' so paths are set by the file dialog or by a drop. Both bars run from 0 to 100, to match the
    ''' whole percentage that encrypt writes into ProgressBar1.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not SplashScreen1.Visible Then
            Me.Show()
        Else
            Me.Hide()
        End If
        Form6.WindowState = FormWindowState.Normal
        Form1.WindowState = FormWindowState.Normal
        Me.MaximizeBox = False
        Me.TextBox1.Enabled = False
        Me.TextBox2.Enabled = False
        Me.TextBox3.Enabled = False
        Me.TextBox4.Enabled = False
        Me.ProgressBar1.Value = 0
        Me.ProgressBar2.Value = 0
        Me.ProgressBar1.Enabled = False
        Me.ProgressBar2.Enabled = False
        Me.ProgressBar1.Maximum = 100
        Me.ProgressBar2.Maximum = 100
        Me.Label_d.Text = ""
        Me.Label1.Text = ""
        Me.Label12.Text = ""
        Me.Label13.Text = ""
        Me.PictureBox7.Hide()
    End Sub

    ''' <summary>
    ''' TextBox1 is enabled only while the dialog is open. On Cancel the empty branch runs, so the
    ''' box stays enabled.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.TextBox1.Enabled = True
        Me.TextBox1.Focus()
        With Me.OpenFileDialog1
            If OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then

            Else
                fstring1 = OpenFileDialog1.FileName
                Me.TextBox1.Text = fstring1
                len2 = fstring1.Length
                ptr2 = len2 - 1
                ' Scans back to the last dot to find the extension. For "C:\a\notes.txt", ptr2
                ' stops at the dot and substr2 becomes "txt". With no dot, ptr2 ends at -1 and
                ' substr2 is the whole path.
                While ptr2 >= 0
                    If fstring1(ptr2) = "." Then Exit While
                    ptr2 = ptr2 - 1
                End While
                substr2 = fstring1.Substring(ptr2 + 1)
                Me.TextBox1.Enabled = False
            End If
        End With
    End Sub



    ''' <summary>
    ''' Encrypts fstring1 with DES into fstring2 in chunks of 1,000,000 bytes. It then appends keyg,
    ''' the ASCII extension substr2 and one length digit to fstring2, and moves the result to
    ''' new_path. fstring1, fstring2, keyg, buffer1, substr2 and new_path must be set before the
    ''' call. Every catch branch resets the encrypt panel and clears encrypting.
    ''' </summary>
    Public Sub encrypt()
        Dim myfilename As String
        Try
            encrypting = True
            Me.TextBox1.Enabled = False
            Me.TextBox2.Enabled = False
            Me.TextBox5.Enabled = False
            Me.PictureBox2.Enabled = False
            Me.PictureBox2.Image = My.Resources.close_final_disable
            Me.PictureBox7.Show()
            Me.PictureBox7.Enabled = True
            countbyte1 = 0

            flen1 = 0
            currentbyte1 = 0

            fstream1 = New FileStream(fstring1, FileMode.Open, FileAccess.Read)
            ' OpenOrCreate followed by SetLength(0) empties any existing file at fstring2 before
            ' writing.
            fstream2 = New FileStream(fstring2, FileMode.OpenOrCreate, FileAccess.Write)
            fstream2.SetLength(0)

            flen1 = fstream1.Length
            crypt1 = New System.Security.Cryptography.DESCryptoServiceProvider()
            ' The same keyg bytes serve as both key and IV. DES needs exactly 8 bytes for each,
            ' and another length throws into the general catch below.
            crypt1.Key = keyg
            crypt1.IV = keyg

            crypt_stream1 = New System.Security.Cryptography.CryptoStream(fstream2, crypt1.CreateEncryptor(), System.Security.Cryptography.CryptoStreamMode.Write)

            Dim ptr1 As Integer
            ptr1 = fstring1.Length() - 1
            ' Scans back to the last backslash, so only the file name is shown. For
            ' "C:\a\notes.txt", myfilename is "notes.txt".
            While ptr1 >= 0
                If fstring1(ptr1) = "\" Then Exit While
                ptr1 = ptr1 - 1
            End While
            myfilename = fstring1.Substring(ptr1 + 1)

            Me.Label7.Location = New System.Drawing.Point(4, 125)
            Me.Label7.Text = "Encrypting file" + ControlChars.NewLine + ControlChars.NewLine + myfilename
            Me.Label3.Text = ""
            Me.Label10.Text = ""

            Me.ProgressBar1.Enabled = True
            Dim dotnetwatch1 As New Stopwatch
            Dim dotnetwatch2 As New Stopwatch


            ' The loop runs until the bytes read equal the length taken before the loop. An empty
            ' file skips it entirely, which is why the completion test also accepts flen1 = 0.
            While countbyte1 < flen1
                dotnetwatch1.Start()
                dotnetwatch2.Start()
                ' buffer1 must hold at least 1,000,000 bytes, or Read throws.
                currentbyte1 = fstream1.Read(buffer1, 0, 1000000)
                crypt_stream1.Write(buffer1, 0, currentbyte1)
                countbyte1 = countbyte1 + currentbyte1
                ' The Double ratio is rounded to an Integer on assignment. For example, 2,500,000
                ' of 10,000,000 bytes gives 25.
                Me.ProgressBar1.Value = (countbyte1 / flen1) * 100
                Dim clock1 = dotnetwatch1.ElapsedMilliseconds
                Me.Label1.Text = Me.ProgressBar1.Value.ToString + "%  Encrypted"
                dotnetwatch1.Stop()
                If (Me.ProgressBar1.Value = 0) Then
                    Me.Label12.Text = ""
                Else
                    ' dotnetwatch1 restarts on each pass without a reset, so clock1 is the total
                    ' loop time so far. The remaining time scales it by the percent left. For
                    ' example, 20,000 ms at 25% gives 20 / 25 × 75 = 60 s, shown as "1 min. 0
                    ' sec.".
                    Dim eta2 As Integer = (clock1 / 1000) / (Me.ProgressBar1.Value) * (100 - Me.ProgressBar1.Value)

                    If (eta2 >= 60 And eta2 < 3600) Then
                        Me.Label12.Location = New System.Drawing.Point(352, 198)
                        Me.Label12.Text = ((eta2 \ 60).ToString) & "  min.  " & (eta2 Mod 60) & "  sec. Remaining"
                    ElseIf (eta2 >= 3600) Then
                        ' This branch sets no location, so Label12 keeps the position the last
                        ' branch gave it.
                        Me.Label12.Text = ((eta2 \ 3600).ToString) & "  hrs.  " & ((eta2 Mod 3600) \ 60) & "  min.  " & (eta2 Mod 60) & "  sec. Remaining"
                    ElseIf (eta2 < 60) Then
                        Me.Label12.Location = New System.Drawing.Point(392, 198)
                        Me.Label12.Text = (eta2.ToString) + "  sec. Remaining"
                    End If

                End If

            End While



            ' The bar reaches 100 only when countbyte1 equals flen1.
            If (Me.ProgressBar1.Value = 100 Or flen1 = 0) Then
                dotnetwatch2.Stop()
                Me.Enabled = False
                WindowState = FormWindowState.Minimized
                ' dotnetwatch2 was never stopped inside the loop, so it times the whole run. The
                ' milliseconds are divided by 1000 and rounded to whole seconds.
                MsgBox("File Successfully Encrypted using DES in :" + "  " + Convert.ToInt32(dotnetwatch2.ElapsedMilliseconds / 1000).ToString + "  seconds", MsgBoxStyle.Information)
                dotnetwatch1.Reset()
                dotnetwatch1.Stop()
                Me.ProgressBar1.Value = 0
                Me.Label1.Text = ""
                Me.Label12.Text = ""
                Me.ProgressBar1.Enabled = False

                Me.Enabled = True
                WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()
                ' Closing the CryptoStream writes the final padded DES block, so the ciphertext
                ' length is a multiple of 8; a 10-byte file gives 16 bytes. This must happen
                ' before the trailer is appended, or the trailer would fall ahead of that block.
                crypt_stream1.Close()
                fstream1.Close()
                fstream2.Close()
                ' PictureBox7 stays shown only if a decryption is also running.
                If (decrypting) Then
                    Me.PictureBox7.Enabled = True
                    Me.PictureBox7.Show()
                Else
                    Me.PictureBox7.Enabled = False
                    Me.PictureBox7.Hide()
                End If
                ' The file is reopened at its end, so keyg is written directly after the
                ' ciphertext.
                fstream2 = New FileStream(fstring2, FileMode.Open, FileAccess.Write)

                fstream2.Seek(0, SeekOrigin.End)
                fstream2.Write(keyg, 0, keyg.Length)
                fstream2.Close()

                fstream2 = New FileStream(fstring2, FileMode.Open, FileAccess.Write)
                fstream2.Seek(0, SeekOrigin.End)

                Dim dot_net_data1 As Byte()
                Dim dot_net_data2 As Byte()
                ' The Integer length is converted to a string here, so a length of 3 becomes the
                ' single character "3". Only the first byte is written. For "txt", the file ends
                ' in the key, then "txt", then "3".
                dot_net_data2 = System.Text.Encoding.ASCII.GetBytes(substr2.Length)
                dot_net_data1 = System.Text.Encoding.ASCII.GetBytes(substr2)

                ' ASCII gives one byte per character, so substr2.Length is also the byte count of
                ' dot_net_data1.
                fstream2.Write(dot_net_data1, 0, substr2.Length)
                fstream2.Write(dot_net_data2, 0, 1)

                fstream2.Close()

                ' File.Move throws IOException if new_path already exists. That exception is
                ' handled by the "Access Denied" branch.
                System.IO.File.Move(fstring2, new_path)

                Me.PictureBox2.Enabled = True
                Me.PictureBox2.Image = My.Resources.close_2
                Me.Panel3.Enabled = True
                Me.Panel3.BackgroundImage = My.Resources.backpic2
                Me.Label7.Location = New System.Drawing.Point(4, 145)
                Me.Label7.Text = "Double click or Drag here to start Encrypting"
                Me.Label3.Text = "Double Click"
                Me.Label10.Text = "Or"
                encrypting = False

                If delete_source Then
                    ' Resetting the attributes to Normal clears ReadOnly, so Kill can delete the
                    ' source.
                    Dim file_del As New FileInfo(fstring1)  'Using Fileinfo class
                    file_del.Attributes = FileAttributes.Normal
                    Kill(fstring1)
                Else

                End If
            End If

        Catch ex As ArgumentNullException
            MsgBox("Invalid Destination Path", MsgBoxStyle.Critical)
            delete_source = False
            WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Me.Panel3.Enabled = True
            Me.PictureBox2.Enabled = True
            Me.PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New System.Drawing.Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            If File.Exists(fstring2) Then Kill(fstring2)
            encrypting = False
        Catch ex As NotSupportedException
            MsgBox("Invalid Destination Path", MsgBoxStyle.Critical)
            delete_source = False
            WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Me.Panel3.Enabled = True
            Me.PictureBox2.Enabled = True
            Me.PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New System.Drawing.Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            If File.Exists(fstring2) Then Kill(fstring2)
            encrypting = False
        Catch ex As System.IO.IOException
            MsgBox("Access Denied" + ControlChars.NewLine + "Encryption Aborted !")
            delete_source = False
            WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Me.Panel3.Enabled = True
            Me.PictureBox2.Enabled = True
            Me.PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New System.Drawing.Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            encrypting = False
        Catch ex As System.ObjectDisposedException
            delete_source = False
            WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Me.Panel3.Enabled = True
            Me.PictureBox2.Enabled = True
            Me.PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New System.Drawing.Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            encrypting = False
        Catch ex As Exception
            MsgBox(ex.ToString)
            delete_source = False
            MsgBox("Encryption Aborted !", MsgBoxStyle.Critical)
            WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Me.Panel3.Enabled = True
            Me.PictureBox2.Enabled = True
            Me.PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New System.Drawing.Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            Me.ProgressBar1.Value = 0
            Me.ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            encrypting = False
        End Try
    End Sub

End Class
