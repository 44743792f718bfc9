''' <summary>
''' Orders ListView rows by the text or tag of one subitem column. Each constructor fixes the column
''' and the direction, and can also take an array of type codes, one per column. Compare picks the
''' code for the column and parses both values to match it, and descending order comes from swapping
''' the two rows. A conversion failure makes Compare return 0, so unparseable values count as equal.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer
    Private m_col As Integer
    Private m_bAscending As Boolean
    Private m_cColumnTypes() As Char
    ''' <summary>
    ''' Last index covered by m_cColumnTypes; it stays -1 when no array is given, so every column
    ''' then compares as text.
    ''' </summary>
    Private m_nMaxColumn As Integer = -1

    Public Sub New()
        m_col = 0
        m_bAscending = True
    End Sub

    Public Sub New(ByVal column As Integer)
        m_col = column
        m_bAscending = True
    End Sub
    Public Sub New(ByVal column As Integer, ByVal Sort_Ascending As Boolean)
        m_col = column
        m_bAscending = Sort_Ascending
    End Sub
    Public Sub New(ByVal column As Integer, ByVal columnTypes() As Char)
        m_col = column
        m_cColumnTypes = columnTypes
        m_nMaxColumn = m_cColumnTypes.GetUpperBound(0)
        m_bAscending = True
    End Sub
    Public Sub New(ByVal column As Integer, ByVal columnTypes() As Char, ByVal Sort_Ascending As Boolean)
        m_col = column
        m_cColumnTypes = columnTypes
        m_nMaxColumn = m_cColumnTypes.GetUpperBound(0)
        m_bAscending = Sort_Ascending
    End Sub
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim ColumnType As Char
        Dim nReturn As Integer
        Dim tag_x As Object = Nothing
        Dim tag_y As Object = Nothing
        Dim itemx As ListViewItem
        Dim itemy As ListViewItem
        Dim sx, sy As String
        itemx = CType(x, ListViewItem)
        itemy = CType(y, ListViewItem)
        ' Descending order swaps which row feeds sx and tag_x, which reverses every comparison
        ' without negating any result.
        If m_bAscending Then
            sx = itemx.SubItems(m_col).Text
            tag_x = itemx.SubItems(m_col).Tag
            sy = itemy.SubItems(m_col).Text
            tag_y = itemy.SubItems(m_col).Tag
        Else
            sy = itemx.SubItems(m_col).Text
            tag_y = itemx.SubItems(m_col).Tag
            sx = itemy.SubItems(m_col).Text
            tag_x = itemy.SubItems(m_col).Tag
        End If

        If m_col > m_nMaxColumn Then
            ColumnType = "S"c
        Else
            ColumnType = m_cColumnTypes(m_col)
        End If
        Try
            Select Case ColumnType
                Case "S"c
                    nReturn = String.Compare(sx, sy)
                Case "D"c
                    nReturn = CType(sx, DateTime).CompareTo(CType(sy, DateTime))
                Case "F"c
                    nReturn = CDbl(sx).CompareTo(CDbl(sy))
                Case "I"c
                    ' Only the sign matters to the sort: "3" against "10" gives -7, which puts the
                    ' row with 3 first.
                    nReturn = CInt(sx) - CInt(sy)
                Case "L"c
                    If CLng(sx) < CLng(sy) Then
                        nReturn = -1
                    ElseIf CLng(sx) > CLng(sy) Then
                        nReturn = 1
                    Else
                        nReturn = 0
                    End If
                Case "T"c
                    ' build TimeSpans from sx and sy and compare them
                    Dim tsx As System.TimeSpan
                    Dim tsy As System.TimeSpan
                    tsx = TimeSpan.Parse(sx)
                    tsy = TimeSpan.Parse(sy)
                    Return TimeSpan.Compare(tsx, tsy)
                Case "V"c
                    ' build Versions from sx and sy and compare them
                    Dim vx As New Version(sx)
                    Dim vy As New Version(sy)
                    Return vx.CompareTo(vy)
                ' The tag-based codes let the shown text be formatted freely while the rows still
                ' sort on the raw value.
                Case "1"c
                    Dim nx As Integer = CInt(tag_x)
                    Dim ny As Integer = CInt(tag_y)
                    Return nx - ny
                Case "2"c
                    Dim lx As Long = CLng(tag_x)
                    Dim ly As Long = CLng(tag_y)
                    If lx < ly Then Return -1 Else _
                    If lx > ly Then Return 1 Else Return 0
                Case "9"c
                    Dim dix As DateTime
                    Dim diy As DateTime
                    dix = CType(tag_x, DateTime)
                    diy = CType(tag_y, DateTime)
                    Return DateTime.Compare(dix, diy)
                Case Else
                    nReturn = String.Compare(sx, sy)
            End Select
        Catch ex As System.Exception
            ' A failed parse or cast, such as "n/a" in a date column, makes the two rows compare
            ' as equal.
            nReturn = 0
        End Try
        Return nReturn
    End Function
End Class
