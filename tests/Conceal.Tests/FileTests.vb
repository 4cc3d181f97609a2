''' <summary>The main window's file jobs: Panel3 -> Form8 -> Form2.func1, Panel4 -> Form9 -> Form2.func2.</summary>
Public Class FileTests

    Friend Shared Sub Encrypt(ByVal source As String, ByVal destination As String, ByVal password As String, Optional ByVal deleteSource As Boolean = False)
        Dim F = Forms()
        Drop(F.Form2.Panel3, source)
        If F.Form8.Button1.Enabled Then
            Answers.Enqueue(destination)
            Raise(F.Form8.Button1)
        End If
        F.Form8.TextBox1.Text = password
        F.Form8.CheckBox1.Checked = deleteSource
        Raise(F.Form8.Label3)
        WaitWorkers(F.Form2)
    End Sub

    Friend Shared Sub Decrypt(ByVal xcon As String, ByVal destination As String, ByVal password As String, Optional ByVal deleteEncrypted As Boolean = False)
        Dim F = Forms()
        Drop(F.Form2.Panel4, xcon)
        If F.Form9.Button1.Enabled Then
            Answers.Enqueue(destination)
            Raise(F.Form9.Button1)
        End If
        F.Form9.TextBox2.Text = password
        F.Form9.CheckBox1.Checked = deleteEncrypted
        Raise(F.Form9.Label3)
        WaitWorkers(F.Form2)
    End Sub

    Private Shared Function Sample(ByVal dir As String, ByVal name As String, ByVal size As Integer) As Byte()
        Dim data(size - 1) As Byte
        Call New Random(size).NextBytes(data)
        File.WriteAllBytes(Path.Combine(dir, name), data)
        Return data
    End Function

    <Fact>
    Sub Des_round_trip_restores_the_file_and_its_extension_and_a_wrong_password_changes_nothing()
        Flow(Sub()
                 Dim dir = TempDir()
                 Dim data = Sample(dir, "report.txt", 3000)
                 Encrypt(Path.Combine(dir, "report.txt"), Path.Combine(dir, "secret"), "password1")
                 Dim xcon = Path.Combine(dir, "secret.xcon")
                 Assert.True(File.Exists(xcon), ShownText())
                 Assert.False(File.Exists(Path.Combine(dir, "secret.part")))
                 Dim sealed = File.ReadAllBytes(xcon)

                 Decrypt(xcon, Path.Combine(dir, "wrong"), "password2")
                 Assert.Contains("Invalid Password", ShownText())
                 Assert.Equal(sealed, File.ReadAllBytes(xcon))
                 Assert.False(File.Exists(Path.Combine(dir, "wrong.txt")))

                 Decrypt(xcon, Path.Combine(dir, "back"), "password1")
                 Assert.Equal(data, File.ReadAllBytes(Path.Combine(dir, "back.txt")))
                 Assert.True(File.Exists(Path.Combine(dir, "report.txt")))
             End Sub)
    End Sub
End Class
