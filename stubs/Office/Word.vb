'SKELETON: to be replaced
Namespace Microsoft.Office.Interop.Word
    Public Enum WdAlertLevel
        wdAlertsNone = 0
    End Enum
    Public Enum WdWindowState
        wdWindowStateMinimize = 2
    End Enum
    Public Enum WdParagraphAlignment
        wdAlignParagraphRight = 2
    End Enum
    Public Interface _Application
        Sub Quit()
    End Interface
    Public Interface _Document
        Sub Close(ByVal SaveChanges As Object)
    End Interface
    Public Class Application
        Implements _Application
        Public Documents As New Documents
        Public DisplayAlerts As WdAlertLevel
        Public WindowState As WdWindowState
        Public Visible As Boolean
        Public ScreenUpdating As Boolean
        Public Sub Activate()
        End Sub
        Public Sub ScreenRefresh()
        End Sub
        Public Sub Quit() Implements _Application.Quit
        End Sub
    End Class
    Public Class Documents
        Public Function Open(ByVal FileName As Object) As Document
            Return New Document
        End Function
    End Class
    Public Class Document
        Implements _Document
        Public ActiveWindow As New Window
        Private m_Tables As New List(Of Table)
        Public ReadOnly Property Tables(ByVal Index As Integer) As Table
            Get
                While m_Tables.Count < Index
                    m_Tables.Add(New Table)
                End While
                Return m_Tables(Index - 1)
            End Get
        End Property
        Public Function Range(ByVal Start As Object, ByVal [End] As Object) As Range
            Return New Range
        End Function
        Public Sub Activate()
        End Sub
        Public Sub AcceptAllRevisions()
        End Sub
        Public Sub SaveAs(ByVal FileName As Object)
        End Sub
        Public Sub Close(ByVal SaveChanges As Object) Implements _Document.Close
        End Sub
    End Class
    Public Class Window
        Public View As New View
    End Class
    Public Class View
        Public Zoom As New Zoom
    End Class
    Public Class Zoom
        Public Percentage As Integer
    End Class
    Public Class Table
        Public Rows As New Rows
        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Return New Cell
        End Function
    End Class
    Public Class Rows
        Public Count As Integer
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Row
            Get
                Return New Row
            End Get
        End Property
        Public Sub Add()
            Count += 1
        End Sub
    End Class
    Public Class Row
        Public Function Range() As Range
            Return New Range
        End Function
    End Class
    Public Class Cell
        Public Range As New Range
    End Class
    Public Class Range
        Public Start As Integer
        Public [End] As Integer
        Public ParagraphFormat As New ParagraphFormat
        Public Sub [Select]()
        End Sub
        Public Sub Paste()
        End Sub
    End Class
    Public Class ParagraphFormat
        Public Alignment As WdParagraphAlignment
    End Class
End Namespace
