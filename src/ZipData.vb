' Keeps a catalogue of zip archives and their entries in one DataSet with three tables: a one-row
' search-info table, an archive table keyed by fID, and an entry table keyed by zID that points
' back to its archive through fID. Both constructors build the schema through
' CreateSchema.SetSchema and then make sure an info row exists; the file constructor loads the XML
' in between. Each table has a current-row field that New, Add and Find move and that the Item
' properties read and write. Save commits all rows and writes them with their schema. ZipFile is a
' plain record whose ids come from a process-wide counter.
Option Strict On
Option Explicit On

Public Class ZipData
    ''' <summary>
    ''' Set to True by the ZipFile and ZippedFile Item setters and Add methods and by the file
    ''' constructor, and cleared only by Save; writes through the ZipInfo indexer do not set it.
    ''' </summary>
    Private m_bIsDirty As Boolean
    Private m_ds As DataSet

    Public ReadOnly Property ZipDataDS() As DataSet
        Get
            Return m_ds
        End Get
    End Property

    Private m_dsRelation As DataRelation

    Private m_sEmpty() As String = {}

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return m_bIsDirty
        End Get
    End Property
    ''' <summary>
    ''' Written into SearchVersion only when ZipInfo_Get has to create the info row.
    ''' </summary>
    Private Const cClassVersion As Int32 = 1

#Region "ZipInfo"

    Public Const cZipInfo As String = "ZipInfo"

    Public Const cSearchPath As String = "SearchPath"
    Public Const cSearchDate As String = "SearchDate"
    Public Const cSearchVersion As String = "SearchVersion"

    Private m_dtZipInfo As DataTable
    Private m_drZipInfo As DataRow

    ''' <summary>
    ''' Passed with the type and key arrays to CreateSchema.SetSchema in NewCommon; the names and
    ''' types line up by position (SearchPath with String, SearchDate with DateTime), so reordering
    ''' one array means reordering the other.
    ''' </summary>
    Private m_sZipInfoFields() As String = { _
        cSearchPath, _
        cSearchDate, _
        cSearchVersion _
    }

    Private m_nZipInfoTypes() As Type = { _
    GetType(String), _
    GetType(DateTime), _
    GetType(Int32) _
    }

    Private m_sZipInfoKeys() As String = { _
        cSearchPath _
    }

    Public ReadOnly Property ZipInfos() As DataTable
        Get
            Return m_dtZipInfo
        End Get
    End Property

    ''' <summary>
    ''' Indexer on ZipData itself that reads or writes the current info row; the constructors call
    ''' ZipInfo_Get, so that row is set before any caller can use this.
    ''' </summary>
    Default Public Property ZipInfo_Item(ByVal ColumnName As String) As Object
        Get
            Return m_drZipInfo(ColumnName)
        End Get
        Set(ByVal value As Object)
            m_drZipInfo(ColumnName) = value
        End Set
    End Property

    Default Public Property ZipInfo_Item(ByVal ColumnIndex As Int32) As Object
        Get
            Return m_drZipInfo(ColumnIndex)
        End Get
        Set(ByVal value As Object)
            m_drZipInfo(ColumnIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' The new row is detached: values set through the indexer stay out of the table until
    ''' ZipInfo_Save adds it.
    ''' </summary>
    Public Sub ZipInfo_New()
        m_drZipInfo = m_dtZipInfo.NewRow()
    End Sub

    Public Sub ZipInfo_Save()
        m_dtZipInfo.Rows.Add(m_drZipInfo)
    End Sub

    ''' <summary>
    ''' Reuses the first row if one exists, so a file that was read in keeps its stored search data.
    ''' Otherwise it appends a default row; for a new ZipData the row holds an empty path, the
    ''' current time and version 1.
    ''' </summary>
    Public Sub ZipInfo_Get()
        If m_dtZipInfo.Rows.Count > 0 Then
            m_drZipInfo = m_dtZipInfo.Rows.Item(0)
        Else
            Me.ZipInfo_New()
            Me.ZipInfo_Item(cSearchPath) = String.Empty
            Me.ZipInfo_Item(cSearchDate) = Now()
            Me.ZipInfo_Item(cSearchVersion) = cClassVersion
            Me.ZipInfo_Save()
        End If
    End Sub

#End Region

#Region "ZipFile"

    Public Const cZipFile As String = "ZipFile"

    Public Const cPath As String = "Path"

    Public Const cFID As String = "fID"
    Public Const cZipSize As String = "ZipSize"
    Public Const cDLM As String = "DLM"

    Private m_dtZipFile As DataTable
    Private m_drZipFile As DataRow

    ''' <summary>
    ''' cZipFile names both this table and its file-name column.
    ''' </summary>
    Private m_sZipFileFields() As String = { _
        cFID, _
        cZipFile, _
        cPath, _
        cZipSize, _
        cDLM _
    }
    Private m_nZipFileTypes() As Type = { _
        GetType(Int32), _
        GetType(String), _
        GetType(String), _
        GetType(Int64), _
        GetType(DateTime) _
    }
    Private m_sZipFileKeys() As String = { _
        cFID _
    }

    Public ReadOnly Property ZipFiles() As DataTable
        Get
            Return m_dtZipFile
        End Get
    End Property

    Public Property ZipFile_Item(ByVal ColumnName As String) As Object
        Get
            Return m_drZipFile(ColumnName)
        End Get
        Set(ByVal value As Object)
            m_drZipFile(ColumnName) = value
            m_bIsDirty = True
        End Set
    End Property

    Public Property ZipFile_Item(ByVal ColumnIndex As Int32) As Object
        Get
            Return m_drZipFile(ColumnIndex)
        End Get
        Set(ByVal value As Object)
            m_drZipFile(ColumnIndex) = value
            m_bIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Copies the object's fields into a new row, appends it and makes it the current row. fID is
    ''' the key, so an object whose SequenceNumber is already in the table will not be added.
    ''' </summary>
    Public Sub ZipFile_Add(ByVal zf As ZipFile)
        m_drZipFile = m_dtZipFile.NewRow()
        m_drZipFile(cFID) = zf.SequenceNumber
        m_drZipFile(cZipFile) = zf.Name
        m_drZipFile(cPath) = zf.Path
        m_drZipFile(cZipSize) = zf.Size
        m_drZipFile(cDLM) = zf.DLM
        m_dtZipFile.Rows.Add(m_drZipFile)
        m_bIsDirty = True
    End Sub

    ''' <summary>
    ''' Same detached-row pattern as ZipInfo_New: set columns through ZipFile_Item, then call
    ''' ZipFile_Save to append.
    ''' </summary>
    Public Sub ZipFile_New()
        m_drZipFile = m_dtZipFile.NewRow()
    End Sub

    Public Sub ZipFile_Save()
        m_dtZipFile.Rows.Add(m_drZipFile)
    End Sub

    ''' <summary>
    ''' Returns Nothing when the table is missing, empty, or has no row with this key. The current
    ''' row is moved as a side effect, and to Nothing on a miss, so later ZipFile_Item calls act on
    ''' the found row. Building the ZipFile from the row also raises the shared sequence counter.
    ''' </summary>
    Public Function ZipFile_Find(ByVal SequenceNumber As Int32) As ZipFile
        If m_dtZipFile Is Nothing Then
            Return Nothing
        End If
        If m_dtZipFile.Rows.Count = 0 Then
            Return Nothing
        End If
        m_drZipFile = m_dtZipFile.Rows.Find(SequenceNumber)
        If m_drZipFile Is Nothing Then
            Return Nothing
        End If
        Return New ZipFile(m_drZipFile)

    End Function

    ''' <summary>
    ''' Builds a filter on the link column; for SequenceID 3 the expression is "fID=3" and the entry
    ''' rows of archive 3 are returned.
    ''' </summary>
    Public Function ZipFile_ZippedFiles(ByVal SequenceID As Int32) As DataRow()
        Return m_dtZippedFile.Select(cFID & "=" & SequenceID.ToString)
    End Function

#End Region

#Region "ZippedFile"

    Public Const cZippedFile As String = "ZippedFile"
    Public Const cFileName As String = "FileName"

    Public Const cFileSize As String = "FileSize"
    Public Const cCompSize As String = "CompSize"
    Public Const cUnCompSize As String = "UnCompSize"
    Public Const cCM As String = "CM"
    Public Const cVM As String = "VM"
    Public Const cVE As String = "VE"
    Public Const cCmt As String = "Cmt"
    Public Const cGPF As String = "GPF"
    Public Const cZID As String = "zID"
    Public Const cZippedCnt As String = "ZippedCnt"

    Private m_dtZippedFile As DataTable
    Private m_drZippedFile As DataRow
    ''' <summary>
    ''' fID holds the owning archive's SequenceNumber and DLM holds the entry's modified time; the
    ''' names pair with the type array below by position.
    ''' </summary>
    Private m_sZippedFileFields() As String = { _
    cZID, _
    cFID, _
    cFileName, _
    cPath, _
    cCompSize, _
    cUnCompSize, _
    cCM, _
    cVM, _
    cVE, _
    cCmt, _
    cDLM, _
    cGPF _
    }
    Private m_nZippedFileTypes() As Type = { _
    GetType(System.Int32), _
    GetType(System.Int32), _
    GetType(System.String), _
    GetType(System.String), _
    GetType(System.Int64), _
    GetType(System.Int64), _
    GetType(System.UInt16), _
    GetType(System.UInt16), _
    GetType(System.UInt16), _
    GetType(System.String), _
    GetType(DateTime), _
    GetType(System.UInt16) _
    }
    Private m_sZippedFileKeys() As String = { _
    cZID _
    }

    Public ReadOnly Property ZippedFiles() As DataTable
        Get
            Return m_dtZippedFile
        End Get
    End Property

    Public Property ZippedFile_Item(ByVal ColumnName As String) As Object
        Get
            Return m_drZippedFile(ColumnName)
        End Get
        Set(ByVal value As Object)
            m_drZippedFile(ColumnName) = value
            m_bIsDirty = True
        End Set
    End Property

    Public Property ZippedFile_Item(ByVal ColumnIndex As Int32) As Object
        Get
            Return m_drZippedFile(ColumnIndex)
        End Get
        Set(ByVal value As Object)
            m_drZippedFile(ColumnIndex) = value
            m_bIsDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Maps each ZippedFile property to its column, appends the row and marks the data dirty. The
    ''' zID key must be unique in the table.
    ''' </summary>
    Public Sub ZippedFile_Add(ByVal zd As ZippedFile)
        m_drZippedFile = m_dtZippedFile.NewRow()
        m_drZippedFile(cZID) = zd.SequenceNumber
        m_drZippedFile(cFID) = zd.ZipFileID
        m_drZippedFile(cFileName) = zd.Name
        m_drZippedFile(cPath) = zd.Path
        m_drZippedFile(cCompSize) = zd.CompressedSize
        m_drZippedFile(cUnCompSize) = zd.UnCompressedSize
        m_drZippedFile(cCM) = zd.CompressionMethod
        m_drZippedFile(cVM) = zd.VersionMadeBy
        m_drZippedFile(cVE) = zd.VersionToExtract
        m_drZippedFile(cCmt) = zd.Comment
        m_drZippedFile(cDLM) = zd.Modified
        m_drZippedFile(cGPF) = zd.GeneralPurposeFlag
        m_dtZippedFile.Rows.Add(m_drZippedFile)
        m_bIsDirty = True
    End Sub
    Public Sub ZippedFile_New()
        m_drZippedFile = m_dtZippedFile.NewRow()
    End Sub

    Public Sub ZippedFile_Save()
        m_dtZippedFile.Rows.Add(m_drZippedFile)
    End Sub

    ''' <summary>
    ''' Same lookup as ZipFile_Find but over entries; it moves the current entry row the same way.
    ''' </summary>
    Public Function ZippedFile_Find(ByVal SequenceNumber As Int32) As ZippedFile
        If m_dtZippedFile Is Nothing Then
            Return Nothing
        End If
        If m_dtZippedFile.Rows.Count = 0 Then
            Return Nothing
        End If
        m_drZippedFile = m_dtZippedFile.Rows.Find(SequenceNumber)
        If m_drZippedFile Is Nothing Then
            Return Nothing
        End If
        Return New ZippedFile(m_drZippedFile)

    End Function

    ''' <summary>
    ''' Matches the whole file name exactly. Single quotes are doubled so the filter stays valid;
    ''' O'Neil.txt becomes FileName='O''Neil.txt'. The view is read-only and CurrentRows leaves out
    ''' deleted rows.
    ''' </summary>
    Public Function ZippedFile_Find(ByVal FileName As String) As DataView
        Dim mydv As System.Data.DataView
        mydv = New DataView(m_dtZippedFile, "FileName='" & Replace(FileName, "'", "''") & "'", "", DataViewRowState.CurrentRows)
        mydv.AllowDelete = False
        mydv.AllowEdit = False
        mydv.AllowNew = False
        Return mydv

    End Function

    ''' <summary>
    ''' A read-only view of all current entries ordered by file name, leaving the table order
    ''' unchanged.
    ''' </summary>
    Public Function ZippedFile_Sorted() As System.Data.DataView
        Dim mydv As System.Data.DataView
        mydv = New DataView(m_dtZippedFile, "", "FileName ASC", DataViewRowState.CurrentRows)
        mydv.AllowDelete = False
        mydv.AllowEdit = False
        mydv.AllowNew = False
        Return mydv
    End Function

#End Region

    Public Sub New()
        'define a new data set
        m_bIsDirty = False
        ' ZipInfo_Get adds the default info row, but IsDirty stays False because that path never
        ' sets it.
        NewCommon()
        ZipInfo_Get()
    End Sub

    ''' <summary>
    ''' IsDirty starts True here, even though the data has just been read from disk.
    ''' </summary>
    Public Sub New(ByVal FileName As String)

        'define a new data set by restoring in the file
        m_bIsDirty = True

        ' The schema must exist before ReadXml so the loaded rows fill these typed, keyed tables.
        ' ZipInfo_Get runs after the read so an info row from the file is reused instead of being
        ' duplicated.
        NewCommon()

        m_ds.ReadXml(FileName)
        ZipInfo_Get()

    End Sub

    Private Sub NewCommon()
        ' The product name becomes the DataSet name and the root element of the saved XML.
        m_ds = New DataSet(My.Application.Info.ProductName)
        'Store:
        ' ZipInfo - a table to hold the information about the search
        ' ZipFiles - the names of the zipfiles
        ' ZippedFiles - the entries within the zipfile

        Try
            ' If SetSchema throws, the message is shown and the error goes no further; any tables
            ' not yet built stay Nothing, which is the case the Find methods check for.
            m_dtZipInfo = CreateSchema.SetSchema(m_ds, cZipInfo, _
                            m_sZipInfoFields, m_nZipInfoTypes, _
                            m_sZipInfoKeys)

            m_dtZipFile = CreateSchema.SetSchema(m_ds, cZipFile, _
                            m_sZipFileFields, m_nZipFileTypes, _
                                m_sZipFileKeys)

            m_dtZippedFile = CreateSchema.SetSchema(m_ds, cZippedFile, _
                            m_sZippedFileFields, m_nZippedFileTypes, _
                                m_sZippedFileKeys)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub

    Public Sub Save(ByVal FileName As String)

        ' AcceptChanges marks every row Unchanged before writing. WriteSchema puts the column
        ' types and keys into the file, so the file constructor can restore them with ReadXml.
        m_ds.AcceptChanges()
        m_ds.WriteXml(FileName, XmlWriteMode.WriteSchema)
        m_bIsDirty = False

    End Sub

End Class

Public Class ZipFile
    Private m_nSequenceNumber As Int32
    Private m_sName As String
    Private m_sPath As String
    Private m_nSize As Int64
    Private m_dDLM As DateTime

    ''' <summary>
    ''' Shared by every ZipFile in the process. Each parameterless New increments it and takes the
    ''' result. The DataRow constructor raises it to the largest fID seen, so after loading rows
    ''' with fID 5 and 2 the next new ZipFile gets 6. Reading a file alone does not move it; only
    ''' rows turned into ZipFile objects do.
    ''' </summary>
    Private Shared m_MasterSequenceNumber As Int32 = 0

    Public Property SequenceNumber() As Int32
        Get
            Return m_nSequenceNumber
        End Get
        Set(ByVal value As Int32)
            m_nSequenceNumber = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_sName
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as an empty string, so Name never returns Nothing; Path does the
            ' same.
            If value Is Nothing Then
                m_sName = String.Empty
            Else
                m_sName = value
            End If
        End Set
    End Property

    Public Property Path() As String
        Get
            Return m_sPath
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                m_sPath = String.Empty
            Else
                m_sPath = value
            End If
        End Set
    End Property

    Public Property Size() As Int64
        Get
            Return m_nSize
        End Get
        Set(ByVal value As Int64)
            m_nSize = value
        End Set
    End Property

    Public Property DLM() As DateTime
        Get
            Return m_dDLM
        End Get
        Set(ByVal value As DateTime)
            m_dDLM = value
        End Set
    End Property

    Public Sub New()
        m_MasterSequenceNumber += 1
        m_nSequenceNumber = m_MasterSequenceNumber
        m_sName = String.Empty
        m_sPath = String.Empty
        m_nSize = 0
        m_dDLM = DateTime.MinValue
    End Sub

    ''' <summary>
    ''' Goes through the property setters, so the Nothing handling applies. CInt, CStr, CLng and
    ''' CDate fail on DBNull, so every column must hold a value.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        Me.SequenceNumber = CInt(dr.Item(ZipData.cFID))
        If m_nSequenceNumber > m_MasterSequenceNumber Then
            m_MasterSequenceNumber = m_nSequenceNumber
        End If
        Me.Name = CStr(dr.Item(ZipData.cZipFile))
        Me.Path = CStr(dr.Item(ZipData.cPath))
        Me.Size = CLng(dr.Item(ZipData.cZipSize))
        Me.DLM = CDate(dr.Item(ZipData.cDLM))
    End Sub

    ''' <summary>
    ''' The next parameterless ZipFile gets 1; call this before building a new catalogue so its ids
    ''' do not continue from the last one.
    ''' </summary>
    Public Shared Sub ResetSequence()
        m_MasterSequenceNumber = 0
    End Sub

End Class
