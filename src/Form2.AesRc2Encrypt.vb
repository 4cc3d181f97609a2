Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Encrypts the file at fstring1 with AES into fstring2, then appends the key bytes, the ASCII
    ''' text of substr2, the two-byte marker "a#" and one byte taken from the text of substr2's
    ''' length, and finally moves the result to new_path. It runs synchronously on the form and
    ''' refreshes the progress labels after each chunk of up to 1,000,000 bytes. It also sets the
    ''' encrypting flag, which decrypt() reads to decide whether PictureBox7 stays shown and
    ''' PictureBox2 stays disabled.
    ''' </summary>
    Public Sub aes_encrypt()

        Try
            ' While this is True, decrypt() keeps PictureBox7 shown and PictureBox2 disabled when
            ' it finishes. The success branch and each handler below set it back to False.
            encrypting = True ' thread busy
            TextBox1.Enabled = False
            TextBox2.Enabled = False
            TextBox5.Enabled = False

            ' The close button is disabled for the run. The success branch and every handler
            ' re-enable it with the close_2 image.
            Me.PictureBox2.Enabled = False
            Me.PictureBox2.Image = My.Resources.close_final_disable

            Me.PictureBox7.Show()
            Me.PictureBox7.Enabled = True

            ' | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | |
            ' AESCRYPTO

            countbyte1 = 0 'byte read counter 
            ' These are shared fields, so they are reset on every run. countbyte1 drives the loop
            ' condition, and a stale value from an earlier run would end the loop early.
            flen1 = 0
            currentbyte1 = 0

            ' Either FileStream constructor can throw ArgumentNullException for a path that is
            ' Nothing, or NotSupportedException for a malformed path. The first two handlers
            ' report both cases as an invalid destination path.
            fstream1 = New FileStream(fstring1, FileMode.Open, FileAccess.Read)
            fstream2 = New FileStream(fstring2, FileMode.OpenOrCreate, FileAccess.Write)

            ' OpenOrCreate alone keeps old bytes past the new end. Truncating to zero stops
            ' leftovers of a longer earlier file from surviving after the ciphertext and trailer.
            fstream2.SetLength(0) 'creates file with 0 kb size ,truncates old file content

            flen1 = fstream1.Length 'byte length of input file

            ' RijndaelManaged defaults to a 128-bit block, so using keyg_aes as the IV requires
            ' that array to be 16 bytes. Any other length makes the IV setter throw, which lands
            ' in the general Exception handler.
            crypt3 = New RijndaelManaged
            crypt3.Key = keyg_aes
            crypt3.IV = keyg_aes

            ' The CryptoStream writes into fstream2, and closing crypt_stream3 later also closes
            ' fstream2.
            crypt_stream3 = New CryptoStream(fstream2, crypt3.CreateEncryptor, CryptoStreamMode.Write)

            ' Scans backwards for the last backslash. If there is none, the For loop leaves i1 at
            ' -1 and Substring(0) yields the whole path. Example: "C:\docs\a.txt" stops at index 7
            ' and gives "a.txt".
            Dim i1 = 0
            For i1 = fstring1.Length - 1 To 0 Step -1
                If fstring1(i1) = "\" Then
                    Exit For
                End If
            Next i1

            Dim substr1 As String
            substr1 = fstring1.Substring(i1 + 1)

            ' Label7 moves 20 pixels up from its idle position (4, 145) to fit the three-line
            ' text; the success branch and the handlers move it back.
            Me.Label7.Location = New System.Drawing.Point(4, 125)
            Me.Label7.Text = "Encrypting file" & vbNewLine & vbNewLine & substr1
            Me.Label3.Text = ""
            Me.Label10.Text = ""

            Me.ProgressBar1.Enabled = True

            ' stopwatch1 is paused after each chunk's label update and resumed at the next chunk,
            ' so its ElapsedMilliseconds keeps accumulating. Calling Start on the already running
            ' stopwatch2 has no effect, so it measures from the first chunk to the end for the
            ' success message.
            Dim stopwatch1 As System.Diagnostics.Stopwatch
            Dim stopwatch2 As System.Diagnostics.Stopwatch
            stopwatch1 = New Stopwatch
            stopwatch2 = New Stopwatch

            Do While countbyte1 < flen1

                stopwatch1.Start()
                stopwatch2.Start()

                ' Reads up to 1,000,000 bytes, so buffer1 must hold at least that many. The count
                ' actually returned, not the requested size, is what gets encrypted and counted,
                ' which keeps the last short chunk exact.
                currentbyte1 = fstream1.Read(buffer1, 0, 1000000)
                crypt_stream3.Write(buffer1, 0, currentbyte1)
                countbyte1 = countbyte1 + currentbyte1
                ' Assigning the Double ratio to the Integer value rounds it. Example: after the
                ' first 1,000,000 bytes of a 3,000,000-byte file, 33.33 becomes 33.
                ProgressBar1.Value = (countbyte1 / flen1) * 100
                Dim clock1 As Long

                clock1 = stopwatch1.ElapsedMilliseconds
                Me.Label1.Text = ProgressBar1.Value.ToString & "%  Encrypted"

                stopwatch1.Stop()

                ' At 0 percent there is nothing to extrapolate from, and the division below needs
                ' a non-zero value, so the label is only cleared.
                If ProgressBar1.Value = 0 Then
                    Me.Label12.Text = ""
                Else
                    Dim remaining As Integer

                    ' Extrapolates linearly: elapsed seconds divided by percent done, times
                    ' percent left. Example: 20 s elapsed at 40% gives 20 / 40 * 60 = 30, shown as
                    ' "30  sec. Remaining".
                    remaining = (((clock1 / 1000) / ProgressBar1.Value) * (100 - ProgressBar1.Value))

                    ' Splits the estimate into units with integer division and Mod. 125 s becomes
                    ' 125 \ 60 = 2 min and 125 Mod 60 = 5 sec. 3,725 s becomes 1 hr, (3,725 Mod
                    ' 3,600) \ 60 = 2 min, and 5 sec.
                    If remaining >= 60 And remaining < 3600 Then
                        ' The minute text sits at x 352 and the shorter second text at x 392. The
                        ' hours branch sets no location and leaves the label where it was last
                        ' placed.
                        Me.Label12.Location = New System.Drawing.Point(352, 198)
                        Me.Label12.Text = (remaining \ 60).ToString & "  min.  " & (remaining Mod 60) & "  sec. Remaining"

                    ElseIf remaining >= 3600 Then
                        Me.Label12.Text = (remaining \ 3600).ToString & "  hrs.  " & ((remaining Mod 3600) \ 60) & "  min.  " & (remaining Mod 60) & "  sec. Remaining"

                    ElseIf remaining < 60 Then
                        Me.Label12.Location = New System.Drawing.Point(392, 198)
                        Me.Label12.Text = remaining.ToString & "  sec. Remaining"
                    End If
                End If

            Loop

            ' An empty input never enters the loop, so the bar value is never updated. The flen1 =
            ' 0 test is what still lets a zero-byte file finish and get its trailer.
            If ProgressBar1.Value = 100 Or flen1 = 0 Then
                stopwatch2.Stop()
                ' The form is disabled and minimized while the modal success message is shown;
                ' MsgBox blocks, so nothing below runs until it is dismissed.
                Me.Enabled = False
                Me.WindowState = FormWindowState.Minimized

                ' ElapsedMilliseconds / 1000 is a Double, and Convert.ToInt32 rounds half to even.
                ' So 2,500 ms displays as 2 and 3,500 ms as 4.
                MsgBox("File Successfully Encrypted using AES(Rijandael) in :  " & (Convert.ToInt32(stopwatch2.ElapsedMilliseconds / 1000)) & "  seconds", MsgBoxStyle.Information)

                ProgressBar1.Value = 0
                ProgressBar1.Enabled = False
                Label1.Text = ""
                Label12.Text = ""

                ' PictureBox7 stays visible if a decryption is still running; otherwise it is
                ' hidden now that encryption is done.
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

                ' Closing the CryptoStream writes the final padded block and closes fstream2. This
                ' must happen before the key is appended, or the key would land ahead of the last
                ' cipher block. The fstream2.Close() below then acts on an already closed stream.
                crypt_stream3.Close()

                fstream1.Close()
                fstream2.Close()

                ' | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | |
                ' Concatenating filename with key and outputting the file 
                ' | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | |

                fstream2 = New FileStream(fstring2, FileMode.Open, FileAccess.Write) '  writes password to file in order to decrypt it.
                ' Seeking to the end appends the key after the ciphertext. decrypt() in this class
                ' works the same way for DES: after cutting a trailer, it compares the file's last
                ' 8 bytes with keyg1.
                fstream2.Seek(0, SeekOrigin.End)
                fstream2.Write(keyg_aes, 0, keyg_aes.Length)
                fstream2.Close()

                ' Reopens the file to add the rest of the trailer after the key: the ASCII bytes
                ' of substr2, the marker "a#" for AES, and one byte from the length text.
                fstream2 = New FileStream(fstring2, FileMode.Open, FileAccess.Write)

                fstream2.Seek(0, SeekOrigin.End)

                Dim filena As Byte()
                Dim flag As Byte()
                Dim file_num As Byte()


                flag = Encoding.ASCII.GetBytes("a#")

                ' Only the first byte of the encoded length is written below. For a substr2 of
                ' length 4, the file therefore ends with the character "4".
                file_num = Encoding.ASCII.GetBytes(substr2.Length)
                filena = Encoding.ASCII.GetBytes(substr2)

                ' ASCII encodes one byte per character, so substr2.Length equals filena's length
                ' and the whole name is written.
                fstream2.Write(filena, 0, substr2.Length)
                fstream2.Write(flag, 0, 2)
                fstream2.Write(file_num, 0, 1)

                fstream2.Close()

                ' The output gets its final name only once the trailer is complete. File.Move
                ' throws IOException if new_path already exists, which the IOException handler
                ' reports as access denied.
                File.Move(fstring2, new_path)

                Me.PictureBox2.Enabled = True
                Me.PictureBox2.Image = My.Resources.close_2

                ' Restores the idle drop panel: it is re-enabled, gets its background image back,
                ' and Label7 returns to (4, 145) with its prompt text.
                Me.Panel3.Enabled = True
                Me.Panel3.BackgroundImage = My.Resources.backpic2 ' Changes panel back pic
                Me.Label7.Location = New System.Drawing.Point(4, 145)
                Me.Label7.Text = "Double click or Drag here to start Encrypting"
                Me.Label3.Text = "Double Click"
                Me.Label10.Text = "Or"
                encrypting = False

                ' The source is deleted only on this success path, after the output has been moved
                ' into place. Its attributes are reset to Normal first so that Kill can also
                ' remove a read-only or hidden file.
                If delete_source = True Then
                    Dim fInfo As New System.IO.FileInfo(fstring1)
                    fInfo.Attributes = FileAttributes.Normal
                    Microsoft.VisualBasic.FileSystem.Kill(fstring1)
                End If

            End If
        Catch missingPath As ArgumentNullException
            ' Reached, for example, when fstring1 or fstring2 is Nothing at the FileStream
            ' constructors. delete_source is cleared so a failed run does not remove the original,
            ' and any partial output at fstring2 is deleted below.
            MsgBox("Invalid Destination Path", MsgBoxStyle.Critical)
            delete_source = False
            Me.WindowState = FormWindowState.Normal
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

            ' File.Exists guards Kill, which raises an error for a missing file. Only this handler
            ' and the NotSupportedException handler remove a leftover fstring2.
            If File.Exists(fstring2) Then Microsoft.VisualBasic.FileSystem.Kill(fstring2)
            encrypting = False
        Catch invalidPath As NotSupportedException
            ' NotSupportedException comes from a path FileStream cannot accept, such as one with a
            ' colon inside a file name. It is handled the same way as a null path.
            MsgBox("Invalid Destination Path", MsgBoxStyle.Critical)
            delete_source = False
            Me.WindowState = FormWindowState.Normal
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

            If File.Exists(fstring2) Then Microsoft.VisualBasic.FileSystem.Kill(fstring2)
            encrypting = False
        Catch ex3 As System.IO.IOException 'In case of access denied error or in general
            'case Access Denied Error
            MsgBox("Access Denied" & vbNewLine & "Encryption Aborted !", MsgBoxStyle.OkOnly)
            ' An IOException can come from a locked or missing file, or from a name clash in
            ' File.Move. This handler resets only the flags and the UI, and leaves whatever was
            ' written to fstring2 on disk.
            delete_source = False
            Me.WindowState = FormWindowState.Normal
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
            Me.encrypting = False
        Catch ex4 As System.ObjectDisposedException
            ' Raised when a stream or transform is used after being closed. The form is reset
            ' without any message.
            delete_source = False
            Me.WindowState = FormWindowState.Normal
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
            Me.encrypting = False
        Catch ex1 As Exception
            ' Any other exception first shows its full text, stack trace included, and then a
            ' separate abort notice.
            MsgBox(ex1.ToString, MsgBoxStyle.OkOnly)
            delete_source = False
            MsgBox("Encryption Aborted !", MsgBoxStyle.Critical)
            Me.WindowState = FormWindowState.Normal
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
    ''' <summary>
    ''' Same flow as aes_encrypt, but with RC2. It uses the key keyg_rc2 with a separate IV
    ''' keyg_rc2_iv, writes the marker "r#" in the trailer, and uses its own fields crypt5 and
    ''' crypt_stream5. Only the key, not the IV, is appended to the output.
    ''' </summary>
    Public Sub rc2_encrypt()
        Try
            encrypting = True ' thread busy

            TextBox1.Enabled = False
            TextBox2.Enabled = False
            TextBox5.Enabled = False

            Me.PictureBox2.Enabled = False
            Me.PictureBox2.Image = My.Resources.close_final_disable

            Me.PictureBox7.Show()
            Me.PictureBox7.Enabled = True

            ' | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | |

            'RC2Crypto

            countbyte1 = 0 'byte read counter 
            ' These counters are shared with aes_encrypt, so they are reset here before the loop
            ' tests countbyte1 against flen1.
            flen1 = 0
            currentbyte1 = 0

            fstream1 = New FileStream(fstring1, FileMode.Open, FileAccess.Read)
            fstream2 = New FileStream(fstring2, FileMode.OpenOrCreate, FileAccess.Write)

            ' Truncation keeps the tail of a longer earlier file at fstring2 from surviving past
            ' the new ciphertext.
            fstream2.SetLength(0) 'creates file with 0 kb size ,truncates old file content

            flen1 = fstream1.Length 'byte length of input file

            ' RC2 uses a 64-bit block, so keyg_rc2_iv must be 8 bytes. keyg_rc2 must have a length
            ' RC2CryptoServiceProvider accepts (5 to 16 bytes); otherwise the setter throws into
            ' the general handler.
            crypt5 = New System.Security.Cryptography.RC2CryptoServiceProvider
            crypt5.Key = keyg_rc2
            crypt5.IV = keyg_rc2_iv

            crypt_stream5 = New CryptoStream(fstream2, crypt5.CreateEncryptor, CryptoStreamMode.Write)


            ' Same backwards backslash scan as in aes_encrypt. With no backslash, i1 ends at -1
            ' and the whole path is shown.
            Dim i1 = 0

            For i1 = fstring1.Length - 1 To 0 Step -1
                If fstring1(i1) = "\" Then
                    Exit For
                End If
            Next i1

            Dim substr1 As String
            substr1 = fstring1.Substring(i1 + 1)

            Me.Label7.Location = New System.Drawing.Point(4, 125)
            Me.Label7.Text = "Encrypting file" & vbNewLine & vbNewLine & substr1
            Me.Label3.Text = ""
            Me.Label10.Text = ""

            Me.ProgressBar1.Enabled = True

            Dim stopwatch1 As System.Diagnostics.Stopwatch
            Dim stopwatch2 As System.Diagnostics.Stopwatch
            stopwatch1 = New Stopwatch
            stopwatch2 = New Stopwatch

            ' flen1 is measured once before the loop, and the loop ends when the bytes counted
            ' reach it.
            Do While countbyte1 < flen1

                stopwatch1.Start()
                stopwatch2.Start()

                currentbyte1 = fstream1.Read(buffer1, 0, 1000000)
                crypt_stream5.Write(buffer1, 0, currentbyte1)
                countbyte1 = countbyte1 + currentbyte1
                ' Rounded to an Integer as in aes_encrypt. For example, 500,000 of 2,000,000 bytes
                ' gives 25.
                ProgressBar1.Value = (countbyte1 / flen1) * 100
                Dim clock1 As Long

                clock1 = stopwatch1.ElapsedMilliseconds
                Me.Label1.Text = ProgressBar1.Value.ToString & "%  Encrypted"

                stopwatch1.Stop()

                If ProgressBar1.Value = 0 Then
                    Me.Label12.Text = ""
                Else
                    Dim remaining As Integer

                    ' Same linear estimate as in aes_encrypt: 90 s elapsed at 75% gives 90 / 75 *
                    ' 25 = 30 seconds left.
                    remaining = (((clock1 / 1000) / ProgressBar1.Value) * (100 - ProgressBar1.Value))

                    If remaining >= 60 And remaining < 3600 Then
                        Me.Label12.Location = New System.Drawing.Point(352, 198)
                        Me.Label12.Text = (remaining \ 60).ToString & "  min.  " & (remaining Mod 60) & "  sec. Remaining"

                    ElseIf remaining >= 3600 Then
                        Me.Label12.Text = (remaining \ 3600).ToString & "  hrs.  " & ((remaining Mod 3600) \ 60) & "  min.  " & (remaining Mod 60) & "  sec. Remaining"

                    ElseIf remaining < 60 Then
                        Me.Label12.Location = New System.Drawing.Point(392, 198)
                        Me.Label12.Text = remaining.ToString & "  sec. Remaining"
                    End If
                End If

            Loop

            ' Same completion test as aes_encrypt: either a full bar or a zero-length input.
            If ProgressBar1.Value = 100 Or flen1 = 0 Then
                stopwatch2.Stop()
                Me.Enabled = False
                Me.WindowState = FormWindowState.Minimized
                MsgBox("File Successfully Encrypted using RC2 in :  " & (Convert.ToInt32(stopwatch2.ElapsedMilliseconds / 1000)) & "  seconds", MsgBoxStyle.Information)

                ProgressBar1.Value = 0
                ProgressBar1.Enabled = False
                Label1.Text = ""
                Label12.Text = ""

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

                ' Writes RC2's final padded block and closes fstream2, which must happen before
                ' the key is appended at the end.
                crypt_stream5.Close()

                fstream1.Close()
                fstream2.Close()

                ' | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | |
                ' Concatenating filename with key and outputting the file 
                ' | | | | | | | | | | | | | | | | | | | | | | | | | | | | | | |

                fstream2 = New FileStream(fstring2, FileMode.Open, FileAccess.Write)
                fstream2.Seek(0, SeekOrigin.End)
                ' Appends keyg_rc2 after the ciphertext, so its byte count depends on the RC2 key
                ' size in use.
                fstream2.Write(keyg_rc2, 0, keyg_rc2.Length)
                fstream2.Close()

                fstream2 = New FileStream(fstring2, FileMode.Open, FileAccess.Write)

                fstream2.Seek(0, SeekOrigin.End)

                Dim filena As Byte()
                Dim flag As Byte()
                Dim file_num As Byte()


                ' "r#" marks RC2 where aes_encrypt writes "a#". Both are two ASCII bytes, matching
                ' the count of 2 passed to Write below.
                flag = Encoding.ASCII.GetBytes("r#")

                ' As in aes_encrypt, only the first byte of this length text reaches the file.
                file_num = Encoding.ASCII.GetBytes(substr2.Length)

                filena = Encoding.ASCII.GetBytes(substr2)

                fstream2.Write(filena, 0, substr2.Length)
                fstream2.Write(flag, 0, 2)
                fstream2.Write(file_num, 0, 1)

                fstream2.Close()

                ' Renames after the trailer is complete. An existing file at new_path raises
                ' IOException, which is reported as access denied.
                File.Move(fstring2, new_path)

                Me.PictureBox2.Enabled = True
                Me.PictureBox2.Image = My.Resources.close_2

                ' The existing comment says this enables drag and drop. It also restores the idle
                ' background image, the prompt text, and Label7's position before encrypting is
                ' cleared.
                Me.Panel3.Enabled = True  'enable drag drop
                Me.Panel3.BackgroundImage = My.Resources.backpic2 ' Changes panel back pic
                Me.Label7.Location = New System.Drawing.Point(4, 145)
                Me.Label7.Text = "Double click or Drag here to start Encrypting"
                Me.Label3.Text = "Double Click"
                Me.Label10.Text = "Or"
                encrypting = False

                ' As in aes_encrypt, the attributes are reset to Normal so that Kill can also
                ' remove a read-only or hidden source.
                If delete_source = True Then
                    Dim fInfo As New System.IO.FileInfo(fstring1)
                    fInfo.Attributes = FileAttributes.Normal
                    Microsoft.VisualBasic.FileSystem.Kill(fstring1)
                End If

            End If
        Catch missingPath As ArgumentNullException
            ' As in aes_encrypt: the path error clears delete_source and removes a partial
            ' fstring2 below.
            MsgBox("Invalid Destination Path", MsgBoxStyle.Critical)
            delete_source = False
            Me.WindowState = FormWindowState.Normal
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
            If File.Exists(fstring2) Then Microsoft.VisualBasic.FileSystem.Kill(fstring2)
            encrypting = False
        Catch invalidPath As NotSupportedException
            ' A path FileStream cannot accept is treated the same as a missing one.
            MsgBox("Invalid Destination Path", MsgBoxStyle.Critical)
            delete_source = False
            Me.WindowState = FormWindowState.Normal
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

            If File.Exists(fstring2) Then Microsoft.VisualBasic.FileSystem.Kill(fstring2)
            encrypting = False
        Catch ex3 As System.IO.IOException 'In case of access denied error 'or in general
            ' Unlike the two path handlers, this one leaves fstring2 on disk and only resets the
            ' flags and the UI.
            MsgBox("Access Denied" & vbNewLine & "Encryption Aborted !", MsgBoxStyle.OkOnly)
            delete_source = False
            Me.WindowState = FormWindowState.Normal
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
            Me.encrypting = False
        Catch ex4 As System.ObjectDisposedException
            ' A silent reset with no message when a disposed stream or transform is touched.
            delete_source = False
            Me.WindowState = FormWindowState.Normal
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
            Me.encrypting = False

        Catch ex1 As Exception
            ' Shows the exception's full text, then the abort notice, before resetting the form.
            MsgBox(ex1.ToString, MsgBoxStyle.OkOnly)
            delete_source = False
            MsgBox("Encryption Aborted !", MsgBoxStyle.Critical)
            Me.WindowState = FormWindowState.Normal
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
