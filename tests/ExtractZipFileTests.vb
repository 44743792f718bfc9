''' <summary>
''' Reading archive records. data/streamed.zip was written to a stream (bit 3, sizes in a data
''' descriptor); data/comments.zip holds docs/readme.txt (120 bytes, comment "hello comment"), an
''' empty empty.txt (comment "empty one") and stored.bin (no comment); data/dated.zip holds
''' future.txt dated 2050-06-01 18:30 and aes.bin with compression method 99; data/names.zip holds
''' a name flagged as UTF-8 and one in code page 437; in data/zip64.zip, first.txt (15 bytes) has
''' all-ones sizes in its local header, with its Zip64 block after a timestamp block, and a central
''' Zip64 block holding only its header offset; second.txt follows it.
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
    Public Sub NamesAreReadAsUtf8WhenFlaggedElseAsCodePage437()
        Dim entries As Dictionary(Of String, ZippedFile) = Extract("names.zip")
        Assert.Contains("caf" & ChrW(&HE9) & ".txt", entries.Keys)
        Assert.Contains("na" & ChrW(&HEF) & "ve.txt", entries.Keys)
    End Sub

    <Fact>
    Public Sub Zip64BlocksAreFoundAfterOtherBlocksAndHoldOnlyTheAllOnesFields()
        Dim entries As Dictionary(Of String, ZippedFile) = Nothing
        Assert.Equal(0, MessageBoxesShown(Sub() entries = Extract("zip64.zip")))
        Assert.Equal(15L, entries("first.txt").UnCompressedSize)
        Assert.Equal(15L, entries("first.txt").CompressedSize)
        Assert.Equal("first comment", entries("first.txt").Comment)
        Assert.Equal("second comment", entries("second.txt").Comment)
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
