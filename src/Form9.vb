Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public Class Form9
    ''' <summary>
    ''' pass2 keeps the password for untagged files and pass3 for "f#" files; both are only stored
    ''' here.
    ''' </summary>
    Private pass2 As String = Nothing
    Private pass3 As String = Nothing
    ''' <summary>
    ''' Copied from CheckBox1 and passed to Form2 only on the path that needs a destination.
    ''' </summary>
    Public delete_encrypted As Boolean = False
    ''' <summary>
    ''' Shared by Button1 and Label3 for trailer reads; each handler opens and closes it itself.
    ''' </summary>
    Public fs As FileStream

    ''' <summary>
    ''' The single character read from the last byte, such as "3"; CInt turns it into a length, so
    ''' only one digit 0 to 9 works, and a non-digit throws into the handler's Catch.
    ''' </summary>
    Public extlen As String = Nothing
    Public final_ext As String = Nothing
    Public final_string2 As String = Nothing
    Public loc_form9 As String = Nothing
    Dim byt_read As String = Nothing
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' TextBox1 is enabled only while this handler runs and is disabled again at the end on
        ' success or failure, so the path can only be set through the dialog.
        TextBox1.Enabled = True

        ' Clearing these shared fields first means a cancelled dialog leaves no stale destination
        ' in Form2.
        Form2.fstring4 = Nothing
        Form2.substr1 = Nothing
        Form2.substr4 = Nothing

        Dim fss As FileStream = Nothing
        Try
            With SaveFileDialog1
                If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

                    Form2.fstring4 = SaveFileDialog1.FileName

                    If Form2.double_clicked2 = False Then
                        fss = New FileStream(Form2.drag_path2, FileMode.Open, FileAccess.Read)
                    Else
                        fss = New FileStream(Form2.path2, FileMode.Open, FileAccess.Read)
                    End If

                    ' Only three bytes are read, so the first two characters of str_pre are the
                    ' third and second bytes from the end, where a tag would sit.
                    Dim prefix(3) As Byte
                    fss.Seek(-3, SeekOrigin.End)
                    fss.Read(prefix, 0, 3)
                    Dim str_pre As String = Nothing
                    str_pre = System.Text.Encoding.ASCII.GetString(prefix)
                    fss.Close()

                    ' The extension is read from Form2.fstring3, which is not the file whose tag
                    ' was checked above.
                    fs = New FileStream(Form2.fstring3, FileMode.Open, FileAccess.Read)

                    fs.Seek(-1, SeekOrigin.End)
                    Dim ext(1) As Byte

                    fs.Read(ext, 0, 1)
                    extlen = System.Text.Encoding.ASCII.GetString(ext)


                    ' A VB array bound gives one element more than the digit's value.
                    Dim ext2(CInt(extlen)) As Byte


                    ' A tagged trailer is extension, tag, digit, so the seek goes back length plus
                    ' 3; for "...docf#3" it lands at -(3+3), on 'd', and reads "doc". Each tag
                    ' stores the length in its own Form2 field.
                    If str_pre(0) & str_pre(1) = "a#" Then
                        Form2.getextlen3 = extlen
                        fs.Seek(-(CDbl(extlen) + 3), SeekOrigin.End)
                        fs.Read(ext2, 0, CInt(extlen))

                    ElseIf str_pre(0) & str_pre(1) = "r#" Then
                        Form2.getextlen4 = extlen
                        fs.Seek(-(CDbl(extlen) + 3), SeekOrigin.End)
                        fs.Read(ext2, 0, CInt(extlen))
                    ElseIf str_pre(0) & str_pre(1) = "t#" Then
                        Form2.getextlen5 = extlen
                        fs.Seek(-(CDbl(extlen) + 3), SeekOrigin.End)
                        fs.Read(ext2, 0, CInt(extlen))
                    ElseIf str_pre(0) & str_pre(1) = "f#" Then
                        Form2.getextlen2 = extlen
                        fs.Seek(-(CDbl(extlen) + 3), SeekOrigin.End)
                        fs.Read(ext2, 0, CInt(extlen))

                    Else
                        ' An untagged trailer is extension then digit: "...txt3" seeks -(3+1) and
                        ' reads "txt".
                        Form2.getextlen = extlen
                        fs.Seek(-(CDbl(extlen) + 1), SeekOrigin.End)
                        fs.Read(ext2, 0, CInt(extlen))
                    End If


                    final_ext = System.Text.Encoding.ASCII.GetString(ext2)

                    Dim i As Integer = 0
                    Dim fstring As String = Nothing
                    ' fstring is built by appending each character of final_ext in turn.
                    For i = 0 To final_ext.Length - 1
                        fstring = fstring & final_ext(i)


                    Next i

                    fs.Close()

                    ' The output path is the chosen name, a dot and the extension, such as
                    ' "report" and "txt" giving "report.txt".
                    TextBox1.Text = SaveFileDialog1.FileName & "." & fstring

                    final_string2 = TextBox1.Text
                    Form2.set_new_path2(final_string2)


                    ' A separate ".part" path beside the chosen name goes to Form2 as well as the
                    ' final path.
                    Form2.fstring4 = SaveFileDialog1.FileName & ".part"
                    Form2.set_part_path(Form2.fstring4)
                    TextBox2.Focus()

                End If


            End With
        Catch ex As Exception
            ' A file shorter than three bytes, a non-digit length or a missing file all end here,
            ' and both trailer streams are closed.
            MsgBox("Error Reading Encrypted File", MsgBoxStyle.Critical)
            If fss IsNot Nothing Then fss.Close()
            If fs IsNot Nothing Then fs.Close()

        End Try
        TextBox1.Enabled = False

    End Sub

    ''' <summary>
    ''' Label3 acts as the start button; it checks the source's tag again instead of relying on
    ''' Button1.
    ''' </summary>
    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

        Dim fss As FileStream = Nothing, fsss As FileStream = Nothing
        Try
            If Form2.double_clicked2 = False Then

                fss = New FileStream(Form2.drag_path2, FileMode.Open, FileAccess.Read)
                Dim prefix(3) As Byte
                fss.Seek(-3, SeekOrigin.End)
                fss.Read(prefix, 0, 3)
                Dim str_pre As String = Nothing
                str_pre = System.Text.Encoding.ASCII.GetString(prefix)
                fss.Close()

                ' An "f#" file needs no destination, so the destination controls are disabled and
                ' only the password is checked; the length digit is read again into getextlen2 for
                ' Form2.
                If str_pre(0) & str_pre(1) = "f#" Then

                    Button1.Enabled = False
                    TextBox1.Enabled = False
                    Label1.Enabled = False

                    If TextBox2.Text = "" Then
                        MsgBox("Password Cannot be left blank", MsgBoxStyle.Critical)
                        TextBox2.Focus()
                    Else
                        fs = New FileStream(Form2.drag_path2, FileMode.Open, FileAccess.Read)

                        fs.Seek(-1, SeekOrigin.End)
                        Dim ext(1) As Byte

                        fs.Read(ext, 0, 1)
                        extlen = System.Text.Encoding.ASCII.GetString(ext)

                        Form2.getextlen2 = extlen
                        fs.Close()

                        pass3 = TextBox2.Text

                        Form2.Show()
                        Form2.WindowState = FormWindowState.Normal
                        Form2.Focus()
                        Form2.Enabled = True
                        Form1.Enabled = True

                        Form2.Show()
                        Form2.Focus()
                        Form2.start_decrypt(TextBox2.Text)
                        Me.Close()
                    End If


                Else
                    ' Any other file needs a destination chosen through Button1 first.
                    Button1.Enabled = True
                    TextBox1.Enabled = True
                    Label1.Enabled = True

                    If TextBox1.Text = "" Then
                        MsgBox("Destination not specified", MsgBoxStyle.Critical)
                        TextBox1.Focus()

                    ElseIf TextBox2.Text = "" Then
                        MsgBox("Password Cannot be left blank", MsgBoxStyle.Critical)
                        TextBox2.Focus()
                    Else
                        pass2 = TextBox2.Text
                        Form2.Show()
                        Form2.WindowState = FormWindowState.Normal
                        Form2.Focus()
                        Form2.Enabled = True
                        Form1.Enabled = True
                        ' The checkbox value reaches Form2 before start_decrypt, so it is known
                        ' when decryption begins.
                        delete_encrypted = CheckBox1.Checked
                        Form2.set_delete_encrypted(delete_encrypted)
                        Form2.start_decrypt(TextBox2.Text)
                        Me.Close()
                    End If
                End If
            ElseIf Form2.double_clicked2 = True Then

                fsss = New FileStream(Form2.path2, FileMode.Open, FileAccess.Read)
                Dim prefix(3) As Byte
                fsss.Seek(-3, SeekOrigin.End)
                fsss.Read(prefix, 0, 3)
                Dim str_pre As String = Nothing
                str_pre = System.Text.Encoding.ASCII.GetString(prefix)
                fsss.Close()

                If (str_pre(0) & str_pre(1) = "f#") Then

                    Button1.Enabled = False
                    TextBox1.Enabled = False
                    Label1.Enabled = False

                    If TextBox2.Text = "" Then
                        MsgBox("Password Cannot be left blank", MsgBoxStyle.Critical)
                        TextBox2.Focus()
                    Else
                        fs = New FileStream(Form2.path2, FileMode.Open, FileAccess.Read)

                        fs.Seek(-1, SeekOrigin.End)
                        Dim ext(1) As Byte

                        fs.Read(ext, 0, 1)
                        extlen = System.Text.Encoding.ASCII.GetString(ext)

                        Form2.getextlen2 = extlen
                        fs.Close()

                        pass3 = TextBox2.Text

                        Form2.Show()
                        Form2.WindowState = FormWindowState.Normal
                        Form2.Focus()
                        Form2.Enabled = True
                        Form1.Enabled = True

                        Form2.Show()
                        Form2.Focus()
                        Form2.start_decrypt(TextBox2.Text)
                        Me.Close()
                    End If

                Else
                    Button1.Enabled = True
                    TextBox1.Enabled = True
                    Label1.Enabled = True

                    If TextBox1.Text = "" Then
                        MsgBox("Destination not specified", MsgBoxStyle.Critical)
                        TextBox1.Focus()

                    ElseIf TextBox2.Text = "" Then
                        MsgBox("Password Cannot be left blank", MsgBoxStyle.Critical)
                        TextBox2.Focus()
                    Else
                        pass2 = TextBox2.Text
                        Form2.Show()
                        Form2.WindowState = FormWindowState.Normal
                        Form2.Focus()
                        Form2.Enabled = True
                        Form1.Enabled = True
                        delete_encrypted = CheckBox1.Checked
                        Form2.set_delete_encrypted(delete_encrypted)
                        Form2.start_decrypt(TextBox2.Text)
                        Me.Close()
                    End If

                End If
            Else

            End If

        Catch ex As Exception
            ' Shows the full exception text and closes the tag-reading streams.
            MsgBox(ex.ToString)
            If fss IsNot Nothing Then fss.Close()
            If fsss IsNot Nothing Then fsss.Close()


        End Try

    End Sub

    ''' <summary>
    ''' Cancels: re-enables Form2 and Form1 and puts Form2's drop area image and labels back to
    ''' their starting text.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        Form2.Show()
        Form2.WindowState = FormWindowState.Normal
        Form2.Focus()
        Form2.Enabled = True
        Form1.Enabled = True

        Form2.Panel4.BackgroundImage = My.Resources.backpic
        Form2.Label8.Text = "Double click or Drag here to start Decrypting"
        Form2.Label9.Text = "Double Click"
        Form2.Label11.Text = "Or"
        Me.Close()
    End Sub

    Private Sub Form9_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Making Form2 the owner keeps this dialog above it.
        Me.Owner = Form2

        ' The destination box starts disabled and is only filled by Button1.
        TextBox1.Enabled = False

    End Sub

    ''' <summary>
    ''' MouseDown and MouseUp swap the picture to give a pressed look.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        PictureBox1.Image = My.Resources.pw_click
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp

        PictureBox1.Image = My.Resources.pw
    End Sub

    ''' <summary>
    ''' Loads the password from a file that was encrypted with TripleDES.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        With OpenFileDialog2
            If OpenFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then

                loc_form9 = OpenFileDialog2.FileName
                Dim fs As FileStream = Nothing
                Try
                    fs = New FileStream(loc_form9, FileMode.Open, FileAccess.Read)

                    ' The key and IV are the ASCII bytes of fixed strings. TripleDES needs a 16-
                    ' or 24-byte key and an 8-byte IV, so changed strings must keep those lengths
                    ' or setting Key or IV throws.
                    Dim key() As Byte = System.Text.UnicodeEncoding.ASCII.GetBytes("cipher07swordfishtriple7")
                    Dim IV() As Byte = System.Text.UnicodeEncoding.ASCII.GetBytes("cipher07")
                    Dim tdes2 As New TripleDESCryptoServiceProvider
                    tdes2.Key = key
                    tdes2.IV = IV
                    Dim cstream As New CryptoStream(fs, tdes2.CreateDecryptor, CryptoStreamMode.Read)
                    Dim str_read As New StreamReader(cstream)

                    ' The whole decrypted text becomes the password, including any trailing line
                    ' break.
                    byt_read = str_read.ReadToEnd()

                    TextBox2.Text = byt_read

                    cstream.Close()
                    fs.Close()
                Catch ex As Exception
                    ' A wrong key or a damaged file usually fails while the padding is checked and
                    ' lands here.
                    MsgBox(ex.ToString)
                    If fs IsNot Nothing Then fs.Close()
                End Try

            End If

        End With

    End Sub
End Class
