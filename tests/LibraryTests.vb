' Tests through the libraries' own code as the programs call them.
Public Class LibraryTests

    <Fact>
    Public Sub ZipThenUnZipGivesTheSameFiles()
        ' The work folder is named with a GUID so parallel runs never share it, and it is deleted
        ' at the end.
        Dim work As String = IO.Path.Combine(IO.Path.GetTempPath(), "ziptest_" & Guid.NewGuid().ToString("N"))
        Dim src As String = IO.Path.Combine(work, "src")
        IO.Directory.CreateDirectory(src)
        Dim files As New ArrayList
        ' One file name is non-ASCII, so the round trip also covers how names are stored in the
        ' zip.
        For Each name As String In {"DB_KAIKEI.MDB", "銀行マスタ.mdb"}
            Dim p As String = IO.Path.Combine(src, name)
            IO.File.WriteAllText(p, "data of " & name)
            files.Add(p)
        Next
        Dim zipName As String = IO.Path.Combine(work, "backup.zip")
        Assert.True(New ZUTL.ClassZip(zipName, files).ZipFile())

        Dim outDir As String = IO.Path.Combine(work, "out")
        IO.Directory.CreateDirectory(outDir)
        Dim restored As New ArrayList
        ' UnZipFile fills the given list with the path of each file it writes; two entries in
        ' means two out.
        Assert.True(New ZUTL.ClassUnZip(zipName, outDir).UnZipFile(restored))
        Assert.Equal(2, restored.Count)
        For Each p As String In restored
            Assert.Equal("data of " & IO.Path.GetFileName(p), IO.File.ReadAllText(p))
        Next
        IO.Directory.Delete(work, True)
    End Sub

    <Fact>
    Public Sub ServiceKubunNameOfKnownAndUnknownCode()
        Assert.Equal("救護施設", SysKaiji.ClassZaimuKaiji.GetJigyouServiceKubunName("01010101"))
        Assert.Equal("収益事業", SysKaiji.ClassZaimuKaiji.GetJigyouServiceKubunName("05340103"))
        ' A code with no known service category gives back an empty string rather than failing.
        Assert.Equal("", SysKaiji.ClassZaimuKaiji.GetJigyouServiceKubunName("99999999"))
    End Sub

End Class
