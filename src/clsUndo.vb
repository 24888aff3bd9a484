' Holds a single undo record. It stores the parent and child objects affected by an action, the
' same pair as it was before the action, a depth, an action string, and a reference to the whole
' track collection. The class only stores these values and does nothing to restore them, so the
' meaning of Action and which objects get set depend on the calling code. The empty constructor
' leaves every reference as Nothing and Depth at 0.
Imports System.Drawing.Printing

Public Class clsUndo

    Private m_ChildObject As Object
    Private m_ParentObject As Object
    Private m_PrevChildObject As Object
    Private m_PrevParentObject As Object
    Private m_Depth As Double
    Private m_Action As String
    ''' <summary>
    ''' Stores a reference to the shared track collection rather than a copy, so later edits to the
    ''' tracks are visible through it.
    ''' </summary>
    Private m_AllTracks As clsTrackObject


    Public Sub New()

    End Sub

    Public Property AllTracks() As clsTrackObject
        Get
            Return m_AllTracks
        End Get
        Set(ByVal Value As clsTrackObject)
            m_AllTracks = Value
        End Set
    End Property

    Public Property PrevParentObject() As Object
        Get
            Return m_PrevParentObject
        End Get
        Set(ByVal Value As Object)
            m_PrevParentObject = Value
        End Set
    End Property

    Public Property PrevChildObject() As Object
        Get
            Return m_PrevChildObject
        End Get
        Set(ByVal Value As Object)
            m_PrevChildObject = Value
        End Set
    End Property

    Public Property ChildObject() As Object
        Get
            Return m_ChildObject
        End Get
        Set(ByVal Value As Object)
            m_ChildObject = Value
        End Set
    End Property

    Public Property ParentObject() As Object
        Get
            Return m_ParentObject
        End Get
        Set(ByVal Value As Object)
            m_ParentObject = Value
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

    Public Property Action() As String
        Get
            Return m_Action
        End Get
        Set(ByVal Value As String)
            m_Action = Value
        End Set
    End Property

End Class
