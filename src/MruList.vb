Option Strict On
Option Explicit On

''' <summary>
''' A most-recently-used history list. Only its size is kept: SaveToRegistry writes MaxEntries
''' under the program's registry key, in a value named after the list.
''' </summary>
Public Class MruList
    Private m_sName As String
    Private m_nMaxEntries As Integer

    Public Property MaxEntries() As Integer
        Get
            Return m_nMaxEntries
        End Get
        Set(ByVal value As Integer)
            m_nMaxEntries = value
        End Set
    End Property

    Public Sub New(ByVal Name As String, ByVal MaxEntries As Integer)
        m_sName = Name
        m_nMaxEntries = MaxEntries
    End Sub

    Public Sub SaveToRegistry()
        MainForm.SaveRegistryValue(m_sName, m_nMaxEntries)
    End Sub

End Class
