''' <summary>
''' Reading archive records. data/streamed.zip was written to a stream (bit 3, sizes in a data
''' descriptor); data/comments.zip holds docs/readme.txt (120 bytes, comment "hello comment"), an
''' empty empty.txt (comment "empty one") and stored.bin (no comment); data/dated.zip holds
''' future.txt dated 2050-06-01 18:30 and aes.bin with compression method 99.
''' </summary>
Public Class ExtractZipFileTests

    <Fact>
    Public Sub StreamedEntryTakesTheDataDescriptorSizes()
        Dim streamed As ZippedFile = Extract("streamed.zip")("streamed.txt")
        Assert.Equal(3000L, streamed.UnCompressedSize)
        Assert.Equal(34L, streamed.CompressedSize)
    End Sub

    <Fact>
    Public Sub EmptyEntryIsMatchedInTheCentralDirectoryByItsOwnName()
        Dim entries As Dictionary(Of String, ZippedFile) = Extract("comments.zip")
        Assert.Equal("hello comment", entries("readme.txt").Comment)
        Assert.Equal("empty one", entries("empty.txt").Comment)
        Assert.Equal("2.0", entries("empty.txt").VersionMadeByFmt)
    End Sub

    <Fact>
    Public Sub EntryWithoutACommentGetsNoneOfTheEntryBefore()
        Assert.Equal(String.Empty, Extract("comments.zip")("stored.bin").Comment)
    End Sub

    <Fact>
    Public Sub DateKeepsTheTopBitOfTheYear()
        Assert.Equal(New DateTime(2050, 6, 1, 18, 30, 0), Extract("dated.zip")("future.txt").Modified)
    End Sub

    <Fact>
    Public Sub MethodWithoutANameReadsUnknown()
        Assert.Equal("Unknown", Extract("dated.zip")("aes.bin").CompressionMethodFmt)
    End Sub

    <Fact>
    Public Sub UnknownSignatureEndsTheScanAndIsLoggedOnlyWhenLogExceptionsIsOn()
        Using form As MainForm = LoadedForm()
            Dim junk As String = Path.Combine(ArchiveTree(), "junk.zip")
            File.WriteAllBytes(junk, New Byte(39) {})
            Dim log As String = Path.Combine(MainForm.UserDirectory, "Exceptions.log")
            File.Delete(log)
            Try
                MainForm.LogExceptions = False
                Assert.Empty(New ExtractZipFile(junk).ZippedFiles)
                Assert.False(File.Exists(log))
                MainForm.LogExceptions = True
                Assert.Empty(New ExtractZipFile(junk).ZippedFiles)
                Assert.Contains(junk, File.ReadAllText(log))
            Finally
                MainForm.LogExceptions = True
            End Try
        End Using
    End Sub

End Class
