Public Class frmTreeView
    Const TREEVIEW_TRACKNODE As String = "Top"
    Const TREEVIEW_DATANODE As String = "Node"
    Dim LastParentNode As TreeNode
    Dim LastChildNode As TreeNode
    Dim NewParentNode As TreeNode
    Dim NewChildNode As TreeNode
    Dim collUndo As New Collection()
    'This is a reference to the most curret track object in the application
    Dim m_AllTracks As clsTrackObject
    ''' <summary>
    ''' These starting values fail the depth-range test in UpdateTrackNodes, because the maximum is
    ''' not above zero.
    ''' </summary>
    Dim m_MaxDepth As Double = -99999
    Dim m_MinDepth As Double = 99999

    WithEvents MyUpdater As clsMessages
    Dim DoNoUpdate As Boolean = False

    Public WriteOnly Property AllTrackData() As clsTrackObject
        Set(ByVal Value As clsTrackObject)
            'Updates the current log layout GUI given the most
            'recent track data.  Eg, the data could have been
            'changed on the main GUI screen
            m_AllTracks = Value
            collUndo.Clear()
            ' This rebuilds the tree at once, which may prompt for a depth range. Like an Update
            ' event, it drops the undo stack.
            UpdateTrackNodes()
        End Set
    End Property

    Public Property Updater() As clsMessages
        Get
            Return MyUpdater
        End Get
        Set(ByVal Value As clsMessages)
            ' MyUpdater is WithEvents, so assigning it moves the Update handler to the new object.
            MyUpdater = Value
        End Set
    End Property

    Private Sub UpdateTrackNodes()
        'This will update the tree view based upon the avaiable
        'tracks in alltracks
        Dim ThisTrackItem As clsTrackItem()
        Dim i As Integer = 0
        Dim TryAgain As Integer = 0
        ThisTrackItem = m_AllTracks.AllTrackItems
        m_AllTracks.FindDepthLimits(m_MinDepth, m_MaxDepth)
        ' A range is accepted only when the minimum is at least 0 and the maximum is above 0.
        ' After two failed entries the method returns and leaves the tree as it was.
        Do While Not (m_MinDepth >= 0 And m_MaxDepth > 0)
            InputDepthRange(m_MinDepth, m_MaxDepth)
            If m_MinDepth >= 0 And m_MaxDepth > 0 Then
                Exit Do
            End If
            MsgBox("Invalid Depth range, please re-enter.")
            TryAgain += 1
            If TryAgain >= 2 Then
                Exit Sub
            End If
        Loop

        ' A new clsTrackItem serves as the comparer, and the tree's track order follows this sort.
        Array.Sort(ThisTrackItem, New clsTrackItem)
        TreeView1.Nodes.Clear()
        ' The array is read up to its first Nothing entry, so Nothing entries must sort after the
        ' real tracks or later tracks drop out of the tree.
        Do Until ThisTrackItem(i) Is Nothing
            With ThisTrackItem(i)
                Dim aTree As New TreeNode
                aTree.Text = .Item("TrackID")
                aTree.Tag = ThisTrackItem(i)
                UpdateDataCurveNodes(aTree, ThisTrackItem(i))
                TreeView1.Nodes.Add(aTree)
            End With
            i += 1
        Loop
    End Sub
    Private Sub UpdateDataCurveNodes(ByVal StartNode As TreeNode, ByVal ThisTrackItem As clsTrackItem)
        Dim i As Integer
        Dim AllCurves() As clsDataCurve = ThisTrackItem.GetAllDataCurves
        i = 0
        ' The curve array must hold a Nothing after the last curve; the loop has no other end test
        ' and would run past the array and throw.
        Do Until AllCurves(i) Is Nothing
            Dim aTree As New TreeNode
            aTree.Text = AllCurves(i).DataName
            aTree.Tag = AllCurves(i)
            i += 1
            StartNode.Nodes.Add(aTree)
        Loop
    End Sub
    Private Sub TreeView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragDrop

        Dim InsertIndex As Integer
        Dim NodeMoved As TreeNode
        Dim LastParentNodeID As String = ""
        Dim SelectedNodeID As String = ""
        If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", False) Then
            Dim TV As TreeView = CType(sender, TreeView)

            Dim NewNode As TreeNode
            Dim pt As Point
            pt = TV.PointToClient(New Point(e.X, e.Y))

            ' Get the tree node at the mouse pointer.
            NewParentNode = CType(sender, TreeView).GetNodeAt(pt)
            If NewParentNode Is Nothing Then
                Exit Sub
            End If
            ' A curve dropped on another curve lands just below it in that curve's track.
            InsertIndex = NewParentNode.Index + 1


            ' Retrieve the node that was dragged.
            NodeMoved = _
                CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
            ' Despite its name, this holds the kind of the drop target, not of the moved node's
            ' old parent.
            LastParentNodeID = TagObjectIdentifier(NewParentNode.Tag)
            SelectedNodeID = TagObjectIdentifier(NodeMoved.Tag)
            ' The clone goes into the new place and the original node is removed. The undo entry
            ' keeps the original so undo can put it back.
            NewNode = CType(NodeMoved.Clone(), TreeNode)
            ' Remove the node from its current
            ' location and add it to the node at the mouse pointer.
            If SelectedNodeID <> TREEVIEW_TRACKNODE Then
                'This is a datacurve moving

                'Make sure the move is legal
                If Not CanMove(NodeMoved.Tag) Then
                    Exit Sub
                End If
                Dim TargetNode As TreeNode = NewParentNode
                If LastParentNodeID <> TREEVIEW_TRACKNODE Then TargetNode = NewParentNode.Parent
                ' Only linear and log tracks take numeric curves, as in InitDataCurve.
                If TargetNode IsNot Nothing AndAlso TypeOf TargetNode.Tag Is clsTrackItem AndAlso Not CType(TargetNode.Tag, clsTrackItem).IsNumeric Then
                    Exit Sub
                End If

                'Record in undo stack
                Dim aUndo As New clsUndo
                ' PrevChildObject is set only for curve moves; MoveAnItem uses it to tell curve
                ' moves from track moves.
                aUndo.PrevParentObject = NodeMoved.Parent
                aUndo.PrevChildObject = NodeMoved
                aUndo.ParentObject = NewParentNode
                aUndo.ChildObject = NewNode
                aUndo.Action = "MOVE"
                collUndo.Add(aUndo)
                If LastParentNodeID <> TREEVIEW_TRACKNODE Then
                    'It's moving amongst data curves
                    If NewParentNode.TreeView Is NodeMoved.TreeView Then
                        'It's moving amongst data curves within the same tree
                        MoveADataCurveBetweenTracks(NewNode.Tag, NewParentNode.Parent.Tag)
                        ' Within one track this still goes through MoveADataCurveBetweenTracks,
                        ' which gives the curve a new key in the same track.
                        NewParentNode.Parent.Nodes.Insert(InsertIndex, NewNode)
                        NewParentNode.Expand()
                        NodeMoved.Remove()
                    Else
                        'It's moving in from another tree
                        NewParentNode.Nodes.Add(NewNode)
                        NewParentNode.Expand()
                        NodeMoved.Remove()
                    End If
                ElseIf LastParentNodeID = TREEVIEW_TRACKNODE Then
                    'It's moving amongst data curves between tracks
                    ' (ie to the top of the track)
                    MoveADataCurveBetweenTracks(NewNode.Tag, NewParentNode.Tag)
                    ' A curve dropped on a track node goes to the top of that track.
                    NewParentNode.Nodes.Insert(0, NewNode)
                    NewParentNode.Expand()
                    NodeMoved.Remove()
                End If


            ElseIf SelectedNodeID = TREEVIEW_TRACKNODE And LastParentNodeID = TREEVIEW_TRACKNODE Then
                'Tracks moving amongst tracks
                Dim InsertTrackIndex As Integer
                ' Only a track dropped on a track gets here; a track dropped on a curve falls
                ' through and nothing changes. The moved track takes the target's place and pushes
                ' it one column right.
                InsertTrackIndex = NewParentNode.Index
                If InsertTrackIndex < 0 Then
                    InsertTrackIndex = 0
                End If
                'Record in undo buffer
                Dim aUndo As New clsUndo
                aUndo.PrevParentObject = NodeMoved
                ' ChildObject is left Nothing, so undo sends this entry to the track branch of
                ' MoveAnItem.
                aUndo.ParentObject = NewNode
                aUndo.Action = "MOVE"
                collUndo.Add(aUndo)

                TreeView1.Nodes.Insert(InsertTrackIndex, NewNode)
                NodeMoved.Remove()
                ArrangeColumns()
            End If
        End If
    End Sub

    Private Sub TreeView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TreeView1.DragEnter
        ' Move is offered for any drag; the drop handler checks for a TreeNode.
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub TreeView1_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag

        ' Set the drag nodes, and start the DragDrop effect.
        DoDragDrop(e.Item, DragDropEffects.Move)

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'User is happy -> notify alltracks that the screen should update to
        'reflect any changes made with TreeView1
        ArrangeColumns()
        ' This is set before UpdateTracks so that the Update event coming back from the updater is
        ' ignored once. If no event comes back, the next outside update is skipped instead.
        DoNoUpdate = True
        MyUpdater.UpdateTracks(m_AllTracks)
        ReInitMainGui()
        Form1.PictureBox1.Invalidate()
        Me.Close()
    End Sub
    Private Sub ReInitMainGui()
        Form1.InitLogSideGui(m_AllTracks)
    End Sub

    Private Sub frmTreeView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitGui()
    End Sub
    Private Sub frmTreeView_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MyUpdater = Nothing
    End Sub
    Private Sub InitGui()
        TreeView1.ContextMenuStrip = CntxMnuEditTreeview
    End Sub
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        Dim aTrack As clsTrackItem
        Dim aDataCurve As clsDataCurve
        Dim aUndo As New clsUndo
        If TreeView1.SelectedNode.Parent IsNot Nothing Then
            'Data curve node selected:
            aTrack = TreeView1.SelectedNode.Parent.Tag
            ' ParentObject stays Nothing for a track delete, and both the test below and undo rely
            ' on that to tell track deletes from curve deletes.
            aUndo.ParentObject = TreeView1.SelectedNode.Parent
            aDataCurve = TreeView1.SelectedNode.Tag
        Else
            'Trak node selected
            aDataCurve = Nothing
            aTrack = TreeView1.SelectedNode.Tag
        End If
        aUndo.ChildObject = TreeView1.SelectedNode
        aUndo.Action = "DEL"
        collUndo.Add(aUndo)

        If aUndo.ParentObject Is Nothing Then
            RemoveATrackFromTheProject(aTrack)
        Else
            RemoveADataCurveFromATrack(aDataCurve, aTrack)
        End If
        ' The model is changed first because the node's Tag and Parent are read above.
        TreeView1.SelectedNode.Remove()
    End Sub

    Private Sub btnAddTrack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddTrack.Click
        AddTrack()
    End Sub

    Private Sub AddTrack()
        Dim aNode As New TreeNode
        AddDummyTrack(aNode)
        TreeView1.Nodes.Add(aNode)

        'Record in undo buffer
        Dim aUndo As New clsUndo
        ' A Nothing parent marks a track add; undo then removes the track from the project.
        aUndo.ParentObject = Nothing
        aUndo.ChildObject = aNode
        aUndo.Action = "ADD"
        collUndo.Add(aUndo)

        ' This runs before the dialog so the new track already has a Left past the existing
        ' tracks.
        ArrangeColumns()
        'Show track properties window for new track
        frmTrackProperties.EditNode = aNode
        frmTrackProperties.ShowDialog()
    End Sub

    Private Sub AddDummyTrack(ByVal ToNode As TreeNode)

        Dim aDraw As IDraw = New clsDrawLinear()
        'aDummy is the object that the new track will be representing
        Dim aDummy As New clsTrackItem(aDraw)

        aDummy.Add("Width", 3)
        aDummy.Add("Height", 3.0)
        aDummy.Add("UnitWidth", 0.3)
        aDummy.Add("UnitHeight", 0.25)
        aDummy.Add("TrackID", "Dummy Edit Me")
        aDummy.Add("TrackKey", m_AllTracks.GetNewTrackKey)
        aDummy.StepSize = m_AllTracks.StepSize

        ToNode.Text = aDummy.Item("TrackID")
        ToNode.Tag = aDummy
        m_AllTracks.Add(aDummy.Item("TrackKey"), aDummy)
    End Sub

    Private Sub btnAddDataCurve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddDataCurve.Click
        AddDataCurve()
    End Sub
    Private Sub AddDataCurve()
        Dim TrackNode As TreeNode
        Dim DataNode As TreeNode
        Dim SkipDataCurve As Boolean
        If TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If

        If TagObjectIdentifier(TreeView1.SelectedNode.Tag) = TREEVIEW_TRACKNODE Then
            'Selected node is a track node

            'Set up track node as where the new data curve will be added to
            TrackNode = TreeView1.SelectedNode
            'set up data curve node to which will be added
            DataNode = New TreeNode
            'Initiate the data curve
            InitDataCurve(DataNode, TrackNode, SkipDataCurve)
            If SkipDataCurve Then
                Exit Sub
            End If

            'Add the data node to the track node:
            TrackNode.Nodes.Add(DataNode)
            TrackNode.Expand()

            ' record data for undo purposes
            Dim aUndo As New clsUndo
            aUndo.ParentObject = TreeView1.SelectedNode
            aUndo.ChildObject = DataNode
            aUndo.Action = "ADD"
            collUndo.Add(aUndo)
        End If
    End Sub

    Private Sub InitDataCurve(ByVal DataNode As TreeNode, ByVal TrackNode As TreeNode, ByRef Skip As Boolean)
        'Purpose is to initialize a data curve

        Dim aTrack As clsTrackItem
        Dim ParentKey As String
        Dim aData As clsDataCurve
        Dim aScale As clsScaleObject
        Dim Attributes As clsAttributes
        Dim AllCurves() As clsDataCurve
        aTrack = TrackNode.Tag
        ParentKey = aTrack.GetNewDataKey
        aScale = New clsScaleObject
        Attributes = New clsAttributes
        aData = New clsDataCurve
        'Check to see if the track being added to is
        'a text track:
        If TypeOf aTrack.Grid Is clsDrawTextColumn Then
            'The track being added to is a text track:
            AllCurves = aTrack.GetAllDataCurves
            ' Text tracks never take data curves; Skip tells AddDataCurve to add no node and
            ' record no undo.
            Skip = True
            Exit Sub
        ElseIf TypeOf aTrack.Grid Is clsDrawDepthColumn Then
            'The track being added to is a depth track:
            AllCurves = aTrack.GetAllDataCurves
            ' Only the first entry is tested: Nothing there means the track has no curves yet. A
            ' depth or lithology track takes one curve at most.
            If AllCurves(0) Is Nothing Then
                aData.DataKey = ParentKey
                aData.DataName = "Depth Data"
                aData.Track = aTrack
                aData.NullData = New clsDepthData
                aData.DataFill(m_MinDepth, m_MaxDepth, 1, New clsDepthData)
                Skip = False
            Else
                Skip = True
                Exit Sub
            End If
        ElseIf TypeOf aTrack.Grid Is clsDrawWideLitho Then
            'The track being added to is a wide lithology track:
            ' item points to lithology in the current track:
            AllCurves = aTrack.GetAllDataCurves
            If AllCurves(0) Is Nothing Then
                aData.DataKey = ParentKey
                aData.DataName = "Wide Lithology"
                aData.Track = aTrack
                aData.NullData = New clsLithoData
                aData.DataFill(m_MinDepth, m_MaxDepth, 1, New clsLithoData)
                Skip = False
            Else
                Skip = True
                Exit Sub
            End If
        ElseIf TypeOf aTrack.Grid Is clsDrawLitho Then
            'The track being added to is a regular lithology track:
            ' item points to lithology in the current track:
            AllCurves = aTrack.GetAllDataCurves
            If AllCurves(0) Is Nothing Then
                aData.DataKey = ParentKey
                aData.DataName = "Lithology"
                aData.Track = aTrack
                aData.NullData = New clsLithoData
                aData.DataFill(m_MinDepth, m_MaxDepth, 1, New clsLithoData)
                Skip = False
            Else
                Skip = True
                Exit Sub
            End If
        Else
            aData.Scales = aScale
            aData.CurveAttributes = Attributes
            aData.Scaling = New clsCalcLinear
            aData.DataKey = ParentKey
            aData.DataName = "Edit me"
            aData.Track = aTrack
            ' A Double null value is what CanMove and the context menu test for. Only curves made
            ' in this branch can be moved, edited or rescaled.
            aData.NullData = -999.25
            ' The new curve is filled with the null value over the whole depth range, so it starts
            ' with no readings.
            aData.DataFill(m_MinDepth, m_MaxDepth, 0.1, -999.25)
            'Show data curve properties window for new curve
            frmCurveAttributes.DataCurve = aData
            frmCurveAttributes.ShowDialog()
        End If

        ' This is read after the dialog, so the node shows any name the user entered.
        DataNode.Text = aData.DataName
        DataNode.Tag = aData
        ' The curve enters the track model here; AddDataCurve adds the tree node only afterwards.
        aTrack.Item(aData.DataKey) = aData
    End Sub


    Private Sub UndoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        If collUndo.Count = 0 Then
            Exit Sub
        End If

        Dim ChildObject As TreeNode
        Dim ParentObject As TreeNode
        Dim aUndo As clsUndo
        ' Collection is 1-based, so this is the most recent entry and undo works last in, first
        ' out.
        aUndo = collUndo.Item(collUndo.Count)
        ParentObject = aUndo.ParentObject
        ChildObject = aUndo.ChildObject
        Select Case aUndo.Action
            Case "UPDATE"
                'reset m_alltracks to the stored version
                m_AllTracks = aUndo.AllTracks
                collUndo.Remove(collUndo.Count)
                ' Older entries other than snapshots point at nodes of the tree being replaced, so
                ' they are dropped.
                For i As Integer = collUndo.Count To 1 Step -1
                    If CType(collUndo.Item(i), clsUndo).Action <> "UPDATE" Then collUndo.Remove(i)
                Next
                ' This rebuilds the whole tree from the snapshot, so it may ask for the depth
                ' range again.
                UpdateTrackNodes()
                Exit Sub
        End Select

        If ParentObject Is Nothing Then
            If ChildObject IsNot Nothing Then
                Select Case aUndo.Action
                    Case "ADD"
                        'Undue is an add:
                        RemoveATrackFromTheProject(ChildObject.Tag)
                        ChildObject.Remove()
                    Case "DEL"
                        AddATrackToTheProject(ChildObject.Tag)
                        TreeView1.Nodes.Insert(ChildObject.Index, ChildObject)
                End Select
            End If

        Else
            If ChildObject Is Nothing Then
                Select Case aUndo.Action
                    Case "ADD"
                        'Undue is an add:
                        RemoveATrackFromTheProject(ParentObject.Tag)
                        ParentObject.Remove()
                    Case "DEL"
                        AddATrackToTheProject(ParentObject.Tag)
                        TreeView1.Nodes.Insert(ParentObject.Index, ParentObject)
                    Case "MOVE"
                        'uno the move of tracks
                        MoveAnItem(aUndo)
                End Select
            Else
                Select Case aUndo.Action
                    Case "ADD"
                        'Undue is an add:
                        RemoveADataCurveFromATrack(ChildObject.Tag, ParentObject.Tag)
                        ChildObject.Remove()
                    Case "DEL"
                        AddADataCurveToATrack(ChildObject.Tag, ParentObject.Tag)
                        ParentObject.Nodes.Insert(ChildObject.Index, ChildObject)
                    Case "MOVE"
                        ' undo of data curves
                        MoveAnItem(aUndo)
                End Select

            End If

        End If

        ArrangeColumns()
        ' The entry is popped only after its action has run.
        collUndo.Remove(collUndo.Count)
    End Sub

    Private Sub MoveAnItem(ByVal UndoThis As clsUndo)
        'Routine to move items where applicable when UndoToolStripMenuItem_Click is called
        Dim PrevParentNode As TreeNode
        Dim PrevChildNode As TreeNode
        Dim ParentNode As TreeNode
        Dim ChildNode As TreeNode
        ParentNode = CType(UndoThis.ParentObject, TreeNode)
        ChildNode = CType(UndoThis.ChildObject, TreeNode)

        PrevParentNode = CType(UndoThis.PrevParentObject, TreeNode)
        PrevChildNode = CType(UndoThis.PrevChildObject, TreeNode)

        ' A PrevChildObject marks a curve move: the curve goes back to its old track, the original
        ' node returns to its old index, and the clone is removed.
        If PrevChildNode IsNot Nothing Then
            'Undoing a data curve movement:
            MoveADataCurveBetweenTracks(ChildNode.Tag, PrevParentNode.Tag)
            PrevParentNode.Nodes.Insert(PrevChildNode.Index, PrevChildNode)
            ChildNode.Remove()
        Else
            'Undoing a track movement
            TreeView1.Nodes.Insert(PrevParentNode.Index, PrevParentNode)
            ParentNode.Remove()
            ArrangeColumns()
        End If

    End Sub
    Private Function TagObjectIdentifier(ByVal arg As Object) As String
        'purpose is to return a string that can be used to identify what the object 
        'is rather than having to do a typeof always.  Returns an object identifier
        'found in the constants of this file

        If TypeOf (arg) Is clsTrackItem Then
            Return TREEVIEW_TRACKNODE
        ElseIf TypeOf (arg) Is clsDataCurve Then
            Return TREEVIEW_DATANODE
        Else
            ' Any other Tag is named by its ToString, so the designer's placeholder nodes tagged
            ' "Top" count as tracks. A Nothing Tag throws here.
            Return arg.ToString
        End If
    End Function

    Private Sub ArrangeColumns()
        'Purpose is to rearrage where the columns are based upon the
        'current order of the treeview

        Dim i As Integer
        Dim Current As clsTrackItem
        ' Tracks are placed left to right in tree order from 0.25. Widths 3 and 2 give Left values
        ' of 0.25 and 3.25.
        Dim PositionIn As Double = 0.25
        'Update all the nodes:
        For i = 0 To TreeView1.Nodes.Count - 1
            ' Nodes whose Tag is not a track are skipped and take no width.
            If TypeOf TreeView1.Nodes.Item(i).Tag Is clsTrackItem Then
                'The index i item is a track -> update the left fields of the tracks and subsequent curves
                Current = TreeView1.Nodes.Item(i).Tag
                Current.Item("Left") = PositionIn
                PositionIn += Current.Item("Width")
            End If
        Next
    End Sub

    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        SelectedProperties(TreeView1.SelectedNode)
        ArrangeColumns()
    End Sub
    Private Sub SelectedProperties(ByVal Item As Object)
        Dim aNode As TreeNode
        aNode = CType(Item, TreeNode)
        If TypeOf aNode.Tag Is clsDataCurve Then
            'The node clicked is a data curve
            If TypeOf (CType(aNode.Tag, clsDataCurve)).NullData Is Double Then
                CompleteUpdate()
                frmCurveAttributes.DataCurve = aNode.Tag
                frmCurveAttributes.ShowDialog()
                aNode.Text = CType(aNode.Tag, clsDataCurve).DataName.Trim
            End If
        ElseIf TypeOf aNode.Tag Is clsTrackItem Then
            'The node clicked is a track node
            CompleteUpdate()
            frmTrackProperties.EditNode = aNode
            frmTrackProperties.ShowDialog()
        End If


    End Sub
    Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        EditThisItem(TreeView1.SelectedNode)
    End Sub
    Private Sub EditThisItem(ByVal item As Object)
        Dim aNode As TreeNode
        aNode = CType(item, TreeNode)
        If TypeOf aNode.Tag Is clsDataCurve Then
            'The node clicked is a data curve to edit:
            If TypeOf (CType(aNode.Tag, clsDataCurve)).NullData Is Double Then
                CompleteUpdate()
                ' Data entry opens modeless, so editing goes on after this returns; the snapshot
                ' above is the only undo point.
                frmDataEntry.Show()
                frmDataEntry.EditThisDataCurve = aNode.Tag
            End If
        ElseIf TypeOf aNode.Tag Is clsTrackItem Then
            'The node clicked is a track node
            CompleteUpdate()
            frmTrackProperties.EditNode = aNode
            frmTrackProperties.ShowDialog()
            ArrangeColumns()
        End If
    End Sub

    Private Sub AddATrackToTheProject(ByVal item As clsTrackItem)
        'Purpose is to add the track item to alltracks

        'Preserve the track key
        Dim TrackKey As String = m_AllTracks.GetNewTrackKey

        item.Item("TrackKey") = TrackKey
        m_AllTracks.Add(TrackKey, item)

        ArrangeColumns()
    End Sub
    Private Sub RemoveATrackFromTheProject(ByVal item As clsTrackItem)
        'Purpose is to remove the track item from alltracks
        m_AllTracks.Remove(item.Item("TrackKey"))
        ArrangeColumns()
    End Sub
    Private Sub AddADataCurveToATrack(ByVal data As clsDataCurve, ByVal track As clsTrackItem)

        ' A restored curve likewise gets a new data key, which is written back to the curve.
        Dim DataKey As String = track.GetNewDataKey
        track.Add(DataKey, data)
        data.DataKey = DataKey

    End Sub
    Private Sub RemoveADataCurveFromATrack(ByVal data As clsDataCurve, ByVal Track As clsTrackItem)

        Dim DataKey As String = data.DataKey
        Track.Remove(DataKey)
    End Sub
    Private Sub MoveADataCurveBetweenTracks(ByVal data As clsDataCurve, ByVal ToTrack As clsTrackItem)
        'Purpose is to move the data curve object between tracks

        Dim aTrack As clsTrackItem = data.Track
        Dim CurrTrackKey As String = aTrack.Item("TrackKey")
        Dim CurrDataKey As String = data.DataKey
        Dim ToTrackKey As String = ToTrack.Item("TrackKey")
        Dim ToDataKey As String = ToTrack.GetNewDataKey
        'Add the curve to the target track
        ToTrack.Add(ToDataKey, data)
        'Delete curve from current track
        aTrack.Remove(data.DataKey)
        ' This must come after the Remove above, which still needs the old key to find the curve
        ' in its former track.
        data.DataKey = ToDataKey
        data.Track = ToTrack
    End Sub

    Private Sub ScalesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScalesToolStripMenuItem.Click
        If TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        EditScales(TreeView1.SelectedNode)
    End Sub
    Private Sub EditScales(ByVal Node As TreeNode)
        If TypeOf Node.Tag Is clsDataCurve Then
            'The node clicked is a data curve for which to edit the scales
            If TypeOf (CType(Node.Tag, clsDataCurve).NullData) Is Double Then
                CompleteUpdate()
                frmScales.Show()
                frmScales.CurveToEdit = Node.Tag
            End If
        End If
    End Sub
    Private Function CanMove(ByVal MovedDataCurve As clsDataCurve) As Boolean
        If TypeOf (MovedDataCurve.NullData) Is Double Then
            Return True
        End If
        Return False
    End Function

    Private Sub MyUpdater_Update(ByVal Tracks As clsTrackObject) Handles MyUpdater.Update

        ' The form can be closed by OK while the updater still raises events.
        If Me.IsDisposed Then Exit Sub
        If DoNoUpdate Then
            DoNoUpdate = False
            Exit Sub
        End If
        m_AllTracks = Tracks
        ' Stored undo entries point at nodes and objects of the replaced data set, so they are
        ' dropped with it.
        collUndo.Clear()
        UpdateTrackNodes()
    End Sub

    Private Function CopyTrackObject(ByVal ThisTrackObject As clsTrackObject) As clsTrackObject
        ' The serialize/deserialize round trip gives a deep copy that shares no objects with the
        ' live data. Every object reachable from clsTrackObject must be serializable, or this
        ' throws.
        Dim BinieFormat As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim MemoryStream As New System.IO.MemoryStream
        BinieFormat.Serialize(MemoryStream, ThisTrackObject)
        MemoryStream.Position = 0
        Dim Copy As clsTrackObject = CType(BinieFormat.Deserialize(MemoryStream), clsTrackObject)
        MemoryStream.Close()
        Return Copy
    End Function

    Private Sub CompleteUpdate()
        'Creates a new copy of entire alltracks for the sake of the undo calls
        Dim aUndo As New clsUndo
        aUndo.Action = "UPDATE"
        ' The snapshot is taken before the dialog opens, so undo restores the state from before
        ' the edit even if nothing changed.
        aUndo.AllTracks = CopyTrackObject(m_AllTracks)
        collUndo.Add(aUndo)
    End Sub
    Private Sub DisplayMenuItems(ByVal Item As Object)
        'Purpose is to display menu items based upon the type of node it is

        Dim aNode As TreeNode
        aNode = CType(Item, TreeNode)
        'Display the undo menu item if required
        If collUndo.Count > 0 Then
            UndoToolStripMenuItem.Visible = True
        Else
            UndoToolStripMenuItem.Visible = False
        End If

        'Despite everything, turn off all remaining menu items
        PropertiesToolStripMenuItem.Visible = False
        ScalesToolStripMenuItem.Visible = False
        EditToolStripMenuItem.Visible = False

        If TypeOf aNode.Tag Is clsDataCurve Then
            'The node clicked is a data curve
            If TypeOf (CType(aNode.Tag, clsDataCurve)).NullData Is Double Then
                PropertiesToolStripMenuItem.Visible = True
                ScalesToolStripMenuItem.Visible = True
                EditToolStripMenuItem.Visible = True
            End If
        ElseIf TypeOf aNode.Tag Is clsTrackItem Then
            'The node clicked is a track node
            PropertiesToolStripMenuItem.Visible = True
            EditToolStripMenuItem.Visible = True

        End If


    End Sub

    Private Sub TreeView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        If TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        ' The menu is built for the selected node, since a right-click does not change the
        ' TreeView selection. The menu actions use the same node.
        DisplayMenuItems(TreeView1.SelectedNode)
    End Sub

End Class
