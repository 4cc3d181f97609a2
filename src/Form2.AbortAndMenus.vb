' Handles this window's file-open, abort and menu actions through fields shared across the partial
' class and with other forms. Double-clicking the decrypt panel picks a file and checks its
' extension. It then reads a two-character marker from the file's last bytes to set Form9's
' controls, stores the path, and passes control to Form9 while this form and Form1 are disabled.
' The abort icon reads the encrypting and decrypting flags and, after confirmation, closes the
' streams the running job uses; when aborting encryption it also deletes the partial output. The
' remaining handlers drag the window by a picture box and run the window and help menu commands.
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Private Sub Panel4_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel4.DoubleClick
        ' Set before the dialog opens, so it stays True even when the user cancels the dialog.
        double_clicked2 = True
        Try
            If OpenFileDialog4.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                path2 = OpenFileDialog4.FileName
                ' Scans backwards for the last dot. If there is none, the loop ends with iii at
                ' -1, so the Substring below returns the whole path. Example: "C:\a.b\doc.xcon"
                ' stops at the dot before "xcon" and gives "xcon"; dots in folder names never
                ' matter because the scan stops at the last dot.
                Dim iii As Integer = 0
                For iii = path2.Length - 1 To 0 Step -1
                    If path2(iii) = "." Then
                        Exit For
                    End If
                Next
                subpath2 = path2.Substring(iii + 1)
                ' The comparison is case-sensitive, so a name ending in ".XCON" is treated as
                ' invalid here.
                If subpath2 <> "xcon" Then
                    Panel4.BackgroundImage = My.Resources.backpic_part2
                    Label8.Text = "Invalid file" & vbNewLine & "Cannot Decrypt"
                    Label9.Text = ""
                    Label11.Text = ""
                    Beep()
                Else
                    ' Reads only the last three bytes into a four-byte buffer (b(3) has indices 0
                    ' to 3), so the decoded string ends with a zero character and only its first
                    ' two characters are compared below. For a file shorter than three bytes the
                    ' seek throws, and the Catch reports it in a message box.
                    Dim f_stream = New System.IO.FileStream(path2, FileMode.Open, FileAccess.Read)
                    Dim b(3) As Byte
                    f_stream.Seek(-3, SeekOrigin.End)
                    f_stream.Read(b, 0, 3)
                    Dim e_txt As String = Nothing
                    e_txt = System.Text.Encoding.ASCII.GetString(b)
                    f_stream.Close()
                    ' "f#" disables Form9's button, text box and label, and also CheckBox1. Every
                    ' other marker, including an unrecognised one, enables those three controls
                    ' and leaves CheckBox1 as it was previously set.
                    If e_txt(0) & e_txt(1) = "f#" Then
                        Form9.Button1.Enabled = False
                        Form9.TextBox1.Enabled = False
                        Form9.Label1.Enabled = False
                        Form9.CheckBox1.Enabled = False
                    ElseIf e_txt(0) & e_txt(1) = "a#" Then
                        Form9.Button1.Enabled = True
                        Form9.TextBox1.Enabled = True
                        Form9.Label1.Enabled = True
                    ElseIf e_txt(0) & e_txt(1) = "r#" Then
                        Form9.Button1.Enabled = True
                        Form9.TextBox1.Enabled = True
                        Form9.Label1.Enabled = True
                    ElseIf e_txt(0) & e_txt(1) = "t#" Then
                        Form9.Button1.Enabled = True
                        Form9.TextBox1.Enabled = True
                        Form9.Label1.Enabled = True
                    Else
                        Form9.Button1.Enabled = True
                        Form9.TextBox1.Enabled = True
                        Form9.Label1.Enabled = True
                    End If
                    ' For a valid file this swaps the panel image and prompt, copies the path into
                    ' fstring3 and TextBox3, and records its length in len2. It then shows Form9
                    ' and disables this form and Form1, so only Form9 accepts input until
                    ' something re-enables them.
                    Panel4.BackgroundImage = My.Resources.backpic2_part2
                    Label8.Text = "Start Decrypting"
                    Label9.Text = ""
                    Label11.Text = ""
                    fstring3 = path2
                    TextBox3.Text = fstring3
                    len2 = fstring3.Length
                    Form9.Show()
                    Me.Enabled = False
                    Form1.Enabled = False
                End If
            End If
        Catch ex As Exception
            ' Any failure while opening or reading the file is shown as the full exception text,
            ' and the labels stay as they were.
            MsgBox(ex.ToString)
        End Try

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

    End Sub

    ''' <summary>
    ''' Encryption is checked first. When both flags are set and the user declines to abort
    ''' encryption, they are asked next whether to abort decryption. Only ObjectDisposedException is
    ''' caught, and silently; any other exception leaves the handler.
    ''' </summary>
    Private Sub PictureBox7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.Click
        Try
            If encrypting = True Then
                ' DefaultDesktopOnly shows the box on the active desktop rather than as a dialog
                ' owned by this form.
                If MessageBox.Show(" Abort Encryption ?", "Conceal", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.Yes Then
                    ' When no decryption is running, the abort icon is swapped for PictureBox2.
                    ' Otherwise PictureBox7 stays visible and enabled so the decryption can still
                    ' be aborted.
                    If decrypting = False Then
                        PictureBox2.Show()
                        PictureBox7.Hide()
                        PictureBox7.Enabled = False
                    Else
                        PictureBox2.Hide()
                        PictureBox7.Show()
                        PictureBox7.Enabled = True
                    End If
                    ' Form7's checkboxes are tested in order and the first checked one wins.
                    ' CheckBox1 returns after only the icon swap, leaving the streams open and the
                    ' output file in place. CheckBox2 to CheckBox4 and the fallback all run the
                    ' same cleanup.
                    If Form7.CheckBox1.Checked = True Then
                        Exit Sub
                    ElseIf Form7.CheckBox2.Checked = True Then
                        ' Opens and at once closes a new read stream on the source path, replacing
                        ' the fstream1 reference. It then closes the output stream before deleting
                        ' fstring2, which releases that handle so it cannot block the delete.
                        fstream1 = New System.IO.FileStream(fstring1, FileMode.Open, FileAccess.Read)
                        fstream1.Close()
                        fstream2.Close()
                        System.IO.File.Delete(fstring2)
                        PictureBox2.Enabled = True
                        PictureBox2.Image = My.Resources.close_2
                        ' Resets the encrypt panel to its idle prompt so a new file can be
                        ' double-clicked or dragged in.
                        Panel3.Enabled = True
                        Panel3.BackgroundImage = My.Resources.backpic2
                        Label7.Location = New Point(32, 132)
                        Label7.Text = "Double click or Drag here to start Encrypting"
                        Label3.Text = "Double Click"
                        Label10.Text = "Or"
                        MsgBox("Encryption Aborted", MsgBoxStyle.Critical)
                    ElseIf Form7.CheckBox3.Checked = True Then
                        fstream1 = New System.IO.FileStream(fstring1, FileMode.Open, FileAccess.Read)
                        fstream1.Close()
                        fstream2.Close()
                        System.IO.File.Delete(fstring2)
                        PictureBox2.Enabled = True
                        PictureBox2.Image = My.Resources.close_2
                        Panel3.Enabled = True
                        Panel3.BackgroundImage = My.Resources.backpic2
                        Label7.Location = New Point(32, 132)
                        Label7.Text = "Double click or Drag here to start Encrypting"
                        Label3.Text = "Double Click"
                        Label10.Text = "Or"
                        MsgBox("Encryption Aborted", MsgBoxStyle.Critical)
                    ElseIf Form7.CheckBox4.Checked = True Then
                        fstream1 = New System.IO.FileStream(fstring1, FileMode.Open, FileAccess.Read)
                        fstream1.Close()
                        fstream2.Close()
                        System.IO.File.Delete(fstring2)
                        PictureBox2.Enabled = True
                        PictureBox2.Image = My.Resources.close_2
                        Panel3.Enabled = True
                        Panel3.BackgroundImage = My.Resources.backpic2
                        Label7.Location = New Point(32, 132)
                        Label7.Text = "Double click or Drag here to start Encrypting"
                        Label3.Text = "Double Click"
                        Label10.Text = "Or"
                        MsgBox("Encryption Aborted", MsgBoxStyle.Critical)
                    Else
                        fstream1 = New System.IO.FileStream(fstring1, FileMode.Open, FileAccess.Read)
                        fstream1.Close()
                        fstream2.Close()
                        System.IO.File.Delete(fstring2)
                        PictureBox2.Enabled = True
                        PictureBox2.Image = My.Resources.close_2
                        Panel3.Enabled = True
                        Panel3.BackgroundImage = My.Resources.backpic2
                        Label7.Location = New Point(32, 132)
                        Label7.Text = "Double click or Drag here to start Encrypting"
                        Label3.Text = "Double Click"
                        Label10.Text = "Or"
                        MsgBox("Encryption Aborted", MsgBoxStyle.Critical)
                    End If

                ElseIf decrypting = True Then
                    If MessageBox.Show(" Abort Decryption ?", "Conceal", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.Yes Then
                        ' encrypting is always true inside this branch, so the Else path always
                        ' runs.
                        If encrypting = False Then
                            PictureBox2.Show()
                            PictureBox7.Hide()
                            PictureBox7.Enabled = False
                        Else
                            PictureBox2.Hide()
                            PictureBox7.Show()
                            PictureBox7.Enabled = True
                        End If
                        ' The cipher flags are tested in a fixed order and only the first one that
                        ' is set acts. Each of the four cipher flags closes both decryption
                        ' streams, bool_fast exits without touching them, and if no flag is set
                        ' nothing is closed.
                        If bool_des = True Then
                            fstream3.Close()
                            fstream4.Close()
                            Exit Sub
                        ElseIf bool_rc2 = True Then
                            fstream3.Close()
                            fstream4.Close()
                            Exit Sub
                        ElseIf bool_aes = True Then
                            fstream3.Close()
                            fstream4.Close()
                            Exit Sub
                        ElseIf bool_tdes = True Then
                            fstream3.Close()
                            fstream4.Close()
                            Exit Sub
                        ElseIf bool_fast = True Then
                            Exit Sub

                        End If
                    Else
                        ' Declining returns focus here; the top-level decryption branch below has
                        ' no such step.
                        Me.Focus()
                    End If
                End If

            ElseIf decrypting = True Then
                ' Reached only when no encryption is running, and does the same icon swap and
                ' stream closing as the nested branch. Because encrypting is False here, the first
                ' branch of the swap always runs.
                If MessageBox.Show(" Abort Decryption ?", "Conceal", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.Yes Then
                    If encrypting = False Then
                        PictureBox2.Show()
                        PictureBox7.Hide()
                        PictureBox7.Enabled = False
                    Else
                        PictureBox2.Hide()
                        PictureBox7.Show()
                        PictureBox7.Enabled = True
                    End If
                    If bool_des = True Then
                        fstream3.Close()
                        fstream4.Close()
                        Exit Sub
                    ElseIf bool_rc2 = True Then
                        fstream3.Close()
                        fstream4.Close()
                        Exit Sub
                    ElseIf bool_aes = True Then
                        fstream3.Close()
                        fstream4.Close()
                        Exit Sub
                    ElseIf bool_tdes = True Then
                        fstream3.Close()
                        fstream4.Close()
                        Exit Sub
                    ElseIf bool_fast = True Then
                        Exit Sub

                    End If
                End If
            End If

        Catch ex As ObjectDisposedException
        End Try

    End Sub


    Private Sub PictureBox7_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox7.MouseMove
        ' Shows the highlighted close icon on every pointer move over it; MouseLeave restores the
        ' normal icon.
        PictureBox7.Image = My.Resources.close_final_disable_over
    End Sub


    Private Sub PictureBox7_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox7.MouseLeave
        PictureBox7.Image = My.Resources.close_final_disable
    End Sub


    ''' <summary>
    ''' While the button is held (bit = 1), the form moves by the pointer's offset from the grab
    ''' point. e.Location is relative to PictureBox8, which moves with the form, so the offset is
    ''' measured afresh on each event. Example: grabbed at (10, 5) with the pointer now at (14, 8),
    ''' the form shifts by (4, 3), and the pointer is again at (10, 5) relative to the box.
    ''' </summary>
    Private Sub PictureBox8_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox8.MouseMove
        If bit = 1 Then
            Me.Location = Me.Location + (e.Location - y_loc)
        End If
    End Sub

    Private Sub PictureBox8_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox8.MouseDown
        ' Records the grab point in PictureBox8's coordinates. MouseUp clears bit, so later moves
        ' without a pressed button do nothing.
        bit = 1
        x_loc = Me.Location
        y_loc = e.Location
    End Sub

    Private Sub PictureBox8_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox8.MouseUp
        bit = 0
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' Process.Start with a web address hands it to the shell, which opens it in the default
        ' browser; nothing here handles a failure to start.
        Dim sURL As String = "http://www.vendor-site.example/about/"

        'Launch the url (open it in the default browser). 

        System.Diagnostics.Process.Start(sURL)
    End Sub

    Private Sub Panel1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseClick


    End Sub

    Private Sub MinimizeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeToolStripMenuItem.Click
        ' Despite its name, this item hides the window and shows the About_Conceal form.
        Me.Hide()
        About_Conceal.Show()
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        ' This item opens the vendor home page in the default browser rather than closing
        ' anything.
        Dim sURL As String = "http://www.vendor-site.example/"

        'Launch the url (open it in the default browser). 

        System.Diagnostics.Process.Start(sURL)
    End Sub

    Private Sub MinimizeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinimizeToolStripMenuItem1.Click
        ' Only this window is minimized; Form1 and Form6 are hidden instead.
        Me.WindowState = FormWindowState.Minimized
        Form1.Hide()
        Form6.Hide()
    End Sub

    Private Sub CloseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem1.Click
        ' On Yes this closes this form, then Form1 and Form6; on No, focus returns here.
        If MessageBox.Show(" Quit Conceal ?", "Conceal", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = Windows.Forms.DialogResult.Yes Then
            Me.Close()
            Form1.Close()
            Form6.Close()
        Else
            Me.Focus()
        End If
    End Sub

    Private Sub ReadmeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadmeToolStripMenuItem.Click

    End Sub

    Private Sub ReadmeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadmeToolStripMenuItem1.Click
        ' Opens a fixed install-folder document through its file association. If the file or a
        ' viewer is missing, Process.Start throws and nothing here catches it.
        Dim sURL As String = "C:\Program Files\Conceal\Conceal_Readme.pdf"
        System.Diagnostics.Process.Start(sURL)
    End Sub
End Class
