' Handles a canvas click while the equation editor is active, building point-equation tokens and
' loading them into the PointEquationControl's X and Y grids. In Auto mode, AutoEqOption(0) picks
' a recipe and AutoEqOption(1) a variant. MultiStepIndex counts the clicks taken, so each call
' appends tokens such as P(graphic,child,handle,isChild,axis) or E(...,i|o) and advances the step
' until a final step fills the grids and switches the control to Select. The other radio buttons
' copy or paste a node's whole equation lists through CutPasteData, hand a selection to the
' control, or drop a single token into the current grid row. AutoEqOption, MultiStepIndex and the
' EQBox selection fields persist between calls, so the clicks must come in the order the status
' bar prompts.
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits UserControl

    ''' <summary>
    ''' Display the equation editor
    ''' </summary>
    Public Sub EquationEditor()

        ' EQBox keeps the selection (ParentCurve, ChildCurve, HandleIndex, IsChildCurve) stored by
        ' an earlier click, and later steps read it back instead of using the current hit.
        Dim EQBox As PointEquationControl = MyLocalCurrentDocument.MyPointEquationControl
        ' Filled by IsOverWhichCurveAndHandle below and then read as the hovered graphic, its
        ' child, the handle on it and whether the hit is on a child graphic.
        Dim CurrentClickedGraphicIndex As Integer
        Dim CurrentClickedChildGraphicIndex As Integer
        Dim HandlePointIndex As Integer
        Dim IsChildGraphic As Boolean
        Dim CV As CanvasControl = MyLocalCurrentDocument.MyCanvasControl
        ' Of these four, only CurrentGraphicIndex is ever assigned; CurrentGraphicPoint, EQPoints
        ' and IsChild keep their defaults 0, 0 and False, so the E token built from them reads
        ' E(g,0,0,False,i) or E(g,0,0,False,o).
        Dim CurrentGraphicIndex As Integer
        Dim CurrentGraphicPoint As Integer
        Dim EQPoints As Integer
        Dim IsChild As Boolean


        ' Second click of recipe 7 in Auto mode. It runs before any hover test, so the
        ' construction line ends wherever the mouse is, not only on a handle. With an empty list,
        ' Count > 0 is False and AndAlso stops before AutoEqOption(0) is read.
        If AutoEqOption.Count > 0 And MultiStepIndex = 1 AndAlso AutoEqOption(0) = "7" AndAlso EQBox.AutoRadioButton.Checked = True Then
            ' The construction line started at step 0 from the clicked handle gets the mouse
            ' position as its second point, with a point type and an empty snap entry so its three
            ' lists grow together.
            CV.MyCurrentGraphObject.PathPoints.Add(CurrentTransformedMousePoint)
            CV.MyCurrentGraphObject.PointTypes.Add("EndPoint")
            CV.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass)
            ' Handle 1 of the same graphic index used at step 0 (MyGraphicObjects.Count, read
            ' before the line is added below), giving tokens 4 and 5 after the step-0 tokens at 2
            ' and 3.
            AutoEqOption.Add("P(" & CV.MyGraphicObjects.Count & ",0,1,false,x)")
            AutoEqOption.Add("P(" & CV.MyGraphicObjects.Count & ",0,1,false,y)")
            ' The modes are set to Creating / CreatingLine only around
            ' DoneDrawingAddGraphicToList, so it sees the state of a line being drawn;
            ' EquationEditor is restored right after so the next click comes back to this method.
            CV.CurrentMode = "Creating"
            CV.LastMode = "CreatingLine"
            StartUp.MyTopForm.DoneDrawingAddGraphicToList(CV, False, True, False, False)
            CV.CurrentMode = "EquationEditor"
            MultiStepIndex += 1
            UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
            ' The E token refers to the first satin graphic. A result of -1 means there is none,
            ' and then no E token is added and the grids are left as they were, though
            ' MultiStepIndex has already advanced.
            CurrentGraphicIndex = GetFirstSatinGraphic(MyGraphicObjects)
            If CurrentGraphicIndex <> -1 Then
                ' The variant picks the E token's last argument: i for variants 1 and 4, o for 3
                ' and 5.
                Select Case AutoEqOption(1)
                    Case "1", "4"
                        AutoEqOption.Add("E(" & CurrentGraphicIndex & "," & CurrentGraphicPoint & "," & EQPoints & "," & IsChild & ",i)")
                    Case "3", "5"
                        AutoEqOption.Add("E(" & CurrentGraphicIndex & "," & CurrentGraphicPoint & "," & EQPoints & "," & IsChild & ",o)")
                End Select
                ' Both grids get the same five tokens, AutoEqOption(2) to (6), for example
                ' P(n,0,0,false,x), P(n,0,0,false,y), P(n,0,1,false,x), P(n,0,1,false,y),
                ' E(g,0,0,False,i). Variants 1 and 3 end with L(x) or L(y) in row 5. Variants 4
                ' and 5 insert 5 and - before it, for 8 rows. Setting RowCount to 0 first drops
                ' rows left from an earlier equation.
                Select Case AutoEqOption(1)
                    Case "1", "3"
                        EQBox.PointEquationXDataGrid.RowCount = 0
                        EQBox.PointEquationXDataGrid.RowCount = 6
                        EQBox.PointEquationXDataGrid.Item(0, 0).Value = AutoEqOption(2)
                        EQBox.PointEquationXDataGrid.Item(0, 1).Value = AutoEqOption(3)
                        EQBox.PointEquationXDataGrid.Item(0, 2).Value = AutoEqOption(4)
                        EQBox.PointEquationXDataGrid.Item(0, 3).Value = AutoEqOption(5)
                        EQBox.PointEquationXDataGrid.Item(0, 4).Value = AutoEqOption(6)
                        EQBox.PointEquationXDataGrid.Item(0, 5).Value = "L(x)"
                        EQBox.PointEquationYDataGrid.RowCount = 0
                        EQBox.PointEquationYDataGrid.RowCount = 6
                        EQBox.PointEquationYDataGrid.Item(0, 0).Value = AutoEqOption(2)
                        EQBox.PointEquationYDataGrid.Item(0, 1).Value = AutoEqOption(3)
                        EQBox.PointEquationYDataGrid.Item(0, 2).Value = AutoEqOption(4)
                        EQBox.PointEquationYDataGrid.Item(0, 3).Value = AutoEqOption(5)
                        EQBox.PointEquationYDataGrid.Item(0, 4).Value = AutoEqOption(6)
                        EQBox.PointEquationYDataGrid.Item(0, 5).Value = "L(y)"
                        UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
                    Case "4", "5"
                        EQBox.PointEquationXDataGrid.RowCount = 0
                        EQBox.PointEquationXDataGrid.RowCount = 8
                        EQBox.PointEquationXDataGrid.Item(0, 0).Value = AutoEqOption(2)
                        EQBox.PointEquationXDataGrid.Item(0, 1).Value = AutoEqOption(3)
                        EQBox.PointEquationXDataGrid.Item(0, 2).Value = AutoEqOption(4)
                        EQBox.PointEquationXDataGrid.Item(0, 3).Value = AutoEqOption(5)
                        EQBox.PointEquationXDataGrid.Item(0, 4).Value = AutoEqOption(6)
                        EQBox.PointEquationXDataGrid.Item(0, 5).Value = "5"
                        EQBox.PointEquationXDataGrid.Item(0, 6).Value = "-"
                        EQBox.PointEquationXDataGrid.Item(0, 7).Value = "L(x)"
                        EQBox.PointEquationYDataGrid.RowCount = 0
                        EQBox.PointEquationYDataGrid.RowCount = 8
                        EQBox.PointEquationYDataGrid.Item(0, 0).Value = AutoEqOption(2)
                        EQBox.PointEquationYDataGrid.Item(0, 1).Value = AutoEqOption(3)
                        EQBox.PointEquationYDataGrid.Item(0, 2).Value = AutoEqOption(4)
                        EQBox.PointEquationYDataGrid.Item(0, 3).Value = AutoEqOption(5)
                        EQBox.PointEquationYDataGrid.Item(0, 4).Value = AutoEqOption(6)
                        EQBox.PointEquationYDataGrid.Item(0, 5).Value = "5"
                        EQBox.PointEquationYDataGrid.Item(0, 6).Value = "-"
                        EQBox.PointEquationYDataGrid.Item(0, 7).Value = "L(y)"
                        UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
                End Select
                ' The grid contents are redrawn and the control is switched to Select, so later
                ' clicks take the selection path further down.
                EQBox.UpdateGraphics()
                EQBox.SelectRadioButton.Checked = True
                UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
            End If
        Else
            ' Clicks that miss every curve handle do nothing. On a hit, the four locals passed in
            ' are read afterwards as the hit graphic, its child, the handle and the child flag.
            If IsOverWhichCurveAndHandle(Me, CurrentClickedGraphicIndex, CurrentClickedChildGraphicIndex, HandlePointIndex, IsChildGraphic, False) = True Then ' if we are hovering over something 
                If EQBox.AutoRadioButton.Checked = True Then
                    ' MultiStepIndex is the number of clicks already taken in the current recipe.
                    ' Each case handles one click and advances it, and a recipe with no branch at
                    ' a step leaves it unchanged.
                    Select Case MultiStepIndex
                        Case 0 ' if this is the first step then wait for the next click to determine what to do 
                            Select Case AutoEqOption(0)
                                ' Recipe 7 starts a construction line from the clicked handle. The
                                ' handle's node is marked EQ, and the first two tokens point at
                                ' handle 0 of index MyGraphicObjects.Count, one past the last
                                ' existing graphic.
                                Case "7"
                                    ' When the hit is on a child graphic, the child replaces the
                                    ' parent as the graphic whose node and point are used; the
                                    ' same pattern recurs in the steps below.
                                    Dim CurrentClickedGraphic As GraphicOject = CV.MyGraphicObjects(CurrentClickedGraphicIndex)
                                    If IsChildGraphic = True Then
                                        CurrentClickedGraphic = CV.MyGraphicObjects(CurrentClickedGraphicIndex).ChildGraphic(CurrentClickedChildGraphicIndex)
                                    End If
                                    CV.AddNodeType(CurrentClickedGraphic.NodeSnaps(HandlePointIndex), "EQ")
                                    ' LastItemClicked gets the same index the construction line's
                                    ' tokens use.
                                    CV.LastItemClicked = CV.MyGraphicObjects.Count
                                    AutoEqOption.Add("P(" & CV.MyGraphicObjects.Count & ",0,0,false,x)")
                                    AutoEqOption.Add("P(" & CV.MyGraphicObjects.Count & ",0,0,false,y)")

                                    UpdateInstructionStatusBar(My.Resources.EquationEditorSelectYRef) ' Give the user instructions on what to do.
                                    CV.MyCurrentGraphObject = CreateNewGraphObject()
                                    CV.MyCurrentGraphObject.TypeOfStichLine = "Construction"

                                    ' The line starts at the clicked handle's point, with a point
                                    ' type and a placeholder snap entry so PathPoints, PointTypes
                                    ' and NodeSnaps stay the same length.
                                    CV.MyCurrentGraphObject.PathPoints.Add(CopyClass(CurrentClickedGraphic.PathPoints(HandlePointIndex)))
                                    CV.MyCurrentGraphObject.PointTypes.Add("EndPoint")
                                    CV.MyCurrentGraphObject.NodeSnaps.Add(New NodeSnapsClass) ' Dummy uneeded 
                                    ' This prompt replaces the one set a few lines above, so the
                                    ' user is asked for the line's end point; that next click is
                                    ' taken by the first branch of this method.
                                    UpdateInstructionStatusBar(My.Resources.EquationEditorSelectDirectionLineEndPoint)
                                    ' The clicked node is stored in EQBox so UpdateMe can show it;
                                    ' later steps read it back from these fields.
                                    EQBox.ParentCurve = CurrentClickedGraphicIndex
                                    EQBox.ChildCurve = CurrentClickedChildGraphicIndex
                                    EQBox.HandleIndex = HandlePointIndex
                                    EQBox.IsChildCurve = IsChildGraphic
                                    EQBox.UpdateMe()
                                    MultiStepIndex += 1
                                ' Recipe 6 only records the target node at this step; no token is
                                ' added until the X reference point is clicked.
                                Case "6" ' CV is  Y REF line *** not actually added yet just declared
                                    EQBox.ParentCurve = CurrentClickedGraphicIndex
                                    EQBox.ChildCurve = CurrentClickedChildGraphicIndex
                                    EQBox.HandleIndex = HandlePointIndex
                                    EQBox.IsChildCurve = IsChildGraphic
                                    EQBox.UpdateMe()
                                    UpdateInstructionStatusBar(My.Resources.EquationEditorSelectXRef) ' Give the user instructions on what to do.
                                    MultiStepIndex += 1
                                ' Any other recipe likewise records the target node and prompts
                                ' for one reference point.
                                Case Else
                                    EQBox.ParentCurve = CurrentClickedGraphicIndex
                                    EQBox.ChildCurve = CurrentClickedChildGraphicIndex
                                    EQBox.HandleIndex = HandlePointIndex
                                    EQBox.IsChildCurve = IsChildGraphic
                                    EQBox.UpdateMe()
                                    UpdateInstructionStatusBar(My.Resources.EquationEditorSelectRef) ' Give the user instructions on what to do.
                                    MultiStepIndex += 1

                            End Select
                        Case 1 ' Step
                            Select Case AutoEqOption(0)
                                ' Recipe 6, second click: the node stored at step 0, not the one
                                ' just clicked, is marked EQ, and the clicked handle supplies the
                                ' x token at AutoEqOption(2).
                                Case "6" ' CV is  Y REF line
                                    Dim CurrentClickedGraphic As GraphicOject = CV.MyGraphicObjects(EQBox.ParentCurve)
                                    If EQBox.IsChildCurve = True Then
                                        CurrentClickedGraphic = CV.MyGraphicObjects(EQBox.ParentCurve).ChildGraphic(EQBox.ChildCurve)
                                    End If

                                    CV.AddNodeType(CurrentClickedGraphic.NodeSnaps(EQBox.HandleIndex), "EQ")
                                    AutoEqOption.Add("P(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",x)")

                                    UpdateInstructionStatusBar(My.Resources.EquationEditorSelectYRef) ' Give the user instructions on what to do.
                                    MultiStepIndex += 1
                                ' Second click for the other recipes: the stored target node is
                                ' marked EQ, its graphic is flagged for update and the undo buffer
                                ' is updated. The clicked reference point then gives token 2, as x
                                ' for recipes 4 and 5 and as y for 1 and 3.
                                Case Else ' CV is  X REF line

                                    Dim CurrentClickedGraphic As GraphicOject = CV.MyGraphicObjects(EQBox.ParentCurve)
                                    If EQBox.IsChildCurve = True Then
                                        CurrentClickedGraphic = CV.MyGraphicObjects(EQBox.ParentCurve).ChildGraphic(EQBox.ChildCurve)
                                    End If

                                    CV.AddNodeType(CurrentClickedGraphic.NodeSnaps(EQBox.HandleIndex), "EQ")

                                    CV.SetGraphicUpdateFlags(EQBox.ParentCurve)
                                    CV.UpdateUndoBuffer(False, False)

                                    If AutoEqOption(0) = "4" Or AutoEqOption(0) = "5" Then
                                        AutoEqOption.Add("P(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",x)")
                                    End If

                                    If AutoEqOption(0) = "1" Or AutoEqOption(0) = "3" Then
                                        AutoEqOption.Add("P(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",y)")
                                    End If

                                    ' Variants 1 and 4 ask for an in point and any other variant
                                    ' for an out point, matching the i or o suffix the next
                                    ' click's E token gets.
                                    If AutoEqOption(1) = "1" Or AutoEqOption(1) = "4" Then
                                        UpdateInstructionStatusBar(My.Resources.EquationEditorSelectIn) ' Give the user instructions on what to do.
                                    Else
                                        UpdateInstructionStatusBar(My.Resources.EquationEditorSelectOut) ' Give the user instructions on what to do.
                                    End If

                                    MultiStepIndex += 1
                            End Select
                        Case 2 ' Step 2
                            Select Case AutoEqOption(0)
                                ' Recipe 6, third click: the clicked handle gives the y token at
                                ' AutoEqOption(3), and the user is then asked for the X direction
                                ' point.
                                Case "6" ' CV is  X REF line

                                    Dim CurrentClickedGraphic As GraphicOject = CV.MyGraphicObjects(EQBox.ParentCurve)
                                    If EQBox.IsChildCurve = True Then
                                        CurrentClickedGraphic = CV.MyGraphicObjects(EQBox.ParentCurve).ChildGraphic(EQBox.ChildCurve)
                                    End If

                                    AutoEqOption.Add("P(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",y)")
                                    UpdateInstructionStatusBar(My.Resources.EquationEditorSelectXDir)
                                    MultiStepIndex += 1
                                ' Final click of recipes 1, 3, 4 and 5: the clicked handle becomes
                                ' the E token at index 3, followed by an operator at 4 and, for
                                ' variants 4 and 5, a 5 and the opposite sign at 5 and 6.
                                Case Else ' CV is  X REF line
                                    Select Case AutoEqOption(1)
                                        Case "1", "4"
                                            AutoEqOption.Add("E(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",i)")
                                        Case "3", "5"
                                            AutoEqOption.Add("E(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",o)")
                                    End Select
                                    ' Recipes 1 and 5 add; recipes 3 and 4 subtract.
                                    Select Case AutoEqOption(0)
                                        Case "1", "5" 'addition
                                            AutoEqOption.Add("+")
                                        Case "3", "4" 'subtration
                                            AutoEqOption.Add("-")
                                    End Select
                                    ' AutoEqOption(4) is the operator just added, so the sign
                                    ' after 5 is its opposite. For example, recipe 5 with variant
                                    ' 4 gives +, 5, -.
                                    Select Case AutoEqOption(1)
                                        Case "4", "5"
                                            AutoEqOption.Add("5")
                                            If AutoEqOption(4) = "+" Then
                                                AutoEqOption.Add("-")
                                            Else
                                                AutoEqOption.Add("+")
                                            End If
                                    End Select
                                    ' Only one grid is written: Y for recipes 1 and 3, whose
                                    ' reference token is a y coordinate, and X for 4 and 5.
                                    ' RowCount is the entry count minus the two option codes; with
                                    ' variant 4, 7 entries give 5 rows filled from AutoEqOption(2)
                                    ' to (6). With variant 1 or 3 only 5 entries exist, so rows 0
                                    ' to 2 are filled, the fourth assignment throws, and the empty
                                    ' Catch ends the filling there.
                                    Select Case AutoEqOption(0)
                                        Case "1", "3" 'Y
                                            Try
                                                EQBox.PointEquationYDataGrid.RowCount = 0
                                                EQBox.PointEquationYDataGrid.RowCount = AutoEqOption.Count - 2
                                                EQBox.PointEquationYDataGrid.Item(0, 0).Value = AutoEqOption(2)
                                                EQBox.PointEquationYDataGrid.Item(0, 1).Value = AutoEqOption(3)
                                                EQBox.PointEquationYDataGrid.Item(0, 2).Value = AutoEqOption(4)
                                                EQBox.PointEquationYDataGrid.Item(0, 3).Value = AutoEqOption(5)
                                                EQBox.PointEquationYDataGrid.Item(0, 4).Value = AutoEqOption(6)
                                            Catch ex As Exception
                                            End Try
                                        Case "4", "5" 'x
                                            Try
                                                EQBox.PointEquationXDataGrid.RowCount = 0
                                                EQBox.PointEquationXDataGrid.RowCount = AutoEqOption.Count - 2
                                                EQBox.PointEquationXDataGrid.Item(0, 0).Value = AutoEqOption(2)
                                                EQBox.PointEquationXDataGrid.Item(0, 1).Value = AutoEqOption(3)
                                                EQBox.PointEquationXDataGrid.Item(0, 2).Value = AutoEqOption(4)
                                                EQBox.PointEquationXDataGrid.Item(0, 3).Value = AutoEqOption(5)
                                                EQBox.PointEquationXDataGrid.Item(0, 4).Value = AutoEqOption(6)
                                            Catch ex As Exception
                                            End Try
                                    End Select
                                    ' Unlike recipes 6 and 7, no L(x) or L(y) row is added, the
                                    ' other grid is untouched and MultiStepIndex is not advanced
                                    ' before the switch to Select.
                                    EQBox.UpdateGraphics()
                                    EQBox.SelectRadioButton.Checked = True
                                    UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
                            End Select
                        Case 3 ' Step 3
                            Select Case AutoEqOption(0)
                                ' Recipe 6, fourth click: the clicked handle gives the x direction
                                ' token at AutoEqOption(4), and the user is asked for the Y
                                ' direction point.
                                Case "6"
                                    Dim CurrentClickedGraphic As GraphicOject = CV.MyGraphicObjects(EQBox.ParentCurve)
                                    If EQBox.IsChildCurve = True Then
                                        CurrentClickedGraphic = CV.MyGraphicObjects(EQBox.ParentCurve).ChildGraphic(EQBox.ChildCurve)
                                    End If
                                    AutoEqOption.Add("P(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",x)")
                                    UpdateInstructionStatusBar(My.Resources.EquationEditorSelectYDir)
                                    MultiStepIndex += 1
                            End Select
                        Case 4 ' Step 4
                            Select Case AutoEqOption(0)
                                ' Recipe 6, fifth click: the y direction token goes to
                                ' AutoEqOption(5), then the prompt asks for an in or out point by
                                ' variant, as in the other recipes.
                                Case "6" ' CV is  Y REF line
                                    Dim CurrentClickedGraphic As GraphicOject = CV.MyGraphicObjects(EQBox.ParentCurve)
                                    If EQBox.IsChildCurve = True Then
                                        CurrentClickedGraphic = CV.MyGraphicObjects(EQBox.ParentCurve).ChildGraphic(EQBox.ChildCurve)
                                    End If
                                    AutoEqOption.Add("P(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",y)")
                                    If AutoEqOption(1) = "1" Or AutoEqOption(1) = "4" Then
                                        UpdateInstructionStatusBar(My.Resources.EquationEditorSelectIn) ' Give the user instructions on what to do.
                                    Else
                                        UpdateInstructionStatusBar(My.Resources.EquationEditorSelectOut) ' Give the user instructions on what to do.
                                    End If
                                    MultiStepIndex += 1
                            End Select
                        ' Recipe 6, last click: the clicked handle becomes the E token at
                        ' AutoEqOption(6), giving the same seven-entry layout as recipe 7. Both
                        ' grids are then filled as in the first branch: five tokens and L(x) or
                        ' L(y), with 5 and - between for variants 4 and 5.
                        Case 5 ' STEP FOR NORMALITY POINT  4 things to figure our i/o y or x are there
                            Select Case AutoEqOption(0)
                                Case "6"
                                    Select Case AutoEqOption(1)
                                        Case "1", "4"
                                            AutoEqOption.Add("E(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",i)")
                                        Case "3", "5"
                                            AutoEqOption.Add("E(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",o)")
                                    End Select
                                    Select Case AutoEqOption(1)
                                        Case "1", "3"
                                            EQBox.PointEquationXDataGrid.RowCount = 0
                                            EQBox.PointEquationXDataGrid.RowCount = 6
                                            EQBox.PointEquationXDataGrid.Item(0, 0).Value = AutoEqOption(2)
                                            EQBox.PointEquationXDataGrid.Item(0, 1).Value = AutoEqOption(3)
                                            EQBox.PointEquationXDataGrid.Item(0, 2).Value = AutoEqOption(4)
                                            EQBox.PointEquationXDataGrid.Item(0, 3).Value = AutoEqOption(5)
                                            EQBox.PointEquationXDataGrid.Item(0, 4).Value = AutoEqOption(6)
                                            EQBox.PointEquationXDataGrid.Item(0, 5).Value = "L(x)"
                                            EQBox.PointEquationYDataGrid.RowCount = 0
                                            EQBox.PointEquationYDataGrid.RowCount = 6
                                            EQBox.PointEquationYDataGrid.Item(0, 0).Value = AutoEqOption(2)
                                            EQBox.PointEquationYDataGrid.Item(0, 1).Value = AutoEqOption(3)
                                            EQBox.PointEquationYDataGrid.Item(0, 2).Value = AutoEqOption(4)
                                            EQBox.PointEquationYDataGrid.Item(0, 3).Value = AutoEqOption(5)
                                            EQBox.PointEquationYDataGrid.Item(0, 4).Value = AutoEqOption(6)
                                            EQBox.PointEquationYDataGrid.Item(0, 5).Value = "L(y)"
                                            UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
                                        Case "4", "5"
                                            EQBox.PointEquationXDataGrid.RowCount = 0
                                            EQBox.PointEquationXDataGrid.RowCount = 8
                                            EQBox.PointEquationXDataGrid.Item(0, 0).Value = AutoEqOption(2)
                                            EQBox.PointEquationXDataGrid.Item(0, 1).Value = AutoEqOption(3)
                                            EQBox.PointEquationXDataGrid.Item(0, 2).Value = AutoEqOption(4)
                                            EQBox.PointEquationXDataGrid.Item(0, 3).Value = AutoEqOption(5)
                                            EQBox.PointEquationXDataGrid.Item(0, 4).Value = AutoEqOption(6)
                                            EQBox.PointEquationXDataGrid.Item(0, 5).Value = "5"
                                            EQBox.PointEquationXDataGrid.Item(0, 6).Value = "-"
                                            EQBox.PointEquationXDataGrid.Item(0, 7).Value = "L(x)"
                                            EQBox.PointEquationYDataGrid.RowCount = 0
                                            EQBox.PointEquationYDataGrid.RowCount = 8
                                            EQBox.PointEquationYDataGrid.Item(0, 0).Value = AutoEqOption(2)
                                            EQBox.PointEquationYDataGrid.Item(0, 1).Value = AutoEqOption(3)
                                            EQBox.PointEquationYDataGrid.Item(0, 2).Value = AutoEqOption(4)
                                            EQBox.PointEquationYDataGrid.Item(0, 3).Value = AutoEqOption(5)
                                            EQBox.PointEquationYDataGrid.Item(0, 4).Value = AutoEqOption(6)
                                            EQBox.PointEquationYDataGrid.Item(0, 5).Value = "5"
                                            EQBox.PointEquationYDataGrid.Item(0, 6).Value = "-"
                                            EQBox.PointEquationYDataGrid.Item(0, 7).Value = "L(y)"
                                            UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
                                    End Select
                                    EQBox.UpdateGraphics()
                                    EQBox.SelectRadioButton.Checked = True
                                    UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)
                            End Select
                    End Select
                Else
                    ' Copy turns the clicked node into CutPasteData: Type, then the EqListX
                    ' entries, then the EqListY entries, with Chr(31) between the three fields and
                    ' Chr(30) between list entries. For example, Type EQ, X list a and b, and an
                    ' empty Y list give EQ, Chr(31), a, Chr(30), b, Chr(31).
                    If EQBox.CopyRadioButton.Checked = True Then
                        ' copies the values in the point at the handle index
                        Dim CurrentClickedGraphic As GraphicOject = CV.MyGraphicObjects(CurrentClickedGraphicIndex)
                        If IsChildGraphic = True Then
                            CurrentClickedGraphic = CV.MyGraphicObjects(CurrentClickedGraphicIndex).ChildGraphic(CurrentClickedChildGraphicIndex)
                        End If
                        Dim HoldString As String
                        HoldString = CurrentClickedGraphic.NodeSnaps(HandlePointIndex).Type & Chr(31)
                        ' The first entry has no separator before it, so an n-entry list yields
                        ' n-1 Chr(30) marks and an empty list adds nothing.
                        For I = 0 To CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListX.Count - 1
                            If I = 0 Then
                                HoldString = HoldString & CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListX(I)
                            Else
                                HoldString = HoldString & Chr(30) & CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListX(I)
                            End If
                        Next
                        HoldString = HoldString & Chr(31)
                        For I = 0 To CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListY.Count - 1
                            If I = 0 Then
                                HoldString = HoldString & CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListY(I)
                            Else
                                HoldString = HoldString & Chr(30) & CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListY(I)
                            End If
                        Next
                        EQBox.CutPasteData = HoldString
                    Else
                        ' Paste reads the Copy format back into the clicked node, replacing its
                        ' Type and both lists. It needs CutPasteData to hold at least two Chr(31)
                        ' marks, which Copy always writes; a single token left by the PX, PY, EI
                        ' or EO modes has none.
                        If EQBox.PasteRadioButton.Checked = True Then
                            Dim CurrentClickedGraphic As GraphicOject = CV.MyGraphicObjects(CurrentClickedGraphicIndex)
                            If IsChildGraphic = True Then
                                CurrentClickedGraphic = CV.MyGraphicObjects(CurrentClickedGraphicIndex).ChildGraphic(CurrentClickedChildGraphicIndex)
                            End If
                            'copy and paste is not like the other modes because we are not outputing an equation
                            Dim TempValues() As String 'Sets array
                            Dim TempValuesX() As String 'Sets array
                            Dim TempValuesY() As String 'Sets array

                            TempValues = EQBox.CutPasteData.Split(Chr(31))
                            TempValuesX = TempValues(1).Split(Chr(30))
                            TempValuesY = TempValues(2).Split(Chr(30))
                            CurrentClickedGraphic.NodeSnaps(HandlePointIndex).Type = TempValues(0)
                            CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListX = TempValuesX.ToList
                            ' Splitting an empty field gives a one-element array holding an empty
                            ' string, so the list is cleared to leave an empty equation list
                            ' instead of one blank entry.
                            If TempValues(1) = "" Then
                                CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListX.Clear()
                            End If
                            CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListY = TempValuesY.ToList
                            If TempValues(2) = "" Then
                                CurrentClickedGraphic.NodeSnaps(HandlePointIndex).EqListY.Clear()
                            End If
                        Else
                            ' Add, Delete and Select only hand the clicked node to EQBox for
                            ' UpdateMe; this method changes no equation data for them.
                            If EQBox.AddRadioButton.Checked = True Or EQBox.DeleteRadioButton.Checked = True Or EQBox.SelectRadioButton.Checked = True Then
                                EQBox.ParentCurve = CurrentClickedGraphicIndex
                                EQBox.ChildCurve = CurrentClickedChildGraphicIndex
                                EQBox.HandleIndex = HandlePointIndex
                                EQBox.IsChildCurve = IsChildGraphic
                                EQBox.UpdateMe()
                            Else
                                'export single points into cut/paste buffer
                                If EQBox.PXRadioButton.Checked = True Then
                                    ' PX and PY give the clicked point's x or y token, and EI and
                                    ' EO its i or o token, in the same form the Auto recipes
                                    ' build. If none of the four is checked, CutPasteData keeps
                                    ' whatever it held before.
                                    EQBox.CutPasteData = "P(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",x)"
                                End If
                                If EQBox.PYRadioButton.Checked = True Then
                                    EQBox.CutPasteData = "P(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",y)"
                                End If
                                If EQBox.EIRadioButton.Checked = True Then
                                    EQBox.CutPasteData = "E(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",i)"
                                End If
                                If EQBox.EORadioButton.Checked = True Then
                                    EQBox.CutPasteData = "E(" & CurrentClickedGraphicIndex & "," & CurrentClickedChildGraphicIndex & "," & HandlePointIndex & "," & IsChildGraphic & ",o)"

                                End If
                                'pasted, put into text
                                If EQBox.XorYGridSelected = 0 Then
                                    ' The token is written into the selected row of whichever grid
                                    ' XorYGridSelected marks (0 for X, 1 for Y), overwriting that
                                    ' row's value. Any other value writes nothing and skips the
                                    ' redraw.
                                    EQBox.PointEquationXDataGrid.Item(0, EQBox.CurrentXRow).Value = EQBox.CutPasteData
                                    EQBox.UpdateGraphics()
                                ElseIf EQBox.XorYGridSelected = 1 Then
                                    EQBox.PointEquationYDataGrid.Item(0, EQBox.CurrentYRow).Value = EQBox.CutPasteData
                                    EQBox.UpdateGraphics()
                                End If


                            End If
                        End If


                    End If
                End If
            End If
        End If
    End Sub

End Class
