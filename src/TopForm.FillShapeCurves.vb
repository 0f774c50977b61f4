' Handles the main MDI form's toolbar and menu clicks for quick edit, snapping, line and pattern
' tools, image rendering, window layout, SVG path export, fill order, fill patterns and shape
' curves. Most click handlers first pass the sender's name to AddUsersToToolbar or
' AddUsersToToolbarNoCheckChange, and run their action only when that returns False. The actions
' work on the active MDI child: they read or change its canvas's MyGraphicObjects list, set its
' CurrentMode, or load one of the child's panels. SetupShapeCurves builds closed paths in the
' EndPoint and ControlPoint layout that CreateXMLPathNodes reads when it writes SVG path data.
Imports System.Xml
Imports EmbroideryWare

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' When AddUsersToToolbarNoCheckChange returns True, that call has taken the click and the
    ''' toggle is skipped.
    ''' </summary>
    Private Sub QuickEditBoxAllSelectedButton_Click(sender As Object, e As EventArgs) Handles QuickEditBoxAllSelectedButton.Click
        If Not Me.AddUsersToToolbarNoCheckChange(sender.name) Then
            TurnQuickEditAllSelectedOnAndOff()
        End If
    End Sub

    Private Sub QuickEditBoxButton_Click_(sender As Object, e As EventArgs) Handles QuickEditBoxButton.Click, QuickEditBoxMenu.Click
        If Not Me.AddUsersToToolbarNoCheckChange(sender.name) Then
            TurnQuickEditOnAndOff()
        End If
    End Sub

    Private Sub SnapOnOffButton_Click(sender As Object, e As EventArgs) Handles SnapOnOffButton.Click
        If Not Me.AddUsersToToolbarNoCheckChange(sender.name) Then
            ToggleSnap()
        End If
    End Sub

    Private Sub SnapToMarkerQuickMenu2_Click_1(sender As Object, e As EventArgs) Handles SnapToMarkerQuickButton.Click
        If Not Me.AddUsersToToolbarNoCheckChange(sender.name) Then
            ToggleStitchMarkerSnap()
        End If
    End Sub


    ''' <summary>
    ''' These tool activations are gated by AddUsersToToolbar rather than the NoCheckChange variant
    ''' used by the toggles above.
    ''' </summary>
    Private Sub DeleteLineCurveButton_Click(sender As Object, e As EventArgs) Handles DeleteLineCurveButton.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            ActivateDeleteLineCurve()
        End If
    End Sub

    Private Sub CreateLinearPatternFromSelectedObjectButton_Click(sender As Object, e As EventArgs) Handles CreateLinearPatternFromSelectedObjectButton.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            ActivateCreateLinearPatternFromSelectedObject()
        End If
    End Sub

    Private Sub CreateCircularPatternFromSelectedObjectButton_Click(sender As Object, e As EventArgs) Handles CreateCircularPatternFromSelectedObjectButton.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            ActivateCreateCircularPatternFromSelectedObject()
        End If
    End Sub

    Private Sub RenderImageMenu_Click(sender As Object, e As EventArgs) Handles RenderImageButton.Click
        If Not Me.AddUsersToToolbarNoCheckChange(sender.name) Then
            ActivateRenderImageMode()
        End If
    End Sub

    ''' <summary>
    ''' Picks one image-bearing graphic, opens PhotoRenderForm modally on its bitmap and bounds,
    ''' then returns the canvas to selection. Nothing happens without an active child that has a
    ''' canvas.
    ''' </summary>
    Public Sub ActivateRenderImageMode()
        ' A True result from RunHelpVideo ends the call before any mode or form is touched.
        If RunHelpVideo("ActivateRenderImageMode") Then Exit Sub ' RENDER IMAGES - (optional)
        Dim MyMdiChild As MyDocument = Me.ActiveMdiChild
        If Not IsNothing(MyMdiChild) Then
            If IsNothing(MyMdiChild.MyCanvasControl) Then Exit Sub
            DeselectToolBoxes()
            UpdateInstructionStatusBar(My.Resources.TextStep1)
            MyMdiChild.MyCanvasControl.CurrentMode = "RenderImage"
            MyMdiChild.MyCanvasControl.LastMode = "RenderImage"
            Dim MySelectedObjectSelected As Boolean

            ' The first selected object that shows an image wins. CurrentIDBeingModified holds its
            ' list position, which is then used to index MyGraphicObjects.
            MySelectedObjectSelected = False
            For Each MyGraphicObject In MyMdiChild.MyCanvasControl.MyGraphicObjects
                If MyGraphicObject.Selected And MyGraphicObject.ShowImage Then
                    ' The object's position in MyGraphicObjects is used as the index, whatever its ID is.
                    CurrentIDBeingModified = MyMdiChild.MyCanvasControl.MyGraphicObjects.FindIndex(Function(G) G Is MyGraphicObject)
                    MySelectedObjectSelected = True
                    Exit For
                End If
            Next
            ' With no selected image object, the first object in the list that shows an image is
            ' used, selected or not.
            If Not MySelectedObjectSelected Then
                For Each MyGraphicObject In MyMdiChild.MyCanvasControl.MyGraphicObjects
                    If MyGraphicObject.ShowImage Then
                        CurrentIDBeingModified = MyMdiChild.MyCanvasControl.MyGraphicObjects.FindIndex(Function(G) G Is MyGraphicObject)
                        MySelectedObjectSelected = True
                        Exit For
                    End If
                Next
            End If
            ' If no object shows an image, no dialog opens, but the mode is still set and
            ' SelectingItems still runs.
            If MySelectedObjectSelected Then
                MyRenderImageForm = New PhotoRenderForm
                MyRenderImageForm.MyBitMap = CopyClasses.CopyBySerialization(MyMdiChild.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).Image)

                ' PathPoints(0) gives the left edge, PathPoints(1) the right edge and top, and
                ' PathPoints(2) the bottom, so the image object's first three points must be laid
                ' out in that order.
                MyRenderImageForm.GraphicLeft = MyMdiChild.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).PathPoints(0).X
                MyRenderImageForm.GraphicRight = MyMdiChild.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).PathPoints(1).X
                MyRenderImageForm.GraphicTop = MyMdiChild.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).PathPoints(1).Y
                MyRenderImageForm.GraphicBottom = MyMdiChild.MyCanvasControl.MyGraphicObjects(CurrentIDBeingModified).PathPoints(2).Y
                ' The bitmap is passed to SetResolution with the on-canvas width. GraphicScaleX is
                ' that width divided by the width of the bitmap returned. For example, left 10 and
                ' right 110 with a 400-pixel bitmap give 100 / 400 = 0.25.
                MyRenderImageForm.MyBitMap = SetResolution(MyRenderImageForm.MyBitMap, CInt(MyRenderImageForm.GraphicRight - MyRenderImageForm.GraphicLeft))
                MyRenderImageForm.GraphicScaleX = (MyRenderImageForm.GraphicRight - MyRenderImageForm.GraphicLeft) / MyRenderImageForm.MyBitMap.Width
                MyRenderImageForm.UpdateScale()
                ' ShowDialog blocks until the form closes, so disposing the bitmap and form
                ' afterwards happens only once the user is done.
                MyRenderImageForm.ShowDialog()
                MyRenderImageForm.MyBitMap.Dispose()
                MyRenderImageForm.Dispose()

            End If

            SelectingItems()
        End If
    End Sub


    Private Sub AddLineBeforeButton_Click(sender As Object, e As EventArgs) Handles AddLineBeforeButton.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            AddLineBefore()
        End If
    End Sub

    Private Sub AddLineAfterButton_Click(sender As Object, e As EventArgs) Handles AddLineAfterButton.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            ' Instead of calling a method directly as the Before button does, this raises the menu
            ' item's Click, so whatever handles AddLineAfterMenu runs.
            AddLineAfterMenu.PerformClick()
        End If
    End Sub

    Private Sub CascadeMenu_Click(sender As Object, e As EventArgs) Handles CascadeMenu.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalMenu_Click(sender As Object, e As EventArgs) Handles TileVerticalMenu.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalMenu_Click(sender As Object, e As EventArgs) Handles TileHorizontalMenu.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub CloseAllMenu_Click(sender As Object, e As EventArgs) Handles CloseAllMenu.Click
        ' Closing happens only when an active child with a canvas exists. MdiChildren returns an
        ' array, so closing forms inside the loop does not disturb the iteration.
        Dim MyMdiChild As MyDocument = Me.ActiveMdiChild
        If Not IsNothing(MyMdiChild) Then
            If IsNothing(MyMdiChild.MyCanvasControl) Then Exit Sub
            For Each ChildForm In Me.MdiChildren
                ChildForm.Close()
            Next
        End If
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ArrangeIconsMenu.Click
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub


    Private Sub WindowsMenu_DropDownOpening(sender As Object, e As EventArgs) Handles WindowsMenu.DropDownOpening
        Dim MyMenuItem As System.Windows.Forms.ToolStripMenuItem
        ' Removes every item from index 7 onward, walking backwards so the remaining indices stay
        ' valid. The first seven entries are fixed. A menu of 10 items loses indices 9, 8 and 7.
        For I = Me.WindowsMenu.DropDownItems.Count - 1 To 7 Step -1
            MyMenuItem = Me.WindowsMenu.DropDownItems.Item(I)

            Me.WindowsMenu.DropDownItems.RemoveAt(I)

        Next
        ' Adds one item per open child, titled with the child's Text. Only the active child's item
        ' is checked.
        If Me.MdiChildren.Count > 0 Then
            For Each ChildFormY In Me.MdiChildren
                MyMenuItem = New System.Windows.Forms.ToolStripMenuItem
                MyMenuItem.Text = ChildFormY.Text
                If ChildFormY Is Me.ActiveMdiChild Then
                    MyMenuItem.Checked = True
                End If
                ' All generated items share one handler, which finds the target window by the
                ' item's text.
                AddHandler MyMenuItem.Click, AddressOf Me.WindowsMenuItemClicked
                Me.WindowsMenu.DropDownItems.Add(MyMenuItem)
            Next
        End If


    End Sub

    Private Sub WindowsMenuItemClicked(sender As Object, e As EventArgs)
        Dim MySelectedMenuItem As System.Windows.Forms.ToolStripMenuItem
        MySelectedMenuItem = TryCast(sender, System.Windows.Forms.ToolStripMenuItem)

        For Each ChildFormY In Me.MdiChildren

            ' Matching is by caption only. If several children share a title, each is activated in
            ' turn, so the last one in MdiChildren ends up in front.
            If ChildFormY.Text = MySelectedMenuItem.Text Then

                ChildFormY.Activate()
            End If

        Next
    End Sub

    ''' <summary>
    ''' Appends one SVG path element under MySVGNode for each selected graphic of the active child.
    ''' It does nothing when no child is active.
    ''' </summary>
    Public Sub CreateXMLPathNodes(ByRef XmlDoc As System.Xml.XmlDocument, ByRef MySVGNode As System.Xml.XmlNode)
        Dim MyMdiChild As MyDocument = Me.ActiveMdiChild
        If IsNothing(MyMdiChild) Then Exit Sub

        ' Every coordinate is multiplied by this factor before it is written.
        Dim RatioToSVG As Double = 0.37795275591
        For Each GraphicObject As GraphicOject In MyMdiChild.MyCanvasControl.MyGraphicObjects
            If GraphicObject.Selected Then
                ' Points are shifted by half of the first hoop's scaled size. A hoop 200 wide
                ' gives 200 × 0.37795275591 / 2 ≈ 37.795, so X = 100 becomes about 37.795 + 37.795
                ' = 75.59.
                Dim MyHalfHoopWidth As Single = GraphicObject.MultiHoop.Item(0).Width * RatioToSVG / 2
                Dim MyHalfHoopHeight As Single = GraphicObject.MultiHoop.Item(0).Height * RatioToSVG / 2
                Dim MyXMLElement As System.Xml.XmlNode = XmlDoc.CreateElement(String.Empty, "path", MySVGNode.NamespaceURI)
                Dim MyAttributeValue As String

                ' The first point always starts the path with M, whatever its point type.
                MyAttributeValue = "M " & SvgNumber(GraphicObject.PathPoints.Item(0).X * RatioToSVG + MyHalfHoopWidth) & " " & SvgNumber(GraphicObject.PathPoints.Item(0).Y * RatioToSVG + MyHalfHoopHeight)
                For I = 1 To GraphicObject.PathPoints.Count - 1
                    ' EndPoint becomes a line segment. ControlPoint consumes three points (two
                    ' controls and the following end point) as one cubic C segment. Other point
                    ' types write nothing.
                    Select Case GraphicObject.PointTypes.Item(I)
                        Case "EndPoint"
                            MyAttributeValue = MyAttributeValue & " L " & SvgNumber(GraphicObject.PathPoints.Item(I).X * RatioToSVG + MyHalfHoopWidth) & " " & SvgNumber(GraphicObject.PathPoints.Item(I).Y * RatioToSVG + MyHalfHoopHeight)
                        Case "ControlPoint"
                            MyAttributeValue = MyAttributeValue & " C " & SvgNumber(GraphicObject.PathPoints.Item(I).X * RatioToSVG + MyHalfHoopWidth) & " " & SvgNumber(GraphicObject.PathPoints.Item(I).Y * RatioToSVG + MyHalfHoopHeight)
                            ' Changing the For variable inside the body is honoured by VB, so the
                            ' next iteration starts after the three points already written.
                            I = I + 1
                            MyAttributeValue = MyAttributeValue & " " & SvgNumber(GraphicObject.PathPoints.Item(I).X * RatioToSVG + MyHalfHoopWidth) & " " & SvgNumber(GraphicObject.PathPoints.Item(I).Y * RatioToSVG + MyHalfHoopHeight)
                            I = I + 1
                            MyAttributeValue = MyAttributeValue & " " & SvgNumber(GraphicObject.PathPoints.Item(I).X * RatioToSVG + MyHalfHoopWidth) & " " & SvgNumber(GraphicObject.PathPoints.Item(I).Y * RatioToSVG + MyHalfHoopHeight)
                    End Select


                Next
                ' The path data goes in the attribute "d", and the element is created in the SVG
                ' node's namespace so it lands in the same namespace as its parent.
                AddXMLAttribute(XmlDoc, MyXMLElement, "d", MyAttributeValue)
                Dim MyStyleString As String
                ' Paths are written unfilled, with a thin stroke in the object's colour as an HTML
                ' colour string.
                MyStyleString = "fill:none;stroke:" & System.Drawing.ColorTranslator.ToHtml(GraphicObject.Color) & ";stroke-width:0.1"

                AddXMLAttribute(XmlDoc, MyXMLElement, "style", MyStyleString)

                MySVGNode.AppendChild(MyXMLElement)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Invariant culture keeps the decimal separator a dot on every locale, as SVG number syntax
    ''' requires.
    ''' </summary>
    Private Shared Function SvgNumber(ByVal Value As Double) As String
        Return Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Creates a plain attribute with no namespace, sets its value and attaches it to the given
    ''' node.
    ''' </summary>
    Sub AddXMLAttribute(ByRef XmlDoc As System.Xml.XmlDocument, ByRef MyNode As XmlNode, ByVal AttributeName As String, ByVal AttributeValue As String)
        Dim MyAttribute As XmlAttribute = XmlDoc.CreateAttribute(AttributeName)
        MyAttribute.Value = AttributeValue
        MyNode.Attributes.Append(MyAttribute)
    End Sub


    Private Sub ChooseFillStitchPatternButton_Click(sender As Object, e As EventArgs) Handles ChooseFillStitchPatternButton.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            If RunHelpVideo("ChooseFillStitchPattern") Then Exit Sub ' CHOOSE FILL STITCH PATTERN - (optional)
            Dim MyMdiChild As MyDocument = Me.ActiveMdiChild

            ' The toolbar button opens the pattern panel only when something is selected.
            If Not IsNothing(MyMdiChild) AndAlso Not NothingSelected() Then
                MyMdiChild.MyFillPatternSelectionControl.LoadMe()
            End If
        End If
    End Sub

    Private Sub ChooseFillStitchPatternMenu_Click(sender As Object, e As EventArgs) Handles ChooseFillStitchPatternMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            If RunHelpVideo("ChooseFillStitchPattern") Then Exit Sub ' CHOOSE FILL STITCH PATTERN - (optional)
            Dim MyMdiChild As MyDocument = Me.ActiveMdiChild
            ' The menu entry checks only for an active child, not for a selection.
            If Not IsNothing(MyMdiChild) Then
                MyMdiChild.MyFillPatternSelectionControl.LoadMe()
            End If
        End If
    End Sub

    Private Sub EditFillOrderButton_Click(sender As Object, e As EventArgs) Handles EditFillOrderButton.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            EditFillOrder()
        End If
    End Sub

    Public Sub EditFillOrder()
        If RunHelpVideo("EditFillOrder") Then Exit Sub ' EDIT FILL ORDER - (optional)
        Dim MyMdiChild As MyDocument = Me.ActiveMdiChild
        If Not IsNothing(MyMdiChild) Then
            ' Leaves silently when nothing is selected. Otherwise it opens the child's section
            ' ordering panel.
            If NothingSelected() Then
                Exit Sub
            End If
            MyMdiChild.MySectionOrderingControl.LoadMe()
        End If
    End Sub

    Private Sub EditFillOrderMenuItem_Click(sender As Object, e As EventArgs) Handles EditFillOrderMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            EditFillOrder()
        End If
    End Sub

    Private Sub AddFillShapeCurveMenuItem_Click(sender As Object, e As EventArgs) Handles AddFillObjectShapeCurveMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            AddFillShapeCurveOptionSelected()
        End If
    End Sub

    ''' <summary>
    ''' Puts the canvas into "AddShapeCurve" mode. The menu item and toolbar item are both checked
    ''' through one comma-separated name list.
    ''' </summary>
    Public Sub AddFillShapeCurveOptionSelected()
        If RunHelpVideo("AddFillShapeCurveOptionSelected") Then Exit Sub ' ADD SHAPE CURVE ON AN OBJECT - (optional)

        Dim MyMdiChild As MyDocument
        MyMdiChild = Me.ActiveMdiChild
        If Not IsNothing(MyMdiChild) Then
            If IsNothing(MyMdiChild.MyCanvasControl) Then Exit Sub
            SetButtonChecked("AddFillObjectShapeCurveMenu,AddFillShapeCurveMenu", True)

            Me.IsOverHighlightedActive = True

            ' The multi-step counter and group GUID are reset before the mode is set, so no step
            ' or group from an earlier operation carries into this one.
            MyMdiChild.MyCanvasControl.MultiStepIndex = 0
            MyMdiChild.MyCanvasControl.MultiStepGroupGUID = Guid.Empty
            MyMdiChild.MyCanvasControl.CurrentMode = "AddShapeCurve"
            UpdateInstructionStatusBar(My.Resources.AddFillShapeCurve1)


        End If
    End Sub

    Private Sub ExtractCurveSegmentsMenu_Click(sender As Object, e As EventArgs) Handles ExtractCurveSegmentsMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            ExtractCurveSegmentsMode()
        End If
    End Sub

    Private Sub SegmentCurveButton_Click(sender As Object, e As EventArgs) Handles ExtractCurveSegmentsButton.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            ExtractCurveSegmentsMode()
        End If
    End Sub

    ''' <summary>
    ''' Opens the child's split panel when the child has a canvas. The menu and button handlers both
    ''' route here.
    ''' </summary>
    Public Sub ExtractCurveSegmentsMode()
        If RunHelpVideo("ExtractCurveSegmentsButton") Then Exit Sub ' SPLIT & CONNECT CURVES - (optional)
        Dim MyMdiChild As MyDocument = Me.ActiveMdiChild
        If Not IsNothing(MyMdiChild) Then
            If IsNothing(MyMdiChild.MyCanvasControl) Then Exit Sub
            MyMdiChild.MyDynamicSplitControl.LoadMe()
        End If
    End Sub

    Private Sub AddFillShapeCurveButton_Click(sender As Object, e As EventArgs) Handles AddFillShapeCurveMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            AddFillShapeCurveOptionSelected()
        End If
    End Sub

    ''' <summary>
    ''' The code recognises "TB" and "LR" as substrings, so "TBLR" enables both and "NONE" enables
    ''' neither.
    ''' </summary>
    Private Sub FillShapeCurveAllLinesMenu_Click(sender As Object, e As EventArgs) Handles FillShapeCurveAllLinesMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            SetupShapeCurves("NONE")
        End If

    End Sub

    Private Sub FillShapeCurveCurvesLeftRightLineTopBottomMenu_Click(sender As Object, e As EventArgs) Handles FillShapeCurveCurvesLeftRightLineTopBottomMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            SetupShapeCurves("LR")
        End If
    End Sub

    Private Sub FillShapeCurveLinesLeftRightCurvesTopBottomMenu_Click(sender As Object, e As EventArgs) Handles FillShapeCurveLinesLeftRightCurvesTopBottomMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            SetupShapeCurves("TB")
        End If
    End Sub

    Private Sub FillShapeCurveAllCurvesMenu_Click(sender As Object, e As EventArgs) Handles FillShapeCurveAllCurvesMenu.Click
        If Not Me.AddUsersToToolbar(sender.name) Then
            SetupShapeCurves("TBLR")
        End If
    End Sub


    ''' <summary>
    ''' Replaces each selected object's shape curve with a new closed path around its bounding
    ''' rectangle. The path is enlarged by MyShapeCurveBorder on every side and walked clockwise
    ''' from top-left. TB puts control pairs on the top and bottom edges, and LR puts them on the
    ''' right and left edges.
    ''' </summary>
    Public Sub SetupShapeCurves(ByVal ShapeCurveType As String)
        If RunHelpVideo("SetupShapeCurves") Then Exit Sub ' ADD CURVE NODES - (optional)
        Dim MyMdiChild As MyDocument = Me.ActiveMdiChild
        If Not IsNothing(MyMdiChild) Then
            If NothingSelected() Then
                Exit Sub
            End If
            ' The outline sits 20 units outside the rectangle.
            Dim MyShapeCurveBorder As Integer = 20
            For Each MyGraphicObject In MyMdiChild.MyCanvasControl.MyGraphicObjects
                If MyGraphicObject.Selected Then
                    Dim MyRectangle As RectangleF
                    ' GetMaxRectangle fills MyRectangle, and its X, Y, Right and Bottom become the
                    ' corners used below.
                    MyMdiChild.MyCanvasControl.GetMaxRectangle(MyRectangle, MyGraphicObject, True)
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject = GraphicFunctions.CreateNewGraphObject
                    ' Each added point also appends one PointTypes entry and one NodeSnaps entry,
                    ' keeping the three lists the same length. End points get an "AN" snap with an
                    ' empty list, and control points get a default one.
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.X - MyShapeCurveBorder, MyRectangle.Y - MyShapeCurveBorder))
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass("AN", New List(Of Integer)))
                    ' Each control pair is followed by an end point, which is the three-point
                    ' group that CreateXMLPathNodes turns into one C segment. For X=0, Y=0, W=90,
                    ' H=60 with "TB", the top edge gets (-20,-20), then controls (30,-20) and
                    ' (60,-20), then (110,-20).
                    If InStr(ShapeCurveType, "TB") > 0 Then
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New Drawing.PointF(MyRectangle.X + MyRectangle.Width * 1 / 3, MyRectangle.Y - MyShapeCurveBorder))
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.X + MyRectangle.Width * 2 / 3, MyRectangle.Y - MyShapeCurveBorder))
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                    End If
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.Right + MyShapeCurveBorder, MyRectangle.Y - MyShapeCurveBorder))
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass("AN", New List(Of Integer)()))
                    If InStr(ShapeCurveType, "LR") > 0 Then
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New Drawing.PointF(MyRectangle.Right + MyShapeCurveBorder, MyRectangle.Y + MyRectangle.Height * 1 / 3))
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.Right + MyShapeCurveBorder, MyRectangle.Y + MyRectangle.Height * 2 / 3))
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                    End If
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.Right + MyShapeCurveBorder, MyRectangle.Bottom + MyShapeCurveBorder))
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass("AN", New List(Of Integer)))
                    If InStr(ShapeCurveType, "TB") > 0 Then
                        ' The bottom edge runs right to left, so its controls come in 2/3 then 1/3
                        ' order. Control points lie on the straight edge, so the new curve starts
                        ' out as a rectangle.
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New Drawing.PointF(MyRectangle.X + MyRectangle.Width * 2 / 3, MyRectangle.Bottom + MyShapeCurveBorder))
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.X + MyRectangle.Width * 1 / 3, MyRectangle.Bottom + MyShapeCurveBorder))
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                    End If
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.X - MyShapeCurveBorder, MyRectangle.Bottom + MyShapeCurveBorder))
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass("AN", New List(Of Integer)))
                    ' The left edge runs bottom to top, so its controls go 2/3 then 1/3 of the
                    ' height.
                    If InStr(ShapeCurveType, "LR") > 0 Then
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New Drawing.PointF(MyRectangle.X - MyShapeCurveBorder, MyRectangle.Y + MyRectangle.Height * 2 / 3))
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.X - MyShapeCurveBorder, MyRectangle.Y + MyRectangle.Height * 1 / 3))
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("ControlPoint")
                        MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass())
                    End If
                    ' A fifth end point repeats the top-left corner, and the path is also marked
                    ' Closed.
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PathPoints.Add(New PointF(MyRectangle.X - MyShapeCurveBorder, MyRectangle.Y - MyShapeCurveBorder))
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass("AN", New List(Of Integer)))
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.Closed = True
                    MyMdiChild.MyCanvasControl.MyCurrentGraphObject.IsShapeCurve = True
                    ' Removes any earlier shape-curve children, walking backwards so RemoveAt does
                    ' not shift unvisited indices. After the Add below, the object has exactly one
                    ' IsShapeCurve child.
                    For I = MyGraphicObject.ChildGraphic.Count - 1 To 0 Step -1
                        If MyGraphicObject.ChildGraphic.Item(I).IsShapeCurve Then
                            MyGraphicObject.ChildGraphic.RemoveAt(I)
                        End If
                    Next

                    ' The child receives the result of CopyClass on MyCurrentGraphObject.
                    ' MyCurrentGraphObject is rebuilt from scratch for each selected object.
                    MyGraphicObject.ChildGraphic.Add(CopyClasses.CopyClass(MyMdiChild.MyCanvasControl.MyCurrentGraphObject))
                    MyMdiChild.MyCanvasControl.SetGraphicUpdateFlags(MyGraphicObject)
                End If
            Next
            ' The undo buffer is updated once after all selected objects are processed, not once
            ' per object.
            MyMdiChild.MyCanvasControl.UpdateUndoBuffer(True, True)
            SelectingItems()
        End If
    End Sub

    Private Sub TestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestToolStripMenuItem.Click

    End Sub
End Class
