' Finds toolbar and menu items by their Name, switches the active document's canvas between
' selecting and unselecting, and finishes a drawn shape by adding it to the canvas's object list.
' Every routine works on the active MDI child, used as a MyDocument, and on its CanvasControl. The
' canvas's CurrentMode string tells it what a mouse action means. FindMenuItem searches the form's
' strips in a fixed order and returns the first item whose Name matches.
' DoneDrawingAddGraphicToList tidies the shape in progress, stores it and resets the canvas
' drawing state. By default it then calls SelectingItems so the canvas leaves drawing mode.
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the first ToolStrip item whose Name equals MyMenuText, or Nothing when no searched
    ''' item matches. Strips are searched in this order: the main strip and its drop-downs, the
    ''' named menus, the five numbered toolbars, the four user toolbars, then the active document's
    ''' right-click menus. The result is typed Object, so callers cast it to the kind of item they
    ''' expect. Each strip accepts only certain item types, so an item of another type with the
    ''' right name is passed over.
    ''' </summary>
    Public Function FindMenuItem(ByVal MyMenuText As String) As Object
        Dim MyButtonFound As Object
        MyButtonFound = Nothing
        Dim I As Integer
        ' The form is reached through StartUp.MyTopForm rather than Me, so the search runs over
        ' that instance's strips.
        For I = 0 To StartUp.MyTopForm.MainToolStrip.Items.Count - 1
            ' At the top level only buttons and text boxes can match. A top-level drop-down button
            ' is never returned itself; it is only searched below.
            If (TypeOf StartUp.MyTopForm.MainToolStrip.Items.Item(I) Is System.Windows.Forms.ToolStripButton Or TypeOf StartUp.MyTopForm.MainToolStrip.Items.Item(I) Is System.Windows.Forms.ToolStripTextBox) And StartUp.MyTopForm.MainToolStrip.Items.Item(I).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.MainToolStrip.Items.Item(I)
                Return MyButtonFound
            ElseIf TypeOf StartUp.MyTopForm.MainToolStrip.Items.Item(I) Is System.Windows.Forms.ToolStripDropDownButton Then
                Dim MyDropdownButton As System.Windows.Forms.ToolStripDropDownButton
                MyDropdownButton = StartUp.MyTopForm.MainToolStrip.Items.Item(I)
                Dim J As Integer
                Dim K As Integer
                ' The search goes two levels deep. Each menu item in the drop-down is matched by
                ' name, and when it does not match, its own children are searched. Deeper
                ' sub-menus are not reached.
                For J = 0 To MyDropdownButton.DropDownItems.Count - 1
                    If TypeOf MyDropdownButton.DropDownItems.Item(J) Is System.Windows.Forms.ToolStripMenuItem Then
                        If MyDropdownButton.DropDownItems.Item(J).Name = MyMenuText Then
                            MyButtonFound = MyDropdownButton.DropDownItems.Item(J)
                            Return MyButtonFound
                        Else
                            Dim JMenu As System.Windows.Forms.ToolStripMenuItem
                            JMenu = MyDropdownButton.DropDownItems.Item(J)
                            ' Children at this level can match as menu items or text boxes; other
                            ' types, such as separators, are skipped.
                            For K = 0 To JMenu.DropDownItems.Count - 1
                                If TypeOf JMenu.DropDownItems.Item(K) Is System.Windows.Forms.ToolStripMenuItem AndAlso JMenu.DropDownItems.Item(K).Name = MyMenuText Then
                                    MyButtonFound = JMenu.DropDownItems.Item(K)
                                    Return MyButtonFound
                                ElseIf TypeOf JMenu.DropDownItems.Item(K) Is System.Windows.Forms.ToolStripTextBox AndAlso JMenu.DropDownItems.Item(K).Name = MyMenuText Then
                                    MyButtonFound = JMenu.DropDownItems.Item(K)
                                    Return MyButtonFound
                                End If
                            Next
                        End If
                    ElseIf TypeOf MyDropdownButton.DropDownItems.Item(J) Is System.Windows.Forms.ToolStripTextBox AndAlso MyDropdownButton.DropDownItems.Item(J).Name = MyMenuText Then
                        MyButtonFound = MyDropdownButton.DropDownItems.Item(J)
                        Return MyButtonFound
                    End If
                Next
            End If
        Next
        Dim K2 As Integer
        ' The named menus and the fill drop-down below accept only menu items, one level deep;
        ' their sub-menus are not searched.
        For K2 = 0 To StartUp.MyTopForm.FileMenu.DropDownItems.Count - 1
            If TypeOf StartUp.MyTopForm.FileMenu.DropDownItems.Item(K2) Is System.Windows.Forms.ToolStripMenuItem And StartUp.MyTopForm.FileMenu.DropDownItems.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.FileMenu.DropDownItems.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.OpenCustomFilesMenu.DropDownItems.Count - 1
            If TypeOf StartUp.MyTopForm.OpenCustomFilesMenu.DropDownItems.Item(K2) Is System.Windows.Forms.ToolStripMenuItem And StartUp.MyTopForm.OpenCustomFilesMenu.DropDownItems.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.OpenCustomFilesMenu.DropDownItems.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.ImportFileMenu.DropDownItems.Count - 1
            If TypeOf StartUp.MyTopForm.ImportFileMenu.DropDownItems.Item(K2) Is System.Windows.Forms.ToolStripMenuItem And StartUp.MyTopForm.ImportFileMenu.DropDownItems.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.ImportFileMenu.DropDownItems.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.SaveCustomFilesAsMenu.DropDownItems.Count - 1
            If TypeOf StartUp.MyTopForm.SaveCustomFilesAsMenu.DropDownItems.Item(K2) Is System.Windows.Forms.ToolStripMenuItem And StartUp.MyTopForm.SaveCustomFilesAsMenu.DropDownItems.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.SaveCustomFilesAsMenu.DropDownItems.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.ExportFileMenu.DropDownItems.Count - 1
            If TypeOf StartUp.MyTopForm.ExportFileMenu.DropDownItems.Item(K2) Is System.Windows.Forms.ToolStripMenuItem And StartUp.MyTopForm.ExportFileMenu.DropDownItems.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.ExportFileMenu.DropDownItems.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.EditMenu.DropDownItems.Count - 1
            If TypeOf StartUp.MyTopForm.EditMenu.DropDownItems.Item(K2) Is System.Windows.Forms.ToolStripMenuItem And StartUp.MyTopForm.EditMenu.DropDownItems.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.EditMenu.DropDownItems.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.FillShapeCurveDropDownButton.DropDownItems.Count - 1
            If TypeOf StartUp.MyTopForm.FillShapeCurveDropDownButton.DropDownItems.Item(K2) Is System.Windows.Forms.ToolStripMenuItem And StartUp.MyTopForm.FillShapeCurveDropDownButton.DropDownItems.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.FillShapeCurveDropDownButton.DropDownItems.Item(K2)
                Return MyButtonFound
            End If
        Next
        ' The five numbered toolbars accept only plain buttons.
        For K2 = 0 To StartUp.MyTopForm.FirstToolStrip.Items.Count - 1
            If TypeOf StartUp.MyTopForm.FirstToolStrip.Items.Item(K2) Is System.Windows.Forms.ToolStripButton And StartUp.MyTopForm.FirstToolStrip.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.FirstToolStrip.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.SecondToolStrip.Items.Count - 1
            If TypeOf StartUp.MyTopForm.SecondToolStrip.Items.Item(K2) Is System.Windows.Forms.ToolStripButton And StartUp.MyTopForm.SecondToolStrip.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.SecondToolStrip.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.ThirdToolStrip.Items.Count - 1
            If TypeOf StartUp.MyTopForm.ThirdToolStrip.Items.Item(K2) Is System.Windows.Forms.ToolStripButton And StartUp.MyTopForm.ThirdToolStrip.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.ThirdToolStrip.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.FourthToolStrip.Items.Count - 1
            If TypeOf StartUp.MyTopForm.FourthToolStrip.Items.Item(K2) Is System.Windows.Forms.ToolStripButton And StartUp.MyTopForm.FourthToolStrip.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.FourthToolStrip.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.FifthToolStrip.Items.Count - 1
            If TypeOf StartUp.MyTopForm.FifthToolStrip.Items.Item(K2) Is System.Windows.Forms.ToolStripButton And StartUp.MyTopForm.FifthToolStrip.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.FifthToolStrip.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        ' The user toolbars also accept separators and text boxes, so a separator with the
        ' searched name can be returned.
        For K2 = 0 To StartUp.MyTopForm.UsersToolStrip1.Items.Count - 1
            If (TypeOf StartUp.MyTopForm.UsersToolStrip1.Items.Item(K2) Is System.Windows.Forms.ToolStripButton Or TypeOf StartUp.MyTopForm.UsersToolStrip1.Items.Item(K2) Is System.Windows.Forms.ToolStripSeparator Or TypeOf StartUp.MyTopForm.UsersToolStrip1.Items.Item(K2) Is System.Windows.Forms.ToolStripTextBox) And StartUp.MyTopForm.UsersToolStrip1.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.UsersToolStrip1.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.UsersToolStrip2.Items.Count - 1
            If (TypeOf StartUp.MyTopForm.UsersToolStrip2.Items.Item(K2) Is System.Windows.Forms.ToolStripButton Or TypeOf StartUp.MyTopForm.UsersToolStrip2.Items.Item(K2) Is System.Windows.Forms.ToolStripSeparator Or TypeOf StartUp.MyTopForm.UsersToolStrip2.Items.Item(K2) Is System.Windows.Forms.ToolStripTextBox) And StartUp.MyTopForm.UsersToolStrip2.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.UsersToolStrip2.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.UsersToolStrip3.Items.Count - 1
            If (TypeOf StartUp.MyTopForm.UsersToolStrip3.Items.Item(K2) Is System.Windows.Forms.ToolStripButton Or TypeOf StartUp.MyTopForm.UsersToolStrip3.Items.Item(K2) Is System.Windows.Forms.ToolStripSeparator Or TypeOf StartUp.MyTopForm.UsersToolStrip3.Items.Item(K2) Is System.Windows.Forms.ToolStripTextBox) And StartUp.MyTopForm.UsersToolStrip3.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.UsersToolStrip3.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        For K2 = 0 To StartUp.MyTopForm.UsersToolStrip4.Items.Count - 1
            If (TypeOf StartUp.MyTopForm.UsersToolStrip4.Items.Item(K2) Is System.Windows.Forms.ToolStripButton Or TypeOf StartUp.MyTopForm.UsersToolStrip4.Items.Item(K2) Is System.Windows.Forms.ToolStripSeparator Or TypeOf StartUp.MyTopForm.UsersToolStrip4.Items.Item(K2) Is System.Windows.Forms.ToolStripTextBox) And StartUp.MyTopForm.UsersToolStrip4.Items.Item(K2).Name = MyMenuText Then
                MyButtonFound = StartUp.MyTopForm.UsersToolStrip4.Items.Item(K2)
                Return MyButtonFound
            End If
        Next
        Dim MyDoc As MyDocument
        ' The document comes from this form's ActiveMdiChild. With no open document the
        ' right-click menus are skipped and the method falls through to Nothing.
        MyDoc = ActiveMdiChild
        If Not IsNothing(MyDoc) Then
            ' The three right-click menus accept the same item types as the user toolbars.
            For K2 = 0 To MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Count - 1
                If (TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Item(K2) Is System.Windows.Forms.ToolStripButton Or TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Item(K2) Is System.Windows.Forms.ToolStripSeparator Or TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Item(K2) Is System.Windows.Forms.ToolStripTextBox) And MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Item(K2).Name = MyMenuText Then
                    MyButtonFound = MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating.Items.Item(K2)
                    Return MyButtonFound
                End If
            Next
            For K2 = 0 To MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Count - 1
                If (TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Item(K2) Is System.Windows.Forms.ToolStripButton Or TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Item(K2) Is System.Windows.Forms.ToolStripSeparator Or TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Item(K2) Is System.Windows.Forms.ToolStripTextBox) And MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Item(K2).Name = MyMenuText Then
                    MyButtonFound = MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn.Items.Item(K2)
                    Return MyButtonFound
                End If
            Next
            For K2 = 0 To MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Count - 1
                If (TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Item(K2) Is System.Windows.Forms.ToolStripButton Or TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Item(K2) Is System.Windows.Forms.ToolStripSeparator Or TypeOf MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Item(K2) Is System.Windows.Forms.ToolStripTextBox) And MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Item(K2).Name = MyMenuText Then
                    MyButtonFound = MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral.Items.Item(K2)
                    Return MyButtonFound
                End If
            Next
        End If
        ' This line is reached only when nothing matched, so MyButtonFound is still Nothing.
        Return MyButtonFound
    End Function

    ''' <summary>
    ''' A Select click passes three stages in order: the toolbar-customising check, then the
    ''' help-video check, and only then the switch to selecting mode.
    ''' </summary>
    Private Sub SelectButton_Click(sender As Object, e As EventArgs) Handles SelectButton.Click
        ' sender.name is late-bound. When AddUsersToToolbar returns True, the handler stops here
        ' and the canvas mode is left unchanged.
        If AddUsersToToolbar(sender.name) Then Exit Sub
        ' A True result from RunHelpVideo also ends the click without changing modes.
        If Not RunHelpVideo("SelectButton") Then
            Dim MyDoc As MyDocument
            MyDoc = ActiveMdiChild
            ' Both the document and its canvas must exist; otherwise the click does nothing beyond
            ' the two checks above.
            If IsNothing(MyDoc) = False AndAlso IsNothing(MyDoc.MyCanvasControl) = False Then
                SetButtonChecked("RepeatObjectButton", False)
                SelectingItems()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Puts the active document's canvas into selecting mode, checks SelectButton and shows the
    ''' first selection instruction. Only the document is tested for Nothing, so its canvas must
    ''' already exist. DoneDrawingAddGraphicToList calls this when SelectItemAtEnd is True.
    ''' </summary>
    Public Sub SelectingItems()
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = False Then
            DeselectToolBoxes()
            SelectButton.Checked = True
            ' Modes are plain strings, as the Select Case in DoneDrawingAddGraphicToList also
            ' shows, so a misspelt value matches no case.
            MyDoc.MyCanvasControl.CurrentMode = "Selecting"
            UpdateInstructionStatusBar(My.Resources.SelectStep1)
        End If
    End Sub

    ''' <summary>
    ''' Switches the canvas to unselecting mode and shows its instruction. Unlike SelectingItems, it
    ''' leaves the toolbar buttons as they are and checks that the canvas exists.
    ''' </summary>
    Public Sub UnSelectingItems()
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        If IsNothing(MyDoc) = False AndAlso IsNothing(MyDoc.MyCanvasControl) = False Then
            MyDoc.MyCanvasControl.CurrentMode = "Unselecting"
            UpdateInstructionStatusBar(My.Resources.UnselectStep1)
        End If
    End Sub

    ''' <summary>
    ''' The shorter overloads fill in defaults and chain to the five-argument version: UpdateBuffer
    ''' True, DoNotCloseControl False, SelectItemAtEnd True and EditPointsAfter False. For example,
    ''' DoneDrawingAddGraphicToList(canvas, False) becomes (canvas, False, False, True, False).
    ''' </summary>
    Public Sub DoneDrawingAddGraphicToList(ByRef MyCanvasControl As CanvasControl)
        DoneDrawingAddGraphicToList(MyCanvasControl, True)
    End Sub
    Public Sub DoneDrawingAddGraphicToList(ByRef MyCanvasControl As CanvasControl, ByVal UpdateBuffer As Boolean)
        DoneDrawingAddGraphicToList(MyCanvasControl, UpdateBuffer, False, True)
    End Sub
    Public Sub DoneDrawingAddGraphicToList(ByRef MyCanvasControl As CanvasControl, ByVal UpdateBuffer As Boolean, ByVal DoNotCloseControl As Boolean, SelectItemAtEnd As Boolean)
        DoneDrawingAddGraphicToList(MyCanvasControl, UpdateBuffer, DoNotCloseControl, SelectItemAtEnd, False)
    End Sub
    ''' <summary>
    ''' Finishes the shape held in MyCurrentGraphObject. It trims trailing control points and cuts
    ''' child graphics to the parent's length. It adds the shape to MyGraphicObjects when it has at
    ''' least two points, then clears the drawing state and redraws. The guards test
    ''' MyDoc.MyCanvasControl while the work is done on the MyCanvasControl argument. The argument
    ''' is never reassigned, so ByRef has no effect on the caller.
    ''' </summary>
    Public Sub DoneDrawingAddGraphicToList(ByRef MyCanvasControl As CanvasControl, ByVal UpdateBuffer As Boolean, ByVal DoNotCloseControl As Boolean, SelectItemAtEnd As Boolean, EditPointsAfter As Boolean)
        Dim MyDoc As MyDocument
        MyDoc = ActiveMdiChild
        ' Without an active document nothing happens, not even closing panels.
        If IsNothing(MyDoc) Then Exit Sub
        ' Panels close before the canvas check, so a document without a canvas still has its
        ' panels closed.
        If DoNotCloseControl = False Then CloseActivePanelControls()
        If IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        ' Any other exception from here on ends the method without a message. Steps already done
        ' stay done, such as trimmed points or an object already added.
        Try
            ' Only the listed creation modes are finished. In any other mode the current object
            ' and the bezier and column points are left untouched and nothing is redrawn.
            Select Case MyCanvasControl.CurrentMode
                Case "Creating", "Image", "CreatingColumn", "Freehand", "PuffCapCurved", "PuffCapStraight", "EquationEditor"
                    ' PathPoints(0) and PathPoints(1) are read here, so a shape with fewer than two
                    ' points skips this step; it is dropped further down.
                    If MyCanvasControl.MyCurrentGraphObject.PathPoints.Count > 1 Then MyCanvasControl.DrawSpecialShapes(MyCanvasControl.MyCurrentGraphObject, Nothing, MyCanvasControl.LastMode, MyCanvasControl.MyCurrentGraphObject.PathPoints(0), MyCanvasControl.MyCurrentGraphObject.PathPoints(1), False)
                    ' Node snaps of type "A" on the main shape become "AN", while those on child
                    ' graphics are cleared to an empty type, so parent and children end up marked
                    ' differently.
                    For Each MyNode In MyCanvasControl.MyCurrentGraphObject.NodeSnaps
                        If MyNode.Type = "A" Then
                            MyNode.Type = "AN"
                        End If
                    Next
                    For Each MyChildGraphic In MyCanvasControl.MyCurrentGraphObject.ChildGraphic
                        For Each MyNode In MyChildGraphic.NodeSnaps
                            If MyNode.Type = "A" Then
                                MyNode.Type = ""
                            End If
                        Next
                    Next
                    ' At most two trailing "ControlPoint" entries are removed, one per check. A
                    ' third trailing control point would stay. An empty list has no last entry to
                    ' remove.
                    If MyCanvasControl.MyCurrentGraphObject.PointTypes.LastOrDefault = "ControlPoint" Then
                        MyCanvasControl.MyCurrentGraphObject.PathPoints.RemoveAt(MyCanvasControl.MyCurrentGraphObject.PathPoints.Count - 1)
                        MyCanvasControl.MyCurrentGraphObject.PointTypes.RemoveAt(MyCanvasControl.MyCurrentGraphObject.PointTypes.Count - 1)
                        MyCanvasControl.MyCurrentGraphObject.NodeSnaps.RemoveAt(MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Count - 1)
                    End If
                    If MyCanvasControl.MyCurrentGraphObject.PointTypes.LastOrDefault = "ControlPoint" Then
                        MyCanvasControl.MyCurrentGraphObject.PathPoints.RemoveAt(MyCanvasControl.MyCurrentGraphObject.PathPoints.Count - 1)
                        MyCanvasControl.MyCurrentGraphObject.PointTypes.RemoveAt(MyCanvasControl.MyCurrentGraphObject.PointTypes.Count - 1)
                        MyCanvasControl.MyCurrentGraphObject.NodeSnaps.RemoveAt(MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Count - 1)
                    End If
                    ' Each child is cut from the end until it has no more point types than the
                    ' parent, which keeps parent and children aligned after the control-point
                    ' trimming above. For example, a parent left with 4 point types and a child
                    ' with 6 removes the child's last 2 points, types and node snaps.
                    For Each MyChildGraphic In MyCanvasControl.MyCurrentGraphObject.ChildGraphic
                        ' The three lists are shortened together, one entry each per pass, so a
                        ' child's PathPoints, PointTypes and NodeSnaps must have matching lengths.
                        While MyChildGraphic.PointTypes.Count > MyCanvasControl.MyCurrentGraphObject.PointTypes.Count
                            MyChildGraphic.PathPoints.RemoveAt(MyChildGraphic.PathPoints.Count - 1)
                            MyChildGraphic.PointTypes.RemoveAt(MyChildGraphic.PointTypes.Count - 1)
                            MyChildGraphic.NodeSnaps.RemoveAt(MyChildGraphic.NodeSnaps.Count - 1)
                        End While
                    Next
                    ' The shape is marked Selected before it is stored, so the flag goes into
                    ' MyGraphicObjects with it.
                    If EditPointsAfter = True Then
                        MyCanvasControl.MyCurrentGraphObject.Selected = True
                    End If
                    ' The construction-line check reads LastMode from the document's canvas, not
                    ' from the argument.
                    If MyDoc.MyCanvasControl.LastMode = "CreatingConstructionLine" Then
                        MyCanvasControl.MyCurrentGraphObject.TypeOfStichLine = "Construction"
                    End If
                    ' Shapes with fewer than two points are not stored; they are dropped below
                    ' when MyCurrentGraphObject is cleared.
                    If MyCanvasControl.MyCurrentGraphObject.PathPoints.Count > 1 Then
                        MyCanvasControl.MyGraphicObjects.Add(MyCanvasControl.MyCurrentGraphObject)
                        ' This ID holds only until it is replaced a few lines down, before the
                        ' list is sorted. SetGraphicUpdateFlags sees this first value.
                        MyCanvasControl.MyGraphicObjects.Last.ID = MyCanvasControl.MyGraphicObjects.Count
                        MyCanvasControl.SetGraphicUpdateFlags(MyCanvasControl.MyGraphicObjects.Last)
                        Dim MyNewHoop As MultiHoopClass = New MultiHoopClass
                        ' Hoop entries from index 1 onward are copied from the first object in the
                        ' list, each marked as not stitched; entry 0 is not copied here. The
                        ' loop's upper bound is fixed when the loop starts. So when the new shape
                        ' is the only object, and thus Item(0) itself, the loop walks only its
                        ' original entries.
                        For J = 1 To MyCanvasControl.MyGraphicObjects.Item(0).MultiHoop.Count - 1
                            MyNewHoop = New MultiHoopClass
                            MyNewHoop.IsStitched = False
                            MyNewHoop.XStart = MyCanvasControl.MyGraphicObjects.Item(0).MultiHoop(J).XStart
                            MyNewHoop.YStart = MyCanvasControl.MyGraphicObjects.Item(0).MultiHoop(J).YStart
                            MyNewHoop.XWidth = MyCanvasControl.MyGraphicObjects.Item(0).MultiHoop(J).XWidth
                            MyNewHoop.YHeight = MyCanvasControl.MyGraphicObjects.Item(0).MultiHoop(J).YHeight
                            MyCanvasControl.MyGraphicObjects.Last.MultiHoop.Add(MyNewHoop)
                        Next
                        ' The new ID sits just above LastItemClicked + 1, and both LastIdAdded and
                        ' LastItemClicked move forward by one. For example, LastItemClicked 3
                        ' gives ID 4.01, LastIdAdded 4 and LastItemClicked 4.
                        MyCanvasControl.MyGraphicObjects.Last.ID = MyCanvasControl.LastItemClicked + 1.01
                        MyCanvasControl.LastIdAdded = MyCanvasControl.LastItemClicked + 1
                        ' LastIdAdded is kept between 1 and the object count. LastItemClicked of
                        ' -1 gives 0, raised to 1. With 5 objects and LastItemClicked 7 it would
                        ' be 8, lowered to 5.
                        If MyCanvasControl.LastIdAdded = 0 Then MyCanvasControl.LastIdAdded = 1
                        If MyCanvasControl.LastIdAdded > MyCanvasControl.MyGraphicObjects.Count Then MyCanvasControl.LastIdAdded = MyCanvasControl.MyGraphicObjects.Count
                        MyCanvasControl.LastItemClicked += 1
                        ' The list is sorted only after the final ID is assigned.
                        MyCanvasControl.MyGraphicObjects.Sort()
                        ' The undo buffer is updated only when a shape was actually stored, with
                        ' UpdateBuffer passed through.
                        MyCanvasControl.UpdateUndoBuffer(UpdateBuffer, True)
                    End If
                    ' This reset runs whether or not the shape was stored, so a shape with a
                    ' single point is discarded here along with the bezier and column point state.
                    MyCanvasControl.MyCurrentGraphObject = Nothing
                    MyCanvasControl.ResetBezierPoints()
                    MyCanvasControl.ClearColumnPoints()
                    MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                    ' Selecting mode is set before the edit-points click, so when both flags are
                    ' True the click's handler runs last.
                    If SelectItemAtEnd = True Then
                        SelectingItems()
                    End If
                    If EditPointsAfter = True Then
                        EditPointsMenu.PerformClick()
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

End Class
