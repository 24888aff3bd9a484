''' <summary>
''' Holds the in-memory backup archive. Each clsZipFileItem carries one file's bytes with its name
''' and relative folder. clsZipFile collects the items in a Hashtable keyed by a running count. Both
''' classes are Serializable, so the whole set can be written and read as one BinaryFormatter graph.
''' </summary>
<Serializable()> _
Public Class clsZipFile

    Private m_AllFiles As Hashtable
    Private m_cntr As Integer

    Public Sub New()
        m_AllFiles = New Hashtable
        m_cntr = 0
    End Sub

    Public WriteOnly Property AddFile() As clsZipFileItem
        Set(ByVal value As clsZipFileItem)
            ' Keys start at 1, and Clear does not reset the counter, so keys keep rising and Add
            ' never meets a duplicate key.
            m_cntr = m_cntr + 1
            m_AllFiles.Add(m_cntr, value)
        End Set
    End Property

    Public ReadOnly Property GetAllfiles() As Hashtable
        Get
            Return m_AllFiles
        End Get
    End Property

    Public Sub Clear()
        m_AllFiles.Clear()
    End Sub
End Class

<Serializable()> _
Public Class clsZipFileItem

    Private m_Directory As String
    Private m_Filename As String
    Private m_Data() As Byte

    Public Property Directory() As String
        Get
            Return m_Directory
        End Get
        Set(ByVal value As String)
            m_Directory = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return m_Filename
        End Get
        Set(ByVal value As String)
            m_Filename = value
        End Set
    End Property

    Public Property Data() As Byte()
        Get
            Return m_Data
        End Get
        Set(ByVal value As Byte())
            m_Data = value
        End Set
    End Property
End Class
