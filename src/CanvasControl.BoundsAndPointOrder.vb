' Works out bounding rectangles for point sets and graphic objects, and applies point-order edits
' to the curve under the mouse. Right-click handling moves the multi-step editing modes forward or
' back to their start, using CurrentMode and MultiStepIndex, which the mouse-down handlers also
' use. Each graphic-bounds helper takes the result of CopyClasses.CopyClass, initializes its
' non-serializable parts and builds its paths with CreatePaths. It then seeds the running
' rectangle with the first MainPath bounds and passes each bounds to FindMaxRectangle. The edit
' commands find their target with IsOverWhichCurveAndHandle, change it, set update flags, record
' undo and finish with ProcessClickAndThenReset.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports EmbroideryWare
Imports SettingsListControl


Partial Public Class CanvasControl
    Inherits UserControl

    ' Most of the canvas stuff is in this class. 
    ' The goal here was to make the UI portion a generic portion of code.

#Region "Cut/Copy/Paste - Undo/Redo"

    ''' <summary>
    ''' Called on a right click while a multi-step mode is active. In the move, rotate and scale
    ''' modes it acts as a toggle: at step 0 it moves to step 1 and shows the step-2 instruction. At
    ''' a later step it returns to step 0 and clears MultiStepGroupGUID and MultiPointIndexes, so
    ''' the next left click starts a new selection.
    ''' </summary>
    Public Sub RightMouseButtonPressed()
        ' Note: this uses MultiStepIndex to determine what action to take -- look at MouseDownFunctions() and how they are assigned before assuming you know what 0,1,2 are used for
        Try
            Select Case CurrentMode
                Case "SpaceCurveEquallyVertical", "SpaceCurveEquallyHorizontal", "SpaceCurveEquallyBoth"
                    SpaceCurvesEqually()
                Case "SpacePointsEquallyVertically", "SpacePointsEquallyHorizontally", "SpacePointsEquallyBoth"
                    SpacePointsEqually()
                Case "AlignPointHorizontally", "AlignPointVertically"
                    ' Align only moves forward from step 0, and a right click at any later step
                    ' does nothing here.
                    If MultiStepIndex = 0 Then
                        MultiStepIndex = 1
                        If CurrentMode = "AlignPointHorizontally" Then UpdateInstructionStatusBar(My.Resources.AlignPointHorizontallyStep2)
                        If CurrentMode = "AlignPointVertically" Then UpdateInstructionStatusBar(My.Resources.AlignPointVerticallyStep2)
                    End If
                Case "MoveSelectedPoints"
                    Select Case MultiStepIndex
                        Case 0
                            MultiStepIndex = 1
                            UpdateInstructionStatusBar(My.Resources.MoveSelectedPointsStep2)
                        Case 1
                            MultiStepIndex = 0
                            MultiStepGroupGUID = Guid.Empty
                            MultiPointIndexes.Clear()
                            UpdateInstructionStatusBar(My.Resources.MoveSelectedPointsStep1)
                    End Select
                Case "RotateSelectedPoints"
                    Select Case MultiStepIndex
                        Case 0
                            MultiStepIndex = 1
                            UpdateInstructionStatusBar(My.Resources.RotateSelectedPoints2)
                        ' Rotate has more steps than the other modes, so a right click at step 1,
                        ' 2 or 3 cancels back to step 0.
                        Case 1, 2, 3
                            MultiStepIndex = 0
                            MultiStepGroupGUID = Guid.Empty
                            MultiPointIndexes.Clear()
                            UpdateInstructionStatusBar(My.Resources.RotateSelectedPoints1)
                    End Select
                Case "MoveSelectedChild"
                    Select Case MultiStepIndex
                        Case 0
                            MultiStepIndex = 1
                            UpdateInstructionStatusBar(My.Resources.MoveSelectedChildStep2)
                        Case 1
                            MultiStepIndex = 0
                            MultiStepGroupGUID = Guid.Empty
                            MultiPointIndexes.Clear()
                            UpdateInstructionStatusBar(My.Resources.MoveSelectedChildStep1)
                    End Select
                Case "ScaleSelectedChild"
                    Select Case MultiStepIndex
                        Case 0
                            MultiStepIndex = 1
                            UpdateInstructionStatusBar(My.Resources.ChildScaleStep2)
                        Case 1
                            MultiStepIndex = 0
                            MultiStepGroupGUID = Guid.Empty
                            MultiPointIndexes.Clear()
                            UpdateInstructionStatusBar(My.Resources.ChildScaleStep1)
                    End Select
                Case "RotateSelectedChild"
                    Select Case MultiStepIndex
                        Case 0
                            MultiStepIndex = 1
                            UpdateInstructionStatusBar(My.Resources.ChildRotateStep2)
                        Case 1
                            MultiStepIndex = 0
                            MultiStepGroupGUID = Guid.Empty
                            MultiPointIndexes.Clear()
                            UpdateInstructionStatusBar(My.Resources.ChildRotateStep1)
                    End Select
                Case "AddLineAfter"
                    ' In the add and insert line or curve modes, a right click removes the segment
                    ' tied to MultiStepParentCurve1, MultiStepChildCurve1 and MultiStepHandle1. It
                    ' flags the parent for redraw, records undo after the removal so the undo
                    ' state matches, and resets to step 0.
                    RemoveLine(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepHandle1, MultiStepIsChild1, False)
                    UpdateInstructionStatusBar(My.Resources.AddLineAfterStep1)
                    SetGraphicUpdateFlags(MultiStepParentCurve1)
                    UpdateUndoBuffer(True, False)
                    MultiStepIndex = 0
                Case "InsertLineBefore"
                    RemoveLine(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepHandle1, MultiStepIsChild1, False)
                    UpdateInstructionStatusBar(My.Resources.InsertLineBeforeStep1)
                    SetGraphicUpdateFlags(MultiStepParentCurve1)
                    UpdateUndoBuffer(True, False)
                    MultiStepIndex = 0
                Case "InsertCurveBefore"
                    RemoveLine(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepHandle1, MultiStepIsChild1, False)
                    SetGraphicUpdateFlags(MultiStepParentCurve1)
                    UpdateUndoBuffer(True, False)
                    MultiStepIndex = 0
                    UpdateInstructionStatusBar(My.Resources.InsertCurveBeforeStep1)
                Case "AddCurveAfter"
                    RemoveLine(MultiStepParentCurve1, MultiStepChildCurve1, MultiStepHandle1, MultiStepIsChild1, False)
                    UpdateInstructionStatusBar(My.Resources.AddCurveAfterStep1)
                    SetGraphicUpdateFlags(MultiStepParentCurve1)
                    UpdateUndoBuffer(True, False)
                    MultiStepIndex = 0
            End Select
        Catch ex As Exception
            ' sometimes a func gets interrupted if the user pressess a different key before the first function was complete
            ' no need to process the inturrpt, just go back to waiting for new input
        End Try
    End Sub

    ''' <summary>
    ''' Accumulates the bounds of every graphic in TopForm.MyCutCopyPasteGraphic into MyMaxRec. If
    ''' the clipboard list is empty, MyMaxRec keeps whatever value the caller passed in.
    ''' </summary>
    Public Sub GetCopyPasteGraphicMaxRectangle(ByRef MyMaxRec As RectangleF)

        For a = 0 To TopForm.MyCutCopyPasteGraphic.Count - 1
            Dim TemporyGraphicData As GraphicOject
            TemporyGraphicData = CopyClasses.CopyClass(TopForm.MyCutCopyPasteGraphic(a))
            TemporyGraphicData.InitializeNonSerialiableComponents()

            CreatePaths(TemporyGraphicData, True)

            ' The first graphic seeds the rectangle, so the caller's starting value does not enter
            ' the result once at least one item exists.
            If a = 0 Then MyMaxRec = TemporyGraphicData.MainPath.GetBounds
            FindMaxRectangle(TemporyGraphicData.MainPath.GetBounds, MyMaxRec)
        Next
    End Sub

    ''' <summary>
    ''' Scans the points for their minimum and maximum X and Y, then builds the returned point from
    ''' half of each span. If the array is empty, it returns (0,0).
    ''' </summary>
    Public Function GetCenterGroupOfPoints(ByRef MyPoints() As PointF) As PointF
        ' This function is only called once when selection and moving handles and they are all moved together
        ' We want to move every handle by the same amount so they don't get out of relative position to each other

        GetCenterGroupOfPoints = New PointF(0, 0)

        If MyPoints.Count > 0 Then
            Dim MinX As Single = MyPoints(0).X
            Dim MaxX As Single = MyPoints(0).X
            Dim MinY As Single = MyPoints(0).Y
            Dim MaxY As Single = MyPoints(0).Y
            For a = 1 To MyPoints.Count - 1
                If MinX > MyPoints(a).X Then MinX = MyPoints(a).X
                If MinY > MyPoints(a).Y Then MinY = MyPoints(a).Y
                If MaxX < MyPoints(a).X Then MaxX = MyPoints(a).X
                If MaxY < MyPoints(a).Y Then MaxY = MyPoints(a).Y
            Next
            Dim MidPointX As Single = (MaxX - MinX) / 2
            Dim MidPointY As Single = (MaxY - MinY) / 2

            Return New PointF(MidPointX, MidPointY)
        End If
    End Function

    ''' <summary>
    ''' Finds the axis-aligned rectangle that encloses the points. For example, (2,4), (10,1) and
    ''' (6,8) give X=2, Y=1, width 8, height 7. An empty list gives a zero rectangle at the origin.
    ''' </summary>
    Public Sub GetMaxRectangle(ByRef MyPoints As List(Of PointF), ByRef MyMaxRec As RectangleF)
        MyMaxRec = New RectangleF(0, 0, 0, 0)
        If MyPoints.Count > 0 Then
            Dim MinX As Single = MyPoints(0).X
            Dim MaxX As Single = MyPoints(0).X
            Dim MinY As Single = MyPoints(0).Y
            Dim MaxY As Single = MyPoints(0).Y
            ' The loop starts at 1 because point 0 already seeded the four extremes.
            For a = 1 To MyPoints.Count - 1
                If MinX > MyPoints(a).X Then MinX = MyPoints(a).X
                If MinY > MyPoints(a).Y Then MinY = MyPoints(a).Y
                If MaxX < MyPoints(a).X Then MaxX = MyPoints(a).X
                If MaxY < MyPoints(a).Y Then MaxY = MyPoints(a).Y
            Next
            MyMaxRec = New RectangleF(MinX, MinY, MaxX - MinX, MaxY - MinY)
        End If
    End Sub

    Public Sub GetMaxRectangle(ByRef MyPoints As List(Of PointFList), ByRef MyMaxRec As RectangleF)
        ' This sub assumes that the points are in only 1 grouping. ie a bunch of children or the parent. It does not go through the parent & childrens 
        ' set of parent data and each childs corresponding set of data so it does not get the max rectangle of both parent and all child curves.


        MyMaxRec = New RectangleF(0, 0, 0, 0)
        ' The seed reads the first point of the first PointFList, so that inner list must not be
        ' empty even when other lists hold points.
        If MyPoints.Count > 0 Then
            Dim MinX As Single = MyPoints(0).MyPoints(0).X
            Dim MaxX As Single = MyPoints(0).MyPoints(0).X
            Dim MinY As Single = MyPoints(0).MyPoints(0).Y
            Dim MaxY As Single = MyPoints(0).MyPoints(0).Y
            ' This loop starts at 0 and re-checks the seed point, which is harmless because
            ' comparing it with itself changes nothing.
            For a = 0 To MyPoints.Count - 1
                For b = 0 To MyPoints(a).MyPoints.Count - 1
                    If MinX > MyPoints(a).MyPoints(b).X Then MinX = MyPoints(a).MyPoints(b).X
                    If MinY > MyPoints(a).MyPoints(b).Y Then MinY = MyPoints(a).MyPoints(b).Y
                    If MaxX < MyPoints(a).MyPoints(b).X Then MaxX = MyPoints(a).MyPoints(b).X
                    If MaxY < MyPoints(a).MyPoints(b).Y Then MaxY = MyPoints(a).MyPoints(b).Y
                Next
            Next
            MyMaxRec = New RectangleF(MinX, MinY, MaxX - MinX, MaxY - MinY)
        End If
    End Sub

    ''' <summary>
    ''' Covers only graphics that are Selected and whose TypeOfStichLine is not "Construction". If
    ''' none match, MyMaxRec keeps the caller's value.
    ''' </summary>
    Public Sub GetMaxRectangle(ByRef MyMaxRec As RectangleF)

        Dim TemporyGraphicData As GraphicOject
        ' NoInitialData lets the first matching graphic seed the rectangle, wherever it sits in
        ' the list, instead of using index 0.
        Dim NoInitialData As Boolean = True
        For a = 0 To MyGraphicObjects.Count - 1
            TemporyGraphicData = CopyClasses.CopyClass(MyGraphicObjects(a))
            If TemporyGraphicData.Selected And TemporyGraphicData.TypeOfStichLine <> "Construction" Then
                TemporyGraphicData.InitializeNonSerialiableComponents()
                CreatePaths(TemporyGraphicData, True)

                If NoInitialData Then
                    MyMaxRec = TemporyGraphicData.MainPath.GetBounds
                    NoInitialData = False
                End If
                FindMaxRectangle(TemporyGraphicData.MainPath.GetBounds, MyMaxRec)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same accumulation over a list the caller supplies, with no selection or construction filter.
    ''' </summary>
    Public Sub GetMaxRectangle(ByVal MyLocalGraphics As List(Of GraphicOject), ByRef MyMaxRec As RectangleF)

        Dim TemporyGraphicData As GraphicOject
        Dim NoInitialData As Boolean = True
        For a = 0 To MyLocalGraphics.Count - 1
            TemporyGraphicData = CopyClasses.CopyClass(MyLocalGraphics(a))
            TemporyGraphicData.InitializeNonSerialiableComponents()
            CreatePaths(TemporyGraphicData, True)

            If NoInitialData Then
                MyMaxRec = TemporyGraphicData.MainPath.GetBounds
                NoInitialData = False
            End If
            FindMaxRectangle(TemporyGraphicData.MainPath.GetBounds, MyMaxRec)
        Next
    End Sub

    ''' <summary>
    ''' Works like the selection overload but also counts the matching graphics, and it calls
    ''' CreatePaths without the extra True argument. SelectionCount is reset to 0 first, so it
    ''' reports only this pass.
    ''' </summary>
    Public Sub GetMaxRectangle(ByRef MyMaxRec As RectangleF, ByRef SelectionCount As Integer)

        Dim TemporyGraphicData As GraphicOject
        Dim NoInitialData As Boolean = True
        SelectionCount = 0
        For a = 0 To MyGraphicObjects.Count - 1
            TemporyGraphicData = CopyClasses.CopyClass(MyGraphicObjects(a))
            If TemporyGraphicData.Selected And TemporyGraphicData.TypeOfStichLine <> "Construction" Then
                SelectionCount = SelectionCount + 1
                TemporyGraphicData.InitializeNonSerialiableComponents()
                CreatePaths(TemporyGraphicData)

                If NoInitialData Then
                    MyMaxRec = TemporyGraphicData.MainPath.GetBounds
                    NoInitialData = False
                End If
                FindMaxRectangle(TemporyGraphicData.MainPath.GetBounds, MyMaxRec)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds one graphic's bounds to a rectangle that the caller builds across several calls. Pass
    ''' IsFirstItem True on the first call so that call replaces MyMaxRec rather than merging into a
    ''' stale value.
    ''' </summary>
    Public Sub GetMaxRectangle(ByRef MyMaxRec As RectangleF, ByVal Graphic As GraphicOject, ByVal IsFirstItem As Boolean)

        Dim TemporyGraphicData As GraphicOject = CopyClasses.CopyClass(Graphic)

        TemporyGraphicData.InitializeNonSerialiableComponents()
        CreatePaths(TemporyGraphicData, True)

        If IsFirstItem Then
            MyMaxRec = TemporyGraphicData.MainPath.GetBounds
        End If
        FindMaxRectangle(TemporyGraphicData.MainPath.GetBounds, MyMaxRec)
    End Sub

    ''' <summary>
    ''' Same per-item accumulation, but the paths are built by the CreatePaths call without the True
    ''' argument.
    ''' </summary>
    Public Sub GetMaxRectangleSVG(ByRef MyMaxRec As RectangleF, ByVal Graphic As GraphicOject, ByVal IsFirstItem As Boolean)

        Dim TemporyGraphicData As GraphicOject = CopyClasses.CopyClass(Graphic)

        TemporyGraphicData.InitializeNonSerialiableComponents()
        CreatePaths(TemporyGraphicData)

        If IsFirstItem Then
            MyMaxRec = TemporyGraphicData.MainPath.GetBounds
        End If
        FindMaxRectangle(TemporyGraphicData.MainPath.GetBounds, MyMaxRec)
    End Sub

    Public Sub GetMaxRectangleSVGOutput(ByRef MyMaxRec As RectangleF, ByVal Graphic As GraphicOject, ByVal IsFirstItem As Boolean)

        Dim TemporyGraphicData As GraphicOject = CopyClasses.CopyClass(Graphic)

        TemporyGraphicData.InitializeNonSerialiableComponents()
        CreatePaths(TemporyGraphicData)
        Dim MyMinMatrix As New Drawing2D.Matrix
        ' Flattening turns the path's curves into line segments within 0.001 units, so GetBounds
        ' measures the drawn line instead of the Bezier control points, which can lie outside it.
        TemporyGraphicData.MainPath.Flatten(MyMinMatrix, 0.001F)

        If IsFirstItem Then
            MyMaxRec = TemporyGraphicData.MainPath.GetBounds
        End If
        FindMaxRectangle(TemporyGraphicData.MainPath.GetBounds, MyMaxRec)
    End Sub

    ''' <summary>
    ''' Returns the bounds of a single graphic alone, with nothing merged from earlier calls.
    ''' </summary>
    Public Sub GetBoundsOfGraphic(ByRef MyMaxRec As RectangleF, ByVal Graphic As GraphicOject)

        Dim TemporyGraphicData As GraphicOject = CopyClasses.CopyClass(Graphic)

        TemporyGraphicData.InitializeNonSerialiableComponents()
        CreatePaths(TemporyGraphicData, True)

        MyMaxRec = TemporyGraphicData.MainPath.GetBounds
    End Sub


    ''' <summary>
    ''' Finds the curve or child under the cursor and reverses its point order. When the hit is a
    ''' child, the parent also gets update flags so its drawing is rebuilt.
    ''' </summary>
    Public Sub ReversePointOrder()
        Dim IsObjectOrChild As Boolean
        Dim OverCurveIndex, OverChildIndex As Integer
        If IsOverWhichCurveAndHandle(Me, OverCurveIndex, OverChildIndex, 0, IsObjectOrChild, False) Then
            If IsObjectOrChild Then
                ReversePointOrder(MyGraphicObjects(OverCurveIndex).ChildGraphic(OverChildIndex))
                SetGraphicUpdateFlags(MyGraphicObjects(OverCurveIndex))
            Else
                ReversePointOrder(MyGraphicObjects(OverCurveIndex))
            End If
            UpdateUndoBuffer(True, True)
            ProcessClickAndThenReset()
        End If
    End Sub

    ''' <summary>
    ''' PathPoints, PointTypes and NodeSnaps are parallel lists indexed by point, so all three are
    ''' reversed together to keep each point matched with its type and snap. Graphics that
    ''' CheckIfAnObject accepts, and construction lines, are left unchanged.
    ''' </summary>
    Public Sub ReversePointOrder(ByRef Graphic As GraphicOject)
        If CheckIfAnObject(Graphic) = False AndAlso Graphic.ConstructionLine = False Then
            Graphic.PathPoints.Reverse()
            Graphic.PointTypes.Reverse()
            Graphic.NodeSnaps.Reverse()

            SetGraphicUpdateFlags(Graphic)

            ' Each child's three lists are reversed as well, keeping the children's direction
            ' matched to the parent.
            For Each eachchild In Graphic.ChildGraphic

                eachchild.PathPoints.Reverse()
                eachchild.PointTypes.Reverse()
                eachchild.NodeSnaps.Reverse()

            Next
        End If

    End Sub

    ''' <summary>
    ''' Acts on the parent curve under the cursor, even when the hit was on one of its children.
    ''' </summary>
    Public Sub SwapEndpointSame()
        Dim IsObjectOrChild As Boolean
        Dim OverCurveIndex, OverChildIndex As Integer
        If IsOverWhichCurveAndHandle(Me, OverCurveIndex, OverChildIndex, 0, IsObjectOrChild, False) Then
            SwapEndpointSame(MyGraphicObjects(OverCurveIndex))
            UpdateUndoBuffer(True, True)
            ProcessClickAndThenReset()
        End If
    End Sub

    Public Sub SwapEndpointSame(ByRef Graphic As GraphicOject)
        If CheckIfAnObject(Graphic) = False AndAlso Graphic.ConstructionLine = False Then
            ' Toggles between "Same" and "Opposite". Any other value, including an empty one,
            ' becomes "Same".
            If Graphic.StartEndPoint = "Same" Then Graphic.StartEndPoint = "Opposite" Else Graphic.StartEndPoint = "Same"
            SetGraphicUpdateFlags(Graphic)
        End If
    End Sub

    ''' <summary>
    ''' For pattern, satin, fill and lettering stitch types it sets DoubleUpdate. Other types leave
    ''' the flag as it was rather than clearing it.
    ''' </summary>
    Public Sub SetDoubleUpdate(ByVal GraphicIndex As Integer)
        Select Case MyGraphicObjects.Item(GraphicIndex).TypeOfStichLine
            Case "StitchPattern", "ObjectPattern"
                DoubleUpdate = True
            Case "LineSatins", "Satin", "Fill", "EnvelopeLettering"
                DoubleUpdate = True
        End Select
    End Sub


    Public Sub SetDoubleUpdate(ByVal MyGraphic As GraphicOject)
        Select Case MyGraphic.TypeOfStichLine
            Case "StitchPattern", "ObjectPattern"
                DoubleUpdate = True
            Case "LineSatins", "Satin", "Fill", "EnvelopeLettering"
                DoubleUpdate = True
        End Select
    End Sub

    ''' <summary>
    ''' ClickAndThenReset is a one-shot flag. It is cleared before SelectingItems is called, so the
    ''' command fires only once per set.
    ''' </summary>
    Public Sub ProcessClickAndThenReset()
        If ClickAndThenReset Then
            ClickAndThenReset = False
            StartUp.MyTopForm.SelectingItems()
        End If
    End Sub

    ''' <summary>
    ''' Targets the curve index under the cursor; which child was hit does not matter.
    ''' </summary>
    Public Sub ReverseInsideOutsideOrder()
        Dim IsObjectOrChild As Boolean
        Dim OverCurveIndex, OverChildIndex As Integer
        If IsOverWhichCurveAndHandle(Me, OverCurveIndex, OverChildIndex, 0, IsObjectOrChild, False) Then
            ReverseInsideOutsideOrder(OverCurveIndex)
            UpdateUndoBuffer(True, True)
            ProcessClickAndThenReset()
        End If
    End Sub

    ''' <summary>
    ''' Swaps the PathPoints of the first two children, so the graphic must have at least two
    ''' children. Otherwise Item(1) throws. Only PathPoints are exchanged; the rest of each child
    ''' stays in place.
    ''' </summary>
    Public Sub ReverseInsideOutsideOrder(ByVal GraphicIndex As Integer)
        Dim MyGraphic As GraphicOject = MyGraphicObjects(GraphicIndex)
        If CheckIfAnObject(MyGraphic) = False AndAlso MyGraphic.ConstructionLine = False Then
            Dim TempPath As New List(Of PointF)
            Dim TempPath2 As New List(Of PointF)
            TempPath = CopyClasses.CopyClass(MyGraphic.ChildGraphic.Item(1).PathPoints)
            TempPath2 = CopyClasses.CopyClass(MyGraphic.ChildGraphic.Item(0).PathPoints)
            MyGraphic.ChildGraphic.Item(0).PathPoints = CopyClasses.CopyClass(TempPath)
            MyGraphic.ChildGraphic.Item(1).PathPoints = CopyClasses.CopyClass(TempPath2)
            SetGraphicUpdateFlags(MyGraphic)
        End If
    End Sub

#End Region

End Class
