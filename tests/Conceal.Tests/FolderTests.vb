''' <summary>The folder panel (Form6): pack a folder into d:\test.dat and restore it elsewhere.</summary>
Public Class FolderTests

    <Fact>
    Sub A_packed_folder_with_a_subfolder_restores_byte_identical()
        Flow(Sub()
                 Dim F = Forms()
                 Dim source = TempDir()
                 Directory.CreateDirectory(Path.Combine(source, "inner"))
                 Dim files As New Dictionary(Of String, Byte())
                 ' The sizes cover an empty file, a small odd size and two files in a subfolder;
                 ' each size also seeds its own Random.
                 For Each item In {Tuple.Create("empty.txt", 0), Tuple.Create("small.bin", 37), Tuple.Create(Path.Combine("inner", "big.dat"), 5000), Tuple.Create(Path.Combine("inner", "even.dat"), 1000)}
                     Dim data(item.Item2 - 1) As Byte
                     Call New Random(item.Item2).NextBytes(data)
                     File.WriteAllBytes(Path.Combine(source, item.Item1), data)
                     files(item.Item1) = data
                 Next
                 Dim restored = TempDir()
                 ' Each run works from a fresh working directory.
                 Directory.SetCurrentDirectory(TempDir())

                 ' Button1 opens the folder browser, answered with the source; Button2 starts
                 ' packing, and WaitWorkers waits for Form6's threads.
                 Answers.Enqueue(source)
                 Raise(F.Form6.Button1)
                 Raise(F.Form6.Button2)
                 WaitWorkers(F.Form6)
                 ' The pack is written to the fixed path d:\test.dat.
                 Assert.True(File.Exists("d:\test.dat"), ShownText())

                 ' Button3 picks the folder to restore into; Button4 unpacks d:\test.dat there.
                 Answers.Enqueue(restored)
                 Raise(F.Form6.Button3)
                 Raise(F.Form6.Button4)
                 WaitWorkers(F.Form6)
                 For Each pair In files
                     Assert.Equal(pair.Value, File.ReadAllBytes(Path.Combine(restored, pair.Key)))
                 Next
                 ' The message is matched with the spelling the program shows.
                 Assert.Contains("Folder Succeessfully decrypted", ShownText())
                 Assert.DoesNotContain("Exception", ShownText())
             End Sub)
    End Sub

    <Fact>
    Sub Packing_a_folder_that_has_gone_is_reported()
        Flow(Sub()
                 Dim F = Forms()
                 Dim source = TempDir()
                 Directory.SetCurrentDirectory(TempDir())
                 Answers.Enqueue(source)
                 Raise(F.Form6.Button1)
                 ' The folder is removed after it was chosen but before packing starts.
                 Directory.Delete(source)
                 Raise(F.Form6.Button2)
                 WaitWorkers(F.Form6)
                 Assert.Contains("DirectoryNotFoundException", ShownText())
             End Sub)
    End Sub
End Class
