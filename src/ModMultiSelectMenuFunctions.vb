Module ModMultiSelectMenuFunctions
    ''' <summary>
    ''' Read by MenuClosing. While it is True in multiselect mode, closing is cancelled so more
    ''' items can be ticked.
    ''' </summary>
    Public MenuCntrlDown As Boolean = False


    Public Sub MenuClosing(ByVal MultiSelect As Boolean, ByVal Menu As ContextMenuStrip, ByRef e As ToolStripDropDownClosingEventArgs)
        ' ***********************************************************************************
        ' Purpose: Process menu settings for Multiselect function of menu
        ' Inputs:   MultiSelect     -   Multiseleect option (true or false)
        '           Menu            -   Type of Menu (Elevation, DST...) in the form of 
        '                               MyContextMenu
        ' Created:  Feb 2007
        ' ***********************************************************************************
        Dim i As Integer = 0

        ' There are three outcomes. Multiselect with the flag clear applies the selection and
        ' closes. Normal mode just closes. Multiselect with the flag set keeps the menu open.
        If MultiSelect And Not MenuCntrlDown Then
            ' Multiply selected track headings - items can be selected 
            ' and displayed.

            CloseMultiSelectMenu(Menu)
            e.Cancel = False
        ElseIf Not MultiSelect Then
            ' Normal function
            e.Cancel = False
        Else
            ' Multi select done - leave menu open
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Ticks are cleared before multiselect setup, so ticks from an earlier opening never carry
    ''' over into the new selection.
    ''' </summary>
    Public Sub MenuOpened(ByVal MultiSelect As Boolean, ByVal Menu As ContextMenuStrip)
        ' ***********************************************************************************
        ' Purpose: Process menu settings for Multiselect function of menu
        ' Inputs:   MultiSelect     -   Multiseleect option (true or false)
        '           Menu            -   Type of Menu (Elevation, DST...) in the form of 
        '                               ContextMenuStrip(i) 
        ' Created:  Feb 2007
        ' ***********************************************************************************
        ' First restore menu to beginning state
        OpenMenuNormal(Menu)

        ' Open menu and setup for multiselect if requested
        If MultiSelect Then
            OpenMenuToMultiSelect(Menu)
        End If
    End Sub

    ''' <summary>
    ''' Every item must be a ToolStripMenuItem. A separator or any other item type makes CType
    ''' throw.
    ''' </summary>
    Private Sub OpenMenuToMultiSelect(ByVal Menu As ContextMenuStrip)
        ' ***********************************************************************************
        ' Purpose: Opens the appropriate menu for multiselect function. Sets the visible
        '          and checked property of the menu items 
        ' Inputs:   Menu            -   Type of Menu (Elevation, DST...) in the form of 
        '                               ContextMenuStrip(i) 
        ' Created:  Feb 2007
        ' ***********************************************************************************
        Dim i As Integer
        Dim VisCount As Integer = 0

        ' Count number of menu items visible
        For i = 0 To Menu.Items.Count() - 1
            If CType(Menu.Items(i), ToolStripMenuItem).Visible Then
                VisCount += 1
            End If
        Next

        ' Visible items are pre-ticked only when at least one, and fewer than Count - 6, are
        ' visible. With 10 items, 1 to 3 visible items are ticked; with 4 or more, none are.
        If VisCount > 0 And VisCount < (Menu.Items.Count - 6) Then
            ' Mark the visible menu items as checked
            For i = 0 To Menu.Items.Count() - 1
                If CType(Menu.Items(i), ToolStripMenuItem).Visible Then
                    CType(Menu.Items(i), ToolStripMenuItem).Checked = True
                End If
            Next
        End If
        ' All items are then shown, so the user picks from the full list and the ticks mark the
        ' current selection.
        For i = 0 To Menu.Items.Count() - 1
            CType(Menu.Items(i), ToolStripMenuItem).Visible = True
        Next

    End Sub
    Private Sub OpenMenuNormal(ByVal Menu As ContextMenuStrip)
        ' ***********************************************************************************
        ' Purpose: Opens the appropriate menu in standard style. Sets the Checked
        ' properties of the menus to false
        ' Inputs:   Menu            -   Type of Menu (Elevation, DST...) in the form of 
        '                               ContextMenuStrip(i) 
        ' Created:  Feb 2007
        ' ***********************************************************************************

        Dim i As Integer
        For i = 0 To Menu.Items.Count() - 1
            CType(Menu.Items(i), ToolStripMenuItem).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Ticked items stay visible and are unticked, and unticked ones are hidden. The menu next
    ''' shows only the chosen items.
    ''' </summary>
    Private Sub CloseMultiSelectMenu(ByVal Menu As ContextMenuStrip)
        ' ***********************************************************************************
        ' Purpose: Closes the multiselect menu, setting Visible to false on menuItems that 
        ' were not checked. 
        ' Inputs:   Menu            -   Type of Menu (Elevation, DST...) in the form of 
        '                               ContextMenuStrip(i) 
        ' Created:  Feb 2007
        ' ***********************************************************************************
        Dim i As Integer
        Dim ItemChecked As Boolean = False

        For i = 0 To Menu.Items.Count() - 1
            If CType(Menu.Items(i), ToolStripMenuItem).Checked Then
                ' If an item is checked, then uncheck it
                CType(Menu.Items(i), ToolStripMenuItem).Checked = False
                ItemChecked = True
            Else
                ' If item is not checked, then visible set to false
                CType(Menu.Items(i), ToolStripMenuItem).Visible = False
            End If
        Next
        ' With nothing ticked, every item is shown again so the menu is never left empty.
        If Not ItemChecked Then
            For i = 0 To Menu.Items.Count() - 1
                CType(Menu.Items(i), ToolStripMenuItem).Visible = True
            Next
        End If
    End Sub

End Module
