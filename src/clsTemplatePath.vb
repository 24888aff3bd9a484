' Holds three strings, a name, a path and an option string, each through a read-write property
' that stores and returns it as given; the Serializable attribute lets instances pass through .NET
' serialization.
Option Strict On

<Serializable()> Public Class clsTemplatePath
    Private m_ObjectName As String
    Private m_Value As String
    Private m_OptionString As String

    Public Property Name() As String
        Get
            Return m_ObjectName
        End Get
        Set(ByVal Value As String)
            m_ObjectName = Value
        End Set
    End Property

    Public Property Path() As String
        Get
            Return m_Value
        End Get
        Set(ByVal Value As String)
            m_Value = Value
        End Set
    End Property

    Public Property Options() As String
        Get
            Return m_OptionString
        End Get
        Set(ByVal Value As String)
            m_OptionString = Value
        End Set
    End Property
End Class
