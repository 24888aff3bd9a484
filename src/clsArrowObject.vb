' Holds a list of arrows, draws those touching a depth window and finds the arrow under a mouse
' point from the regions the drawn arrows leave behind. RenderArrows must run before ArrowAtMouse,
' because selecting the window clears every arrow's Rgn and a region is rebuilt only when an arrow
' is drawn.
Option Strict On

<Serializable()> _
Public Class clsArrowObject

    Private m_ArrowItems As ArrayList

    Public Sub New()
        m_ArrowItems = New ArrayList(20)
    End Sub

    Public Sub AddArrow(ByRef arg As clsArrowItem)
        m_ArrowItems.Add(arg)
    End Sub
    Public Sub ClearArrows()
        m_ArrowItems.Clear()
    End Sub
    Public Sub RemoveArrow(ByRef arg As clsArrowItem)
        m_ArrowItems.Remove(arg)
    End Sub

    Private Function ArrowsInDepthRange(ByVal StartDepth As Double, ByVal EndDepth As Double) As clsArrowItem()
        Dim ArrowItem As clsArrowItem
        Dim number As Integer
        Dim retval() As clsArrowItem

        number = 0
        For Each ArrowItem In m_ArrowItems
            ' Clearing every Rgn here means arrows outside the window cannot be picked until they
            ' are drawn again.
            ArrowItem.Rgn = Nothing
            ' An arrow counts if its start or its end lies in the inclusive window; an arrow whose
            ' ends both lie outside, spanning the whole window, is left out.
            If ArrowItem.StartDepth >= StartDepth And ArrowItem.StartDepth <= EndDepth Then
                number += 1
            ElseIf ArrowItem.EndDepth >= StartDepth And ArrowItem.EndDepth <= EndDepth Then
                number += 1
            End If
        Next

        ' Counting first sizes the array exactly; with no match, ReDim to -1 yields an empty
        ' array.
        ReDim retval(number - 1)
        number = 0
        For Each ArrowItem In m_ArrowItems
            If ArrowItem.StartDepth >= StartDepth And ArrowItem.StartDepth <= EndDepth Then
                retval(number) = ArrowItem
                number += 1
            ElseIf ArrowItem.EndDepth >= StartDepth And ArrowItem.EndDepth <= EndDepth Then
                retval(number) = ArrowItem
                number += 1
            End If
        Next
        Return retval
    End Function


    Public Function ArrowAtMouse(ByVal gr As Graphics, ByVal x As Double, ByVal y As Double) As clsArrowItem
        ' returns the first arrow that is encountered with mouse at position (X,Y)
        ' This function needs the graphics object to do its work.
        Dim ArrowItem As clsArrowItem
        Dim Found As Boolean = False
        Dim currentClip As Region

        currentClip = gr.Clip

        ' Arrows are tried in insertion order and the first hit wins; after Exit For, ArrowItem
        ' still holds that arrow.
        For Each ArrowItem In m_ArrowItems
            If Not ArrowItem.Rgn Is Nothing Then
                gr.Clip = ArrowItem.Rgn
                ' IsPointInRegion checks if the coordinate (in plot units)
                ' is in the region.
                If IsPointInRegion(ArrowItem.Rgn, x, y) = True Then
                    Found = True
                    Exit For
                End If
            End If
        Next
        ' Puts back the clip the caller had before the loop.
        gr.Clip = currentClip

        If Found Then
            Return ArrowItem
        Else
            Return Nothing
        End If

    End Function

    Public Sub RenderArrows(ByVal gr As IGraphicsObject, ByVal StartDepth As Double, ByVal EndDepth As Double, ByVal Leftmargin As Double, ByVal StartY As Double, ByVal TrackWidth As Double, ByVal StepSize As Double, ByVal Inc As Double)
        Dim ArrowsInRange() As clsArrowItem
        Dim arrowx As clsArrowItem

        ArrowsInRange = Me.ArrowsInDepthRange(StartDepth, EndDepth)
        If ArrowsInRange Is Nothing Then Exit Sub

        For Each arrowx In ArrowsInRange
            gr.DrawArrow(arrowx, StartDepth, Leftmargin, TrackWidth, StepSize, Inc, StartY)
        Next
    End Sub


End Class
