Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Public Class Form1
    Private proc1 As Process
    Public f_ln As Integer
    Public ctr As Integer = 0
    Public f_ln2 As Integer
    Public ptr As Integer = 0
    Dim i As Integer = 0
    Public path_str As String
    ''' <summary>
    ''' Set to 1 when a file drop or a drag entering the form starts the flow, and back to 0 when a
    ''' button starts it or a dropped file is rejected.
    ''' </summary>
    Public flag_drag As Integer = 0

    Public keyf As String
    ''' <summary>
    ''' Eight-byte DES key, filled by compuhash1 and read by encrypt; keyg1 below is the matching
    ''' pair, filled by compuhash2 and read by decrypt, so each hash routine must run before its
    ''' cipher routine.
    ''' </summary>
    Dim keyg(7) As Byte

    Public keyf1 As String
    Dim keyg1(7) As Byte

    ''' <summary>
    ''' Kept as a field rather than a local so the Catch in decrypt can still close the file when
    ''' reading fails partway through.
    ''' </summary>
    Dim readstream As FileStream


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        flag_drag = 0
        Me.Enabled = False
        Form2.Enabled = False
        Form4.Enabled = True
        Form4.Visible = True

        ' The fade starts at 0.001 and adds 0.009 every 7 ms until it reaches 0.9, which takes
        ' about 100 steps, roughly 0.7 seconds, and blocks the UI thread while it runs.
        Form4.Opacity = 0.001
        While (Form4.Opacity < 0.9)
            Form4.Opacity = Form4.Opacity + 0.009
            System.Threading.Thread.Sleep(7)
        End While


        Form4.Show()
        Form4.TextBox1.Clear()
        Form4.TextBox1.Focus()
    End Sub


    ''' <summary>
    ''' Derives the encryption key from a password: its ASCII bytes fill the start of a fixed
    ''' 10001-byte buffer, the whole buffer including its trailing zero bytes is hashed with SHA-1,
    ''' and eight of the 20 hash bytes are copied in a fixed order into keyg.
    ''' </summary>
    Public Sub compuhash1(ByVal pass_hash As String)
        keyf = pass_hash

        Dim keystr(10000) As Byte
        Dim enc_enc As New ASCIIEncoding
        ' Characters outside ASCII encode as '?', and a password longer than the 10001-byte buffer
        ' makes GetBytes throw.
        enc_enc.GetBytes(pass_hash, 0, pass_hash.Length, keystr, 0)

        Dim sha1_obj As New SHA1CryptoServiceProvider
        Dim key_gen() As Byte
        key_gen = sha1_obj.ComputeHash(keystr)

        ' SHA-1 yields 20 bytes, so only indices 0 to 19 are valid; the picks must match
        ' compuhash2 exactly, or a file encrypted with one password could not be decrypted with
        ' the same password.
        keyg(0) = key_gen(13)
        keyg(1) = key_gen(5)
        keyg(2) = key_gen(9)
        keyg(3) = key_gen(17)
        keyg(4) = key_gen(2)
        keyg(5) = key_gen(7)
        keyg(6) = key_gen(19)
        keyg(7) = key_gen(16)

    End Sub

    ''' <summary>
    ''' Same derivation as compuhash1, but the result goes into keyg1, which only decrypt reads.
    ''' </summary>
    Public Sub compuhash2(ByVal pass_hash2 As String)
        keyf1 = pass_hash2

        Dim keystr(10000) As Byte
        Dim enc_enc As New ASCIIEncoding
        enc_enc.GetBytes(pass_hash2, 0, pass_hash2.Length, keystr, 0)

        Dim sha1_obj As New SHA1CryptoServiceProvider
        Dim key_gen() As Byte
        key_gen = sha1_obj.ComputeHash(keystr)

        keyg1(0) = key_gen(13)
        keyg1(1) = key_gen(5)
        keyg1(2) = key_gen(9)
        keyg1(3) = key_gen(17)
        keyg1(4) = key_gen(2)
        keyg1(5) = key_gen(7)
        keyg1(6) = key_gen(19)
        keyg1(7) = key_gen(16)

    End Sub


    ''' <summary>
    ''' Writes the plain text of the box, without its formatting, as UTF-8 through DES in its
    ''' default mode, uses the same eight bytes as key and IV, and replaces any existing file at
    ''' save_path.
    ''' </summary>
    Public Sub encrypt(ByVal save_path As String)
        Try

            Dim fstream As New FileStream(save_path, IO.FileMode.Create, IO.FileAccess.Write)
            Dim descry As New DESCryptoServiceProvider
            descry.Key = keyg
            descry.IV = keyg
            ' CreateEncryptor takes the key and IV set just above, so they must be assigned before
            ' this call.
            Dim cryptstream As New CryptoStream(fstream, descry.CreateEncryptor(), CryptoStreamMode.Write)

            Dim str_data As String = RichTextBox1.Text
            Dim bytedata() As Byte = System.Text.Encoding.UTF8.GetBytes(str_data)
            cryptstream.Write(bytedata, 0, bytedata.Length)
            ' Closing the CryptoStream flushes the final padded block; closing only the FileStream
            ' would leave the last block out of the file.
            cryptstream.Close()
            fstream.Close()

            ' Clearing the box removes the plaintext from the form once the ciphertext is on disk.
            RichTextBox1.Clear()

            MsgBox("File Encrypted", MsgBoxStyle.Information)

        Catch ex As Exception

            MsgBox("Error encrypting file", MsgBoxStyle.Critical)
            MsgBox(ex.ToString)
        End Try
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            flag_drag = 0
            Dim Str As String
            With OpenFileDialog1
                If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                    Str = OpenFileDialog1.FileName
                    ' Only the length of the chosen path is kept; the path itself is not stored on
                    ' this form.
                    f_ln2 = Str.Length
                    Me.Enabled = False
                    Form2.Enabled = False
                    Form5.Enabled = True
                    Form5.Visible = True

                    Form5.Opacity = 0.001
                    While (Form5.Opacity < 0.9)
                        Form5.Opacity = Form5.Opacity + 0.009
                        System.Threading.Thread.Sleep(7)
                    End While


                    Form5.TextBox1.Clear()
                    Form5.TextBox1.Focus()
                End If
            End With

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Needs keyg1 derived by compuhash2 from the password used for encrypt; a wrong key usually
    ''' fails with a padding error inside ReadToEnd, which the Catch reports as an invalid password.
    ''' </summary>
    Public Sub decrypt(ByVal fpath As String)
        Try
            readstream = New FileStream(fpath, IO.FileMode.Open, IO.FileAccess.Read)
            Dim readed_data As String
            Dim descry As New DESCryptoServiceProvider
            descry.Key = keyg1
            descry.IV = keyg1
            Dim crypt_stream As New CryptoStream(readstream, descry.CreateDecryptor, CryptoStreamMode.Read)
            Dim reader As New StreamReader(crypt_stream)
            readed_data = reader.ReadToEnd()
            RichTextBox1.Text = readed_data
            RichTextBox1.Enabled = True
            crypt_stream.Close()
            readstream.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
            MsgBox("Invalid Password", MsgBoxStyle.Critical)
            ' Form2 is re-enabled only on failure, so the user gets control back after a bad
            ' password; on success its state is left to the caller.
            Form2.Enabled = True
            If readstream IsNot Nothing Then readstream.Close()

        End Try

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Owner = Form2
        Me.MaximizeBox = False
        ' Form4 and Form5 start hidden and disabled, which is the state DragDrop checks before it
        ' accepts a drop.
        Form4.Hide()
        Form5.Hide()
        Form4.Enabled = False
        Form5.Enabled = False
        RichTextBox1.Focus()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Any exception while checking or killing the process is caught and only shown as a
            ' message, so the form still closes.
            If proc1 IsNot Nothing AndAlso proc1.ProcessName = "Encryption" Then
                proc1.Kill()
            End If

        Catch ex As Exception
            MsgBox("Application Closed", MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Empty text is refused before the save dialog opens.
        If (RichTextBox1.Text = "") Then
            MsgBox("File contents not entered!", MsgBoxStyle.Information)
            RichTextBox1.Focus()
            Exit Sub
        End If

        Dim outfile As FileStream = Nothing
        Dim tmp As String = Nothing
        Dim savepath As String = Nothing
        Dim infile As Byte() = Nothing

        With SaveFileDialog2
            If SaveFileDialog2.ShowDialog() = DialogResult.OK Then
                savepath = SaveFileDialog2.FileName
                outfile = New FileStream(savepath, FileMode.Create, FileAccess.Write)
                ' The RTF markup, which keeps the formatting, is written as ASCII bytes without
                ' encryption, unlike encrypt, which writes only the plain text through DES.
                tmp = RichTextBox1.Rtf
                infile = Encoding.ASCII.GetBytes(tmp)
                outfile.Write(infile, 0, infile.Length)
                MsgBox("File successfully saved", MsgBoxStyle.Information)
                outfile.Close()
            End If
        End With
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub

    Private Sub Form1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
    End Sub

    Private Sub RichTextBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RichTextBox1.MouseMove
        ' The text box is highlighted while the pointer is over it, and MouseLeave sets it back to
        ' white.
        RichTextBox1.BackColor = Color.Azure
    End Sub

    Private Sub RichTextBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.MouseLeave
        RichTextBox1.BackColor = Color.White
    End Sub

    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        ' A drop is handled only while neither password form is enabled; otherwise it is ignored.
        If (Form4.Enabled Or Form5.Enabled) = False Then
            'First, use GetData to get the data. The first argument must be the format of the data.
            'The second argument is an optional argument set to True by default, which performs an
            'automatic conversion of data to the specified or native format. When set to False, GetData
            'attempts to return the most directly provided format of data. It is often beneficial to
            'the program's performance to set autoConvert to False.
            path_str = e.Data.GetData(DataFormats.FileDrop, True)(0)

            Dim filetype As String
            ' Scans backwards to the last dot: for C:\docs\notes.txt the loop stops on the dot and
            ' Substring yields "txt"; with no dot, i ends at -1 and the whole path becomes the
            ' extension, which then falls through to Invalid File.
            i = path_str.Length - 1
            While i >= 0
                If (path_str(i) = ".") Then
                    Exit While
                End If
                i = i - 1
            End While

            filetype = path_str.Substring(i + 1)
            Me.Enabled = False

            ' The comparison is case-sensitive, so "WXX" or "TXT" are rejected as invalid files.
            If (filetype = "wxx") Then
                flag_drag = 1
                Form5.Enabled = True
                Form5.Visible = True
                Form5.Opacity = 0.001

                'decrypt it

                While (Form5.Opacity < 0.9)
                    Form5.Opacity = Form5.Opacity + 0.009
                    System.Threading.Thread.Sleep(7)
                End While

                Form5.Show()
                Form5.TextBox1.Clear()
                Form5.TextBox1.Focus()

                Form2.Enabled = False
            ElseIf (filetype = "txt") Then

                flag_drag = 1
                Dim filestream As FileStream

                ' The text file is loaded into the box first so that Form4's password step has
                ' content to encrypt.
                filestream = New FileStream(path_str, IO.FileMode.Open, IO.FileAccess.Read)
                Dim reader As New StreamReader(filestream)
                Dim txt As String = reader.ReadToEnd

                RichTextBox1.Text = txt
                Form4.Visible = True
                Form4.Enabled = True
                Form4.Opacity = 0.001
                'encrypt it
                While (Form4.Opacity < 0.9)
                    Form4.Opacity = Form4.Opacity + 0.009
                    System.Threading.Thread.Sleep(7)
                End While

                Form4.Show()
                Form4.TextBox1.Clear()
                Form4.TextBox1.Focus()

                Form2.Enabled = False
            Else
                ' Rejection re-enables both this form and Form2, which were disabled above.
                MsgBox("Invalid File", MsgBoxStyle.Critical)
                flag_drag = 0
                Me.Enabled = True
                Form2.Enabled = True
            End If
        Else

        End If
    End Sub

    Private Sub Form1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        ' Move is offered only for file drops, so other data gets the no-drop cursor, but
        ' flag_drag is set whatever the data type.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Move
        flag_drag = 1
    End Sub

    Private Sub Button2_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button2.MouseMove
        ' Each button swaps among three images: the _2 image on hover, _1 on leave and _3 on
        ' press.
        Button2.BackgroundImage = My.Resources.b1_2
    End Sub

    Private Sub Button2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.MouseLeave
        Button2.BackgroundImage = My.Resources.b1_1
    End Sub

    Private Sub Button2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button2.MouseClick
    End Sub

    Private Sub Button2_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button2.MouseDown
        Button2.BackgroundImage = My.Resources.b1_3
    End Sub

    Private Sub Button3_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button3.MouseMove
        Button3.BackgroundImage = My.Resources.b2_2
    End Sub

    Private Sub Button3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.MouseLeave
        Button3.BackgroundImage = My.Resources.b2_1
    End Sub

    Private Sub Button3_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button3.MouseDown
        Button3.BackgroundImage = My.Resources.b2_3
    End Sub

    Private Sub Button1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseMove
        Button1.BackgroundImage = My.Resources.b3_2
    End Sub

    Private Sub Button1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.MouseLeave
        Button1.BackgroundImage = My.Resources.b3_1
    End Sub

    Private Sub Button1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        Button1.BackgroundImage = My.Resources.b3_3
    End Sub

    Private Sub RichTextBox1_VScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.VScroll
        Try

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
End Class
