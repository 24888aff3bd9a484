' Holds the form's shared state as fields: loaded tracks, scales, curve attributes, header,
' selection, undo snapshots, font, color and drawing mode flags. Field initializers run before
' InitializeComponent in the constructor, so these objects exist once designer setup starts.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private WorkString As New System.Text.StringBuilder
    Private MyCurveAttributes As New clsAttributes
    Private MyScales As New clsScaleObject
    Private AllTracks As New clsTrackObject 'All loaded tracks
    Private Header As IControlLookUp = New clsGPXHeader
    Private SelectedSymbols As New clsAllSelectedItems
    Private CollUndoLastChanges As New List(Of clsTrackObject) 'Undo stuff
    Private CreateTIFFBitmap As Boolean = False
    Private m_LastSavedFileName As String = ""

    Private CurrentFont As Font = New Font("Arial", 10, FontStyle.Regular)

    Private CurrentColor As Color = Color.Black
    Private Deleg As New LabelToText(AddressOf GenericLabelDoubleClick)



    Private RulerEnable As Boolean = False

    Private MouseDownEvent As Boolean = False

    Private DrawArrow As Boolean = False

    Private EditDataCurveAtDepth As Double = 0

    Private MultiSelect As Boolean = False

    Private pBusy As Boolean = False

    Private NewUndo As New UndoDelegate(AddressOf CallAsynchUndo)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The components container is disposed only on explicit disposal and only when it was
            ' created; a finalizer call passes False.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its handle if components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
