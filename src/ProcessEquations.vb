' Re-evaluates equation-driven node positions on graphic objects using a postfix (RPN) stack
' evaluator. UpdateAllObjectsNow walks every graphic and its children through UpdateEquations,
' which runs each equation node's X and Y token lists through StackOperations. Tokens that are not
' arithmetic operators go to GetPointValue, which reads other objects' points and feather amounts,
' projects along a line, or parses a number. Y values are negated on the way in and again on the
' way out, so equations work with Y pointing up.
Imports EmbroideryWare

Module ProcessEquations

    Public Sub UpdateAllObjectsNow(ByRef MyGraphicObjects As List(Of GraphicOject))

        For Each MyGraphic In MyGraphicObjects

            UpdateEquations(MyGraphicObjects, MyGraphic)

            For Each Child In MyGraphic.ChildGraphic

                UpdateEquations(MyGraphicObjects, Child)

            Next

            ' Both flags are set after the parent and all of its children have been updated, so
            ' later path and stitch rebuilds see the new points.
            MyGraphic.PathNeedsUpdate = True
            MyGraphic.StitchesNeedUpdate = True


        Next

    End Sub

    Public Sub UpdateEquations(ByRef MyGraphicObjects As List(Of GraphicOject), ByRef MyGraphic As GraphicOject)

        For X = 0 To MyGraphic.NodeSnaps.Count - 1

            ' InStr returns the match position, so any Type containing "EQ" counts as an equation
            ' node; NodeSnaps(X) pairs with PathPoints(X).
            If InStr(MyGraphic.NodeSnaps(X).Type, "EQ") Then

                Dim ProcessingStackX As Stack(Of Single) = New Stack(Of Single)
                Dim ProcessingStackY As Stack(Of Single) = New Stack(Of Single)

                ' With no X tokens, the current X is pushed so the final Pop returns it unchanged.
                If MyGraphic.NodeSnaps(X).EqListX.Count = 0 Then

                    ProcessingStackX.Push(MyGraphic.PathPoints(X).X)

                End If

                For y = 0 To MyGraphic.NodeSnaps(X).EqListX.Count - 1

                    StackOperations(MyGraphicObjects, ProcessingStackX, MyGraphic.NodeSnaps(X).EqListX(y))

                Next

                If MyGraphic.NodeSnaps(X).EqListY.Count = 0 Then

                    ProcessingStackY.Push(-MyGraphic.PathPoints(X).Y)

                End If

                For y = 0 To MyGraphic.NodeSnaps(X).EqListY.Count - 1

                    StackOperations(MyGraphicObjects, ProcessingStackY, MyGraphic.NodeSnaps(X).EqListY(y))

                Next

                ' Each result is the top of its stack after all tokens run; Y is negated back to
                ' screen orientation.
                MyGraphic.PathPoints(X) = New PointF(ProcessingStackX.Pop, -ProcessingStackY.Pop)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Binary operators pop the right operand first, so "3","4","-" pushes 3, pushes 4, then pushes
    ''' 3 - 4 = -1.
    ''' </summary>
    Public Sub StackOperations(ByRef MyGraphicObjects As List(Of GraphicOject), ByRef ProcessingStack As Stack(Of Single), ByRef Operation As String)

        Dim Val1 As Single

        Select Case Operation

            Case "+"

                Val1 = ProcessingStack.Pop

                ProcessingStack.Push(ProcessingStack.Pop + Val1)

            Case "-"

                Val1 = ProcessingStack.Pop

                ProcessingStack.Push(ProcessingStack.Pop - Val1)

            Case "/"

                Val1 = ProcessingStack.Pop

                ProcessingStack.Push(ProcessingStack.Pop / Val1)

            Case "*"

                Val1 = ProcessingStack.Pop

                ProcessingStack.Push(ProcessingStack.Pop * Val1)

            Case "^"

                Val1 = ProcessingStack.Pop

                ProcessingStack.Push(ProcessingStack.Pop ^ Val1)

            Case Else

                Val1 = GetPointValue(MyGraphicObjects, Operation, ProcessingStack)

                If Not IsNothing(Val1) Then

                    ProcessingStack.Push(Val1)

                End If

        End Select

    End Sub

    Public Function GetPointValue(ByRef MyGraphicObjects As List(Of GraphicOject), Operation As String, ByRef ProcessingStack As Stack(Of Single)) As Single

        Try

            Select Case Left(Operation, 1)

                Case "P"

                    ' Mid drops the first two characters and the last one, so "P(2,0,5,True,x)"
                    ' yields fields graphic 2, child 0, point 5, child flag True, axis x.
                    Dim PointGraphicNode As String() = Mid(Operation, 3, Operation.Count - 3).Split(",")

                    If CBool(PointGraphicNode(3)) Then

                        If PointGraphicNode(4) = "x" Then

                            Return MyGraphicObjects(PointGraphicNode(0)).ChildGraphic(PointGraphicNode(1)).PathPoints(PointGraphicNode(2)).X

                        Else

                            Return -MyGraphicObjects(PointGraphicNode(0)).ChildGraphic(PointGraphicNode(1)).PathPoints(PointGraphicNode(2)).Y

                        End If

                    Else

                        If PointGraphicNode(4) = "x" Then

                            Return MyGraphicObjects(PointGraphicNode(0)).PathPoints(PointGraphicNode(2)).X

                        Else

                            Return -MyGraphicObjects(PointGraphicNode(0)).PathPoints(PointGraphicNode(2)).Y

                        End If

                    End If

                Case "E"

                    Dim FeatherAmountEx As String() = Mid(Operation, 3, Operation.Count - 3).Split(",")

                    ' Field 0 selects the graphic; field 4 "o" picks the outside feather, and
                    ' anything else picks the inside.
                    If FeatherAmountEx(4) = "o" Then

                        Return MyGraphicObjects(FeatherAmountEx(0)).FeatherOutside

                    Else

                        Return MyGraphicObjects(FeatherAmountEx(0)).FeatherInside

                    End If

                Case "L"

                    ' Pops in reverse push order, so the expected pushes are X0, Y0, X1, Y1, then
                    ' the distance. A segment of length 10 with a distance of 5 gives a fraction
                    ' of 0.5.
                    Dim DistanceAlongLine As Single = ProcessingStack.Pop
                    Dim Y1 As Single = ProcessingStack.Pop
                    Dim X1 As Single = ProcessingStack.Pop
                    Dim Y0 As Single = ProcessingStack.Pop
                    Dim X0 As Single = ProcessingStack.Pop

                    Dim pt1 As PointF = New PointF(X0, Y0)
                    Dim pt2 As PointF = New PointF(X1, Y1)

                    Dim Distance As Single = DistanceTwoPoints(pt1, pt2)
                    Dim PercDist As Single = DistanceAlongLine / Distance

                    Dim MyPoint As PointF = ReturnPoint(pt1, pt2, PercDist)

                    If Mid(Operation, 3, 1) = "x" Then

                        Return MyPoint.X

                    Else

                        Return MyPoint.Y

                    End If

                Case Else

                    ' Any other token is returned as a String and converted to Single, so numeric
                    ' literals become stack values.
                    Return Operation

            End Select

        Catch

            ' A bad index, a failed conversion or an empty-stack Pop all resolve to 0 rather than
            ' aborting the update.
            Return 0

        End Try

    End Function

End Module
