' Holds one image placed at a depth, with a width and height and the integer key that
' clsBitmapObject assigns when the item is added.
Option Strict On


<Serializable()> _
Public Class clsBitmapItem

    Private m_Image As Bitmap
    Private m_Width As Integer
    Private m_Height As Integer
    Private m_Depth As Double
    Private m_Key As Integer

    Public Property Key() As Integer
        Get
            Return Me.m_Key
        End Get
        Set(ByVal Value As Integer)
            Me.m_Key = Value
        End Set
    End Property
    Public Property Image() As Bitmap
        Get
            Return m_Image
        End Get
        Set(ByVal Value As Bitmap)
            ' Assigning an image copies its pixel size into Width and Height; assigning Nothing
            ' keeps the previous sizes, and both can still be overridden afterwards.
            m_Image = Value
            If Not Value Is Nothing Then
                m_Width = Value.Width
                m_Height = Value.Height
            End If
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return m_Width
        End Get
        Set(ByVal Value As Integer)
            m_Width = Value
        End Set
    End Property
    Public Property Height() As Integer
        Get
            Return m_Height
        End Get
        Set(ByVal Value As Integer)
            m_Height = Value
        End Set
    End Property
    Public Property Depth() As Double
        Get
            Return m_Depth
        End Get
        Set(ByVal Value As Double)
            m_Depth = Value
        End Set
    End Property


End Class
