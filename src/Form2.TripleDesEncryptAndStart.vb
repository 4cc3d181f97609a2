Partial Public Class Form2
    Inherits System.Windows.Forms.Form

#Region " TripleDES Encrypt "

    ''' <summary>
    ''' Encrypts fstring1 into fstring2 with TripleDES using keyg_tdes and keyg_tdes_iv. It then
    ''' appends the 24-byte key and a trailer built from substr2, which is the layout tdes_decrypt
    ''' reads back. start_encrypt runs it on thr_9. On success the output is moved to new_path, and
    ''' the source is deleted when delete_source is True.
    ''' </summary>
    Sub tdes_encrypt()
        Try
            encrypting = True
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            TextBox5.Enabled = False
            PictureBox2.Enabled = False
            PictureBox2.Image = My.Resources.close_final_disable
            PictureBox7.Show()
            PictureBox7.Enabled = True
            countbyte1 = 0
            flen1 = 0
            currentbyte1 = 0
            fstream1 = New System.IO.FileStream(fstring1, IO.FileMode.Open, IO.FileAccess.Read)
            fstream2 = New System.IO.FileStream(fstring2, IO.FileMode.OpenOrCreate, IO.FileAccess.Write)
            ' OpenOrCreate keeps any old content, so the length is cut to 0 before ciphertext is
            ' written.
            fstream2.SetLength(0)
            flen1 = fstream1.Length
            crypt7 = New System.Security.Cryptography.TripleDESCryptoServiceProvider
            crypt7.Key = keyg_tdes
            crypt7.IV = keyg_tdes_iv
            ' With the provider's default PKCS7 padding and 8-byte blocks, an n-byte source
            ' becomes (n\8+1)*8 bytes of ciphertext; for example, 10 bytes become 16.
            crypt_stream7 = New System.Security.Cryptography.CryptoStream(fstream2, crypt7.CreateEncryptor, Security.Cryptography.CryptoStreamMode.Write)
            Dim filen1 As Integer = 0
            filen1 = fstring1.Length - 1
            ' Scans back to the last backslash for display; without one, filen1 ends at -1 and the
            ' whole path is shown.
            While filen1 >= 0
                If fstring1(filen1) = "\" Then
                    Exit While
                End If
                filen1 = filen1 - 1
            End While
            Dim substr1 As String = fstring1.Substring((filen1 + 1))
            Me.Label7.Location = New Point(4, 125)
            Me.Label7.Text = "Encrypting file" & vbNewLine & vbNewLine & substr1
            Me.Label3.Text = ""
            Me.Label10.Text = ""
            ProgressBar1.Enabled = True
            Dim claptime1 As New Stopwatch
            Dim claptime7 As New Stopwatch
            ' Each pass reads up to 1,000,000 bytes, so buffer1 must be at least that large.
            ' claptime1 adds up only in-loop time for the estimate, and claptime7 gives the total.
            While countbyte1 < flen1
                claptime1.Start()
                claptime7.Start()
                currentbyte1 = fstream1.Read(buffer1, 0, 1000000)
                crypt_stream7.Write(buffer1, 0, currentbyte1)
                countbyte1 += currentbyte1
                ProgressBar1.Value = (countbyte1 / flen1) * 100
                Dim clock1 As Long = claptime1.ElapsedMilliseconds
                Me.Label1.Text = ProgressBar1.Value.ToString & "%  Encrypted"
                claptime1.Stop()
                If ProgressBar1.Value = 0 Then
                    Me.Label12.Text = ""
                Else
                    ' Remaining seconds are elapsed time scaled by the share left: 6,000 ms at 40%
                    ' gives 6/40*60 = 9 seconds.
                    Dim remaining As Integer = (clock1 / 1000) / ProgressBar1.Value * (100 - ProgressBar1.Value)
                    If remaining >= 60 And remaining < 3600 Then
                        Me.Label12.Location = New Point(352, 198)
                        Me.Label12.Text = (remaining \ 60).ToString & "  min.  " & remaining Mod 60 & "  sec. Remaining"
                    ElseIf remaining >= 3600 Then
                        Me.Label12.Text = (remaining \ 3600).ToString & "  hrs.  " & (remaining Mod 3600) \ 60 & "  min.  " & remaining Mod 60 & "  sec. Remaining"
                    ElseIf remaining < 60 Then
                        Me.Label12.Location = New Point(392, 198)
                        Me.Label12.Text = remaining.ToString & "  sec. Remaining"
                    End If
                End If
            End While
            ' An empty source also counts as done, because the loop never runs and the bar stays
            ' at 0. Closing the CryptoStream still writes one 8-byte padding block.
            If ProgressBar1.Value = 100 Or flen1 = 0 Then
                claptime7.Stop()
                Me.Enabled = False
                Me.WindowState = FormWindowState.Minimized
                MsgBox("File Successfully Encrypted using TripleDES in :  " & Convert.ToInt32((claptime7.ElapsedMilliseconds / 1000)) & "  seconds", MsgBoxStyle.Information)
                ProgressBar1.Value = 0
                ProgressBar1.Enabled = False
                Me.Label1.Text = ""
                Me.Label12.Text = ""
                ' If a decryption is running at the same time, PictureBox7 stays shown.
                If decrypting = True Then
                    PictureBox7.Enabled = True
                    PictureBox7.Show()
                Else
                    PictureBox7.Enabled = False
                    PictureBox7.Hide()
                End If
                Me.Enabled = True
                Me.WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()
                ' The CryptoStream must be closed before anything is appended, because that writes
                ' the final padded block; later writes go through fstream2 reopened and positioned
                ' at the end.
                crypt_stream7.Close()
                fstream1.Close()
                fstream2.Close()
                fstream2 = New System.IO.FileStream(fstring2, IO.FileMode.Open, IO.FileAccess.Write)
                fstream2.Seek(0, IO.SeekOrigin.End)
                ' The 24 key bytes follow the ciphertext directly; tdes_decrypt reads them back
                ' and compares them with its own key.
                fstream2.Write(keyg_tdes, 0, keyg_tdes.Length)
                fstream2.Close()
                fstream2 = New System.IO.FileStream(fstring2, IO.FileMode.Open, IO.FileAccess.Write)
                fstream2.Seek(0, IO.SeekOrigin.End)
                Dim str_ascii2 As Byte()
                Dim key_length1 As Byte()
                Dim sep1 As Byte()
                ' The trailer is substr2's ASCII bytes, then "t#", then the first character of
                ' substr2's length as text. For lengths 1 to 9 that character is the whole length,
                ' so "txt" gives 6 bytes, matching the getextlen5+3 that tdes_decrypt cuts.
                sep1 = System.Text.Encoding.ASCII.GetBytes("t#")
                key_length1 = System.Text.Encoding.ASCII.GetBytes(CStr(substr2.Length))
                str_ascii2 = System.Text.Encoding.ASCII.GetBytes(substr2)
                fstream2.Write(str_ascii2, 0, substr2.Length)
                fstream2.Write(sep1, 0, 2)
                fstream2.Write(key_length1, 0, 1)
                fstream2.Close()
                ' File.Move throws an IOException when new_path already exists, which lands in the
                ' IOException handler below.
                System.IO.File.Move(fstring2, new_path)
                PictureBox2.Enabled = True
                PictureBox2.Image = My.Resources.close_2
                Panel3.Enabled = True
                Panel3.BackgroundImage = My.Resources.backpic2
                Me.Label7.Location = New Point(4, 145)
                Me.Label7.Text = "Double click or Drag here to start Encrypting"
                Me.Label3.Text = "Double Click"
                Me.Label10.Text = "Or"
                encrypting = False
                If delete_source = True Then
                    ' The source's attributes are set to Normal first so that Kill can remove a
                    ' read-only file.
                    Dim file1 As New System.IO.FileInfo(fstring1)
                    file1.Attributes = IO.FileAttributes.Normal
                    Kill(fstring1)
                Else
                End If
            End If
        Catch ex7 As ArgumentNullException
            ' Catch clauses are tested in order, so the specific types must stay ahead of the
            ' final Exception clause. Each clause resets delete_source and restores the UI; this
            ' one and the NotSupportedException one also delete fstring2 if it exists.
            MsgBox(ex7.ToString, MsgBoxStyle.OkOnly)
            delete_source = False
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Panel3.Enabled = True
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            If IO.File.Exists(fstring2) Then Kill(fstring2)
            encrypting = False
        Catch NS1 As NotSupportedException
            MsgBox("Invalid Destination Path", MsgBoxStyle.Critical)
            delete_source = False
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Panel3.Enabled = True
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            PictureBox7.Hide()
            PictureBox7.Enabled = False
            If IO.File.Exists(fstring2) Then Kill(fstring2)
            encrypting = False
        Catch IO1 As System.IO.IOException
            MsgBox(IO1.ToString, MsgBoxStyle.OkOnly)
            MsgBox("Access Denied" & vbNewLine & "Encryption Aborted !", MsgBoxStyle.OkOnly)
            delete_source = False
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Panel3.Enabled = True
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            PictureBox7.Hide()
            PictureBox7.Enabled = False
            encrypting = False
        Catch dispose1 As ObjectDisposedException
            ' This handler shows no message; it only resets delete_source and the UI.
            delete_source = False
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Panel3.Enabled = True
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            encrypting = False
        Catch ex7 As Exception
            MsgBox(ex7.ToString, MsgBoxStyle.OkOnly)
            delete_source = False
            MsgBox("Encryption Aborted !", MsgBoxStyle.Critical)
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Panel3.Enabled = True
            PictureBox2.Enabled = True
            PictureBox2.Image = My.Resources.close_2
            Me.Label7.Location = New Point(4, 145)
            Me.Label7.Text = "Double click or Drag here to start Encrypting"
            Me.Label3.Text = "Double Click"
            Me.Label10.Text = "Or"
            ProgressBar1.Value = 0
            ProgressBar1.Enabled = False
            Me.Label1.Text = ""
            Me.Label12.Text = ""
            PictureBox7.Hide()
            PictureBox7.Enabled = False
            encrypting = False
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Stores where tdes_encrypt moves its finished output.
    ''' </summary>
    Sub set_new_path(ByVal str As String)
        new_path = str
    End Sub

    ''' <summary>
    ''' Sets whether tdes_encrypt deletes the source file after a successful run; every failure path
    ''' resets it to False.
    ''' </summary>
    Sub set_delete_source(ByVal bool_check As Boolean)
        delete_source = bool_check
    End Sub

    ''' <summary>
    ''' Derives key bytes from the password, then starts one worker thread for the algorithm chosen
    ''' on Form7. Panel3 is disabled here and re-enabled by whichever path finishes.
    ''' </summary>
    Sub start_encrypt(ByVal for_keyf As String)
        Me.Label7.Text = ""
        Me.Panel3.Enabled = False
        keyf = for_keyf

        '                      Use code in this section to modify 
        '                    your built-in encryption/decryption algorithm

        Dim prekeyf(9999) As Byte
        ' Each character i becomes (its code + 3i + 3) mod 256, because count2 is 3 at i = 0 and
        ' grows by 2 per character; "ab" gives 100 and 104. keyftemp has key_length+1 elements, so
        ' its last element stays 0.
        Dim key_length As Integer = for_keyf.Length
        Dim keyftemp(key_length) As Byte
        Dim count1 As Integer = 0
        Dim count2 As Integer = 0
        For count1 = 0 To key_length - 1
            count2 += 3
            keyftemp(count1) = (Convert.ToInt64(for_keyf(count1)) + count1 + count2) Mod 256
            count2 -= 1
        Next count1
        Dim ensec1 As New System.Text.ASCIIEncoding
        ' The bytes pass through ASCII text into prekeyf, a 10,000-byte zero-filled array; ASCII
        ' decoding turns any byte above 127 into '?' (63) on the way. The hash below covers all
        ' 10,000 bytes, so the trailing zeros are part of its input.
        ensec1.GetBytes(System.Text.Encoding.ASCII.GetString(keyftemp), 0, System.Text.Encoding.ASCII.GetString(keyftemp).Length, prekeyf, 0)
        Dim sha_value1 As New Security.Cryptography.SHA1CryptoServiceProvider
        Dim genkey1() As Byte
        ' SHA-1 yields 20 bytes, and every index used in the selections below lies in 0 to 19.
        genkey1 = sha_value1.ComputeHash(prekeyf)

        If System.IO.File.Exists(drag_path1) Or System.IO.File.Exists(path1) Then

            'this will pass both parameters, the generated key
            'and the encryption algo type

            If Form7.CheckBox1.Checked = True Then    'Fast Encrypt 

                ' The checkboxes are tested in order and the first checked one wins. With none
                ' checked, the final branch runs encrypt using the same 8 keyg picks as Fast
                ' Encrypt.
                MsgBox("Fast Encrypt will directly encrypt your source file", MsgBoxStyle.Exclamation)

                keyg(0) = genkey1(13) : keyg(1) = genkey1(5) : keyg(2) = genkey1(9) : keyg(3) = genkey1(17)
                keyg(4) = genkey1(2) : keyg(5) = genkey1(7) : keyg(6) = genkey1(19) : keyg(7) = genkey1(16)
                WindowState = FormWindowState.Normal
                Me.Show()
                Me.Focus()

                flag3 = True
                thr_3 = New System.Threading.Thread(AddressOf fast_encrypt)
                ' CheckForIllegalCrossThreadCalls is set False before each start, so the worker's
                ' direct updates to controls do not raise cross-thread exceptions.
                System.Windows.Forms.Form.CheckForIllegalCrossThreadCalls = False
                thr_3.Start()

            ElseIf Form7.CheckBox2.Checked = True Then  'AES

                ' Fills 16 AES key bytes from the hash; this branch sets neither flag1 nor flag3.
                keyg_aes(0) = genkey1(3) : keyg_aes(1) = genkey1(14) : keyg_aes(2) = genkey1(1) : keyg_aes(3) = genkey1(10)
                keyg_aes(4) = genkey1(6) : keyg_aes(5) = genkey1(15) : keyg_aes(6) = genkey1(0) : keyg_aes(7) = genkey1(18)
                keyg_aes(8) = genkey1(2) : keyg_aes(9) = genkey1(11) : keyg_aes(10) = genkey1(17) : keyg_aes(11) = genkey1(4)
                keyg_aes(12) = genkey1(13) : keyg_aes(13) = genkey1(5) : keyg_aes(14) = genkey1(19) : keyg_aes(15) = genkey1(9)
                thr_5 = New System.Threading.Thread(AddressOf aes_encrypt)
                System.Windows.Forms.Form.CheckForIllegalCrossThreadCalls = False
                thr_5.Start()

            ElseIf Form7.CheckBox3.Checked = True Then  'RC2

                ' Fills 12 RC2 key bytes; the 8 IV bytes repeat the first eight key picks.
                keyg_rc2(0) = genkey1(7) : keyg_rc2(1) = genkey1(18) : keyg_rc2(2) = genkey1(11) : keyg_rc2(3) = genkey1(2)
                keyg_rc2(4) = genkey1(15) : keyg_rc2(5) = genkey1(4) : keyg_rc2(6) = genkey1(9) : keyg_rc2(7) = genkey1(17)
                keyg_rc2(8) = genkey1(6) : keyg_rc2(9) = genkey1(14) : keyg_rc2(10) = genkey1(19) : keyg_rc2(11) = genkey1(3)
                keyg_rc2_iv(0) = genkey1(7) : keyg_rc2_iv(1) = genkey1(18) : keyg_rc2_iv(2) = genkey1(11) : keyg_rc2_iv(3) = genkey1(2)
                keyg_rc2_iv(4) = genkey1(15) : keyg_rc2_iv(5) = genkey1(4) : keyg_rc2_iv(6) = genkey1(9) : keyg_rc2_iv(7) = genkey1(17)
                flag1 = True
                thr_7 = New System.Threading.Thread(AddressOf rc2_encrypt)
                System.Windows.Forms.Form.CheckForIllegalCrossThreadCalls = False
                thr_7.Start()

            ElseIf Form7.CheckBox4.Checked = True Then  'TripleDES

                ' Fills the 24-byte TripleDES key, with some hash bytes used twice; the IV repeats
                ' the first eight picks. Changing any index changes the key that tdes_encrypt
                ' appends to every new file.
                keyg_tdes(0) = genkey1(2) : keyg_tdes(1) = genkey1(6) : keyg_tdes(2) = genkey1(18) : keyg_tdes(3) = genkey1(16)
                keyg_tdes(4) = genkey1(19) : keyg_tdes(5) = genkey1(1) : keyg_tdes(6) = genkey1(9) : keyg_tdes(7) = genkey1(7)
                keyg_tdes(8) = genkey1(14) : keyg_tdes(9) = genkey1(3) : keyg_tdes(10) = genkey1(8) : keyg_tdes(11) = genkey1(17)
                keyg_tdes(12) = genkey1(10) : keyg_tdes(13) = genkey1(15) : keyg_tdes(14) = genkey1(0) : keyg_tdes(15) = genkey1(11)
                keyg_tdes(16) = genkey1(9) : keyg_tdes(17) = genkey1(4) : keyg_tdes(18) = genkey1(18) : keyg_tdes(19) = genkey1(5)
                keyg_tdes(20) = genkey1(11) : keyg_tdes(21) = genkey1(2) : keyg_tdes(22) = genkey1(19) : keyg_tdes(23) = genkey1(0)
                keyg_tdes_iv(0) = genkey1(2) : keyg_tdes_iv(1) = genkey1(6) : keyg_tdes_iv(2) = genkey1(18) : keyg_tdes_iv(3) = genkey1(16)
                keyg_tdes_iv(4) = genkey1(19) : keyg_tdes_iv(5) = genkey1(1) : keyg_tdes_iv(6) = genkey1(9) : keyg_tdes_iv(7) = genkey1(7)
                flag1 = True
                thr_9 = New System.Threading.Thread(AddressOf tdes_encrypt)
                System.Windows.Forms.Form.CheckForIllegalCrossThreadCalls = False
                thr_9.Start()

            Else

                keyg(0) = genkey1(13) : keyg(1) = genkey1(5) : keyg(2) = genkey1(9) : keyg(3) = genkey1(17)
                keyg(4) = genkey1(2) : keyg(5) = genkey1(7) : keyg(6) = genkey1(19) : keyg(7) = genkey1(16)
                flag1 = True
                thr_1 = New System.Threading.Thread(AddressOf encrypt)
                System.Windows.Forms.Form.CheckForIllegalCrossThreadCalls = False
                thr_1.Start()

            End If

        Else
            ' Neither drag_path1 nor path1 exists, so no thread starts and Panel3, disabled above,
            ' is enabled again.
            MsgBox("File does not exist", MsgBoxStyle.Exclamation)
            WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Panel3.Enabled = True
        End If
    End Sub

End Class
