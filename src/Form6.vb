Imports System.IO
Imports System.Threading
Imports System.Security.Cryptography
Partial Public Class Form6
    'Folder Encryptor
    Dim fcon As String
    Dim thr As Thread
    ''' <summary>
    ''' Holds each file's path relative to the chosen folder, with a leading separator, at indices 0
    ''' to c-1. The same slots are refilled from the listing during recovery.
    ''' </summary>
    Dim path_strings(99999) As String
    ''' <summary>
    ''' Byte length of each file, read back from the listing during recovery and kept parallel to
    ''' path_strings.
    ''' </summary>
    Dim path_lengths(99999) As Integer
    ''' <summary>
    ''' Number of files collected by folder_recurse. Button4_Click also reuses it as its loop
    ''' counter.
    ''' </summary>
    Dim c As Integer
    Dim dest_folder As String
    ''' <summary>
    ''' Byte offset in the archive where the encrypted file data begins. It equals the length of the
    ''' plain-text listing that precedes it.
    ''' </summary>
    Dim h_point As Integer
    Dim fstream As FileStream
    Dim swriter As StreamWriter
    ''' <summary>
    ''' File count parsed from the header. The listing holds twice as many text lines.
    ''' </summary>
    Dim no_lines As Integer
    Dim recover_folder As Thread
    Dim cryptf_s As CryptoStream
    Dim cryptf As DESCryptoServiceProvider
    Dim cryptf_s2 As CryptoStream
    Dim cryptf2 As DESCryptoServiceProvider
    Dim cryptf_s3 As CryptoStream
    Dim cryptf3 As DESCryptoServiceProvider
    Dim countbytef As Long = 0
    Dim countbytef2 As Long = 0
    Dim flen1 As Integer = 0
    Dim buffer(1000) As Byte
    Dim flen2 As Integer = 0
    Dim buffer2(1000) As Byte
    Dim flag_close_it As Boolean
    Dim d As Integer = 0
    Dim d2 As Integer = 0

    Private Sub Form6_MouseMove(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
    End Sub

    Private Sub Form6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Turning this check off lets the worker threads running convert and get_files write to
        ' the progress bars and labels directly.
        Control.CheckForIllegalCrossThreadCalls = False
        If (FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            fcon = FolderBrowserDialog1.SelectedPath
            TextBox1.Text = fcon
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Text = "Running"
        c = 0
        h_point = 0
        ' The listing is written through swriter while folder_recurse runs, so the archive must be
        ' open before convert starts.
        fstream = New FileStream("d:\test.dat", FileMode.Create, FileAccess.Write)
        swriter = New StreamWriter(fstream)
        thr = New Thread(AddressOf Me.convert)
        thr.Start()
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub

    Sub convert()
        Dim i As Integer
        Try

            ' Closing the writer flushes the listing. The file can then be reopened and its length
            ' taken as the start of the encrypted data.
            folder_recurse(fcon)
            swriter.Close()
            fstream.Close()

            fstream = New FileStream("d:\test.dat", FileMode.Open, FileAccess.Write)


            cryptf = New DESCryptoServiceProvider

            cryptf.Key = System.Text.Encoding.ASCII.GetBytes("cipher07")
            cryptf.IV = System.Text.Encoding.ASCII.GetBytes("cipher07")
            cryptf_s = New CryptoStream(fstream, cryptf.CreateEncryptor, CryptoStreamMode.Write)

            ' The encrypted bytes are appended directly after the listing, so the listing's length
            ' marks where they start.
            h_point = CInt(fstream.Length)

            fstream.Seek(0, SeekOrigin.End)
            ' Every file is pushed through the same CryptoStream in listing order, so the
            ' ciphertext is one continuous stream. Recovery splits it using the stored lengths in
            ' that same order.
            For i = 0 To c - 1
                Dim f1 As New FileStream(fcon + path_strings(i), FileMode.Open, FileAccess.Read)
                flen1 = f1.Length
                countbytef = 0
                If c > 1 Then
                    ' For example, with c = 5 and i = 2 the bar shows 50. A single file goes
                    ' straight to 100 so that c - 1 is never used as a zero divisor.
                    ProgressBar1.Value = (i / (c - 1)) * 100
                Else
                    ProgressBar1.Value = 100
                End If
                While (countbytef < flen1)
                    ' Each chunk is at most 1000 bytes. A 2500-byte file is written as 1000, 1000,
                    ' then 500.
                    If ((flen1 - countbytef) >= 1000) Then
                        d = 1000
                    Else
                        d = flen1 - countbytef
                    End If
                    Dim buffer(d) As Byte
                    f1.Read(buffer, 0, d)
                    cryptf_s.Write(buffer, 0, d)
                    countbytef += d

                    Label2.Text = ProgressBar1.Value.ToString + "%"

                End While
                f1.Close()
            Next
            If (ProgressBar1.Value = 100) Then
                MsgBox("Folder Succeessfully encrypted", MsgBoxStyle.Information)
                ProgressBar1.Value = 0
                Label2.Text = ""
            End If
            ' Flushing first writes the padded final DES block. The header, written straight to
            ' fstream, then lies outside the encrypted region.
            cryptf_s.FlushFinalBlock()
            create_header()

            cryptf_s.Close()
            fstream.Close()


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a 20-byte ASCII trailer: h_point padded to 13 digits, a semicolon, then the file
    ''' count padded to 6 digits. For example, h_point 57 with 3 files gives "0000000000057;000003".
    ''' Button4_Click depends on this fixed width when it reads the last 20 bytes.
    ''' </summary>
    Sub create_header()

        Dim header As String
        Dim f As String
        Dim f2 As String
        Dim ctr As Integer

        f = h_point
        ctr = f.Length
        While ctr < 13
            f = "0" + f
            ctr += 1
        End While

        f2 = c
        ctr = f2.Length
        While ctr < 6
            f2 = "0" + f2
            ctr += 1
        End While

        header = f + ";" + f2
        fstream.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, System.Text.Encoding.ASCII.GetByteCount(header))

    End Sub

    ''' <summary>
    ''' Walks subdirectories before the files of each folder. For every file it writes two lines to
    ''' the listing: the relative path, then its length in bytes.
    ''' </summary>
    Sub folder_recurse(ByVal path As String)
        For Each s As String In Directory.GetDirectories(path)
            folder_recurse(s)
        Next

        For Each f As String In Directory.GetFiles(path)
            Dim s As FileStream
            s = New FileStream(f, FileMode.Open, FileAccess.Read)
            ' Cutting off the fcon prefix leaves a leading separator, which create_folder later
            ' strips.
            path_strings(c) = f.Substring(fcon.Length)
            swriter.WriteLine(path_strings(c))
            swriter.WriteLine(s.Length)
            s.Close()
            c += 1
        Next
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If (FolderBrowserDialog2.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            dest_folder = FolderBrowserDialog2.SelectedPath
            TextBox2.Text = dest_folder
        End If
    End Sub

    Sub get_files()
        Dim i As Integer
        Try

            ProgressBar2.Minimum = 0
            ProgressBar2.Maximum = 100
            ProgressBar2.Value = 0
            ' The files' bytes, from h_point up to the header, are one encrypted stream.
            cryptf2 = New DESCryptoServiceProvider
            cryptf2.Key = System.Text.Encoding.ASCII.GetBytes("cipher07")
            cryptf2.IV = System.Text.Encoding.ASCII.GetBytes("cipher07")
            ' The region runs from h_point to just before the 20-byte header, so its size is the
            ' total length minus 20 minus h_point. Button4_Click must already have positioned
            ' fstream at h_point.
            Dim region(CInt(fstream.Length - 20 - h_point) - 1) As Byte
            fstream.Read(region, 0, region.Length)
            cryptf_s2 = New CryptoStream(New MemoryStream(region), cryptf2.CreateDecryptor, CryptoStreamMode.Read)
            ' Files are cut out of the decrypted stream in listing order using path_lengths. This
            ' only works because the order matches the one convert used.
            For i = 0 To (no_lines - 1)
                create_folder(path_strings(i))
                Dim f2 As New FileStream(dest_folder + path_strings(i), FileMode.Create, FileAccess.Write)
                flen2 = path_lengths(i)
                countbytef2 = 0
                If no_lines > 1 Then
                    ProgressBar2.Value = (i / (no_lines - 1)) * 100
                Else
                    ProgressBar2.Value = 100
                End If
                ' Reads mirror the 1000-byte chunking used when encrypting, and stop after exactly
                ' flen2 bytes for each file.
                While (countbytef2 < flen2)
                    If ((flen2 - countbytef2) >= 1000) Then
                        d2 = 1000
                    Else
                        d2 = flen2 - countbytef2
                    End If
                    Dim buffer2(d2) As Byte
                    cryptf_s2.Read(buffer2, 0, d2)
                    f2.Write(buffer2, 0, d2)
                    countbytef2 += d2
                    Label3.Text = ProgressBar2.Value.ToString + "%"
                End While
                f2.Close()
            Next
            If (ProgressBar2.Value = 100) Then
                MsgBox("Folder Succeessfully decrypted", MsgBoxStyle.Information)
                ProgressBar2.Value = 0
                Label3.Text = ""
            End If
            cryptf_s2.Close()
            fstream.Close()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Creates each directory level under dest_folder named in the relative path, but not the final
    ''' segment, which is the file name. For example, "\a\b\x.txt" creates dest\a and then dest\a\b.
    ''' </summary>
    Sub create_folder(ByVal path As String)
        Dim dest_path = dest_folder
        path = path.Substring(1)
        Dim i As Integer = path.IndexOf(IO.Path.DirectorySeparatorChar)
        While (i >= 0)
            dest_path = dest_path & IO.Path.DirectorySeparatorChar & path.Substring(0, i)
            path = path.Substring(i + 1)
            i = path.IndexOf(IO.Path.DirectorySeparatorChar)
            If Not System.IO.Directory.Exists(dest_path) Then
                System.IO.Directory.CreateDirectory(dest_path)
            End If
        End While

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            Dim fr As StreamReader
            ' The header is read from the last 20 bytes to get h_point and the file count. The
            ' listing is then read from the start of the file.
            fstream = New FileStream("d:\test.dat", FileMode.Open, FileAccess.Read)
            fstream.Seek(-20, SeekOrigin.End)
            fr = New StreamReader(fstream)
            Dim ch(20) As Byte
            Dim ascii As System.Text.ASCIIEncoding
            fstream.Read(ch, 0, 20)
            ascii = New System.Text.ASCIIEncoding
            Dim h_m As String = ascii.GetString(ch)
            MsgBox(h_m)
            ' The text before the semicolon gives the data offset, and the text after it gives the
            ' file count.
            h_point = h_m.Substring(0, h_m.LastIndexOf(";"))
            no_lines = h_m.Substring(h_m.LastIndexOf(";") + 1)

            fstream.Seek(0, SeekOrigin.Begin)
            ' Each file takes two listing lines, its path and then its length.
            For c = 0 To (no_lines - 1)
                path_strings(c) = fr.ReadLine
                path_lengths(c) = fr.ReadLine

            Next
            Me.Text = "Recovering"
            ' The StreamReader may have read ahead past the listing. Seeking here puts fstream at
            ' the start of the encrypted region, which get_files reads from the current position.
            fstream.Seek(h_point, SeekOrigin.Begin)
            recover_folder = New Thread(AddressOf Me.get_files)
            recover_folder.Start()
            Control.CheckForIllegalCrossThreadCalls = False
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The owner is set before the labels are cleared so the percentage text starts empty.
        Me.Owner = Form2
        Label2.Text = ""
        Label3.Text = ""
    End Sub

End Class
