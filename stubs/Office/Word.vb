' Stand-in for Microsoft Word. PelleDex drives Word through its interop names
' (Microsoft.Office.Interop.Word); there is no Word and no COM here, so these plain classes take its
' place, with only the members PelleDex calls. A document is an XHTML file (Word opens HTML too):
' its <table> elements are the document's tables, their <tr> and <td> the rows and cells, and a
' position (Range.Start/End) is the number of a cell in document order. What PelleDex asks of Word
' (file opened, rows added, rows pasted from the clipboard, file saved) is done on that document and
' told on stderr; SaveAs writes the document as it stands.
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
        Public ReadOnly Documents As New Documents
        Public DisplayAlerts As WdAlertLevel
        Public WindowState As WdWindowState
        Public ScreenUpdating As Boolean
        Private m_Visible As Boolean

        ' A visible Word shows the user its open documents; the stand-in names them.
        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                If value Then Tell("visible, open: " & String.Join(", ", Documents.OpenDocuments.Select(Function(d) d.FullName)))
            End Set
        End Property

        ' There is no window to bring forward or repaint.
        Public Sub Activate()
        End Sub
        Public Sub ScreenRefresh()
        End Sub

        Public Sub Quit() Implements _Application.Quit
            Documents.OpenDocuments.Clear()
            Tell("quit")
        End Sub

        Friend Shared Sub Tell(ByVal Text As String)
            Console.Error.WriteLine("Word stand-in: " & Text)
        End Sub
    End Class

    Public Class Documents
        Friend ReadOnly OpenDocuments As New List(Of Document)

        Public Function Open(ByVal FileName As Object) As Document
            Dim Doc As New Document(CStr(FileName), Me)
            OpenDocuments.Add(Doc)
            Application.Tell("opened " & Doc.FullName)
            Return Doc
        End Function
    End Class

    Public Class Document
        Implements _Document
        Public ReadOnly ActiveWindow As New Window
        Private m_FullName As String
        Private ReadOnly m_Content As XDocument
        Private ReadOnly m_Owner As Documents

        Friend Sub New(ByVal FileName As String, ByVal Owner As Documents)
            m_FullName = FileName
            m_Content = XDocument.Parse(IO.File.ReadAllText(FileName))
            m_Owner = Owner
        End Sub

        Public ReadOnly Property FullName() As String
            Get
                Return m_FullName
            End Get
        End Property

        Public ReadOnly Property Tables(ByVal Index As Integer) As Table
            Get
                Return New Table(Me, Member(Tagged(m_Content, "table"), Index))
            End Get
        End Property

        Public Function Range(ByVal Start As Object, ByVal [End] As Object) As Range
            Return New Range(Me, CInt(Start), CInt([End]))
        End Function

        Public Sub Activate()
        End Sub

        ' Rows are added straight into the document, so there are no tracked revisions to accept.
        Public Sub AcceptAllRevisions()
        End Sub

        Public Sub SaveAs(ByVal FileName As Object)
            m_FullName = CStr(FileName)
            IO.File.WriteAllText(m_FullName, m_Content.ToString)
            Application.Tell("saved " & m_FullName)
        End Sub

        ' What was not saved with SaveAs is dropped, as Close(False) asks.
        Public Sub Close(ByVal SaveChanges As Object) Implements _Document.Close
            m_Owner.OpenDocuments.Remove(Me)
            Application.Tell("closed " & m_FullName)
        End Sub

        ' Every cell of the document in order; a cell's index is its position.
        Friend Function Cells() As List(Of XElement)
            Return Tagged(m_Content, "td", "th")
        End Function

        Friend Shared Function Tagged(ByVal Parent As XContainer, ByVal ParamArray Names() As String) As List(Of XElement)
            Return Parent.Descendants.Where(Function(e) Names.Contains(e.Name.LocalName)).ToList
        End Function

        ' Word's 1-based collections refuse an index they do not hold.
        Friend Shared Function Member(ByVal Items As List(Of XElement), ByVal Index As Integer) As XElement
            If Index < 1 OrElse Index > Items.Count Then Throw New ArgumentException("The requested member of the collection does not exist.")
            Return Items(Index - 1)
        End Function
    End Class

    Public Class Window
        Public ReadOnly View As New View
    End Class
    Public Class View
        Public ReadOnly Zoom As New Zoom
    End Class
    Public Class Zoom
        Public Percentage As Integer
    End Class

    Public Class Table
        Public ReadOnly Rows As Rows
        Private ReadOnly m_Doc As Document

        Friend Sub New(ByVal Doc As Document, ByVal Element As XElement)
            m_Doc = Doc
            Rows = New Rows(Doc, Element)
        End Sub

        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Return New Cell(m_Doc, Document.Member(Rows(Row).Cells, Column))
        End Function
    End Class

    Public Class Rows
        Private ReadOnly m_Doc As Document
        Private ReadOnly m_Table As XElement

        Friend Sub New(ByVal Doc As Document, ByVal Table As XElement)
            m_Doc = Doc
            m_Table = Table
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Document.Tagged(m_Table, "tr").Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As Row
            Get
                Return New Row(m_Doc, Document.Member(Document.Tagged(m_Table, "tr"), Index))
            End Get
        End Property

        ' Like Word, the new last row copies the cells of the row above it, empty.
        Public Sub Add()
            Dim Last As XElement = Document.Tagged(m_Table, "tr").Last
            Dim NewRow As New XElement(Last)
            For Each c As XElement In Document.Tagged(NewRow, "td", "th")
                c.Value = ""
            Next
            Last.AddAfterSelf(NewRow)
        End Sub
    End Class

    Public Class Row
        Private ReadOnly m_Doc As Document
        Friend ReadOnly Cells As List(Of XElement)

        Friend Sub New(ByVal Doc As Document, ByVal Element As XElement)
            m_Doc = Doc
            Cells = Document.Tagged(Element, "td", "th")
        End Sub

        Public Function Range() As Range
            Dim All As List(Of XElement) = m_Doc.Cells
            Return New Range(m_Doc, All.IndexOf(Cells.First), All.IndexOf(Cells.Last))
        End Function
    End Class

    Public Class Cell
        Public ReadOnly Range As Range

        Friend Sub New(ByVal Doc As Document, ByVal Element As XElement)
            Dim Position As Integer = Doc.Cells.IndexOf(Element)
            Range = New Range(Doc, Position, Position)
        End Sub
    End Class

    Public Class Range
        Public ReadOnly Start As Integer
        Public ReadOnly [End] As Integer
        Private ReadOnly m_Doc As Document

        Friend Sub New(ByVal Doc As Document, ByVal Start As Integer, ByVal [End] As Integer)
            m_Doc = Doc
            Me.Start = Start
            Me.End = [End]
        End Sub

        Public ReadOnly Property ParagraphFormat() As ParagraphFormat
            Get
                Return New ParagraphFormat(m_Doc.Cells.Skip(Start).Take([End] - Start + 1))
            End Get
        End Property

        ' Paste works on the range itself, so the selection is not kept.
        Public Sub [Select]()
        End Sub

        ' Clipboard text, one row a line and one cell a tab, fills the table from the range's first
        ' cell on, adding rows at the end of the table as needed.
        Public Sub Paste()
            Dim First As XElement = m_Doc.Cells(Start)
            Dim Table As XElement = First.Ancestors.First(Function(e) e.Name.LocalName = "table")
            Dim Rows As New Rows(m_Doc, Table)
            Dim RowNumber As Integer = Document.Tagged(Table, "tr").IndexOf(First.Parent) + 1
            Dim Column As Integer = Document.Tagged(First.Parent, "td", "th").IndexOf(First)
            Dim Lines() As String = System.Windows.Forms.Clipboard.GetText.TrimEnd(ChrW(13), ChrW(10)).Split({vbCrLf}, StringSplitOptions.None)
            For Each Line As String In Lines
                If RowNumber > Rows.Count Then Rows.Add()
                Dim Cells As List(Of XElement) = Rows(RowNumber).Cells
                Dim Values() As String = Line.Split(ChrW(9))
                For i As Integer = 0 To Math.Min(Values.Length, Cells.Count - Column) - 1
                    Cells(Column + i).Value = Values(i)
                Next
                RowNumber += 1
            Next
            Application.Tell("pasted " & Lines.Length & " rows into table of " & m_Doc.FullName)
        End Sub
    End Class

    ' The alignment is kept on the range's cells as HTML's align attribute.
    Public Class ParagraphFormat
        Private ReadOnly m_Cells As IEnumerable(Of XElement)

        Friend Sub New(ByVal Cells As IEnumerable(Of XElement))
            m_Cells = Cells
        End Sub

        Public WriteOnly Property Alignment() As WdParagraphAlignment
            Set(ByVal value As WdParagraphAlignment)
                For Each c As XElement In m_Cells
                    c.SetAttributeValue("align", {"left", "center", "right", "justify"}(value))
                Next
            End Set
        End Property
    End Class
End Namespace
