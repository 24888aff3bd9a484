' Stand-in for Microsoft Excel. PelleDex drives Excel through its interop names
' (Microsoft.Office.Interop.Excel); there is no Excel and no COM here, so these plain classes take
' its place, with only the members PelleDex calls. They keep the workbooks PelleDex opens and tell
' on stderr what was opened and what a visible Excel shows.
Namespace Microsoft.Office.Interop.Excel
    Public Class Application
        Public ReadOnly Workbooks As New Workbooks
        Private m_Visible As Boolean

        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                If value Then Tell("visible, open: " & String.Join(", ", Workbooks.OpenWorkbooks.Select(Function(w) w.FullName)))
            End Set
        End Property

        Public Sub Quit()
            Workbooks.OpenWorkbooks.Clear()
            Tell("quit")
        End Sub

        Friend Shared Sub Tell(ByVal Text As String)
            Console.Error.WriteLine("Excel stand-in: " & Text)
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly OpenWorkbooks As New List(Of Workbook)

        ' Like Excel, a file that is not there cannot be opened.
        Public Function Open(ByVal Filename As String) As Workbook
            If Not IO.File.Exists(Filename) Then Throw New IO.FileNotFoundException("'" & Filename & "' could not be found.", Filename)
            Dim Book As New Workbook(Filename)
            OpenWorkbooks.Add(Book)
            Application.Tell("opened " & Filename)
            Return Book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly FullName As String

        Friend Sub New(ByVal Filename As String)
            FullName = Filename
        End Sub
    End Class
End Namespace
