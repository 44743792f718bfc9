' Holds the metadata of one zip archive entry (name, path, comment, date, sizes, version fields,
' flag and compression method code) and turns the version and method codes into display text. Each
' instance carries a sequence number. The parameterless constructor takes the next value of a
' counter shared by all instances. The DataRow and DataRowView constructors read the number from
' column "zID" and raise the counter to at least that value, so entries created later number after
' loaded ones. ResetSequence puts the counter back to zero.
Imports Microsoft.VisualBasic
Imports System

Public Class ZippedFile
  ''' <summary>
  ''' Values encode a version as major times ten plus minor, so 20 shows as "2.0" through
  ''' VersionToExtractFmt; several names share one value (Folder, Deflate and Traditional are all
  ''' 20), so turning a number back into a name does not give a unique member.
  ''' </summary>
  Enum eVersionNeeded
    DefaultValue = 10
    VolumeLabel = 11
    Folder = 20
    Deflate = 20
    Traditional = 20
    Deflate64 = 21
    DCLImplode = 25
    PatchDataSet = 27
    Zip64 = 45
    BZip2 = 46
    DES = 50
    DES3 = 50
    RC2 = 50
    RC4 = 50
    AES = 51
    RC2Corrected = 51
    RC264 = 52
    NonOAEP = 61
    CDE = 62
    LZMA = 63
    PPMd = 63
    Blowfish = 63
    Twofish = 63
  End Enum

  ''' <summary>
  ''' No member has an explicit value, so they number upward from 0, MSDos 0 through OSX 19; nothing
  ''' in this class maps VersionMadeBy onto this enum.
  ''' </summary>
  Enum eVersionMadeBy
    MSDos '/* OS/2 (Graphical or FAT x86 32) */
    Amiga '/* Amiga */
    OpenVMS '/* OpenVMS */
    UNIX '/* SVR4 (i.e., Solaris, AIX, HPUX, generic *nix */
    VMCMS '/* IBM VM/CMS */
    AtariST 'M68K Atari ST */
    OS2HPFS '/* OS/2 2.x (Needs special subdirectory handling) */
    Macintosh ' /* Macintosh */
    ZSystem '/* 8 Z-System (whatever this might be) */
    CPM '/* CP/M */
    NTFS 'Windows NTFS 'Unused(Hpux) 'Windows NT (Win32}
    MVS 'Unused(Vms) 'MVS (OS390 - Z/OS)
    VSE 'Acorn RISCOS 'VSE (MVS family)
    AcornRisc 'Corrupted VFAT (created by MVS)
    VFAT '/ * VFAT (Windows 9x) */
    MVSalternate 'AtheOS(Be OS) 'Unkown(would have been SGI/Irix). MVS alternate code
    BeOS 'BeOS (probably part of Sco family of compatibility systems)
    Tandem ' Tandem & Acorn ARC sinister -- kind of a UNIX...
    OS400 ' OS/400
    OSX ' Darwin & Macintosh OS X
  End Enum


  ''' <summary>
  ''' These codes are what CompressionMethodFmt compares CompressionMethod against; codes 20 to 96
  ''' have no member.
  ''' </summary>
  Enum eCompMethod
    Stored = 0
    Shrunk = 1
    ReducedFactor1 = 2
    ReducedFactor2 = 3
    ReducedFactor3 = 4
    ReducedFactor4 = 5
    Imploded = 6
    Tokenizing = 7
    Deflated = 8
    Deflate64 = 9
    OldIBMTerse = 10
    Reserved11 = 11
    BZip2 = 12
    Reserved13 = 13
    LZMA = 14
    Reserved15 = 15
    Reserved16 = 16
    Reserved17 = 17
    NewIBMTerse = 18
    IBMLZ77 = 19
    WavPack = 97
    PPMd = 98
  End Enum

#Region "Properties"
  ''' <summary>
  ''' Set from the shared counter by the parameterless constructor, or from column "zID" when loaded
  ''' from a row.
  ''' </summary>
  Public Property SequenceNumber() As Integer
    Get
      Return m_nSequenceNumber

    End Get
    Set(ByVal Value As Integer)

      m_nSequenceNumber = Value

    End Set
  End Property
  Private m_nSequenceNumber As Integer

  Public Property ZipFileID() As Integer
    Get
      Return m_nZipFileID

    End Get
    Set(ByVal Value As Integer)

      m_nZipFileID = Value

    End Set
  End Property
  Private m_nZipFileID As Integer

  Public Property Name() As String
    Get
      Return m_sName

    End Get
    Set(ByVal Value As String)

      ' Nothing is stored as String.Empty, so after any assignment the getter never returns
      ' Nothing; Path and Comment follow the same rule.
      If Value Is Nothing Then
        m_sName = String.Empty
      Else
        m_sName = Value
      End If

    End Set
  End Property
  Private m_sName As String

  Public Property Path() As String
    Get
      Return m_sPath

    End Get
    Set(ByVal Value As String)

      If Value Is Nothing Then
        m_sPath = String.Empty
      Else
        m_sPath = Value
      End If

    End Set
  End Property
  Private m_sPath As String

  Public Property Comment() As String
    Get
      Return m_sComment

    End Get
    Set(ByVal Value As String)

      If Value Is Nothing Then
        m_sComment = String.Empty
      Else
        m_sComment = Value
      End If

    End Set
  End Property
  Private m_sComment As String

  Public Property Modified() As DateTime
    Get
      Return m_dModified

    End Get
    Set(ByVal Value As DateTime)

      m_dModified = Value

    End Set
  End Property
  Private m_dModified As DateTime

  ''' <summary>
  ''' Long rather than Integer, so sizes past the 32-bit range fit; the two sizes are independent
  ''' and nothing here checks one against the other.
  ''' </summary>
  Public Property CompressedSize() As Long
    Get
      Return m_nCompressedSize

    End Get
    Set(ByVal Value As Long)

      m_nCompressedSize = Value

    End Set
  End Property
  Private m_nCompressedSize As Long

  Public Property UnCompressedSize() As Long
    Get
      Return m_nUnCompressedSize

    End Get
    Set(ByVal Value As Long)

      m_nUnCompressedSize = Value

    End Set
  End Property
  Private m_nUnCompressedSize As Long

  Public Property VersionMadeBy() As UInt16
    Get
      Return m_nVersionMadeBy

    End Get
    Set(ByVal Value As UInt16)

      m_nVersionMadeBy = Value

    End Set
  End Property
  Private m_nVersionMadeBy As UInt16

  Public ReadOnly Property VersionMadeByFmt() As String
    Get
      ' Only the low byte counts; for 0x031E the low byte 0x1E is 30, giving major 3 and minor 0,
      ' "3.0", while the high byte 3 is dropped.
      Dim nMajor As Integer = (m_nVersionMadeBy And &HFF) \ 10
      Dim nMinor As Integer = (m_nVersionMadeBy And &HFF) Mod 10
      Return nMajor.ToString & "." & nMinor.ToString
    End Get
  End Property

  Public Property VersionToExtract() As UInt16
    Get
      Return m_nVersionToExtract

    End Get
    Set(ByVal Value As UInt16)

      m_nVersionToExtract = Value

    End Set
  End Property
  Private m_nVersionToExtract As UInt16
  Public ReadOnly Property VersionToExtractFmt() As String
    Get
      ' Same low-byte rule as VersionMadeByFmt; 45 gives "4.5" and 63 gives "6.3".
      Dim nMajor As Integer = (m_nVersionToExtract And &HFF) \ 10
      Dim nMinor As Integer = (m_nVersionToExtract And &HFF) Mod 10
      Return nMajor.ToString & "." & nMinor.ToString
    End Get
  End Property

  Public Property GeneralPurposeFlag() As UInt16
    Get
      Return m_nGeneralPurposeFlag

    End Get
    Set(ByVal Value As UInt16)

      m_nGeneralPurposeFlag = Value

    End Set
  End Property
  Private m_nGeneralPurposeFlag As UInt16


  Public Property CompressionMethod() As UInt16
    Get
      Return m_nCompressionMethod

    End Get
    Set(ByVal Value As UInt16)

      m_nCompressionMethod = Value

    End Set
  End Property
  Private m_nCompressionMethod As UInt16

  Public ReadOnly Property CompressionMethodFmt() As String
    Get
      ' Any code without a branch, including Reserved13, 15 to 17 and values above 98, returns
      ' this text.
      Dim csFmt As String = "Unknown"
      ' UInt16 is compared with each enum value in turn; a few labels differ from member names,
      ' such as Deflate64 shown as "Deflated64" and NewIBMTerse as "IBMTerse".
      If m_nCompressionMethod = ZippedFile.eCompMethod.Stored Then
        csFmt = "Stored"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.Shrunk Then
        csFmt = "Shrunk"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.ReducedFactor1 Then
        csFmt = "Factor 1"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.ReducedFactor2 Then
        csFmt = "Factor 2"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.ReducedFactor3 Then
        csFmt = "Factor 3"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.ReducedFactor4 Then
        csFmt = "Factor 4"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.Imploded Then
        csFmt = "Imploded"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.Tokenizing Then
        csFmt = "Tokenizing"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.Deflated Then
        csFmt = "Deflated"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.Deflate64 Then
        csFmt = "Deflated64"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.OldIBMTerse Then
        csFmt = "OldIBMTerse"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.Reserved11 Then
        csFmt = "Reserved11"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.BZip2 Then
        csFmt = "BZip2"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.LZMA Then
        csFmt = "LZMA"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.NewIBMTerse Then
        csFmt = "IBMTerse"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.IBMLZ77 Then
        csFmt = "IBM LZ77"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.WavPack Then
        csFmt = "WavPack"
      ElseIf m_nCompressionMethod = ZippedFile.eCompMethod.PPMd Then
        csFmt = "PPMd"
      End If
      Return csFmt
    End Get
  End Property


  ''' <summary>
  ''' One counter for every instance; it holds the highest sequence number handed out or loaded
  ''' since the last reset.
  ''' </summary>
  Private Shared m_MasterSequenceNumber As Integer = 0


#End Region

#Region "Constructors"

  Public Sub New()

    ' Incremented before assignment, so the first instance after start or ResetSequence gets 1,
    ' the next 2.
    m_MasterSequenceNumber += 1
    SequenceNumber = m_MasterSequenceNumber

    ' -1 marks an entry that has no value from column "fID".
    ZipFileID = -1
    Name = String.Empty
    Path = String.Empty
    Comment = String.Empty
    Modified = DateTime.MinValue
    CompressedSize = 0
    UnCompressedSize = 0
    VersionMadeBy = 0
    VersionToExtract = 0
    GeneralPurposeFlag = 0
    CompressionMethod = 0
  End Sub

  ''' <summary>
  ''' Fields come from fixed column names and are converted implicitly from Object; a column name
  ''' the table lacks makes the DataRow indexer throw ArgumentException. The counter is only raised,
  ''' never incremented: loading zID 5 then 3 leaves it at 5, and the next New() gets 6.
  ''' </summary>
  Public Sub New(ByVal dr As DataRow)
    SequenceNumber = dr("zID")
    If SequenceNumber > m_MasterSequenceNumber Then
      m_MasterSequenceNumber = SequenceNumber
    End If

    ZipFileID = dr("fID")
    Name = dr("FileName")
    Path = dr("Path")
    Comment = dr("Cmt")
    Modified = dr("DLM")
    CompressedSize = dr("CompSize")
    UnCompressedSize = dr("UnCompSize")
    VersionMadeBy = dr("VM")
    VersionToExtract = dr("VE")
    GeneralPurposeFlag = dr("GPF")
    CompressionMethod = dr("CM")

  End Sub
  ''' <summary>
  ''' Same columns and counter rule as the DataRow constructor, read through the view instead.
  ''' </summary>
  Public Sub New(ByVal drv As DataRowView)
    SequenceNumber = drv("zID")
    If SequenceNumber > m_MasterSequenceNumber Then
      m_MasterSequenceNumber = SequenceNumber
    End If

    ZipFileID = drv("fID")
    Name = drv("FileName")
    Path = drv("Path")
    Comment = drv("Cmt")
    Modified = drv("DLM")
    CompressedSize = drv("CompSize")
    UnCompressedSize = drv("UnCompSize")
    VersionMadeBy = drv("VM")
    VersionToExtract = drv("VE")
    GeneralPurposeFlag = drv("GPF")
    CompressionMethod = drv("CM")
  End Sub

  ''' <summary>
  ''' Existing instances keep their numbers, so entries created after a reset can repeat numbers
  ''' that live entries already hold.
  ''' </summary>
  Public Shared Sub ResetSequence()
    m_MasterSequenceNumber = 0
  End Sub

#End Region
End Class
