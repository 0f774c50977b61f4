' Moves graphics into and out of other graphics' ChildGraphic lists, and splits a curve at a
' clicked end point. Most actions are click-driven. PathFunctions.IsOverWhichCurveAndHandle finds
' what was hit. MultiStepIndex says which click of a two-click action comes next, and the
' MultiStep fields carry the earlier click's choice (list indexes, handle, group GUID) into the
' later one. A child is detached by deep-copying it with CopyClasses.CopyClass, appending the copy
' to MyGraphicObjects with its role flags cleared, and removing the original from the parent. Most
' actions then mark graphics with SetGraphicUpdateFlags and record the result with
' UpdateUndoBuffer.
Imports System.IO
Imports System.Xml.Serialization
Imports EmbroideryWare
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Drawing2D

Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Handle under the cursor (the graphic's OverThisHandle) when the first click of a remove
    ''' action picked its parent; RemoveAddedHoleEmboss, RemoveUnderlay and RemoveEndPath set it.
    ''' </summary>
    Public MultiStepHandle1 As Integer

    ''' <summary>
    ''' Two-click action: the first call picks the graphic that will own the end path, and the
    ''' second picks the top-level graphic whose geometry becomes that end path. That second graphic
    ''' is then removed from MyGraphicObjects. ParentCurve is the MyGraphicObjects index hit by the
    ''' current click.
    ''' </summary>
    Public Sub AddEndPath(ParentCurve As Integer)
        Dim ParentGraphic As GraphicOject
        Select Case MultiStepIndex
            Case 0
                ' Validation failures exit without changing MultiStepIndex, so a rejected click
                ' leaves the action waiting at the same step.
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot have an End path.")
                    Exit Sub
                End If
                ' A graphic may hold at most one end-path child; this is checked on both clicks.
                For Each Child As GraphicOject In MyGraphicObjects(ParentCurve).ChildGraphic
                    If Child.IsEndPath Then
                        MsgBox("This graphic already has an End path.")
                        Exit Sub
                    End If
                Next
                Misc.UpdateInstructionStatusBar(My.Resources.AddEndPathStep2)
                ' The owner is stored as a list index, so it stays valid only while
                ' MyGraphicObjects is not reordered between the two clicks.
                MultiStepParentCurve1 = ParentCurve
                MultiStepIndex = 1
                MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve1).GroupGUID
            Case 1
                If MyGraphicObjects(ParentCurve).TypeOfStichLine = "Construction" Then
                    MsgBox("Construction graphics cannot be an End path.")
                    Exit Sub
                End If
                ' Only PathPoints, PointTypes and NodeSnaps of the second graphic are carried over
                ' below. Its own children are lost when it is removed, so one that already has an
                ' end path is refused.
                For Each Child As GraphicOject In MyGraphicObjects(ParentCurve).ChildGraphic
                    If Child.IsEndPath Then
                        MsgBox("This graphic already has an End path.")
                        Exit Sub
                    End If
                Next
                MultiStepParentCurve2 = ParentCurve
                ' The same index on both clicks means the owner was clicked twice; this is
                ' rejected and the action stays at step 1.
                If MultiStepParentCurve1 = MultiStepParentCurve2 Then
                    MsgBox("This graphic cannot be its own End path.")
                    Exit Sub
                End If
                ' The index is reset before the child is built, so the next click starts a new
                ' action.
                MultiStepIndex = 0
                MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve2).GroupGUID
                Misc.UpdateInstructionStatusBar(My.Resources.AddEndPathStep1)
                ' After the Add, ChildGraphic.Last is this same NewGraphic, so it is initialised
                ' and given defaults twice.
                Dim NewGraphic As New GraphicOject
                NewGraphic.InitializeNonSerialiableComponents()
                NewGraphic.SetToDefaults(StartUp.MyTopForm.CurrentColorNumber, Misc.GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))
                ParentGraphic = MyGraphicObjects(MultiStepParentCurve1)
                ParentGraphic.ChildGraphic.Add(NewGraphic)
                ParentGraphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
                ParentGraphic.ChildGraphic.Last.SetToDefaults(StartUp.MyTopForm.CurrentColorNumber, Misc.GetColorFromIndex(StartUp.MyTopForm.CurrentColorNumber))
                ' Deep copies keep the new child from sharing point lists with the graphic that is
                ' removed at the end of this step.
                ParentGraphic.ChildGraphic.Last.PathPoints = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).PathPoints)
                ParentGraphic.ChildGraphic.Last.PointTypes = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).PointTypes)
                ParentGraphic.ChildGraphic.Last.NodeSnaps = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve2).NodeSnaps)
                ' Colour follows the owner, while stitch type and length come from the clicked
                ' graphic (ParentCurve equals MultiStepParentCurve2 here).
                ParentGraphic.ChildGraphic.Last.ColorNumber = ParentGraphic.ColorNumber
                ParentGraphic.ChildGraphic.Last.TypeOfStichLine = MyGraphicObjects(ParentCurve).TypeOfStichLine
                ParentGraphic.ChildGraphic.Last.StichLength = MyGraphicObjects(ParentCurve).StichLength
                ' The other role flags are cleared explicitly so the child counts only as an end
                ' path.
                ParentGraphic.ChildGraphic.Last.IsAdded = False
                ParentGraphic.ChildGraphic.Last.IsHole = False
                ParentGraphic.ChildGraphic.Last.IsSectionStartPath = False
                ParentGraphic.ChildGraphic.Last.IsUnderlay = False
                ParentGraphic.ChildGraphic.Last.IsEndPath = True
                ParentGraphic.ChildGraphic.Last.IsEmboss = False
                ParentGraphic.ChildGraphic.Last.IsShapeCurve = False
                ParentGraphic.ChildGraphic.Last.IsSatinShapeCurve = False
                ParentGraphic.ChildGraphic.Last.IsIntersection = False
                ' Marks the owner so its path and stitches are rebuilt with the new child.
                SetGraphicUpdateFlags(ParentGraphic)
                ' Every index above MultiStepParentCurve2 shifts down by one. With the owner at 5
                ' and the source at 2, the owner ends up at 4 and MultiStepParentCurve1 no longer
                ' names it.
                MyGraphicObjects.RemoveAt(MultiStepParentCurve2)
                UpdateUndoBuffer(True, True)
        End Select
    End Sub

    ''' <summary>
    ''' Two-click detach. The first click picks a selected, non-Construction, non-object parent. The
    ''' second must hit a child of that same parent, and that child, or every child sharing its
    ''' group GUID, becomes a top-level graphic.
    ''' </summary>
    Public Sub RemoveAddedHoleEmboss()
        Dim ParentCurve, ChildCurve, Handle As Integer
        Dim IsChild As Boolean
        Select Case MultiStepIndex
            Case 0
                ' The hit test fills ParentCurve, ChildCurve, Handle and IsChild by reference.
                ' AndAlso stops CheckIfAnObject from indexing MyGraphicObjects when nothing was
                ' hit, and a miss shows no message and stays at step 0.
                If PathFunctions.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) AndAlso Not CheckIfAnObject(MyGraphicObjects(ParentCurve)) Then
                    If MyGraphicObjects(ParentCurve).TypeOfStichLine <> "Construction" And MyGraphicObjects(ParentCurve).Selected Then
                        Misc.UpdateInstructionStatusBar(My.Resources.RemoveGraphicStep2)
                        MultiStepHandle1 = MyGraphicObjects(ParentCurve).OverThisHandle
                        MultiStepParentCurve1 = ParentCurve
                        MultiStepIndex = 1
                        MultiStepGroupGUID = MyGraphicObjects(ParentCurve).GroupGUID
                    Else
                        MsgBox("Construction graphics can't have embedded graphics.")
                    End If
                End If
            Case 1
                ' The second click repeats the same checks, but only a child hit under the step-0
                ' parent causes anything to move below.
                If PathFunctions.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) AndAlso Not CheckIfAnObject(MyGraphicObjects(ParentCurve)) Then
                    If MyGraphicObjects(ParentCurve).TypeOfStichLine <> "Construction" And MyGraphicObjects(ParentCurve).Selected Then
                        Misc.UpdateInstructionStatusBar(My.Resources.RemoveGraphicStep1)
                        MultiStepHandle2 = Handle
                        MultiStepChildCurve2 = ChildCurve
                        ' The index resets to 0 before the move. A second click that hits no child
                        ' of the stored parent ends the action with nothing detached, yet flags
                        ' and undo are still updated below.
                        MultiStepIndex = 0
                        MultiStepGroupGUID = MyGraphicObjects(ParentCurve).GroupGUID
                        If IsChild AndAlso ParentCurve = MultiStepParentCurve1 Then
                            ' ChildCurve comes from this second click and is looked up under
                            ' the parent stored at step 0, which this click must also have hit.
                            MultiStepGroupGUID = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve2).GroupGUID
                            ' An empty group GUID means the child is ungrouped, so only that one
                            ' child is promoted.
                            If MultiStepGroupGUID = Guid.Empty Then
                                Dim NewGraphic As New GraphicOject
                                MyGraphicObjects(MultiStepParentCurve1).EditFillOrder = "Auto"
                                ' A placeholder is appended and then replaced by a deep copy of
                                ' the child, so the top-level entry is independent of the child
                                ' removed afterward.
                                MyGraphicObjects.Add(NewGraphic)
                                MyGraphicObjects(MyGraphicObjects.Count - 1).InitializeNonSerialiableComponents()
                                MyGraphicObjects(MyGraphicObjects.Count - 1) = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(MultiStepChildCurve2))
                                MyGraphicObjects(MyGraphicObjects.Count - 1).PathNeedsUpdate = True
                                MyGraphicObjects(MyGraphicObjects.Count - 1).StitchesNeedUpdate = True
                                ' ID becomes the new list count, the one-based position of the
                                ' appended graphic: with 7 graphics before the Add, ID is 8.
                                MyGraphicObjects(MyGraphicObjects.Count - 1).ID = MyGraphicObjects.Count
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsAdded = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsHole = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsSectionStartPath = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsUnderlay = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsEndPath = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsEmboss = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsShapeCurve = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsSatinShapeCurve = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).IsIntersection = False
                                MyGraphicObjects(MyGraphicObjects.Count - 1).GroupGUID = Guid.Empty
                                ' If the copy has no SectionOrdering list, an empty one is created
                                ' and its fill order is set to Auto.
                                If IsNothing(MyGraphicObjects(MyGraphicObjects.Count - 1).SectionOrdering) Then
                                    MyGraphicObjects(MyGraphicObjects.Count - 1).SectionOrdering = New List(Of SectionOrderingClass)
                                    MyGraphicObjects(MyGraphicObjects.Count - 1).EditFillOrder = "Auto"
                                End If
                                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.RemoveAt(MultiStepChildCurve2)
                            Else
                                ' Grouped children are promoted together. Walking from the last
                                ' index down means each RemoveAt only shifts entries already
                                ' visited. Example: with children [A g, B none, C g] and C
                                ' clicked, C moves, B is skipped, then A moves; the top level
                                ' gains C then A, and the parent keeps B.
                                For ChildIndex As Integer = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.Count - 1 To 0 Step -1
                                    If MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(ChildIndex).GroupGUID = MultiStepGroupGUID Then
                                        Dim GroupGraphic As New GraphicOject
                                        MyGraphicObjects(MultiStepParentCurve1).EditFillOrder = "Auto"
                                        MyGraphicObjects.Add(GroupGraphic)
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).InitializeNonSerialiableComponents()
                                        MyGraphicObjects(MyGraphicObjects.Count - 1) = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(ChildIndex))
                                        SetGraphicUpdateFlags(MyGraphicObjects(MyGraphicObjects.Count - 1))
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).ID = MyGraphicObjects.Count
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsAdded = False
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsHole = False
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsSectionStartPath = False
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsUnderlay = False
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsEndPath = False
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsEmboss = False
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsShapeCurve = False
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsSatinShapeCurve = False
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).IsIntersection = False
                                        ' Keeping the group GUID leaves the promoted graphics
                                        ' grouped with each other at top level.
                                        MyGraphicObjects(MyGraphicObjects.Count - 1).GroupGUID = MultiStepGroupGUID
                                        If IsNothing(MyGraphicObjects(MyGraphicObjects.Count - 1).SectionOrdering) Then
                                            MyGraphicObjects(MyGraphicObjects.Count - 1).SectionOrdering = New List(Of SectionOrderingClass)
                                            MyGraphicObjects(MyGraphicObjects.Count - 1).EditFillOrder = "Auto"
                                        End If
                                        MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.RemoveAt(ChildIndex)
                                    End If
                                Next
                            End If
                        End If
                        ' An ObjectPattern parent left with no children reverts to Single.
                        If MyGraphicObjects(ParentCurve).TypeOfStichLine = "ObjectPattern" AndAlso MyGraphicObjects(ParentCurve).ChildGraphic.Count = 0 Then
                            MyGraphicObjects(ParentCurve).TypeOfStichLine = "Single"
                        End If
                        ' Every graphic is marked, not just the parent, after the top-level list
                        ' has grown.
                        For Each Graphic As GraphicOject In MyGraphicObjects
                            SetGraphicUpdateFlags(Graphic)
                        Next
                        UpdateUndoBuffer(True, True)
                    Else
                        MsgBox("Construction graphics can't have embedded graphics.")
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Single-click action despite the Select Case. On a selected, non-Construction, non-object
    ''' graphic it moves every underlay child to top level at once, and MultiStepIndex stays 0.
    ''' </summary>
    Public Sub RemoveUnderlay()
        Dim ParentCurve, ChildCurve, Handle As Integer
        Dim IsChild As Boolean
        Select Case MultiStepIndex
            Case 0
                If PathFunctions.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) AndAlso Not CheckIfAnObject(MyGraphicObjects(ParentCurve)) Then
                    If MyGraphicObjects(ParentCurve).TypeOfStichLine <> "Construction" And MyGraphicObjects(ParentCurve).Selected Then
                        Misc.UpdateInstructionStatusBar(My.Resources.RemoveUnderlayStep1)
                        MultiStepHandle1 = MyGraphicObjects(ParentCurve).OverThisHandle
                        MultiStepParentCurve1 = ParentCurve
                        SetGraphicUpdateFlags(ParentCurve)
                        MultiStepIndex = 0
                        Dim ChildCopy As GraphicOject
                        ' Walks backwards so RemoveAt does not shift children not yet checked.
                        ' Every child is deep-copied before the test, but only underlay copies are
                        ' kept.
                        For ChildIndex As Integer = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.Count - 1 To 0 Step -1
                            ChildCopy = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(ChildIndex))
                            If ChildCopy.IsUnderlay Then
                                ' The copy keeps its own ChildGraphic, unlike in
                                ' RemoveGraphicFromParent, which clears it.
                                MyGraphicObjects.Add(ChildCopy)
                                SetGraphicUpdateFlags(MyGraphicObjects.Last)
                                MyGraphicObjects.Last.IsAdded = False
                                MyGraphicObjects.Last.IsHole = False
                                MyGraphicObjects.Last.IsSectionStartPath = False
                                MyGraphicObjects.Last.IsUnderlay = False
                                MyGraphicObjects.Last.IsEndPath = False
                                MyGraphicObjects.Last.IsEmboss = False
                                MyGraphicObjects.Last.IsShapeCurve = False
                                MyGraphicObjects.Last.IsSatinShapeCurve = False
                                MyGraphicObjects.Last.IsIntersection = False
                                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.RemoveAt(ChildIndex)
                            End If
                        Next
                        ' Undo is recorded even when the graphic had no underlay child.
                        UpdateUndoBuffer(True, True)
                    Else
                        MsgBox("Construction graphics cannot have an underlay or start path.")
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Same single-click pattern as RemoveUnderlay, applied to children flagged IsEndPath; it
    ''' undoes AddEndPath by turning the end path back into a top-level graphic.
    ''' </summary>
    Public Sub RemoveEndPath()
        Dim ParentCurve, ChildCurve, Handle As Integer
        Dim IsChild As Boolean
        Select Case MultiStepIndex
            Case 0
                If PathFunctions.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) AndAlso Not CheckIfAnObject(MyGraphicObjects(ParentCurve)) Then
                    If MyGraphicObjects(ParentCurve).TypeOfStichLine <> "Construction" And MyGraphicObjects(ParentCurve).Selected Then
                        Misc.UpdateInstructionStatusBar(My.Resources.RemoveUnderlayStep1)
                        MultiStepHandle1 = MyGraphicObjects(ParentCurve).OverThisHandle
                        MultiStepParentCurve1 = ParentCurve
                        SetGraphicUpdateFlags(ParentCurve)
                        MultiStepIndex = 0
                        Dim ChildCopy As GraphicOject
                        ' Every end-path child found is detached, not just the first.
                        For ChildIndex As Integer = MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.Count - 1 To 0 Step -1
                            ChildCopy = CopyClasses.CopyClass(MyGraphicObjects(MultiStepParentCurve1).ChildGraphic(ChildIndex))
                            If ChildCopy.IsEndPath Then
                                MyGraphicObjects.Add(ChildCopy)
                                SetGraphicUpdateFlags(MyGraphicObjects.Last)
                                MyGraphicObjects.Last.IsAdded = False
                                MyGraphicObjects.Last.IsHole = False
                                MyGraphicObjects.Last.IsSectionStartPath = False
                                MyGraphicObjects.Last.IsUnderlay = False
                                MyGraphicObjects.Last.IsEndPath = False
                                MyGraphicObjects.Last.IsEmboss = False
                                MyGraphicObjects.Last.IsShapeCurve = False
                                MyGraphicObjects.Last.IsSatinShapeCurve = False
                                MyGraphicObjects.Last.IsIntersection = False
                                MyGraphicObjects(MultiStepParentCurve1).ChildGraphic.RemoveAt(ChildIndex)
                            End If
                        Next
                        UpdateUndoBuffer(True, True)
                    Else
                        MsgBox("Construction graphics cannot have an end path.")
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Empties Graphic.ChildGraphic unless Graphic is an object or a Construction graphic. Children
    ''' with any of the listed role flags are appended to MyGraphicObjects as plain Single graphics;
    ''' every other child is removed and not kept. Nothing is written to the undo buffer here.
    ''' </summary>
    Public Sub RemoveGraphicFromParent(ByRef Graphic As GraphicOject)
        If Not CheckIfAnObject(Graphic) AndAlso Graphic.TypeOfStichLine <> "Construction" Then
            Dim ChildCopy As GraphicOject
            For ChildIndex As Integer = Graphic.ChildGraphic.Count - 1 To 0 Step -1
                ChildCopy = CopyClasses.CopyClass(Graphic.ChildGraphic(ChildIndex))
                ' IsSectionStartPath is not in this test, so a child whose only role is section
                ' start path falls to the Else branch and is dropped. Example: with children
                ' [hole, start path, underlay], the underlay then the hole move out, and the start
                ' path is discarded.
                If ChildCopy.IsHole Or ChildCopy.IsEmboss Or ChildCopy.IsAdded Or ChildCopy.IsIntersection Or ChildCopy.IsShapeCurve Or ChildCopy.IsSatinShapeCurve Or ChildCopy.IsUnderlay Or ChildCopy.IsEndPath Then
                    ' The copy's own children are cleared, so nested children are not carried to
                    ' top level.
                    ChildCopy.ChildGraphic.Clear()
                    MyGraphicObjects.Add(ChildCopy)
                    SetGraphicUpdateFlags(MyGraphicObjects.Last)
                    MyGraphicObjects.Last.IsAdded = False
                    MyGraphicObjects.Last.IsHole = False
                    MyGraphicObjects.Last.IsSectionStartPath = False
                    MyGraphicObjects.Last.IsUnderlay = False
                    MyGraphicObjects.Last.IsEndPath = False
                    MyGraphicObjects.Last.IsEmboss = False
                    MyGraphicObjects.Last.IsShapeCurve = False
                    MyGraphicObjects.Last.IsSatinShapeCurve = False
                    MyGraphicObjects.Last.IsIntersection = False
                    ' The stitch type is forced to Single, whatever the child had.
                    MyGraphicObjects.Last.TypeOfStichLine = "Single"
                    Graphic.ChildGraphic.RemoveAt(ChildIndex)
                Else
                    Graphic.ChildGraphic.RemoveAt(ChildIndex)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Single-click split. The click must hit an "EndPoint" node of a selected, non-construction,
    ''' non-object graphic or of one of its children. The three-argument SplitCurves overload does
    ''' the split, given the handle, the curve's index and the list that holds the curve.
    ''' </summary>
    Public Sub SplitCurves()
        Dim ParentCurve, ChildCurve, Handle As Integer
        Dim IsChild As Boolean
        If PathFunctions.IsOverWhichCurveAndHandle(Me, ParentCurve, ChildCurve, Handle, IsChild, False) Then
            Dim Graphic As GraphicOject = MyGraphicObjects(ParentCurve)
            If Graphic.Selected And Not Graphic.ConstructionLine Then
                ' This Exit Sub and the ones below return before UpdateUndoBuffer and
                ' ProcessClickAndThenReset. A missed hit or an unselected graphic instead falls
                ' through to both.
                If CheckIfAnObject(Graphic) Then
                    Exit Sub
                End If
                Misc.UpdateInstructionStatusBar("Click on a curve point to split")
                If IsChild Then
                    If MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve).PointTypes(Handle) <> "EndPoint" Then
                        Exit Sub
                    End If
                    ' Handle 0, the first point, is never split, but the parent is still marked
                    ' for update.
                    If Handle > 0 Then
                        ' A child curve is marked open before its points are split.
                        MyGraphicObjects(ParentCurve).ChildGraphic(ChildCurve).Closed = False
                        SplitCurves(Handle, ChildCurve, MyGraphicObjects(ParentCurve).ChildGraphic)
                    End If
                    SetGraphicUpdateFlags(MyGraphicObjects(ParentCurve))
                Else
                    If MyGraphicObjects(ParentCurve).PointTypes(Handle) <> "EndPoint" Then
                        Exit Sub
                    End If
                    If Handle > 0 Then
                        SplitCurves(Handle, ParentCurve, MyGraphicObjects)
                        ' Sorting reorders MyGraphicObjects with GraphicOject's default
                        ' comparison, so indexes taken earlier, ParentCurve included, may name
                        ' other graphics afterward.
                        MyGraphicObjects.Sort()
                    End If
                End If
            End If
        End If
        ' Also reached when nothing was hit, so a missed click still records undo and resets the
        ' click state.
        UpdateUndoBuffer(True, True)
        ProcessClickAndThenReset()
    End Sub
End Class
