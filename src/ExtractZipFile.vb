' Walks a zip archive record by record from its first byte to list the entries it holds. The
' constructor reads the 4-byte signature at m_nFilePosition, decodes a local file header, data
' descriptor, central directory record or end record at fixed offsets, and moves m_nFilePosition
' past it. Local headers, or the data descriptors trailing entries whose sizes come afterwards,
' become ZippedFile items through CreateZipped. Later central directory records find their item
' with FindZipped and add the made-by version and comment. Zip64 extra fields supply 64-bit sizes
' where a 32-bit size is all ones.
Imports System.IO
Imports System.Text
Public Class ExtractZipFile
    Public Const LOCALFILEHEADER_SIGNATURE As UInt32 = &H4034B50 ' PK#3#4
    Public Const LOCALFILEHEADER_SIZE As Integer = &H1E ' 30
    Public Const DATADESCRIPTOR_SIGNATURE As UInt32 = &H8074B50  ' PK#7#8
    Public Const DATADESCRIPTOR_SIZE As Integer = &H10 ' 16
    Public Const CENTRALDIRECTORYSTRUCTURE_SIGNATURE As UInt32 = &H2014B50 ' PK#1#2
    Public Const CENTRALDIRECTORYSTRUCTURE_SIZE As Integer = &H2E ' 46
    Public Const ENDOFCENTRALDIRECTORY_SIGNATURE As UInt32 = &H6054B50  ' PK#5#6
    Public Const ENDOFCENTRALDIRECTORY_SIZE As Integer = &H16 ' 22
    ''' <summary>
    ''' Sentinel for the position argument of ReadBytes: passing it means the read starts at the
    ''' stream's current position instead of seeking.
    ''' </summary>
    Private Const c_BIGNEGATIVENUMBER As UInt32 = &H80000000UI
    ''' <summary>
    ''' Value of a 32-bit size or offset whose real value is kept in a Zip64 extra field.
    ''' </summary>
    Private Const c_ALLONES As UInt32 = &HFFFFFFFFUI
    Private m_sZipFileName As String
    ''' <summary>
    ''' Offset of the record the constructor's loop is examining; each branch moves it to the next
    ''' record's start.
    ''' </summary>
    Private m_nFilePosition As Int64
    ''' <summary>
    ''' Last signature read, shared by the main loop and the data descriptor search.
    ''' </summary>
    Private m_nSignature As UInt32
    ''' <summary>
    ''' Held in a field so the Finally block can close the stream; stays Nothing when the
    ''' constructor returns before opening the file.
    ''' </summary>
    Private m_fs As FileStream = Nothing
    Private m_ZipFile As ZipFile
    ''' <summary>
    ''' Filled by CreateZipped in the order entries are met in the file.
    ''' </summary>
    Private m_ZippedFiles As List(Of ZippedFile)


    ''' <summary>
    ''' Header IDs that can open an extra-field block. The parser looks for the block whose ID is 1,
    ''' the Zip64 value.
    ''' </summary>
    Public Enum ExtraField As UInt16
        Zip64 = &H1
        AVInfo = &H7
        PFS = &H8
        OS2 = &H9
        NTFS = &HA
        OpenVMS = &HC
        UNIX = &HD
        FSFD = &HE
        PatchDescriptor = &HF
        X508PKCS7 = &H14
        X509Individual = &H15
        X509CentralDir = &H16
        StrongEncryption = &H17
        RecordManagementControls = &H18
        PKCS7EncryptionRecipient = &H19
        IBMUncompressed = &H65
        IBMCompressed = &H66
        POSZIP4690 = &H4690
        Macintosh = &H7C8
        MacintoshZipIt = &H2605
        MacintoshZipIt135 = &H2705
        MacintoshZipIt135a = &H2805
        MacintoshInfoZip = &H334D
        AcornSparkFS = &H4341
        WindowsNT = &H4453
        VMCMS = &H4704
        MVS = &H470F
        FWKCSMD5 = &H4B46
        OS2accesscontrollist = &H4C41
        OpenVMSInfoZip = &H4D49
        Xceed = &H4F4C
        AOSVS = &H5356
        ExtendedTimestamp = &H5455
        Xceedunicode = &H554E
        UNIXInfoZip = &H5855
        UnicodeInfoZipComment = &H6375
        BeOSBeBox = &H6542
        UnicodeInfoZipPath = &H7075
        ASiUNIX = &H756E
        UNIXInfoZIPnew = &H7855
        MicrosoftOpenPackaging = &HA220
        SMSQDOS = &HFD4A
    End Enum

    ''' <summary>
    ''' Masks for testing GeneralPurposeFlag; the parser uses Bit3, for a data descriptor after the
    ''' data, and Bit11, for UTF-8 names.
    ''' </summary>
    Public Enum Bits As UInt16
        Bit0 = &H1
        Bit1 = &H2
        Bit2 = &H4
        Bit3 = &H8
        Bit4 = &H10
        Bit5 = &H20
        Bit6 = &H40
        Bit7 = &H80
        Bit8 = &H100
        Bit9 = &H200
        Bit10 = &H400
        Bit11 = &H800
        Bit12 = &H1000
        Bit13 = &H2000
        Bit14 = &H4000
        Bit15 = &H8000
    End Enum

    Public ReadOnly Property SequenceNumber() As Integer
        Get
            Return m_ZipFile.SequenceNumber
        End Get
    End Property
    Public ReadOnly Property ZipFile() As ZipFile
        Get
            Return m_ZipFile
        End Get
    End Property

    ''' <summary>
    ''' Returns the list itself, so callers share the same items.
    ''' </summary>
    Public ReadOnly Property ZippedFiles() As List(Of ZippedFile)
        Get
            Return m_ZippedFiles
        End Get
    End Property
    ''' <summary>
    ''' Does all of the parsing. A missing file throws inside the Try, so the message box shows it
    ''' and ZipFile and ZippedFiles stay Nothing. A file shorter than 30 bytes gives an empty list
    ''' and is never opened.
    ''' </summary>
    Public Sub New(ByVal FileName As String)
        Try
            ' intialize the stream to the start of the file
            m_sZipFileName = FileName
            Dim fiZip As New FileInfo(m_sZipFileName)
            If fiZip.Exists = False Then
                Throw New System.Exception("File does not exist: " & m_sZipFileName)
            End If
            m_ZippedFiles = New List(Of ZippedFile)
            m_ZipFile = New ZipFile
            m_ZipFile.Name = Path.GetFileName(m_sZipFileName)
            m_ZipFile.Path = Path.GetDirectoryName(m_sZipFileName)
            m_ZipFile.DLM = fiZip.LastWriteTime
            m_ZipFile.Size = fiZip.Length
            If m_ZipFile.Size < ExtractZipFile.LOCALFILEHEADER_SIZE Then Exit Sub
            Dim fs As FileStream = fiZip.OpenRead
            m_fs = fs
            ' One instance of each record structure is reused for every record, so lfh keeps the
            ' last local header until the next one overwrites it; the data descriptor branch
            ' depends on that.
            Dim lfh As New LOCALFILEHEADER
            Dim dd As New DATADESCRIPTOR
            Dim cds As New CENTRALDIRECTORYSTRUCTURE
            Dim eocd As New ENDOFCENTRALDIRECTORY
            Dim z64 As New Zip64ExtendedInformation
            Dim ByteArray() As Byte
            Dim n As Integer = 0
            Dim nPosn As Integer
            Dim nZip64 As Integer
            m_nFilePosition = 0
            ' The walk ends when the position reaches the file size, or through Exit Sub on an
            ' unknown signature or an exception.
            Do While m_nFilePosition < m_ZipFile.Size
                fs.Position = m_nFilePosition
                ' Peeks at the signature only; each branch seeks back to m_nFilePosition and
                ' rereads its whole record.
                ByteArray = ReadBytes(fs, 4, c_BIGNEGATIVENUMBER)
                m_nSignature = BitConverter.ToUInt32(ByteArray, 0)
                ' When signature logging is on, every signature read is appended to Signature.log
                ' in the user directory.
                If MainForm.LogSignatures Then
                    Dim sw As StreamWriter = File.AppendText(MainForm.UserDirectory & "Signature.log")
                    ' Write to the file:
                    sw.WriteLine(String.Format(My.Resources.LogSignature, Now, m_nSignature, m_nFilePosition, m_sZipFileName))
                    ' Close the stream:
                    sw.Close()
                End If

                If m_nSignature = ExtractZipFile.LOCALFILEHEADER_SIGNATURE Then
                    fs.Position = m_nFilePosition
                    ByteArray = ReadBytes(fs, ExtractZipFile.LOCALFILEHEADER_SIZE, c_BIGNEGATIVENUMBER)
                    lfh.Signature = BitConverter.ToUInt32(ByteArray, 0)
                    lfh.VersionToExtract = BitConverter.ToUInt16(ByteArray, 4)
                    lfh.GeneralPurposeFlag = BitConverter.ToUInt16(ByteArray, 6)
                    lfh.CompressionMethod = BitConverter.ToUInt16(ByteArray, 8)
                    lfh.LastModFileTime = BitConverter.ToUInt16(ByteArray, 10)
                    lfh.LastModFileDate = BitConverter.ToUInt16(ByteArray, 12)
                    lfh.CRC32 = BitConverter.ToUInt32(ByteArray, 14)
                    lfh.CompressedSize = BitConverter.ToUInt32(ByteArray, 18)
                    lfh.UncompressedSize = BitConverter.ToUInt32(ByteArray, 22)
                    lfh.FileNameLength = BitConverter.ToUInt16(ByteArray, 26)
                    lfh.ExtraFieldLength = BitConverter.ToUInt16(ByteArray, 28)
                    ' The name directly follows the 30-byte header, so this read and the
                    ' extra-field read continue from the stream's current position.
                    ByteArray = ReadBytes(fs, lfh.FileNameLength, c_BIGNEGATIVENUMBER)
                    lfh.FileName = FindZeroTerminatedString(ByteArray, lfh.GeneralPurposeFlag)
                    lfh.Path = String.Empty
                    nPosn = lfh.FileName.LastIndexOf("/")
                    ' Splits off the directory part: "docs/a/readme.txt" gives Path "docs/a/",
                    ' with its slashes turned into the platform separator, and FileName
                    ' "readme.txt". Names ending in "/" are directory entries and stay whole.
                    If nPosn >= 0 And lfh.FileName.EndsWith("/") = False Then
                        lfh.Path = lfh.FileName.Substring(0, nPosn + 1)
                        lfh.Path = lfh.Path.Replace("/", Path.DirectorySeparatorChar)
                        lfh.FileName = lfh.FileName.Substring(nPosn + 1, lfh.FileName.Length - nPosn - 1)
                    End If
                    ' -1 means no Zip64 block was found; the size choices below rely on it.
                    nZip64 = -1
                    If lfh.ExtraFieldLength > 0 Then
                        lfh.ExtraField = ReadBytes(fs, lfh.ExtraFieldLength, c_BIGNEGATIVENUMBER)
                        ' The Zip64 block may stand after other extra-field blocks.
                        nZip64 = FindExtraField(lfh.ExtraField, ExtraField.Zip64)
                        If nZip64 >= 0 Then
                            ' this is a ZIP64 Local File extra field structure
                            z64.Tag = BitConverter.ToUInt16(lfh.ExtraField, nZip64)
                            z64.Size = BitConverter.ToUInt16(lfh.ExtraField, nZip64 + 2)
                            z64.UncompressedSize = BitConverter.ToInt64(lfh.ExtraField, nZip64 + 4)
                            z64.CompressedSize = BitConverter.ToInt64(lfh.ExtraField, nZip64 + 12)
                            If z64.Size > 16 Then
                                z64.RelativeHeaderOffset = BitConverter.ToUInt64(lfh.ExtraField, nZip64 + 20)
                                z64.DiskStartNumber = BitConverter.ToUInt32(lfh.ExtraField, nZip64 + 28)
                            End If
                        End If
                    End If
                    ' An all-ones size with no Zip64 block is taken as it stands.
                    If lfh.CompressedSize = c_ALLONES And nZip64 >= 0 Then
                        ' this is a ZIP64 Local File extra field structure
                        lfh.TrueCompressedSize = z64.CompressedSize
                    Else
                        lfh.TrueCompressedSize = lfh.CompressedSize
                    End If

                    If lfh.UncompressedSize = c_ALLONES And nZip64 >= 0 Then
                        ' this is a ZIP64 Local File extra field structure
                        lfh.TrueUnCompressedSize = z64.UncompressedSize
                    Else
                        lfh.TrueUnCompressedSize = lfh.UncompressedSize
                    End If

                    'Skip past the input file data.
                    m_nFilePosition = m_nFilePosition +
                        ExtractZipFile.LOCALFILEHEADER_SIZE +
                        lfh.FileNameLength +
                        lfh.ExtraFieldLength +
                        lfh.TrueCompressedSize
                    ' The position has now moved past header, name, extra field and data; for
                    ' example, 30 + 9 + 0 + 1200 puts the next record 1239 bytes on. With bit 3
                    ' set, no item is created here; the data descriptor branch creates it from
                    ' this header once its sizes are read.
                    If (lfh.GeneralPurposeFlag And Bits.Bit3) Then
                        ' If Bit 3 of GeneralPurposeFlag is set then there 
                        ' will be a Data Header after the Compressed Data.
                        If m_nFilePosition < m_ZipFile.Size - 4 Then
                            'I don’t know how to interpret the data.   lfh.CRC32 will be all x'00'
                            'I only know that the Data Header starts with Signature x'08074b50'
                            'so go hunting for it.
                            fs.Position = m_nFilePosition
                            ' Starts a four-byte window at the position just computed; if it
                            ' already holds the descriptor signature, the search ends at once.
                            ByteArray = ReadBytes(fs, 4, c_BIGNEGATIVENUMBER)
                            ' Each step drops the first window byte and reads one more, so the
                            ' stream stays four bytes ahead of m_nFilePosition and a match leaves
                            ' m_nFilePosition on the descriptor's first byte. With no match before
                            ' the last four bytes, the search stops there and the main loop reads
                            ' whatever signature lies at that spot.
                            Do Until m_nFilePosition >= m_ZipFile.Size - 4
                                m_nSignature = BitConverter.ToUInt32(ByteArray, 0)
                                If m_nSignature = ExtractZipFile.DATADESCRIPTOR_SIGNATURE Then
                                    Exit Do
                                End If
                                m_nFilePosition = m_nFilePosition + 1
                                ' shift the bytes forward 1 byte to look for Data Header Signature
                                For n = 0 To 2
                                    ByteArray(n) = ByteArray(n + 1)
                                Next
                                ByteArray(3) = ReadByte(fs)
                            Loop
                        End If
                    Else
                        ' Entries without bit 3 are listed right away; an empty name or a
                        ' directory name ending in "/" is skipped.
                        If lfh.FileName.Length > 0 And lfh.FileName.EndsWith("/") = False Then CreateZipped(lfh)
                    End If
                ElseIf m_nSignature = ExtractZipFile.DATADESCRIPTOR_SIGNATURE Then
                    fs.Position = m_nFilePosition
                    ' The 16 bytes are the signature, CRC-32, compressed size and uncompressed
                    ' size, each four bytes.
                    ByteArray = ReadBytes(fs, ExtractZipFile.DATADESCRIPTOR_SIZE, c_BIGNEGATIVENUMBER)
                    dd.Signature = BitConverter.ToUInt32(ByteArray, 0)
                    dd.CRC32 = BitConverter.ToUInt32(ByteArray, 4)
                    dd.CompressedSize = BitConverter.ToUInt32(ByteArray, 8)
                    dd.UncompressedSize = BitConverter.ToUInt32(ByteArray, 12)
                    ' The entry is built from the local header read just before, with dd's sizes.
                    lfh.TrueCompressedSize = dd.CompressedSize
                    lfh.TrueUnCompressedSize = dd.UncompressedSize
                    CreateZipped(lfh)
                    ' The sizes are read here as 32-bit values; the position moves 16 bytes to the
                    ' next record.
                    m_nFilePosition = m_nFilePosition + ExtractZipFile.DATADESCRIPTOR_SIZE
                ElseIf m_nSignature = ExtractZipFile.CENTRALDIRECTORYSTRUCTURE_SIGNATURE Then
                    fs.Position = m_nFilePosition
                    ' Fixed 46-byte part; the name, extra field and comment follow in that order
                    ' and are read from the stream's current position.
                    ByteArray = ReadBytes(fs, ExtractZipFile.CENTRALDIRECTORYSTRUCTURE_SIZE, c_BIGNEGATIVENUMBER)
                    cds.Signature = BitConverter.ToUInt32(ByteArray, 0)
                    cds.VersionMadeBy = BitConverter.ToUInt16(ByteArray, 4)
                    cds.VersionToExtract = BitConverter.ToUInt16(ByteArray, 6)
                    cds.GeneralPurposeFlag = BitConverter.ToUInt16(ByteArray, 8)
                    cds.CompressionMethod = BitConverter.ToUInt16(ByteArray, 10)
                    cds.LastModFileTime = BitConverter.ToUInt16(ByteArray, 12)
                    cds.LastModFileDate = BitConverter.ToUInt16(ByteArray, 14)
                    cds.CRC32 = BitConverter.ToUInt32(ByteArray, 16)
                    cds.CompressedSize = BitConverter.ToUInt32(ByteArray, 20)
                    cds.UncompressedSize = BitConverter.ToUInt32(ByteArray, 24)
                    cds.FileNameLength = BitConverter.ToUInt16(ByteArray, 28)
                    cds.ExtraFieldLength = BitConverter.ToUInt16(ByteArray, 30)
                    cds.FileCommentLength = BitConverter.ToUInt16(ByteArray, 32)
                    cds.DiskNumberStart = BitConverter.ToUInt16(ByteArray, 34)
                    cds.InternalFileAttributes = BitConverter.ToUInt16(ByteArray, 36)
                    cds.ExternalFileAttributes = BitConverter.ToUInt32(ByteArray, 38)
                    cds.RelativeOffset = BitConverter.ToUInt32(ByteArray, 42)
                    If cds.FileNameLength > 0 Then
                        ByteArray = ReadBytes(fs, cds.FileNameLength, c_BIGNEGATIVENUMBER)
                        cds.FileName = FindZeroTerminatedString(ByteArray, cds.GeneralPurposeFlag)
                        cds.Path = String.Empty
                        ' Unlike the local header, a backslash is tried before a slash, and a name
                        ' ending in a slash is split too, which leaves an empty FileName.
                        nPosn = cds.FileName.LastIndexOf("\")
                        If nPosn = -1 Then nPosn = cds.FileName.LastIndexOf("/")
                        If nPosn >= 0 Then
                            cds.Path = cds.FileName.Substring(0, nPosn + 1)
                            cds.Path = cds.Path.Replace("/", Path.DirectorySeparatorChar)
                            cds.FileName = cds.FileName.Substring(nPosn + 1, cds.FileName.Length - nPosn - 1)
                        End If
                    End If

                    nZip64 = -1
                    If cds.ExtraFieldLength > 0 Then
                        cds.ExtraField = ReadBytes(fs, cds.ExtraFieldLength, c_BIGNEGATIVENUMBER)
                        nZip64 = FindExtraField(cds.ExtraField, ExtraField.Zip64)
                        If nZip64 >= 0 Then
                            ' this is a ZIP64 Local File extra field structure
                            z64.Tag = BitConverter.ToUInt16(cds.ExtraField, nZip64)
                            z64.Size = BitConverter.ToUInt16(cds.ExtraField, nZip64 + 2)
                            ' Here the block holds only the fields whose 32-bit value is all ones, in
                            ' this order.
                            nPosn = nZip64 + 4
                            If cds.UncompressedSize = c_ALLONES Then
                                z64.UncompressedSize = BitConverter.ToInt64(cds.ExtraField, nPosn)
                                nPosn += 8
                            End If
                            ' The offset advances only past fields that are present: when only the
                            ' compressed size is all ones, it is read at nZip64 + 4.
                            If cds.CompressedSize = c_ALLONES Then
                                z64.CompressedSize = BitConverter.ToInt64(cds.ExtraField, nPosn)
                                nPosn += 8
                            End If
                            If cds.RelativeOffset = c_ALLONES Then
                                z64.RelativeHeaderOffset = BitConverter.ToUInt64(cds.ExtraField, nPosn)
                                nPosn += 8
                            End If
                            If cds.DiskNumberStart = &HFFFF Then
                                z64.DiskStartNumber = BitConverter.ToUInt32(cds.ExtraField, nPosn)
                            End If
                        End If
                    End If

                    ' Here -1 marks an all-ones size with no Zip64 block.
                    If cds.CompressedSize = c_ALLONES Then
                        ' see if this is a zip64 File.
                        If nZip64 >= 0 Then
                            ' this is a ZIP64 Local File extra field structure
                            cds.TrueCompressedSize = z64.CompressedSize
                        Else
                            cds.TrueCompressedSize = -1
                        End If
                    Else
                        cds.TrueCompressedSize = cds.CompressedSize
                    End If

                    If cds.UncompressedSize = c_ALLONES Then
                        ' see if this is a zip64 File.
                        If nZip64 >= 0 Then
                            ' this is a ZIP64 Local File extra field structure
                            cds.TrueUnCompressedSize = z64.UncompressedSize
                        Else
                            cds.TrueUnCompressedSize = -1
                        End If
                    Else
                        cds.TrueUnCompressedSize = cds.UncompressedSize
                    End If

                    cds.FileComment = String.Empty
                    If cds.FileCommentLength > 0 Then
                        ByteArray = ReadBytes(fs, cds.FileCommentLength, c_BIGNEGATIVENUMBER)
                        cds.FileComment = FindZeroTerminatedString(ByteArray, cds.GeneralPurposeFlag)
                    End If
                    ' Matches on both the name and the path as split above; only items created by
                    ' records earlier in the file can be found, and a record with no match adds
                    ' nothing.
                    Dim zfile As ZippedFile = FindZipped(cds.FileName, cds.Path)
                    If zfile IsNot Nothing Then
                        zfile.VersionMadeBy = cds.VersionMadeBy
                        zfile.Comment = cds.FileComment
                    End If
                    ' Moves past the 46 fixed bytes plus the three variable parts; a 9-byte name
                    ' with no extra field or comment moves it 55 bytes.
                    m_nFilePosition = m_nFilePosition + _
                        ExtractZipFile.CENTRALDIRECTORYSTRUCTURE_SIZE + _
                        cds.FileNameLength + _
                        cds.ExtraFieldLength + _
                        cds.FileCommentLength
                ElseIf m_nSignature = ExtractZipFile.ENDOFCENTRALDIRECTORY_SIGNATURE Then
                    fs.Position = m_nFilePosition
                    ByteArray = ReadBytes(fs, ExtractZipFile.ENDOFCENTRALDIRECTORY_SIZE, c_BIGNEGATIVENUMBER)
                    eocd.Signature = BitConverter.ToUInt32(ByteArray, 0)
                    eocd.NumThisDisk = BitConverter.ToUInt16(ByteArray, 4)
                    eocd.NumDiskStartCentralDir = BitConverter.ToUInt16(ByteArray, 6)
                    eocd.TotEntriesCentralDirThisDisk = BitConverter.ToUInt16(ByteArray, 8)
                    eocd.TotEntriesCentralDir = BitConverter.ToUInt16(ByteArray, 10)
                    eocd.SizeCentralDir = BitConverter.ToUInt32(ByteArray, 12)
                    eocd.OffsetOfStartCentralDir = BitConverter.ToUInt32(ByteArray, 16)
                    eocd.ZipFileCommentLength = BitConverter.ToUInt16(ByteArray, 20)
                    If eocd.ZipFileCommentLength > 0 Then
                        ByteArray = ReadBytes(fs, eocd.ZipFileCommentLength, c_BIGNEGATIVENUMBER)
                        ' No flag is passed, so the archive comment is always decoded as code page
                        ' 437.
                        eocd.ZipFileComment = FindZeroTerminatedString(ByteArray)
                    End If
                    ' Moves past 22 fixed bytes plus the comment, for example 22 + 10 = 32 for a
                    ' 10-byte comment.
                    m_nFilePosition = m_nFilePosition + _
                        ExtractZipFile.ENDOFCENTRALDIRECTORY_SIZE + _
                        eocd.ZipFileCommentLength
                Else
                    ' Any other signature ends the walk; entries gathered so far are kept, and the
                    ' signature is logged to Exceptions.log when exception logging is on.
                    If MainForm.LogExceptions Then
                        Dim sw As StreamWriter = File.AppendText(MainForm.UserDirectory & "Exceptions.log")
                        ' Write to the file:
                        sw.WriteLine(String.Format(My.Resources.UnknownSignature, Now, m_nSignature, m_nFilePosition, m_sZipFileName))
                        ' Close the stream:
                        sw.Close()
                    End If
                    Exit Sub
                End If
            Loop
        Catch ex As Exception
            ' Every exception, including a missing file, ends up here; the constructor still
            ' returns normally with whatever was collected.
            MessageBox.Show(ex.Message, MainForm.ProductName)
        Finally
            ' Exit Sub inside the Try still passes through here, so each path that opened the
            ' stream also closes it.
            If m_fs IsNot Nothing Then
                m_fs.Close()
                m_fs.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Returns a new array of nLength bytes filled by one Read call; a zero length gives an empty
    ''' array.
    ''' </summary>
    Private Function ReadBytes(ByVal fs As FileStream, ByVal nLength As Integer, Optional ByVal nPosition As UInt32 = c_BIGNEGATIVENUMBER) As Byte()
        Dim bArray(nLength - 1) As Byte
        If nPosition <> c_BIGNEGATIVENUMBER Then fs.Position = nPosition
        fs.Read(bArray, 0, nLength)
        Return bArray
    End Function
    ''' <summary>
    ''' The offset of the first extra-field block with the tag, or -1 when no block has it.
    ''' </summary>
    Private Function FindExtraField(ByVal bArray() As Byte, ByVal nTag As ExtraField) As Integer
        ' Each block is a 2-byte tag, a 2-byte data size and that many data bytes. For a tag
        ' &H5455 block of size 5 followed by a Zip64 block, the first step checks offset 0, jumps
        ' 4 + 5 to offset 9, and returns 9. The loop stops once fewer than 4 bytes remain for a
        ' header.
        Dim nOffset As Integer = 0
        Do While nOffset + 4 <= bArray.Length
            If BitConverter.ToUInt16(bArray, nOffset) = nTag Then Return nOffset
            nOffset += 4 + BitConverter.ToUInt16(bArray, nOffset + 2)
        Loop
        Return -1
    End Function
    Private Function ReadByte(ByVal fs As FileStream) As Byte
        ' Reads the next byte at the stream's current position and advances it by one.
        Return fs.ReadByte
    End Function
    ''' <summary>
    ''' Decodes as UTF-8 when bit 11 of the general purpose flag is set, else as code page 437. The
    ''' string stops at the first zero byte, or takes the whole array when there is none.
    ''' </summary>
    Private Function FindZeroTerminatedString(ByVal bArray() As Byte, Optional ByVal nFlag As UInt16 = 0) As String
        'To read a zero terminated string:
        Dim e As Encoding = Encoding.GetEncoding(437)
        If (nFlag And Bits.Bit11) <> 0 Then e = Encoding.UTF8
        Dim lngString As Integer
        'Find the null char, which marks the end of the string:
        For lngString = 0 To bArray.GetUpperBound(0)
            If (bArray(lngString) = 0) Then Exit For
        Next
        'Now get the string, not including the null char, which we don’t need:
        Return e.GetString(bArray, 0, lngString)
    End Function
    ''' <summary>
    ''' Copies the header into a new ZippedFile and appends it to m_ZippedFiles. The True sizes are
    ''' used, so Zip64 or data-descriptor sizes take the place of the raw 32-bit ones.
    ''' </summary>
    Private Sub CreateZipped(ByVal lfh As LOCALFILEHEADER)
        ' create a zippedFile object and add it to the list
        Dim zipped As New ZippedFile
        zipped.VersionToExtract = lfh.VersionToExtract
        zipped.GeneralPurposeFlag = lfh.GeneralPurposeFlag
        zipped.CompressionMethod = lfh.CompressionMethod
        zipped.CompressedSize = lfh.TrueCompressedSize
        zipped.UnCompressedSize = lfh.TrueUnCompressedSize
        zipped.Name = lfh.FileName
        zipped.Path = lfh.Path
        zipped.ZipFileID = m_ZipFile.SequenceNumber
        zipped.Modified = DOSDateTime(lfh.LastModFileDate, lfh.LastModFileTime)
        m_ZippedFiles.Add(zipped)
    End Sub
    ''' <summary>
    ''' A linear search that returns the first item whose name and path both equal the arguments, or
    ''' Nothing.
    ''' </summary>
    Private Function FindZipped(ByVal sFileName As String, ByVal sPath As String) As ZippedFile
        For Each zipped As ZippedFile In m_ZippedFiles
            If sFileName = zipped.Name AndAlso sPath = zipped.Path Then
                Return zipped
            End If
        Next zipped
        Return Nothing
    End Function
    Private Function DOSDateTime(ByVal dosDate As UInt16, _
        ByVal dosTime As UInt16) As DateTime
        ' Joins the formatted date and time strings and converts them with CType. The FmtDOSDate
        ' and FmtDOSTime resources must therefore produce text that this conversion accepts; a
        ' failure throws into the constructor's Catch.
        Return CType(FileDate(dosDate) & " " & FileTime(dosTime), Date)
    End Function

    Private Function FileDate(ByVal dosDate As UInt16) As String
        Dim day, month, year As Integer
        ' Bits 0-4 hold the day, bits 5-8 the month and bits 9-15 the year counted from 1980;
        ' &H0021 gives day 1, month 1.
        day = dosDate And &H1F   ' 0000 0000 0001 1111
        month = (dosDate And &H1E0) \ &H20 ' 0000 0001 1110 0000
        year = (dosDate And &H7E00) \ &H200 + 1980 ' 0111 1110 0000 0000
        If (dosDate And &H8000) <> 0 Then year += 64 ' last bit set
        Return String.Format(My.Resources.FmtDOSDate, month, day, year)
    End Function

    Private Function FileTime(ByVal dosTime As UInt16) As String
        Dim dosT As Integer
        Dim hour, minutes, seconds As Integer
        dosT = dosTime
        ' Bits 0-4 hold the seconds halved, bits 5-10 the minutes and bits 11-15 the hour; &H6B4F
        ' gives 13:26:30.
        seconds = (dosT And &H1F) * 2           ' 0000 0000 0001 1111
        minutes = (dosT And &H7E0) \ &H20       ' 0000 0111 1110 0000
        hour = (dosT And &H7800) \ &H800        ' 0111 1000 0000 0000
        ' The hour mask stops at bit 14, so bit 15, the hour's top bit, adds 16 here. For example,
        ' &H9800 gives 3 + 16 = 19.
        If (dosTime And &H8000) <> 0 Then hour += 16 ' last bit set
        Return String.Format(My.Resources.FmtDOSTime, hour, minutes, seconds)
    End Function

    ''' <summary>
    ''' Mirrors the 30-byte local header at the offsets read in the constructor. FileName,
    ''' ExtraField, Path and the two True sizes are filled by the parser, and the sizes hold Zip64
    ''' or descriptor values when those apply.
    ''' </summary>
    Public Structure LOCALFILEHEADER
        Dim Signature As UInt32
        Dim VersionToExtract As UInt16
        Dim GeneralPurposeFlag As UInt16
        Dim CompressionMethod As UInt16
        Dim LastModFileTime As UInt16
        Dim LastModFileDate As UInt16
        Dim CRC32 As UInt32
        Dim CompressedSize As UInt32
        Dim UncompressedSize As UInt32
        Dim FileNameLength As UInt16
        Dim ExtraFieldLength As UInt16
        Dim FileName As String
        Dim ExtraField As Byte()
        Dim TrueCompressedSize As Int64
        Dim TrueUnCompressedSize As Int64
        Dim Path As String
    End Structure
    Public Structure DATADESCRIPTOR
        Dim Signature As UInt32
        Dim CRC32 As UInt32
        Dim CompressedSize As UInt32
        Dim UncompressedSize As UInt32
    End Structure
    ''' <summary>
    ''' Mirrors the 46-byte central directory record; TrueCompressedSize and TrueUnCompressedSize
    ''' are -1 when a size is all ones and no Zip64 block is present.
    ''' </summary>
    Public Structure CENTRALDIRECTORYSTRUCTURE
        Dim Signature As UInt32
        Dim VersionMadeBy As UInt16
        Dim VersionToExtract As UInt16
        Dim GeneralPurposeFlag As UInt16
        Dim CompressionMethod As UInt16
        Dim LastModFileTime As UInt16
        Dim LastModFileDate As UInt16
        Dim CRC32 As UInt32
        Dim CompressedSize As UInt32
        Dim UncompressedSize As UInt32
        Dim FileNameLength As UInt16
        Dim ExtraFieldLength As UInt16
        Dim FileCommentLength As UInt16
        Dim DiskNumberStart As UInt16
        Dim InternalFileAttributes As UInt16
        Dim ExternalFileAttributes As UInt32
        Dim RelativeOffset As UInt32
        Dim FileName As String
        Dim FileComment As String
        Dim ExtraField() As Byte
        Dim TrueCompressedSize As Int64
        Dim TrueUnCompressedSize As Int64
        Dim Path As String
    End Structure
    ''' <summary>
    ''' Mirrors the 22-byte end-of-central-directory record; ZipFileComment is set only when the
    ''' comment length is above zero.
    ''' </summary>
    Public Structure ENDOFCENTRALDIRECTORY
        Dim Signature As UInt32
        Dim NumThisDisk As UInt16
        Dim NumDiskStartCentralDir As UInt16
        Dim TotEntriesCentralDirThisDisk As UInt16
        Dim TotEntriesCentralDir As UInt16
        Dim SizeCentralDir As UInt32
        Dim OffsetOfStartCentralDir As UInt32
        Dim ZipFileCommentLength As UInt16
        Dim ZipFileComment As String
    End Structure
    Public Structure NTFS
        Dim Tag As UInt16
        Dim Size As UInt16
        Dim Reserved As UInt32
    End Structure
    Public Structure NTFS_Tag
        Dim Tag As UInt16
        Dim Size As UInt16
        Dim Mtime As UInt64
        Dim Atime As UInt64
        Dim Ctime As UInt64
    End Structure
    ''' <summary>
    ''' In a local header, RelativeHeaderOffset and DiskStartNumber are filled only when Size
    ''' exceeds 16; in the central directory, each field is filled only when its 32-bit field is
    ''' all ones.
    ''' </summary>
    Public Structure Zip64ExtendedInformation
        Dim Tag As UInt16
        Dim Size As UInt16
        Dim UncompressedSize As Int64
        Dim CompressedSize As Int64
        Dim RelativeHeaderOffset As UInt64
        Dim DiskStartNumber As UInt32
    End Structure
End Class
