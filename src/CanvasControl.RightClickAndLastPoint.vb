' Responds to right mouse releases on the design canvas according to CurrentMode. Depending on the
' mode it shows a context menu built from the user's configured items, commits a start path or
' jump anchor points, or offers a choice between the path and its satin sides. It also undoes the
' last placed point during curve or column drawing, and resets the Bezier step counters
' (CurrentBiezerPoint0/1) and the point buffers (ColumnPoints0/1) that later drawing steps and
' status-bar prompts read. Smaller helpers convert between screen and canvas coordinates, show the
' design size, rotate a graphic until its section start paths line up, and apply feather offsets.
' InitateStartPathDrawing must run before RightMouseUp can take the "AddingSectionStartPath"
' branch, because it sets that mode and creates the empty graphic that collects the points.
Option Explicit On

Imports System.IO
Imports System.Xml.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports EmbroideryWare
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.FileIO
Imports RalnoFen.CanvasControl
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.Toolkit.Forms.UI.Controls
Imports System.IO.Compression
Imports System.Windows.Markup


Partial Public Class CanvasControl

    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Dispatches on CurrentMode. MouseX and MouseY are added to the top form's Left and Top, so
    ''' every menu opens at that form's origin plus the mouse offset.
    ''' </summary>
    Public Sub RightMouseUp(MouseX, MouseY)


        Try
            Select Case CurrentMode
                ' In these editing modes a right release does nothing inside the Select; only the
                ' pan flag is reset afterwards.
                Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth", "MoveSelectedPoints", "RotateSelectedPoints", "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth", "MoveSelectedChild", "ScaleSelectedChild", "RotateSelectedChild", "AddLineAfter", "InsertLineBefore", "InsertCurveBefore", "AddCurveAfter", "AlignPointHorizontally", "AlignPointVertically"

                    'user changed their mind, so they don't want the mouse menu relic
                Case "Creating", "Freehand"
                    ' A right-drag pan also ends with a mouse release, so this flag keeps the menu
                    ' from appearing after a pan; it is cleared after the Select.
                    If RightMousePanJustOccured = False Then
                        ' A new ContextMenuStrip is built on every click, so items from an earlier
                        ' click never pile up.
                        MyTopForm.RightClickMenuCreating = New ContextMenuStrip()

                        MyTopForm.RightClickMenuCreating.Items.Add("Continue Drawing", MyTopForm.ContinueIcon.Image)

                        ' UserRightMenuItems holds colon-separated groups, each a
                        ' semicolon-separated list. Group 0 serves Creating/Freehand, group 1
                        ' column creation and group 2 the general menu. For example, "A;B:C:D;E"
                        ' yields {"A","B"} here. A setting with too few groups throws and lands in
                        ' the Catch.
                        Dim ss() As String = Split(Split(AppSettings.Defaults.UserRightMenuItems, ":")(0), ";")
                        ' Each menu group sets its own toolbar name (Button1, 2, 3 for groups 0,
                        ' 1, 2) before the item loop runs.
                        UserToolBarName = "AddItemRightToolbar1Button"
                        For x As Integer = 0 To ss.Count - 1
                            MyTopForm.AddMenuItemToUsersToolStrip(ss(x), True)
                        Next

                        MyTopForm.RightClickMenuCreating.Show(New System.Drawing.Point(MyTopForm.Left + MouseX, MyTopForm.Top + MouseY))
                    End If
                Case "CreatingColumn"
                    If RightMousePanJustOccured = False Then
                        MyTopForm.RightClickMenuCreatingColumn = New ContextMenuStrip()

                        MyTopForm.RightClickMenuCreatingColumn.Items.Add("Continue Drawing", MyTopForm.ContinueIcon.Image)

                        ' Group 1 of the same setting; a value without a colon makes this index
                        ' throw.
                        Dim ss() As String = Split(Split(AppSettings.Defaults.UserRightMenuItems, ":")(1), ";")
                        UserToolBarName = "AddItemRightToolbar2Button"
                        For x As Integer = 0 To ss.Count - 1
                            MyTopForm.AddMenuItemToUsersToolStrip(ss(x), True)
                        Next

                        MyTopForm.RightClickMenuCreatingColumn.Show(New System.Drawing.Point(MyTopForm.Left + MouseX, MyTopForm.Top + MouseY))
                    End If

                ' Finishes a start path. The mode goes back to Selecting, the collected graphic is
                ' added through AddStartPathGraphic, the canvas is redrawn, and the section
                ' ordering control is reloaded so it reflects the new item.
                Case "AddingSectionStartPath"
                    If RightMousePanJustOccured = False Then
                        CurrentMode = "Selecting"
                        GraphicFunctions.AddStartPathGraphic(MyGraphicObjects, MyCurrentGraphObject)
                        RedrawObjectsOnTheCanvas(False)
                        ' Only the first selected graphic advances its CurrentSectionSelectedItem,
                        ' because the loop exits after one match.
                        For Each g In MyGraphicObjects
                            If g.Selected = True Then
                                g.CurrentSectionSelectedItem += 1
                                Exit For
                            End If
                        Next

                        MyLocalCurrentDocument.MySectionOrderingControl.LoadMe()
                        MyLocalCurrentDocument.MySectionOrderingControl.UpdateCurrentSectionSelectedItem()

                    End If

                ' Copies every point of MyCurrentGraphObject into the first selected graphic's
                ' JumpAnchorPoints as new PointF values. If nothing is selected, the points are
                ' dropped but the mode still returns to Selecting.
                Case "AddingJumpAnchorPoints"
                    If RightMousePanJustOccured = False Then
                        CurrentMode = "Selecting"
                        For Each c In MyGraphicObjects
                            If c.Selected = True Then

                                For i As Integer = 0 To MyCurrentGraphObject.PathPoints.Count - 1
                                    c.JumpAnchorPoints.Add(New PointF(MyCurrentGraphObject.PathPoints(i).X, MyCurrentGraphObject.PathPoints(i).Y))
                                Next
                                ' Both flags are raised so the selected graphic's path and
                                ' stitches are rebuilt with the added anchors.
                                c.PathNeedsUpdate = True
                                c.StitchesNeedUpdate = True
                                Exit For
                            End If
                        Next
                        RedrawObjectsOnTheCanvas(False)

                        MyLocalCurrentDocument.MyEditJumpStichesControl.LoadMe()
                    End If

                Case Else

                    MyTopForm.RightClickMenuGeneral = New ContextMenuStrip()
                    ' Starts False; either branch below sets it True when it has added items, and
                    ' the menu is shown only when it is True.
                    Dim NoRightClick As Boolean
                    'this is how we select points on a manual satin without the shift key being used
                    If ManualSatinPointSelected = True Then
                        Dim PathMenuItem As ToolStripItem = MyTopForm.RightClickMenuGeneral.Items.Add("Path Point")
                        Dim InsideMenuItem As ToolStripItem = MyTopForm.RightClickMenuGeneral.Items.Add("Inside Satin Point")
                        Dim OutsideMenuItem As ToolStripItem = MyTopForm.RightClickMenuGeneral.Items.Add("Outside Satin Point")

                        ' HandleRightMouseClick reads these tags: 1 targets the path, 2 child
                        ' curve 0 and 3 child curve 1.
                        PathMenuItem.Tag = 1
                        InsideMenuItem.Tag = 2
                        OutsideMenuItem.Tag = 3

                        AddHandler PathMenuItem.Click, AddressOf HandleRightMouseClick
                        AddHandler InsideMenuItem.Click, AddressOf HandleRightMouseClick
                        AddHandler OutsideMenuItem.Click, AddressOf HandleRightMouseClick

                        NoRightClick = True
                    End If

                    'we have a check here, because we will reuse this function when pan crashs the program(right click in mid pan)
                    If RightMousePanJustOccured = False Then
                        ' Group 2 of the user setting supplies the general menu.
                        Dim ss() As String = Split(Split(AppSettings.Defaults.UserRightMenuItems, ":")(2), ";")
                        UserToolBarName = "AddItemRightToolbar3Button"
                        For x As Integer = 0 To ss.Count - 1
                            MyTopForm.AddMenuItemToUsersToolStrip(ss(x), True)
                        Next
                        NoRightClick = True
                    End If

                    'here we show the right click menu from above
                    If NoRightClick = True Then
                        ' After a pan with no manual satin point selected, nothing was added, so
                        ' no menu is shown.
                        MyTopForm.RightClickMenuGeneral.Show(New System.Drawing.Point(MyTopForm.Left + MouseX, MyTopForm.Top + MouseY))
                    End If
            End Select


            ' Reached only when nothing above threw; after an exception the flag keeps its value.
            RightMousePanJustOccured = False
        Catch ex As Exception
            ' Any failure while building a menu restores UserRightMenuItems to
            ' RightToolbarConfigDefaults, so the next right click rebuilds from the defaults.
            MsgBox("The right click menu options had to be updated.  Please click the right mouse again.  Thank you for your patience.")
            AppSettings.Defaults.UserRightMenuItems = RightToolbarConfigDefaults
        End Try


    End Sub


    ''' <summary>
    ''' Switches the mode so the next right release takes the start-path branch of RightMouseUp, and
    ''' creates the empty graphic that will collect the path points.
    ''' </summary>
    Public Sub InitateStartPathDrawing(MySectionID As Integer)
        CurrentMode = "AddingSectionStartPath"
        MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject()
        MyCurrentGraphObject.SectionID = MySectionID 'we are putting this in so the user can Undo where this path would even get created
    End Sub


    ''' <summary>
    ''' Works out the Bezier step from the point types, removes the last point, and then refills
    ''' ColumnPoints0 and the status-bar prompt for that step.
    ''' </summary>
    Public Sub DeleteLastPointLineOrCurve()
        ' this sub just deletes the last point in any assoaction, even control points
        Dim Order As String = ""
        ' Concatenates types from the last one backwards, stopping at the first known pattern. For
        ' example, types ending EndPoint, ControlPoint, ControlPoint give "ControlPoint", then
        ' "ControlPointControlPoint", then "ControlPointControlPointEndPoint", which sets 2. If
        ' nothing matches, or the list is empty, CurrentBiezerPoint0 keeps its previous value.
        For n = MyCurrentGraphObject.PointTypes.Count - 1 To 0 Step -1
            Order = Order & MyCurrentGraphObject.PointTypes.Item(n)

            If Order = "EndPointControlPointControlPointEndPoint" Then
                CurrentBiezerPoint0 = 3
                Exit For
            ElseIf Order = "ControlPointControlPointEndPoint" Then
                CurrentBiezerPoint0 = 2
                Exit For
            ElseIf Order = "ControlPointEndPoint" Then
                CurrentBiezerPoint0 = 1
                Exit For
            ElseIf Order = "EndPoint" Then
                CurrentBiezerPoint0 = 0
                Exit For
            End If
        Next

        Try
            ' PathPoints, PointTypes and NodeSnaps are parallel lists, trimmed one entry each. On
            ' an empty list the exception is swallowed.
            MyCurrentGraphObject.PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
            MyCurrentGraphObject.PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
            MyCurrentGraphObject.NodeSnaps.RemoveAt(MyCurrentGraphObject.NodeSnaps.Count - 1)
        Catch ex As Exception

        End Try

        Try
            ' Refills the buffer from the shortened path: step 0 takes the last three points, 1
            ' the last one, 2 the last two. With too few points the negative index throws after
            ' Clear, leaving the buffer empty. Step 3 leaves it unchanged.
            Select Case CurrentBiezerPoint0
                Case 0
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 1
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 2
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints0.Add(MyCurrentGraphObject.PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
            End Select
        Catch ex As Exception

        End Try


        ' Steps 0 and 3 show the first curve prompt, steps 1 and 2 the second.
        Select Case CurrentBiezerPoint0
            Case 0, 3
                UpdateInstructionStatusBar(My.Resources.CurveCreateStep1)
            Case 1, 2
                UpdateInstructionStatusBar(My.Resources.CurveCreateStep2)
        End Select
    End Sub


    ''' <summary>
    ''' Column variant. It sets both step counters from the parent's point types, trims both child
    ''' outlines and the parent, and refills ColumnPoints0 and ColumnPoints1 from children 0 and 1.
    ''' </summary>
    Public Sub DeleteLastPointLineOrCurveColumn()
        ' this sub just deletes the last point in any assoaction, even control points
        Dim Order As String = ""
        For n = MyCurrentGraphObject.PointTypes.Count - 1 To 0 Step -1
            Order = Order & MyCurrentGraphObject.PointTypes.Item(n)

            If Order = "EndPointControlPointControlPointEndPoint" Then
                CurrentBiezerPoint0 = 3
                CurrentBiezerPoint1 = 3
                Exit For
            ElseIf Order = "ControlPointControlPointEndPoint" Then
                CurrentBiezerPoint0 = 2
                CurrentBiezerPoint1 = 2
                Exit For
            ElseIf Order = "ControlPointEndPoint" Then
                CurrentBiezerPoint0 = 1
                CurrentBiezerPoint1 = 1
                Exit For
            ElseIf Order = "EndPoint" Then
                CurrentBiezerPoint0 = 0
                CurrentBiezerPoint1 = 0
                Exit For
            End If
        Next

        Try
            ' Every child index comes from the parent's counts, taken before the parent is trimmed
            ' at the end of this block. Any exception abandons the rest of the removals.
            MyCurrentGraphObject.ChildGraphic(0).PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
            MyCurrentGraphObject.ChildGraphic(0).PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
            ' The NodeSnaps index uses the parent's PointTypes count, not its NodeSnaps count.
            MyCurrentGraphObject.ChildGraphic(0).NodeSnaps.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)

            MyCurrentGraphObject.ChildGraphic(1).PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
            MyCurrentGraphObject.ChildGraphic(1).PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
            MyCurrentGraphObject.ChildGraphic(1).NodeSnaps.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)

            MyCurrentGraphObject.PathPoints.RemoveAt(MyCurrentGraphObject.PathPoints.Count - 1)
            MyCurrentGraphObject.PointTypes.RemoveAt(MyCurrentGraphObject.PointTypes.Count - 1)
            MyCurrentGraphObject.NodeSnaps.RemoveAt(MyCurrentGraphObject.NodeSnaps.Count - 1)
        Catch ex As Exception

        End Try


        Try
            ' Same refill rule as the single-path version, but it reads child 0 using indices from
            ' the parent's counts after the parent was shortened.
            Select Case CurrentBiezerPoint0
                Case 0
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 1
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 2
                    ColumnPoints0.Clear()
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints0.Add(MyCurrentGraphObject.ChildGraphic(0).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
            End Select
        Catch ex As Exception

        End Try
        Try
            ' Same again for child 1 into ColumnPoints1.
            Select Case CurrentBiezerPoint1
                Case 0
                    ColumnPoints1.Clear()
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 3))
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 1
                    ColumnPoints1.Clear()
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
                Case 2
                    ColumnPoints1.Clear()
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 2))
                    ColumnPoints1.Add(MyCurrentGraphObject.ChildGraphic(1).PathPoints(MyCurrentGraphObject.PathPoints.Count - 1))
            End Select
        Catch ex As Exception

        End Try

        ' An odd CurrentColumnPoint chooses the outside prompts and an even one the inside
        ' prompts; the step counter then picks the end-point or control-point text.
        If IsOdd(CurrentColumnPoint) Then
            Select Case CurrentBiezerPoint0
                Case 0, 3
                    UpdateInstructionStatusBar(My.Resources.OutsideCurveColumnEndPoint)
                Case 1, 2
                    UpdateInstructionStatusBar(My.Resources.OutsideCurveColumnControlPoint)
            End Select
        Else
            Select Case CurrentBiezerPoint0
                Case 0, 3
                    UpdateInstructionStatusBar(My.Resources.InsideCurveColumnEndPoint)
                Case 1, 2
                    UpdateInstructionStatusBar(My.Resources.InsideCurveColumnControlPoint)
            End Select
        End If

    End Sub


    ''' <summary>
    ''' Handles the manual satin menu items, choosing which curve later edits target, then redraws.
    ''' Tags other than 1–3 leave the flags as they are but still redraw.
    ''' </summary>
    Public Sub HandleRightMouseClick(sender As Object, e As EventArgs)

        ' Tag is read late-bound from the sender, so any sender exposing Tag works here.
        Dim MyTag As Object = sender.Tag

        If MyTag = 1 Then
            MultiStepIsChild1 = False
        ElseIf MyTag = 2 Then
            MultiStepIsChild1 = True
            ' Inside satin point maps to child curve 0; the outside item below maps to child curve
            ' 1.
            MultiStepChildCurve1 = 0
        ElseIf MyTag = 3 Then
            MultiStepIsChild1 = True
            MultiStepChildCurve1 = 1
        End If

        RedrawObjectsOnTheCanvas(False)
    End Sub


    ''' <summary>
    ''' Returns False as soon as a looked-up graphic exists but has no points or is not a start
    ''' path; lookups that find nothing are skipped. For example, an ordering entry at index 1 with
    ''' SectionID 7 checks section 8. An ordering with one entry or none returns True.
    ''' </summary>
    Public Function IsASolutionFound(graphic As GraphicOject) As Boolean
        IsASolutionFound = True

        For i = 1 To graphic.SectionOrdering.Count - 1 'we start at 1 because there is no jump into the start path

            Dim gChildg As GraphicOject = ReturnGraphicForSectionID(graphic, graphic.SectionOrdering(i).SectionID + 1)
            If IsNothing(gChildg) = False Then
                If gChildg.PathPoints.Count > 0 And gChildg.IsSectionStartPath = True Then
                Else
                    Return False 'not found a solution
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Adds 1 to the graphic's Angle, flags it for update and records an undo step on each failed
    ''' check until IsASolutionFound succeeds.
    ''' </summary>
    Public Sub FindSolutionToPaths(graphic As GraphicOject)
        Dim FindSolutionCounter As Integer = 0
        Do While IsASolutionFound(graphic) = False

            FindSolutionCounter += 1
            graphic.Angle += 1
            SetGraphicUpdateFlags(graphic)
            UpdateUndoBuffer(False, False)

            ' The prompt appears on the 21st failed try. Yes resets the counter for another round
            ' of tries, and No leaves the graphic at its last angle.
            If FindSolutionCounter > 20 Then
                Select Case MsgBox("No solution was found in twenty tries. Do you want to continue searching?",
                                   MsgBoxStyle.YesNo)
                    Case vbYes : FindSolutionCounter = 0
                    Case vbNo : Exit Sub
                End Select
            End If

        Loop
    End Sub


    ''' <summary>
    ''' A double click runs selection or unselection only in those two modes; other modes ignore it.
    ''' </summary>
    Public Sub CanvasControl_MouseDoubleClick(sender As Object, e As MouseEventArgs)

        Select Case CurrentMode
            Case "Selecting"
                SelectItems(True)

            Case "Unselecting"
                UnSelectItems(True)

        End Select

    End Sub


    ''' <summary>
    ''' Converts screen to canvas coordinates by subtracting the pan offset and dividing by the
    ''' zoom. For example, X 250 with CanvasStartX 50 and zoom 2 gives 100. MousePoint is ByRef but
    ''' never written.
    ''' </summary>
    Public Function GetTransformedMousePoint(ByRef MousePoint As PointF) As PointF
        GetTransformedMousePoint.X = (MousePoint.X - CanvasStartX) / CurrentZoomValue
        GetTransformedMousePoint.Y = (MousePoint.Y - CanvasStartY) / CurrentZoomValue
    End Function

    ''' <summary>
    ''' Inverse of GetTransformedMousePoint: 100 × 2 + 50 gives back 250.
    ''' </summary>
    Public Function GetMousePoint(ByRef GetTransformedMousePoint As PointF) As PointF
        GetMousePoint.X = GetTransformedMousePoint.X * CurrentZoomValue + CanvasStartX
        GetMousePoint.Y = GetTransformedMousePoint.Y * CurrentZoomValue + CanvasStartY
    End Function

    ''' <summary>
    ''' Shifts the pan offset so the given screen point moves to the control's centre. For example,
    ''' Width 800 and X 300 add 100 to CanvasStartX, so content that was at 300 now sits at 400.
    ''' </summary>
    Public Sub SetCanvasStart(ByRef MousePoint As PointF)
        CanvasStartX += (Me.Width / 2 - MousePoint.X)
        CanvasStartY += (Me.Height / 2 - MousePoint.Y)
    End Sub


    ''' <summary>
    ''' The divisors imply internal units of a tenth of a millimetre (10 per mm, 100 per cm, 254 per
    ''' inch). For example, a width of 508 shows as 50.80 mm or 2.00 in.
    ''' </summary>
    Public Sub GetSelectedDesignSize()
        Dim Multiplyer As Single
        Dim Units As String = ""

        UpdateGridAppsettings()

        Select Case AppSettings.Grid.Units
            Case Grid.GridUnits.Millimeters
                Multiplyer = 10
                Units = " mm"

            Case Grid.GridUnits.Centimeters
                Multiplyer = 100
                Units = " cm"

            Case Grid.GridUnits.Inches
                Multiplyer = 254
                Units = " in"
        End Select

        Dim SelectedBoundingrectangle As RectangleF
        ' The stitch count line uses this rectangle. The path line below reuses the same variable,
        ' so with nothing selected it repeats these dimensions.
        GetMaxRectangle(SelectedBoundingrectangle)

        MyTopForm.StitchesSizeStatusBar.Text = "Stitches: " & TotalStiches & " Size: " &
                                                            Format(SelectedBoundingrectangle.Width / Multiplyer, "0.00") & " X " &
                                                            Format(SelectedBoundingrectangle.Height / Multiplyer, "0.00") & " " & Units

        ' True only for the first selected graphic and False for every later one, so each call
        ' knows whether it is the first.
        Dim ItemsSelectedSoFar As Boolean = True

        For Each g In MyLocalCurrentDocument.MyCanvasControl.MyGraphicObjects
            If g.Selected = True Then
                MyLocalCurrentDocument.MyCanvasControl.GetMaxRectangleSVGOutput(SelectedBoundingrectangle, g, ItemsSelectedSoFar)
                ItemsSelectedSoFar = False
            End If
        Next

        MyTopForm.PathSizeStatusBar.Text = "Path: " & Format(SelectedBoundingrectangle.Width / Multiplyer, "0.00") & " X " &
                                                            Format(SelectedBoundingrectangle.Height / Multiplyer, "0.00") & " " & Units
    End Sub


    Public Sub ResetBezierPoints()
        CurrentBiezerPoint0 = 0
        CurrentBiezerPoint1 = 0 'for column creation
    End Sub


    Public Sub ClearColumnPoints()
        ColumnPoints0.Clear()
        ColumnPoints1.Clear()
    End Sub


    ''' <summary>
    ''' Applies to every graphic in the document, selected or not. Only StitchesNeedUpdate is
    ''' raised, not PathNeedsUpdate.
    ''' </summary>
    Public Sub SetInOutOffsets(Inside As Integer, Outside As Integer)
        Dim TempGraphicList As List(Of GraphicOject) = MyLocalCurrentDocument.MyCanvasControl.MyGraphicObjects

        For i = 0 To TempGraphicList.Count - 1
            TempGraphicList(i).FeatherEdgeType = "Offset"
            TempGraphicList(i).FeatherInside = Inside
            TempGraphicList(i).FeatherOutside = Outside
            TempGraphicList(i).StitchesNeedUpdate = True
        Next

    End Sub

    Partial Public Class SaveThisFile
        ''' <summary>
        ''' Initialised with the instance, so a new SaveThisFile always starts with an empty list
        ''' rather than Nothing.
        ''' </summary>
        Public GraphicObjects As New List(Of GraphicOject)
    End Class
End Class
