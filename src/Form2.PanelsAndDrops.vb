' Runs the main window: it keeps three companion windows (Form1, Form6, Form7) docked to its edges
' and fades them in and out on hover or click, lets the window be dragged by Panel1, and accepts
' files for encryption on Panel3 and for decryption on Panel4. The state lives in shared fields.
' The hover flags flag_mouseleft and flag_mouseleft2 stop a fade from restarting on every mouse
' move, the pin flags flag_f1 and flag_f2 keep a side window open, and hit, hit2 and hit3 remember
' each toggle button's state. An accepted encryption path configures and shows Form8, and an
' accepted decryption path configures and shows Form9; in both cases this window and Form1 are
' then disabled. Closing the window also kills running processes with a given name.
Imports System.IO
Imports System.Text

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every running process and kills each whose ProcessName is exactly "Encryption".
    ''' ProcessName carries no file extension, so the match is against the bare name.
    ''' </summary>
    Private Sub Form2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim pName As Process
        Dim ps As Process()
        Dim i As Integer
        ps = Process.GetProcesses()
        For i = 0 To ps.Length - 1
            pName = ps(i)
            If pName.ProcessName = "Encryption" Then
                pName.Kill()

            End If
        Next

    End Sub

    Private Sub Button9_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button9.MouseMove
        ' MouseMove fires on every pixel of movement. flag_mouseleft is True only after a
        ' MouseLeave or a pin click, so the fade in mouse_move runs once per hover instead of
        ' restarting on each event.
        If flag_mouseleft = True Then
            Form6.WindowState = FormWindowState.Normal

            mouse_move()
        End If

    End Sub
    ''' <summary>
    ''' Places Form6 against this window's right edge, overlapping it by 80 pixels and 5 pixels
    ''' below Panel1. This is the same spot Form2_Move keeps it at.
    ''' </summary>
    Sub mouse_move()
        Form6.WindowState = FormWindowState.Normal
        Form6.Show()
        flag_mouseleft = False

        ' flag_f2 pins Form6 open. When it is set, hovering only holds Form6 at 0.9 in its place and
        ' does not fade it in again.
        If flag_f2 = False Then
            Form6.Visible = True
            Form6.StartPosition = FormStartPosition.Manual
            Form6.Location = New Drawing.Point(Me.Location.X + Me.Width - 80, Me.Location.Y + Me.Panel1.Height + 5)

            Form6.Opacity = 0.001

            ' Steps of 0.03 every 3 ms from 0.001 reach 0.901 after 30 steps, which ends the loop
            ' after about 90 ms of sleeping. The loop runs inside the event handler, so the fade
            ' finishes before any other input is processed.
            Do Until Form6.Opacity >= 0.9
                Form6.Opacity += 0.03
                Threading.Thread.Sleep(3)

            Loop

        Else
            Form6.Opacity = 0.9
            Form6.StartPosition = FormStartPosition.Manual
            Form6.Location = New Drawing.Point(Me.Location.X + Me.Width - 80, Me.Location.Y + Me.Panel1.Height + 5)

        End If

    End Sub

    ''' <summary>
    ''' Leaving the button re-arms the hover fade. When unpinned, Form6 fades from its current
    ''' opacity in 0.03 steps until it is at or below 0.001, which takes 30 steps from 0.9, and then
    ''' it is hidden.
    ''' </summary>
    Private Sub Button9_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.MouseLeave
        flag_mouseleft = True

        If flag_f2 = False Then
            Do Until Form6.Opacity <= 0.001
                Form6.Opacity = Form6.Opacity - 0.03
                Threading.Thread.Sleep(3)
            Loop
            Form6.Hide()
            Form6.Visible = False

        Else
            Form6.Opacity = 0.9
            Form6.Visible = True
        End If

    End Sub

    Private Sub Button10_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button10.MouseMove
        ' Same once-per-hover gate as Button9, using flag_mouseleft2 for Form1.
        If flag_mouseleft2 = True Then
            Form1.WindowState = FormWindowState.Normal
            mouse_move2()
        End If

    End Sub
    ''' <summary>
    ''' Mirrors mouse_move for Form1 on the left side: X is this form's X minus Form1's width plus
    ''' 59, so Form1 overlaps this window by 59 pixels.
    ''' </summary>
    Sub mouse_move2()
        Form1.WindowState = FormWindowState.Normal
        flag_mouseleft2 = False
        Form1.Show()

        If flag_f1 = False Then
            Form1.Visible = True
            Form1.StartPosition = FormStartPosition.Manual
            Form1.Location = New Drawing.Point(Me.Location.X - Form1.Width + 59, Me.Location.Y + Me.Panel1.Height + 5)
            Form1.Opacity = 0.001

            Do Until Form1.Opacity >= 0.9
                Form1.Opacity += 0.03
                Threading.Thread.Sleep(3)
                ' val tracks Form1's latest opacity so that Button10_Click can continue a fade
                ' from wherever a hover fade stopped.
                val = Form1.Opacity
            Loop

        Else
            Form1.Opacity = 0.9
            val = Form1.Opacity

            Form1.StartPosition = FormStartPosition.Manual
            Form1.Location = New Drawing.Point(Me.Location.X - Form1.Width + 59, Me.Location.Y + Me.Panel1.Height + 5)
        End If

    End Sub

    ''' <summary>
    ''' Same as Button9_MouseLeave but for Form1 and flag_f1, and it keeps val updated on every
    ''' step.
    ''' </summary>
    Private Sub Button10_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.MouseLeave
        flag_mouseleft2 = True
        If flag_f1 = False Then

            Do Until Form1.Opacity <= 0.001
                Form1.Opacity = Form1.Opacity - 0.03
                Threading.Thread.Sleep(3)
                val = Form1.Opacity
            Loop
            Form1.Hide()
            Form1.Visible = False

        Else
            Form1.Opacity = 0.9


            val = Form1.Opacity
            Form1.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Toggles pinning of Form1. When hit2 is True, Form1 fades out from val and is unpinned.
    ''' Otherwise it is pinned and fades from val up to 0.95; from 0.9 that takes two steps (0.93,
    ''' 0.96). Setting flag_mouseleft2 lets the next hover call mouse_move2, which under the pin
    ''' only holds 0.9 and repositions.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.Click
        If hit2 = True Then
            Form1.Opacity = val
            Do Until Form1.Opacity <= 0.001
                Form1.Opacity = Form1.Opacity - 0.03
                Threading.Thread.Sleep(3)
                val = Form1.Opacity
            Loop
            Form1.Visible = False
            flag_f1 = False
        End If
        If hit2 = False Then
            flag_mouseleft2 = True
            flag_f1 = True
            Form1.Opacity = val
            Do Until Form1.Opacity >= 0.95
                Form1.Opacity += 0.03
                Threading.Thread.Sleep(3)
                val = Form1.Opacity
            Loop

        End If
        ' hit2 is flipped only after both checks, so exactly one branch runs per click.
        If hit2 = True Then
            hit2 = False
        ElseIf hit2 = False Then
            hit2 = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the companions glued to this window as it moves. For example, with this form at
    ''' (300,200) and Form1 250 wide, Form1's X is 300 - 250 + 59 = 109. Form7 sits 28 pixels right
    ''' of Button4 and 112 pixels above this form's bottom edge.
    ''' </summary>
    Private Sub Form2_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move

        Form1.Location = New Drawing.Point(Me.Location.X - Form1.Width + 59, Me.Location.Y + Me.Panel1.Height + 5)
        Form6.Location = New Drawing.Point(Me.Location.X + Me.Width - 80, Me.Location.Y + Me.Panel1.Height + 5)
        Form7.Location = New Drawing.Point(Me.Button4.Location.X + Me.Location.X + 28, Me.Location.Y + Me.Height - 112)
    End Sub

    ''' <summary>
    ''' Mirrors Button10_Click for Form6, using hit3 and flag_f2. The pinning fade restarts from
    ''' 0.001 rather than from the current opacity and takes 32 steps to reach 0.961.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click
        If hit3 = True Then
            Do Until Form6.Opacity <= 0.001
                Form6.Opacity = Form6.Opacity - 0.03
                Threading.Thread.Sleep(3)
            Loop
            Form6.Visible = False
            flag_f2 = False
        End If
        If hit3 = False Then
            flag_mouseleft = True
            flag_f2 = True
            Form6.Opacity = 0.001

            Do Until Form6.Opacity >= 0.95
                Form6.Opacity += 0.03
                Threading.Thread.Sleep(3)

            Loop


        End If
        If hit3 = True Then
            hit3 = False
        ElseIf hit3 = False Then
            hit3 = True
        End If
    End Sub
    ''' <summary>
    ''' Starts dragging the whole window. bit = 1 marks a drag in progress, and y_loc keeps the grab
    ''' point in Panel1 coordinates.
    ''' </summary>
    Private Sub Panel1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDown
        bit = 1
        x_loc = Location
        y_loc = e.Location
    End Sub

    Private Sub Panel1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseMove
        If bit = 1 Then
            ' Because the window follows the cursor, e.Location minus the grab point is how far
            ' the cursor has slipped since the last event. For example, grabbing at (10,5) and
            ' then seeing (14,7) moves the window by (4,2), which brings the grab point back under
            ' the cursor.
            Me.Location = Location + (e.Location - y_loc)
        End If
    End Sub

    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseUp
        bit = 0
    End Sub


    ''' <summary>
    ''' Minimizing hides Form1 and Form6, but Form7 is left as it is.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        PictureBox1.Image = My.Resources.minimize_click
        Me.WindowState = FormWindowState.Minimized
        Form1.Hide()
        Form6.Hide()
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        ' On Yes, this form closes first, which raises Form2_FormClosed and its process kill, and
        ' then the companion windows close. On No, focus simply returns here.
        If MessageBox.Show(" Quit Conceal ?", "Conceal", _
     MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
     MessageBoxDefaultButton.Button1, _
     MessageBoxOptions.DefaultDesktopOnly, False) = DialogResult.Yes Then
            Me.Close()
            Form1.Close()
            Form6.Close()
            About_Conceal.Close()
        Else
            Me.Focus()
        End If
    End Sub

    Private Sub PictureBox2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseMove
        ' This handler and the three below only swap the title-bar button images between their
        ' hover and normal states.
        PictureBox2.Image = My.Resources.close_over

    End Sub

    Private Sub PictureBox2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        PictureBox2.Image = My.Resources.close_2

    End Sub


    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        PictureBox1.Image = My.Resources.minimize_over
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave

        PictureBox1.Image = My.Resources.minimize_2

    End Sub

    ''' <summary>
    ''' Toggles Form7 using hit. When showing, Show and the reposition repeat on every fade step, so
    ''' Form7 appears at opacity 0.031 and reaches 0.961 after 32 steps. After fading out, it is
    ''' placed back at its docked position.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click

        If hit = True Then
            Do Until Form7.Opacity <= 0.001
                Form7.Opacity = Form7.Opacity - 0.03
                Threading.Thread.Sleep(3)
            Loop
            Form7.Hide()
            Form7.Location = New Drawing.Point(Me.Button4.Location.X + Me.Location.X + 28, Me.Location.Y + Me.Height - 112)
        End If
        If hit = False Then
            Form7.Opacity = 0.001
            Do Until Form7.Opacity >= 0.95
                Form7.Opacity = Form7.Opacity + 0.03
                Threading.Thread.Sleep(3)
                Form7.Show()
                Form7.Location = New Drawing.Point(Me.Button4.Location.X + Me.Location.X + 28, Me.Location.Y + Me.Height - 112)
            Loop

        End If
        If hit = False Then
            hit = True
        ElseIf hit = True Then
            hit = False
        End If

    End Sub

    Private Sub Panel3_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel3.DragEnter
        ' Any dragged data is accepted. A drop without a file list then fails inside the Try of
        ' Panel3_DragDrop and is reported by its message box.
        e.Effect = DragDropEffects.Move

    End Sub

    Private Sub Panel3_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel3.DragDrop
        ' False records that the path came from a drop rather than from the dialog in
        ' Panel3_DoubleClick, which sets it True.
        double_clicked = False
        Try
            ' Only the first dropped file is used.
            drag_path1 = e.Data.GetData(DataFormats.FileDrop, True)(0)


            ix = drag_path1.Length - 1

            ' Scans back to the last '.'. If there is none, ix ends at -1 and Substring(0) yields
            ' the whole path. For example, "C:\data\report.docx" gives "docx". The scan does not
            ' stop at a backslash, so an extensionless file inside a dotted folder yields the text
            ' after that folder's dot.
            While ix >= 0 AndAlso (drag_path1(ix) <> "."c)
                ix -= 1
            End While


            Dim substr As String = drag_path1.Substring(ix + 1)
            ' Files with either of these extensions are refused for encryption.
            If (substr = "xcon") Or (substr = "part") Then
                Panel3.BackgroundImage = My.Resources.backpic_part2
                Label7.Text = "Invalid file" & vbNewLine & "Cannot Encrypt"
                Label3.Text = ""
                Label10.Text = ""
                Beep()

            Else

                Panel3.BackgroundImage = My.Resources.backpic2_part2
                Label7.Text = "Start Encrypting"
                Label3.Text = ""
                Label10.Text = ""

                fstring1 = drag_path1
                TextBox1.Text = fstring1
                len2 = fstring1.Length
                ptr2 = len2 - 1
                ' Repeats the same extension scan into the shared fields ptr2 and substr2.
                Do While ptr2 >= 0

                    If fstring1.Chars(ptr2) = "." Then
                        Exit Do
                    End If
                    ptr2 = ptr2 - 1
                Loop
                substr2 = fstring1.Substring(ptr2 + 1)
                ' For example, "notes." gives an empty extension and is refused, "x.backupdata"
                ' gives 10 characters and is refused, and "photo.jpeg" gives 4 and passes.
                If substr2.Length > 9 Or substr2.Length = 0 Then
                    Panel3.BackgroundImage = My.Resources.backpic_part2
                    Label7.Text = "Invalid file" & vbNewLine & "Cannot Encrypt"
                    Label3.Text = ""
                    Label10.Text = ""
                    Beep()

                Else

                    TextBox1.Enabled = False
                    ' Form7.CheckBox1 chooses Form8's layout. When it is checked, Form8's Button1,
                    ' TextBox2, Label2 and CheckBox1 are disabled. When it is clear, the first
                    ' three are enabled and CheckBox1 keeps whatever state it had.
                    If Form7.CheckBox1.Checked = True Then


                        Form8.Button1.Enabled = False
                        Form8.TextBox2.Enabled = False
                        Form8.Label2.Enabled = False
                        Form8.CheckBox1.Enabled = False


                    Else

                        Form8.Button1.Enabled = True
                        Form8.TextBox2.Enabled = True
                        Form8.Label2.Enabled = True

                    End If
                    ' Form8 is shown modeless. This window and Form1 are disabled to block further
                    ' input, and this handler does not re-enable them.
                    Form8.Show()
                    Me.Enabled = False
                    Form1.Enabled = False
                End If

            End If

        Catch ex As Exception
            ' Any failure while handling the drop is shown as the full exception text.
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Panel4_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel4.DragEnter
        ' Only a list of files can be dropped here; Panel4_DragDrop reads the first of them.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Move

    End Sub

    Private Sub Panel4_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel4.DragDrop
        double_clicked2 = False
        ' Takes the first dropped path and, with the same backward scan, accepts only the exact
        ' extension "xcon".
        drag_path2 = e.Data.GetData(DataFormats.FileDrop, True)(0)

        ix = drag_path2.Length - 1

        While ix >= 0 AndAlso (drag_path2(ix) <> "."c)
            ix -= 1
        End While


        drag_path_substr = drag_path2.Substring(ix + 1)


        If Not (drag_path_substr = "xcon") Then
            Panel4.BackgroundImage = My.Resources.backpic_part2
            Label8.Text = "Invalid file" & vbNewLine & "Cannot Decrypt"
            Label9.Text = ""
            Label11.Text = ""
            Beep()

        Else

            ' Reads the file's last three bytes as ASCII into a four-byte buffer (indices 0 to 3).
            ' enc therefore has four characters, the last from the unread zero byte, and only its
            ' first two are compared.
            Dim fd As New FileStream(drag_path2, FileMode.Open, FileAccess.Read)
            Dim enc As String
            Dim mybuf(3) As Byte


            fd.Seek(-3, SeekOrigin.End)
            fd.Read(mybuf, 0, 3)
            enc = Encoding.ASCII.GetString(mybuf)
            fd.Close()
            ' "f#" disables Form9's Button1, TextBox1, Label1 and CheckBox1. Every other pair,
            ' including unlisted ones, enables the first three and leaves CheckBox1 unchanged.
            If enc(0) + enc(1) = "f#" Then
                Form9.Button1.Enabled = False
                Form9.TextBox1.Enabled = False
                Form9.Label1.Enabled = False
                Form9.CheckBox1.Enabled = False


            Else
                If enc(0) + enc(1) = "a#" Then

                    Form9.Button1.Enabled = True
                    Form9.TextBox1.Enabled = True
                    Form9.Label1.Enabled = True

                Else
                    If enc(0) + enc(1) = "r#" Then

                        Form9.Button1.Enabled = True
                        Form9.TextBox1.Enabled = True

                        Form9.Label1.Enabled = True

                    Else
                        If enc(0) + enc(1) = "t#" Then

                            Form9.Button1.Enabled = True
                            Form9.TextBox1.Enabled = True

                            Form9.Label1.Enabled = True

                        Else

                            Form9.Button1.Enabled = True
                            Form9.TextBox1.Enabled = True
                            Form9.Label1.Enabled = True
                        End If

                    End If
                End If
            End If


            Panel4.BackgroundImage = My.Resources.backpic2_part2
            Label8.Text = "Start Decrypting"
            Label9.Text = ""
            Label11.Text = ""

            ' The accepted path goes to fstring3 and TextBox3, and the shared len2 is overwritten
            ' with its length.
            fstring3 = drag_path2
            TextBox3.Text = fstring3
            len2 = fstring3.Length

            ' As on the encryption side, Form9 opens modeless while this window and Form1 are
            ' disabled.
            Form9.Show()
            Me.Enabled = False
            Form1.Enabled = False

        End If
    End Sub

    Private Sub Panel3_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel3.DoubleClick
        ' Runs the same checks and Form8 setup as Panel3_DragDrop, but takes the path from
        ' OpenFileDialog3 and has no Try. Cancelling the dialog changes nothing except setting
        ' double_clicked.
        double_clicked = True
        If OpenFileDialog3.ShowDialog = Windows.Forms.DialogResult.OK Then

            path1 = OpenFileDialog3.FileName

            Dim index As Integer = 0
            index = path1.Length - 1
            While index >= 0 AndAlso path1.Chars(index) <> "."c
                index -= 1
            End While
            Dim substr As String = Nothing
            substr = path1.Substring(index + 1)
            If substr = "xcon" Or substr = "part" Then
                Panel3.BackgroundImage = My.Resources.backpic_part2
                Label7.Text = "Invalid file" & vbNewLine & "Cannot Encrypt"
                Label3.Text = ""
                Label10.Text = ""
                Beep()
            Else


                Panel3.BackgroundImage = My.Resources.backpic2_part2
                Label7.Text = "Start Encrypting"
                Label3.Text = ""
                Label10.Text = ""

                fstring1 = path1
                TextBox1.Text = fstring1
                len2 = fstring1.Length
                ptr2 = len2 - 1
                Do While ptr2 >= 0
                    If fstring1.Chars(ptr2) = "." Then
                        Exit Do
                    End If
                    ptr2 = ptr2 - 1
                Loop
                substr2 = fstring1.Substring(ptr2 + 1)


                If substr2.Length > 9 Or substr2.Length = 0 Then
                    Panel3.BackgroundImage = My.Resources.backpic_part2
                    Label7.Text = "Invalid file" & vbNewLine & "Cannot Encrypt"
                    Label3.Text = ""
                    Label10.Text = ""
                    Beep()
                Else

                    TextBox1.Enabled = False
                    If Form7.CheckBox1.Checked = True Then


                        Form8.Button1.Enabled = False
                        Form8.TextBox2.Enabled = False

                        Form8.Label2.Enabled = False
                        Form8.CheckBox1.Enabled = False

                    Else

                        Form8.Button1.Enabled = True
                        Form8.TextBox2.Enabled = True

                        Form8.Label2.Enabled = True

                    End If

                    Form8.Show()

                    Me.Enabled = False
                    Form1.Enabled = False
                End If
            End If
        End If

    End Sub

End Class
