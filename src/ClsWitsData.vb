''' <summary>
''' Holds four Double values (Gas, Rop, HoleDepth, LagDepth), each with a private field and a
''' matching read/write property that stores and returns it unchanged.
''' </summary>
Public Class ClsWitsData
    ''' <summary>
    ''' Every field starts at -9999, so reading any property before its setter runs gives -9999
    ''' rather than 0.
    ''' </summary>
    Private m_Gas As Double = -9999
    Private m_ROP As Double = -9999
    Private m_LagDepth As Double = -9999
    Private m_HoleDepth As Double = -9999

    Public Property Gas() As Double
        Get
            Return (m_Gas)
        End Get
        Set(ByVal value As Double)
            ' No check is made here or in the other setters, so any Double is kept as given.
            m_Gas = value
        End Set
    End Property

    Public Property Rop() As Double
        Get
            Return (m_ROP)
        End Get
        Set(ByVal value As Double)
            m_ROP = value
        End Set
    End Property

    Public Property HoleDepth() As Double
        Get
            Return (m_HoleDepth)
        End Get
        Set(ByVal value As Double)
            m_HoleDepth = value
        End Set
    End Property

    Public Property LagDepth() As Double
        Get
            Return (m_LagDepth)
        End Get
        Set(ByVal value As Double)
            m_LagDepth = value
        End Set
    End Property

End Class
