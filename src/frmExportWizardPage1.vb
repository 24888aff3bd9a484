''' <summary>
''' First step of the wizard. The caller reads PressedNext and DatabasesToExport after the form
''' closes itself. Closing (not hiding) ends ShowDialog without disposing the form, and lets Mono
''' enable again the forms that ShowDialog disabled; pages 2 and 3 do the same.
''' </summary>
Public Class frmExportWizardPage1

    Private m_PressedNext As Boolean
    Private m_ExportDataBase() As String

    Public ReadOnly Property PressedNext() As Boolean
        Get
            Return m_PressedNext
        End Get
    End Property

    Public ReadOnly Property DatabasesToExport() As String()
        Get
            Return m_ExportDataBase
        End Get
    End Property

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim nNumItems As Integer
        Dim nCurrItem As Integer
        ' Holds the upper bound, not the count. It is -1 when nothing is checked.
        nNumItems = chkDatabases.CheckedItems.Count - 1
        ' With no format checked, the form stays open and DatabasesToExport keeps its previous
        ' array.
        If nNumItems < 0 Then
            m_PressedNext = False
            Exit Sub
        End If
        ReDim m_ExportDataBase(nNumItems)
        For nCurrItem = 0 To chkDatabases.CheckedItems.Count - 1
            m_ExportDataBase(nCurrItem) = chkDatabases.CheckedItems(nCurrItem).ToString
        Next nCurrItem

        m_PressedNext = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_PressedNext = False
        Me.Close()
    End Sub
End Class
