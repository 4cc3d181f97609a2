Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports System.Threading
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the passphrase into 20 hash bytes and checks that the chosen file ends in xcon. It
    ''' then reads the file's last three bytes to pick a decryption routine, fills that routine's
    ''' key fields from chosen hash bytes and starts it on its own thread.
    ''' </summary>
    Public Sub start_decrypt(ByVal for_keyf1 As String)

        ' The panel stays disabled until this method rejects the file or the worker finishes;
        ' rc2_decrypt re-enables it on each of its exits.
        Panel4.Enabled = False
        Dim sum_ascii As Integer = 0
        keyf1 = for_keyf1
        Dim gg As Integer
        ' byte_key is a fixed 10000-byte buffer; only its start is filled below, the rest stays
        ' zero, and the whole buffer is hashed.
        Dim byte_key(9999) As Byte
        ' A VB array's upper bound is Length, so keyf12 has one element more than the passphrase,
        ' and that last byte stays 0.
        Dim keyf12(for_keyf1.Length) As Byte
        ' sum_ascii rises by 3 and falls by 1 each pass, so character gg gets 3 * (gg + 1) added,
        ' mod 256. 'a' (97) gives 100 at index 0 and 103 at index 1, while a code of 255 at index
        ' 0 wraps to 2.
        For gg = 0 To for_keyf1.Length - 1
            sum_ascii = sum_ascii + 3
            keyf12(gg) = CByte((Convert.ToInt64(for_keyf1(gg)) + (gg + sum_ascii)) Mod 256)
            sum_ascii = sum_ascii - 1
        Next
        Dim byteConverter As New ASCIIEncoding()
        ' ASCII decoding turns each byte above 127 into '?', so all such bytes reach byte_key as
        ' 63.
        byteConverter.GetBytes(Encoding.ASCII.GetString(keyf12), 0, Encoding.ASCII.GetString(keyf12).Length, byte_key, 0)
        Dim sha As New SHA1CryptoServiceProvider()
        ' SHA-1 yields 20 bytes, so the key fields below pick from indexes 0 to 19.
        Dim encrypted_key As Byte() = sha.ComputeHash(byte_key)
        ' Existence is checked on drag_path2 or path2, while the extension is taken from fstring3.
        If (File.Exists(drag_path2) = True Or File.Exists(path2) = True) Then
            Dim len As Integer = fstring3.Length, m1 As Integer = 0
            ' If the path has no dot, m1 ends at -1 and substr5 is the whole path, which then
            ' fails the xcon test.
            For m1 = (len - 1) To 0 Step -1
                If (fstring3(m1) = ".") Then
                    Exit For
                End If
            Next m1
            substr5 = fstring3.Substring(m1 + 1)
        Else
            MsgBox("File does not exists", MsgBoxStyle.Exclamation)
            Me.WindowState = FormWindowState.Normal
            Me.Show()
            Me.Focus()
            Button6.Enabled = True
            Button7.Enabled = True
            Button8.Enabled = True
            CheckBox4.Enabled = True
            Panel4.Enabled = True
            Exit Sub
        End If
        If (substr5 = "xcon") Then
            ' The first two of the last three bytes are the marker that picks the routine; the
            ' file needs at least 3 bytes for this Seek.
            Dim fs = New FileStream(fstring3, FileMode.Open, FileAccess.Read)
            Dim trailer = New Byte(3) {}
            fs.Seek(-3, SeekOrigin.End)
            fs.Read(trailer, 0, 3)
            Dim data As String = Nothing
            data = Encoding.ASCII.GetString(trailer)
            fs.Close()
            ' & binds tighter than =, so the two marker characters are compared as one string. The
            ' "f#" marker fills the 8-byte keyg1, sets flag4 and runs fast_decrypt.
            If (data(0) & data(1) = "f#") Then
                keyg1(0) = encrypted_key(13)
                keyg1(1) = encrypted_key(5)
                keyg1(2) = encrypted_key(9)
                keyg1(3) = encrypted_key(17)
                keyg1(4) = encrypted_key(2)
                keyg1(5) = encrypted_key(7)
                keyg1(6) = encrypted_key(19)
                keyg1(7) = encrypted_key(16)
                flag4 = True
                thr_4 = New Thread(AddressOf fast_decrypt)
                ' This lets the worker set control properties directly from its own thread, as
                ' rc2_decrypt does throughout.
                CheckForIllegalCrossThreadCalls = False
                thr_4.Start()
            ElseIf (data(0) & data(1) = "a#") Then
                ' The "a#" marker fills 16 key bytes, each from a different hash index.
                keyg1_aes(0) = encrypted_key(3)
                keyg1_aes(1) = encrypted_key(14)
                keyg1_aes(2) = encrypted_key(1)
                keyg1_aes(3) = encrypted_key(10)
                keyg1_aes(4) = encrypted_key(6)
                keyg1_aes(5) = encrypted_key(15)
                keyg1_aes(6) = encrypted_key(0)
                keyg1_aes(7) = encrypted_key(18)
                keyg1_aes(8) = encrypted_key(2)
                keyg1_aes(9) = encrypted_key(11)
                keyg1_aes(10) = encrypted_key(17)
                keyg1_aes(11) = encrypted_key(4)
                keyg1_aes(12) = encrypted_key(13)
                keyg1_aes(13) = encrypted_key(5)
                keyg1_aes(14) = encrypted_key(19)
                keyg1_aes(15) = encrypted_key(9)
                thr_6 = New Thread(AddressOf aes_decrypt)
                CheckForIllegalCrossThreadCalls = False
                thr_6.Start()
            ElseIf (data(0) & data(1) = "r#") Then
                ' The "r#" marker fills a 12-byte RC2 key, and its IV reuses the first 8 of the
                ' same picks.
                keyg1_rc2(0) = encrypted_key(7)
                keyg1_rc2(1) = encrypted_key(18)
                keyg1_rc2(2) = encrypted_key(11)
                keyg1_rc2(3) = encrypted_key(2)
                keyg1_rc2(4) = encrypted_key(15)
                keyg1_rc2(5) = encrypted_key(4)
                keyg1_rc2(6) = encrypted_key(9)
                keyg1_rc2(7) = encrypted_key(17)
                keyg1_rc2(8) = encrypted_key(6)
                keyg1_rc2(9) = encrypted_key(14)
                keyg1_rc2(10) = encrypted_key(19)
                keyg1_rc2(11) = encrypted_key(3)
                keyg1_rc2_iv(0) = encrypted_key(7)
                keyg1_rc2_iv(1) = encrypted_key(18)
                keyg1_rc2_iv(2) = encrypted_key(11)
                keyg1_rc2_iv(3) = encrypted_key(2)
                keyg1_rc2_iv(4) = encrypted_key(15)
                keyg1_rc2_iv(5) = encrypted_key(4)
                keyg1_rc2_iv(6) = encrypted_key(9)
                keyg1_rc2_iv(7) = encrypted_key(17)
                flag1 = True
                thr_8 = New Thread(AddressOf rc2_decrypt)
                CheckForIllegalCrossThreadCalls = False
                thr_8.Start()
            ElseIf (data(0) & data(1) = "t#") Then
                ' The "t#" marker fills 24 key bytes, so indexes 9, 18, 11, 2, 19 and 0 are each
                ' used twice; the IV is the first 8 picks.
                keyg1_tdes(0) = encrypted_key(2)
                keyg1_tdes(1) = encrypted_key(6)
                keyg1_tdes(2) = encrypted_key(18)
                keyg1_tdes(3) = encrypted_key(16)
                keyg1_tdes(4) = encrypted_key(19)
                keyg1_tdes(5) = encrypted_key(1)
                keyg1_tdes(6) = encrypted_key(9)
                keyg1_tdes(7) = encrypted_key(7)
                keyg1_tdes(8) = encrypted_key(14)
                keyg1_tdes(9) = encrypted_key(3)
                keyg1_tdes(10) = encrypted_key(8)
                keyg1_tdes(11) = encrypted_key(17)
                keyg1_tdes(12) = encrypted_key(10)
                keyg1_tdes(13) = encrypted_key(15)
                keyg1_tdes(14) = encrypted_key(0)
                keyg1_tdes(15) = encrypted_key(11)
                keyg1_tdes(16) = encrypted_key(9)
                keyg1_tdes(17) = encrypted_key(4)
                keyg1_tdes(18) = encrypted_key(18)
                keyg1_tdes(19) = encrypted_key(5)
                keyg1_tdes(20) = encrypted_key(11)
                keyg1_tdes(21) = encrypted_key(2)
                keyg1_tdes(22) = encrypted_key(19)
                keyg1_tdes(23) = encrypted_key(0)
                keyg1_tdes_iv(0) = encrypted_key(2)
                keyg1_tdes_iv(1) = encrypted_key(6)
                keyg1_tdes_iv(2) = encrypted_key(18)
                keyg1_tdes_iv(3) = encrypted_key(16)
                keyg1_tdes_iv(4) = encrypted_key(19)
                keyg1_tdes_iv(5) = encrypted_key(1)
                keyg1_tdes_iv(6) = encrypted_key(9)
                keyg1_tdes_iv(7) = encrypted_key(7)
                flag2 = True
                thr_10 = New Thread(AddressOf tdes_decrypt)
                CheckForIllegalCrossThreadCalls = False
                thr_10.Start()
            Else
                ' Any other marker gets the same 8 key bytes as "f#", but sets flag2 and runs
                ' decrypt.
                keyg1(0) = encrypted_key(13)
                keyg1(1) = encrypted_key(5)
                keyg1(2) = encrypted_key(9)
                keyg1(3) = encrypted_key(17)
                keyg1(4) = encrypted_key(2)
                keyg1(5) = encrypted_key(7)
                keyg1(6) = encrypted_key(19)
                keyg1(7) = encrypted_key(16)
                flag2 = True
                thr_2 = New Thread(AddressOf decrypt)
                CheckForIllegalCrossThreadCalls = False
                thr_2.Start()
            End If
        Else
            ' Only xcon files are accepted, and the panel is re-enabled so another file can be
            ' chosen.
            MsgBox("Invaild File", MsgBoxStyle.Critical)
            Panel4.Enabled = True
        End If
    End Sub
End Class
