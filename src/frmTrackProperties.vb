''' <summary>
''' A Windows form edits one track item: it shows the item's name, width and grid type, then writes
''' the user's changes back into the item and into the tree node that holds it. Setting EditNode to
''' a node whose Tag is a track item passes that item to EditThisTrackItem, whose setter fills the
''' controls through UpdateScreen. OK checks the width, then UpdateTrackItem turns the combo index
''' back into a grid object and a stored unit width. Combo indexes 0 to 9 carry the same meaning in
''' both directions, so UpdateScreen and UpdateTrackItem must change together.
''' </summary>
Public Class frmTrackProperties
    Private m_TrackItem As clsTrackItem
    Private m_TreeNode As TreeNode
    Public Property EditNode() As TreeNode
        Get
            EditNode = m_TreeNode
        End Get
        Set(ByVal Value As TreeNode)
            m_TreeNode = Value
            ' Any other Tag leaves the current item and the controls as they were.
            If TypeOf m_TreeNode.Tag Is clsTrackItem Then
                EditThisTrackItem = CType(m_TreeNode.Tag, clsTrackItem)
            End If
        End Set
    End Property
    Public Property EditThisTrackItem() As clsTrackItem
        Get
            EditThisTrackItem = m_TrackItem
        End Get
        Set(ByVal Value As clsTrackItem)
            m_TrackItem = Value
            ' UpdateScreen reads the item's values at once, so the value given here must not be
            ' Nothing.
            UpdateScreen()
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' This check guards the CDbl in UpdateTrackItem; on failure the form stays open and the
        ' item is not changed.
        If Not IsNumeric(txtTrackWidth.Text) Then
            MsgBox("Needs a numeric track width")
            Exit Sub
        End If
        UpdateTrackItem()
        Me.Close()

    End Sub

    Private Sub UpdateScreen()
        txtTrackname.Text = CStr(m_TrackItem.Item("TrackID"))

        Dim dTrackwidth As Double = CDbl(m_TrackItem.Item("Width"))
        txtTrackWidth.Text = Format(dTrackwidth, "#0.00")

        ' update combo... 
        Dim dNoUnitsWide As Double
        Dim dUnitWidth As Double
        dUnitWidth = CDbl(m_TrackItem.Item("UnitWidth"))
        ' For example, a log track 4 wide stores a UnitWidth of 2, so (4 + 0.005) / 2 = 2.0025,
        ' which falls in the 2 To 2.5 case and selects index 2. The 0.005 lifts a ratio that sits
        ' just under a whole number into its range.
        dNoUnitsWide = (dTrackwidth + 0.005) / dUnitWidth
        Dim oGrid As IDraw
        oGrid = Me.m_TrackItem.Grid
        ' The grid type is checked first; only other grids, such as log grids, reach the
        ' width-based match below.
        If TypeOf oGrid Is clsDrawLinear Then
            cmbTrackType.SelectedIndex = 0
        ElseIf TypeOf oGrid Is clsDrawLitho Then
            cmbTrackType.SelectedIndex = 6
        ElseIf TypeOf oGrid Is clsDrawWideLitho Then
            cmbTrackType.SelectedIndex = 9
        ElseIf TypeOf oGrid Is clsDrawTextColumn Then
            cmbTrackType.SelectedIndex = 8
        ElseIf TypeOf oGrid Is clsDrawDepthColumn Then
            cmbTrackType.SelectedIndex = 7
        Else
            ' A ratio outside every range leaves the combo's current selection unchanged.
            Select Case dNoUnitsWide
                Case 1 To 1.5
                    cmbTrackType.SelectedIndex = 1
                Case 2 To 2.5
                    cmbTrackType.SelectedIndex = 2
                Case 3 To 3.5
                    cmbTrackType.SelectedIndex = 3
                Case 4 To 4.5
                    cmbTrackType.SelectedIndex = 4
                Case 5 To 5.5
                    cmbTrackType.SelectedIndex = 5
            End Select
        End If
    End Sub
    ''' <summary>
    ''' This writes m_TreeNode, so EditNode must have been set, not only EditThisTrackItem.
    ''' </summary>
    Private Sub UpdateTrackItem()
        Dim dUnits As Double = 0
        Dim dWidth As Double = 0
        Dim dUnitWidth As Double = 0
        Dim oGrid As IDraw

        dWidth = CDbl(txtTrackWidth.Text)

        Select Case cmbTrackType.SelectedIndex
            Case 0  ' linear
                dUnitWidth = 10
                oGrid = New clsDrawLinear

            Case 1 To 5  ' Log
                ' For log tracks dUnitWidth holds the cycle count, taken from the combo index, so
                ' items 1 to 5 must stay in cycle order.
                dUnitWidth = cmbTrackType.SelectedIndex
                oGrid = New clsDrawLog

            Case 6 'litho
                dUnitWidth = 10
                oGrid = New clsDrawLitho

            Case 7
                dUnitWidth = 10
                oGrid = New clsDrawDepthColumn

            Case 8
                dUnitWidth = 10
                oGrid = New clsDrawTextColumn
            Case 9
                dUnitWidth = 10
                oGrid = New clsDrawWideLitho
            ' This also catches index -1, when nothing is selected.
            Case Else   'linear
                dUnitWidth = 10
                oGrid = New clsDrawLinear

        End Select
        ' For example, width 4 on index 2 gives 4 / 2 = 2, and linear width 30 gives 30 / 10 = 3.
        dUnits = dWidth / dUnitWidth
        ' UnitWidth is the width of one unit (one cycle on a log track), as clsDrawLog draws it.
        m_TrackItem.Item("UnitWidth") = dUnits
        m_TrackItem.Item("TrackID") = txtTrackname.Text
        m_TrackItem.Item("Width") = dWidth
        ' Each save replaces the item's grid with a new instance.
        m_TrackItem.Grid = oGrid
        ' update treenode 
        m_TreeNode.Text = CStr(m_TrackItem.Item("TrackID"))

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing here leaves both the item and the node unchanged.
        Me.Close()
    End Sub
End Class
