Imports EmbroideryWare
Imports System.Xml.Serialization
Imports System.Drawing.Drawing2D
Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    Public Function CheckIfNewLetteringTypeOrHasSatinFill(Graphic As GraphicOject) As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        ' Only grandchildren are checked, meaning children of each child. Objects deeper or at the
        ' first level are not looked at.
        For Each obj In Graphic.ChildGraphic
            For Each ChildObj In obj.ChildGraphic
                ' VB string = treats Nothing as "", so a missing Comments value just fails to
                ' match. The comparisons are case-sensitive under the default Option Compare
                ' Binary.
                If ChildObj.Comments = "SATIN:TOP:FILL" Then
                    ReturnStatus = True
                    Exit For
                ElseIf ChildObj.Comments = "SATIN:TOP:EDGE" Then
                    ReturnStatus = True
                    Exit For
                ElseIf ChildObj.Comments = "SATIN:UNDER:EDGE" Then
                    ReturnStatus = True
                    Exit For
                ElseIf ChildObj.Comments = "RUNNING" Or
                       ChildObj.Comments = "SATIN:UNDER:FILL" Then
                    ReturnStatus = True
                    Exit For
                ElseIf ChildObj.TypeOfStichLine = "Satin" And
                       ChildObj.SatinSpacing = 4 AndAlso
                       ChildObj.AddStitchesToLinesType = "FillPattern" Then
                    ReturnStatus = True
                    Exit For
                End If
            Next
            ' Exit For above leaves only the inner loop, so the outer loop has to stop here.
            If ReturnStatus = True Then
                Exit For
            End If
        Next
        Return ReturnStatus
    End Function

    Public Function EditFillPatternPoints(sender As Object, e As EventArgs) As String
        Dim ReturnValue As String
        ' Only Yes gives "Auto". No, Cancel and closing the dialog all give "Manual".
        Select Case My.Forms.EditPatternPointsDialog.ShowDialog()
            Case DialogResult.Yes
                ReturnValue = "Auto"
            Case DialogResult.No
                ReturnValue = "Manual"
            Case Else
                ReturnValue = "Manual"
        End Select
        Return ReturnValue
    End Function

    Public Function EditStitchPattern(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditStitchPattern") = True Then
            ' vbNullString is Nothing, which tells the caller that the help video ran instead of
            ' the editor. In VB, Nothing = "" is True, so only an Is Nothing test tells it apart
            ' from "".
            Return vbNullString
        End If
        StartUp.MyTopForm.StitchPatternQuickMenu()
        Return ""
    End Function
    Public Function EditStitchPatternMotif(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditStitchPatternMotif") = True Then
            Return vbNullString
        End If
        StartUp.MyTopForm.MotiffFillQuickMenu()
        Return ""
    End Function
    Public Function EditEdgePattern(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditEdgePattern") = True Then
            Return vbNullString
        End If
        MyLocalCurrentDocument.MyEdgePatternSelectionControl.LoadMe()
        Return ""
    End Function
    Public Function EditEdgePatternPoints(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditEdgePatternPoints") = True Then
            Return vbNullString
        End If
        ' CStr of a DialogResult gives its number as text, for example "1" for OK, not the name.
        Return CStr(My.Forms.DefinePointsForm.ShowDialog())
    End Function
    Public Function LetteringColorSelection(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("LetteringColorSelection") = True Then
            Return vbNullString
        End If
        MyLocalCurrentDocument.MyLetteringColorSelectionControl.LoadMe()
        Return ""
    End Function
    Public Function EditFillFileName(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditFillFileName") = True Then
            Return vbNullString
        End If
        MyLocalCurrentDocument.MyFillPatternSelectionControl.LoadMe()
        Return ""
    End Function

    Public Function EditLetteringFileName(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditLetteringFileName") = True Then
            Return vbNullString
        End If
        MyLocalCurrentDocument.MyLetteringFileSelectionControl.StitchType = "Lettering"
        MyLocalCurrentDocument.MyLetteringFileSelectionControl.LoadMe()
        Return ""
    End Function

    Public Function EditEnvelopeLetteringFileName(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditEnvelopeLetteringFileName") = True Then
            Return vbNullString
        End If
        MyLocalCurrentDocument.MyLetteringFileSelectionControl.StitchType = "EnvelopeLettering"
        MyLocalCurrentDocument.MyLetteringFileSelectionControl.LoadMe()
        Return ""
    End Function

    Public Function EditSectionOrder(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditSectionOrder") = True Then
            Return vbNullString
        End If
        MyLocalCurrentDocument.MySectionOrderingControl.LoadMe()
        Return ""
    End Function

    Public Function EditObjectSpacing(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditObjectSpacing") = True Then
            Return vbNullString
        End If
        Dim MessageBoxReturnValue As DialogResult
        Dim ReturnedValue As String
        MessageBoxReturnValue = StartUp.MyObjectSpacingForm.ShowDialog()
        ' Any result other than Yes, including Cancel or closing the dialog, leaves "Manual".
        ReturnedValue = "Manual"
        Select Case MessageBoxReturnValue
            Case DialogResult.Yes
                ReturnedValue = "Auto"
            Case DialogResult.No
                ReturnedValue = "Manual"
        End Select
        Return ReturnedValue

    End Function

    Public Function EditTextSpacing(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditTextSpacing") = True Then
            Return vbNullString
        End If
        MyLocalCurrentDocument.MyLetteringSpacingControl.LoadMe()
        Return ""
    End Function

    Public Function EditEnvelopeTextSpacing(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditEnvelopeTextSpacing") = True Then
            Return vbNullString
        End If
        MyLocalCurrentDocument.MyEnvelopeLetteringControl.LoadMe()
        Return ""
    End Function
    Public Function EditEmbossSettings(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditEmbossSettings") = True Then
            Return vbNullString
        End If
        ' Only the first selected object decides which emboss control opens. Any type other than
        ' Fill or Satin opens none.
        For Index As Integer = 0 To MyGraphicObjects.Count - 1
            If MyGraphicObjects(Index).Selected = True Then
                Select Case MyGraphicObjects(Index).TypeOfStichLine
                    Case "Fill"
                        MyLocalCurrentDocument.MyEmbossControl.LoadMe()
                        Exit For
                    ' This empty case is needed so that Satin reaches the emboss-type check below.
                    ' Without it Satin would fall into Case Else and open nothing.
                    Case "Satin"

                    Case Else
                        Exit For
                End Select
                If MyGraphicObjects(Index).AddStitchesToLinesType = "Embosses" Then
                    MyLocalCurrentDocument.MyEmbossedControlAbridged.LoadMe()
                Else
                    MyLocalCurrentDocument.MyEmbossControl.LoadMe()
                End If
                Exit For
            End If
        Next
        Return ""
    End Function

    Public Function EditJumpStitches(sender As Object, e As EventArgs) As String
        If StartUp.MyTopForm.RunHelpVideo("EditJumpStitches") = True Then
            Return vbNullString
        End If
        ' After this loop only the lowest-index selected object stays selected. Every object after
        ' a selected one is cleared.
        For Index As Integer = 0 To MyGraphicObjects.Count - 1
            If MyGraphicObjects(Index).Selected = True Then
                For Index2 As Integer = Index + 1 To MyGraphicObjects.Count - 1
                    MyGraphicObjects(Index2).Selected = False
                Next
            End If
        Next
        MyLocalCurrentDocument.MyEditJumpStichesControl.LoadMe()
        Return ""

    End Function

    ''' <summary>
    ''' Function to look for and select items within the drawing area.
    ''' </summary>
    ''' <param name="SelectAllGroupItems">
    ''' True - then select all the items in the group
    ''' False - then select only one item.
    ''' </param>
    ''' <returns>True - If we found an item, false if we did not.</returns>
    Public Function SelectItems(SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        ' Step though the arraylist looking for the current selection
        For Each MyCurrentGraphObject As GraphicOject In MyGraphicObjects
            ' Objects with 5000 or more path points are skipped when the zoom is 2 or more. At
            ' lower zoom every object is tested. Both sides of Or are always evaluated.
            If MyCurrentGraphObject.PathPoints.Count < 5000 Or
               CurrentZoomValue < 2 Then
                ' if the current selection point is inside of our location then select
                If MyCurrentGraphObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    ReturnStatus = True
                    MyCurrentGraphObject.Selected = True
                    ' See if the current line is part of a group or single line.
                    If MyCurrentGraphObject.GroupGUID <> Guid.Empty And SelectAllGroupItems = True Then
                        For Each MyChildGraphicObject In MyGraphicObjects
                            If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                                MyChildGraphicObject.Selected = True
                            End If
                        Next
                    End If
                    UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                    Me.HasSelectedStateChanged = True

                    UpdatePropertyGrid()
                    Exit For
                End If
            End If

        Next
        Return ReturnStatus

    End Function

    Public Function SelectItemsOrderGraphicObjects() As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        ' Step though the arraylist looking for the current selection
        For Each MyCurrentGraphObject As GraphicOject In MyGraphicObjects
            If MyCurrentGraphObject.PathPoints.Count < 5000 Or
               CurrentZoomValue < 2 Then
                ' if the current selection point is inside of our location then select
                If MyCurrentGraphObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    ReturnStatus = True

                    ' ID is used as a 1-based list position. CInt rounds a fractional ID to the
                    ' nearest whole number, with halves going to even.
                    UpdateSelectItemsOrder(CInt(MyCurrentGraphObject.ID - 1))
                    Exit For
                End If
            End If

        Next
        Return ReturnStatus

    End Function

    Public Function SelectItemsOrderGraphicObjectsID() As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        ' Step though the arraylist looking for the current selection
        For Each MyCurrentGraphObject As GraphicOject In MyGraphicObjects
            If MyCurrentGraphObject.PathPoints.Count < 5000 Or
               CurrentZoomValue < 2 Then
                ' if the current selection point is inside of our location then select
                If MyCurrentGraphObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    ReturnStatus = True

                    UpdateSelectItemsOrderID(CInt(MyCurrentGraphObject.ID - 1))
                    Exit For
                End If
            End If

        Next
        Return ReturnStatus

    End Function

    Public Sub UpdateSelectItemsOrderID(GraphicIndex As Integer)

        Dim IDValue As Integer
        Dim InputValue As String
        ' InputBox returns "" on Cancel, which ends the reorder with nothing changed.
        InputValue = InputBox("Enter the desired ID for the anchor object.")
        If InputValue = "" OrElse Not IsNumeric(InputValue) OrElse Math.Abs(CDbl(InputValue)) > MyGraphicObjects.Count + 1 Then
            Exit Sub
        End If
        ' CInt rounds decimal text. Text that is not a number, or a number too large for CInt, has
        ' ended the reorder above.
        IDValue = CInt(InputValue)
        If IDValue < 1 OrElse IDValue > MyGraphicObjects.Count Then
            Exit Sub
        End If
        If IDValue < MyGraphicObjects(GraphicIndex).ID Then
            ' Moving to a lower ID lands just below it, otherwise just above it. So the anchor
            ' sorts next to the object that already holds the typed ID. Example: an object with ID
            ' 7 typed to 3 gets 2.9 and sorts before ID 3; typed to 10 it gets 10.1 and sorts
            ' after ID 10. Typing its own ID takes the Else branch and gives ID + 0.1.
            MyGraphicObjects(GraphicIndex).ID = CSng(IDValue - 0.1)
        Else
            MyGraphicObjects(GraphicIndex).ID = CSng(IDValue + 0.1)
        End If
        ' Flags are set before the sort so the moved object is updated wherever it lands. The undo
        ' buffer is written after the sort, so it holds the new order.
        SetGraphicUpdateFlags(MyGraphicObjects(GraphicIndex))

        MyGraphicObjects.Sort()
        UpdatePropertyGrid()
        UpdateUndoBuffer(False, False)
        UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        MyLocalCurrentDocument.OrderGraphicObjectsButton.PerformClick()
        ' The typed ID minus one is used as a list index after the sort and the ordering button
        ' click. This holds only if IDs run 1..N in list order; a typed ID outside that range
        ' ends the reorder before anything changes.
        UpdateSelectItemsOrder(IDValue - 1)

    End Sub
    Public Sub UpdateSelectItemsOrder(GraphicIndex As Integer)
        ' Zero means no anchor has been chosen yet. The anchor is stored as index + 1 so that the
        ' object at index 0 is stored as 1 and never looks like "no anchor".
        If MyLocalCurrentDocument.GraphicOrderFirstObject = 0 Then
            MyLocalCurrentDocument.GraphicOrderFirstObject = GraphicIndex + 1

            Misc.UpdateInstructionStatusBar(My.Resources.SortObjects2)
        Else
            ' Each later click gets the anchor number plus a growing fraction, which keeps the
            ' click order. Example: anchor 5, then clicks give 5.001, 5.002, 5.003. After 1000
            ' clicks the fraction reaches 1 and the value meets the next whole number.
            MyLocalCurrentDocument.GraphicOrderObjectIndex += 0.001

            MyLocalCurrentDocument.GraphicObjectOrderingList(GraphicIndex) =
                MyLocalCurrentDocument.GraphicOrderFirstObject + MyLocalCurrentDocument.GraphicOrderObjectIndex
        End If
        MyGraphicObjects(GraphicIndex).Selected = False

        UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
        Me.HasSelectedStateChanged = True
        UpdatePropertyGrid()

    End Sub
    ''' <summary>
    ''' Function to look for and select items within the drawing area.
    ''' </summary>
    ''' <returns>True - If we found an item, false if we did not.</returns>
    Public Function SelectItemThenEdit() As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        ' Step though the arraylist looking for the current selection
        For Each MyCurrentGraphObject As GraphicOject In MyGraphicObjects
            If MyCurrentGraphObject.PathPoints.Count < 5000 Or
               CurrentZoomValue < 2 Then
                ' if the current selection point is inside of our location then select
                If MyCurrentGraphObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    ReturnStatus = True
                    MyCurrentGraphObject.Selected = True
                    ' See if the current line is part of a group or single line.
                    If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                        For Each MyChildGraphicObject In MyGraphicObjects
                            If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                                MyChildGraphicObject.Selected = True
                            End If
                        Next
                    End If
                    UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                    Me.HasSelectedStateChanged = True
                    UpdatePropertyGrid()
                    My.Forms.TopForm.EditPointsMenu.PerformClick()
                    Exit For
                End If
            End If

        Next
        Return ReturnStatus

    End Function

    ''' <summary>
    ''' Function to look for and select items within the drawing area.
    ''' </summary>
    ''' <returns>True - If we found an item, false if we did not.</returns>
    Public Function SelectItemThenScale() As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        ' Step though the arraylist looking for the current selection
        For Each MyCurrentGraphObject As GraphicOject In MyGraphicObjects
            If MyCurrentGraphObject.PathPoints.Count < 5000 Or
               CurrentZoomValue < 2 Then
                ' if the current selection point is inside of our location then select
                If MyCurrentGraphObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    ReturnStatus = True
                    MyCurrentGraphObject.Selected = True
                    ' See if the current line is part of a group or single line.
                    If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                        For Each MyChildGraphicObject In MyGraphicObjects
                            If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                                MyChildGraphicObject.Selected = True
                            End If
                        Next
                    End If
                    UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                    Me.HasSelectedStateChanged = True
                    UpdatePropertyGrid()
                    StartUp.MyTopForm.ScaleUsingTwoPointsMenu.PerformClick()
                    Exit For
                End If
            End If

        Next
        Return ReturnStatus

    End Function

    ''' <summary>
    ''' Function to look for and select items within the drawing area.
    ''' </summary>
    ''' <returns>True - If we found an item, false if we did not.</returns>
    Public Function SelectItemThenMove() As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        ' Step though the arraylist looking for the current selection
        For Each MyCurrentGraphObject As GraphicOject In MyGraphicObjects
            If MyCurrentGraphObject.PathPoints.Count < 5000 Or
               CurrentZoomValue < 2 Then
                ' if the current selection point is inside of our location then select
                If MyCurrentGraphObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    ReturnStatus = True
                    MyCurrentGraphObject.Selected = True
                    ' See if the current line is part of a group or single line.
                    If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                        For Each MyChildGraphicObject In MyGraphicObjects
                            If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                                MyChildGraphicObject.Selected = True
                            End If
                        Next
                    End If
                    UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                    Me.HasSelectedStateChanged = True
                    UpdatePropertyGrid()
                    StartUp.MyTopForm.MoveButton.PerformClick()
                    Exit For
                End If
            End If

        Next
        Return ReturnStatus

    End Function

    ''' <summary>
    ''' Function to look for and select items within the drawing area.
    ''' </summary>
    ''' <returns>True - If we found an item, false if we did not.</returns>
    Public Function SelectItemThenRotate() As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        ' Step though the arraylist looking for the current selection
        For Each MyCurrentGraphObject As GraphicOject In MyGraphicObjects
            If MyCurrentGraphObject.PathPoints.Count < 5000 Or
               CurrentZoomValue < 2 Then
                ' if the current selection point is inside of our location then select
                If MyCurrentGraphObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                    ReturnStatus = True
                    MyCurrentGraphObject.Selected = True
                    ' See if the current line is part of a group or single line.
                    If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                        For Each MyChildGraphicObject In MyGraphicObjects
                            If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then

                                MyChildGraphicObject.Selected = True
                            End If
                        Next
                    End If
                    UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                    ' Unlike the other SelectItemThen functions, the rotate command is clicked
                    ' before HasSelectedStateChanged and the property grid are updated.
                    StartUp.MyTopForm.RotateUsingTwoPointsMenu.PerformClick()
                    Me.HasSelectedStateChanged = True
                    UpdatePropertyGrid()
                    Exit For
                End If
            End If

        Next
        Return ReturnStatus

    End Function


    ''' <summary>
    ''' Function to select an item within the drawing area.
    ''' </summary>
    ''' <param name="SelectAllGroupItems">
    ''' True - then select all the items in the group
    ''' False - then select only one item.
    ''' </param>
    ''' <returns>True - If we found an item, false if we did not.</returns>
    Public Function SelectItems(ItemNumber As Integer, SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        Dim MyCurrentGraphObject As GraphicOject
        ReturnStatus = False
        Try
            ' An out-of-range ItemNumber throws here, is caught below, and returns False with
            ' nothing changed.
            MyCurrentGraphObject = MyGraphicObjects(ItemNumber)
            ' Set before the flag changes and redraw, so an exception thrown later still returns
            ' True. Only the indexed object gets PathNeedsUpdate, not the rest of its group.
            ReturnStatus = True
            MyCurrentGraphObject.Selected = True
            MyCurrentGraphObject.PathNeedsUpdate = True
            ' See if the current line is part of a group or single line.
            If SelectAllGroupItems = True Then
                If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                    For Each MyChildGraphicObject In MyGraphicObjects
                        If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                            MyChildGraphicObject.Selected = True
                        End If
                    Next
                End If
            End If
            HasSelectedStateChanged = True
            UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function

    Public Function HideItems(ItemNumber As Integer, SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        Dim MyCurrentGraphObject As GraphicOject
        ReturnStatus = False
        Try
            MyCurrentGraphObject = MyGraphicObjects(ItemNumber)
            ' Hidden objects are also unselected, so a hidden object never stays selected.
            MyCurrentGraphObject.Hide = True
            MyCurrentGraphObject.Selected = False

            ' See if the current line is part of a group or single line.
            If SelectAllGroupItems = True Then
                If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                    For Each MyChildGraphicObject In MyGraphicObjects
                        If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                            MyChildGraphicObject.Hide = True
                            MyChildGraphicObject.Selected = False
                        End If
                    Next
                End If
            End If
            ReturnStatus = True
            UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function
    Public Function FixItems(ItemNumber As Integer, SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        Dim MyCurrentGraphObject As GraphicOject
        ReturnStatus = False
        Try
            MyCurrentGraphObject = MyGraphicObjects(ItemNumber)
            ' ConstructionLine is set without touching Selected, so the selection state stays as
            ' it was.
            MyCurrentGraphObject.ConstructionLine = True


            ' See if the current line is part of a group or single line.
            If SelectAllGroupItems = True Then
                If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                    For Each MyChildGraphicObject In MyGraphicObjects
                        If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                            MyChildGraphicObject.ConstructionLine = True
                        End If
                    Next
                End If
            End If
            ReturnStatus = True
            UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function
    Public Function UnFixItems(ItemNumber As Integer, SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        Dim MyCurrentGraphObject As GraphicOject
        ReturnStatus = False
        Try
            MyCurrentGraphObject = MyGraphicObjects(ItemNumber)
            MyCurrentGraphObject.ConstructionLine = False

            ' See if the current line is part of a group or single line.
            If SelectAllGroupItems = True Then
                If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                    For Each MyChildGraphicObject In MyGraphicObjects
                        If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                            MyChildGraphicObject.ConstructionLine = False
                        End If
                    Next
                End If
            End If
            ReturnStatus = True
            UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function
    Public Function HoopOnItems(ItemNumber As Integer, HoopNumber As Integer, SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        Dim MyCurrentGraphObject As GraphicOject
        ReturnStatus = False
        Try
            MyCurrentGraphObject = MyGraphicObjects(ItemNumber)
            ' An out-of-range HoopNumber throws and returns False. If it fails partway through the
            ' group, the members already set stay set.
            MyCurrentGraphObject.MultiHoop(HoopNumber).IsStitched = True
            MyCurrentGraphObject.PathNeedsUpdate = True

            ' See if the current line is part of a group or single line.
            If SelectAllGroupItems = True Then
                If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                    For Each MyChildGraphicObject In MyGraphicObjects
                        If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                            MyChildGraphicObject.MultiHoop(HoopNumber).IsStitched = True
                            MyChildGraphicObject.PathNeedsUpdate = True
                        End If
                    Next
                End If
            End If
            ' No redraw is started here; the paths are only flagged with PathNeedsUpdate.
            ReturnStatus = True
            UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function
    Public Function HoopOffItems(ItemNumber As Integer, HoopNumber As Integer, SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        Dim MyCurrentGraphObject As GraphicOject
        ReturnStatus = False
        Try
            MyCurrentGraphObject = MyGraphicObjects(ItemNumber)
            MyCurrentGraphObject.MultiHoop(HoopNumber).IsStitched = False
            MyCurrentGraphObject.PathNeedsUpdate = True

            ' See if the current line is part of a group or single line.
            If SelectAllGroupItems = True Then
                If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                    For Each MyChildGraphicObject In MyGraphicObjects
                        If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                            MyChildGraphicObject.MultiHoop(HoopNumber).IsStitched = False
                            MyChildGraphicObject.PathNeedsUpdate = True
                        End If
                    Next
                End If
            End If
            ' No redraw is started here either; only PathNeedsUpdate is set.
            ReturnStatus = True
            UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function

    ''' <summary>
    ''' Function to look for and Unselect items within the drawing area.
    ''' </summary>
    ''' <param name="SelectAllGroupItems">
    ''' True - then unselect all the items in the group
    ''' False - then unselect only one item.
    ''' </param>
    ''' <returns>True - If we found an item, false if we did not.</returns>
    Public Function UnSelectItems(SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        ReturnStatus = False
        Try

            For Each MyCurrentGraphObject As GraphicOject In MyGraphicObjects
                If MyCurrentGraphObject.PathPoints.Count < 5000 Or
                   CurrentZoomValue < 2 Then
                    ' if the current selection point is inside of our location then select
                    If MyCurrentGraphObject.MainPath.IsOutlineVisible(CurrentMousePoint, PathSelectionPen) = True Then
                        ReturnStatus = True

                        MyCurrentGraphObject.Selected = False
                        ' See if the current line is part of a group or single line.
                        If MyCurrentGraphObject.GroupGUID <> Guid.Empty And SelectAllGroupItems = True Then
                            For Each MyChildGraphicObject In MyGraphicObjects
                                If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                                    MyChildGraphicObject.Selected = False
                                End If
                            Next
                        End If
                        Me.HasSelectedStateChanged = True
                        UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
                        UpdatePropertyGrid()
                        Exit For
                    End If
                End If

            Next
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function
    Public Function UnSelectItems(ItemNumber As Integer, SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        Dim MyCurrentGraphObject As GraphicOject
        ReturnStatus = False
        Try
            MyCurrentGraphObject = MyGraphicObjects(ItemNumber)
            ReturnStatus = True
            MyCurrentGraphObject.Selected = False
            ' See if the current line is part of a group or single line.
            If SelectAllGroupItems = True Then
                If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                    For Each MyChildGraphicObject In MyGraphicObjects
                        If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                            MyChildGraphicObject.Selected = False
                        End If
                    Next
                End If
            End If
            HasSelectedStateChanged = True
            UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            UpdatePropertyGrid()
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function
    Public Function UnHideItems(ItemNumber As Integer, SelectAllGroupItems As Boolean) As Boolean
        Dim ReturnStatus As Boolean
        Dim MyCurrentGraphObject As GraphicOject
        ReturnStatus = False
        Try
            MyCurrentGraphObject = MyGraphicObjects(ItemNumber)
            MyCurrentGraphObject.Hide = False
            ' See if the current line is part of a group or single line.
            If SelectAllGroupItems = True Then
                If MyCurrentGraphObject.GroupGUID <> Guid.Empty Then
                    For Each MyChildGraphicObject In MyGraphicObjects
                        If MyChildGraphicObject.GroupGUID = MyCurrentGraphObject.GroupGUID Then
                            MyChildGraphicObject.Hide = False
                        End If
                    Next
                End If
            End If
            ' Returns True only after the redraw and property grid update finish; any exception
            ' before that returns False.
            UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            UpdatePropertyGrid()
            ReturnStatus = True
        Catch ex As Exception

        End Try
        Return ReturnStatus

    End Function
    ''' <summary>
    ''' Move the current mouse point to a horizontal or vertical line to another point.
    ''' </summary>
    Public Sub SnapToPoints()
        Dim MyPictureBoxPoint As New PointF(0, 0)
        Dim MyCurrentMousePoint As New PointF(CurrentMousePoint.X, CurrentMousePoint.Y)
        ' Figure out if we should check for vertical or horizontal lines
        If Math.Abs(CurrentMousePoint.X - LastClickMousePoint.X) > Math.Abs(CurrentMousePoint.Y - LastClickMousePoint.Y) Then
            MyCurrentMousePoint.Y = LastClickMousePoint.Y
            ' MyCurrentGraphObject must be set before this runs; the hit-test functions above do
            ' not set it. Path points are mapped to picture-box space as X * zoom + CanvasStartX.
            ' Example: zoom 2, start 10, path X 50 gives 110, so a mouse X of 113 snaps to 110.
            ' The first point within 5 wins, not the nearest.
            For Index As Integer = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                MyPictureBoxPoint.X = MyCurrentGraphObject.PathPoints(Index).X * CurrentZoomValue + CanvasStartX
                If Math.Abs(CurrentMousePoint.X - MyPictureBoxPoint.X) < 5 Then
                    MyCurrentMousePoint.X = MyPictureBoxPoint.X
                    Exit For
                End If

            Next
        Else
            MyCurrentMousePoint.X = LastClickMousePoint.X
            For Index As Integer = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                MyPictureBoxPoint.Y = MyCurrentGraphObject.PathPoints(Index).Y * CurrentZoomValue + CanvasStartY
                If Math.Abs(CurrentMousePoint.Y - MyPictureBoxPoint.Y) < 5 Then
                    MyCurrentMousePoint.Y = MyPictureBoxPoint.Y
                    Exit For
                End If

            Next
        End If
        CurrentMousePoint = New PointF(MyCurrentMousePoint.X, MyCurrentMousePoint.Y)
    End Sub

End Class
