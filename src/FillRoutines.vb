' Orders and joins the column sections of a fill and builds the travel paths between them. Each
' section is a list of stitch columns. SplitDisjoinedSections breaks a section wherever
' neighbouring columns stop overlapping in Y. The grouping routines merge a section with a later
' one whose first column lies close to its last column, and the ordering routines move such a
' follower next in the list and renumber. CreateListOrderAndDirection repeatedly takes the
' unfilled section with the fewest neighbours, writing the choice and a backwards flag into
' Graphic.SectionOrdering. FindStartPaths then walks that ordering, solving a path through MazeMap
' from each section's exit to the next one's entry and adding it as a new graphic object.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports EmbroideryWare


Module FillRoutines

    ''' <summary>
    ''' Rebuilds the list so that every section holds only columns that chain together. Each input
    ''' section starts a fresh output section, and a new one is also started after any column whose
    ''' Y span does not overlap the next column's. Example: columns spanning Y 0–10, 5–15 and 20–30
    ''' give two sections, the first two columns and then the third alone. Columns are copied with
    ''' CopyClass.
    ''' </summary>
    Public Sub SplitDisjoinedSections(ByRef MySectionList As List(Of Sections))
        Dim tmpList As List(Of Sections) = New List(Of Sections)
        Dim Adddivide As Boolean = False

        For i As Integer = 0 To MySectionList.Count - 1
            ' Forces a new output section before the first column of each input section, so
            ' columns from different input sections are never merged here.
            Adddivide = True

            For j As Integer = 0 To MySectionList(i).Columns.Count - 1

                ' The section is created only when a column is about to be added, so an input
                ' section with no columns leaves no empty output section.
                If Adddivide Then
                    tmpList.Add(CopyClass(New Sections))
                    Adddivide = False
                End If

                tmpList.Last.Columns.Add(CopyClass(MySectionList(i).Columns(j)))

                ' Each column is compared only with the one after it in the same section; the last
                ' column has no successor and never triggers a split.
                If j < MySectionList(i).Columns.Count - 1 Then
                    If ThesePointsCrossInY(MySectionList(i).Columns(j).ColumnStartPoint, MySectionList(i).Columns(j).ColumnEndPoint,
                                           MySectionList(i).Columns(j + 1).ColumnStartPoint, MySectionList(i).Columns(j + 1).ColumnEndPoint) = False Then
                        'divide new section
                        Adddivide = True
                    End If
                End If

            Next
        Next

        ' The parameter is ByRef, so the caller's variable now refers to the rebuilt list.
        MySectionList = CopyClass(tmpList)

    End Sub

    ''' <summary>
    ''' For every section, counts how many unfilled sections touch its first column
    ''' (StartConnections) and its last column (EndConnections). Each candidate's first column is
    ''' tested with ThesePointsConnected, and so is its last column when it has more than one. A
    ''' candidate whose first and last columns both touch counts twice. Filled sections still
    ''' receive counts but are never counted as neighbours, so recounting after FindTheLowestCount
    ''' marks one filled can lower the totals of its neighbours. Every section needs at least one
    ''' column, as First and Last throw on an empty list.
    ''' </summary>
    Public Sub DetermineConnections(ByRef MySectionList As List(Of Sections))
        Dim point1, point2, point3, point4 As PointF
        Dim ColumnSpacing As Single = 0
        Dim Count As Integer = 0

        For i As Integer = 0 To MySectionList.Count - 1

            Count = 0

            point1 = MySectionList(i).Columns.First.ColumnStartPoint
            point2 = MySectionList(i).Columns.First.ColumnEndPoint

            ' The tolerance for being one column over comes from the column being tested from, not
            ' from the candidate.
            ColumnSpacing = MySectionList(i).Columns.First.ColumnSpacing

            ' Section i is among the candidates; comparing a column with itself gives an X gap of
            ' zero, which fails the test whenever the spacing is positive.
            For j As Integer = 0 To MySectionList.Count - 1
                If Not MySectionList(j).IsFilled Then

                    point3 = MySectionList(j).Columns.First.ColumnStartPoint
                    point4 = MySectionList(j).Columns.First.ColumnEndPoint

                    If ThesePointsConnected(point1, point2, point3, point4, ColumnSpacing) Then
                        Count += 1
                    End If

                    If MySectionList(j).Columns.Count > 1 Then
                        point3 = MySectionList(j).Columns.Last.ColumnStartPoint
                        point4 = MySectionList(j).Columns.Last.ColumnEndPoint

                        If ThesePointsConnected(point1, point2, point3, point4, ColumnSpacing) Then
                            Count += 1
                        End If
                    End If


                End If
            Next
            MySectionList(i).StartConnections = Count

            Count = 0

            ' Same count again, now from the last column of section i; for a one-column section
            ' both totals are measured from the same column and come out equal.
            point1 = MySectionList(i).Columns.Last.ColumnStartPoint
            point2 = MySectionList(i).Columns.Last.ColumnEndPoint

            ColumnSpacing = MySectionList(i).Columns.Last.ColumnSpacing

            For j As Integer = 0 To MySectionList.Count - 1
                If Not MySectionList(j).IsFilled Then

                    point3 = MySectionList(j).Columns.First.ColumnStartPoint
                    point4 = MySectionList(j).Columns.First.ColumnEndPoint

                    If ThesePointsConnected(point1, point2, point3, point4, ColumnSpacing) Then
                        Count += 1
                    End If

                    If MySectionList(j).Columns.Count > 1 Then
                        point3 = MySectionList(j).Columns.Last.ColumnStartPoint
                        point4 = MySectionList(j).Columns.Last.ColumnEndPoint

                        If ThesePointsConnected(point1, point2, point3, point4, ColumnSpacing) Then
                            Count += 1
                        End If
                    End If

                End If
            Next
            MySectionList(i).EndConnections = Count

        Next

    End Sub

    ''' <summary>
    ''' Picks the unfilled section whose StartConnections plus EndConnections is smallest and marks
    ''' it filled, so repeated calls hand out each section once. The strict less-than keeps the
    ''' earliest index on ties: totals 2, 1, 1 return index 1. If no unfilled section has a total
    ''' below 10000, including when all are already filled, index 0 is returned and marked filled
    ''' again.
    ''' </summary>
    Public Function FindTheLowestCount(ByRef MySectionList As List(Of Sections)) As Integer
        Dim MyLowValue As Integer = 10000
        Dim MyReturnIndex As Integer = 0
        For i As Integer = 0 To MySectionList.Count - 1
            If MySectionList(i).IsFilled = False Then
                If MySectionList(i).StartConnections + MySectionList(i).EndConnections < MyLowValue Then
                    MyLowValue = MySectionList(i).StartConnections + MySectionList(i).EndConnections
                    MyReturnIndex = i
                End If
            End If
        Next
        MySectionList(MyReturnIndex).IsFilled = True

        Return MyReturnIndex
    End Function

    ''' <summary>
    ''' Fills Graphic.SectionOrdering in place. Each slot gets the section with the fewest remaining
    ''' neighbours, and connections are recounted after every pick so that already chosen sections
    ''' stop counting. The list must hold at least as many sections as SectionOrdering has entries
    ''' for every slot to get a distinct section.
    ''' </summary>
    Public Sub CreateListOrderAndDirection(ByRef MySectionList As List(Of Sections), ByRef Graphic As GraphicOject)
        DetermineConnections(MySectionList)

        For i As Integer = 0 To Graphic.SectionOrdering.Count - 1
            Graphic.SectionOrdering(i).SectionID = FindTheLowestCount(MySectionList)
            DetermineConnections(MySectionList)
            ' A chosen section with no unfilled neighbour at its last column is flagged backwards,
            ' which FindStartPaths reads as leaving that section from its first column. The flag
            ' is stored at the SectionOrdering position equal to the section ID, not at slot i,
            ' and FindStartPaths looks it up the same way.
            If MySectionList(Graphic.SectionOrdering(i).SectionID).EndConnections = 0 Then
                Graphic.SectionOrdering(Graphic.SectionOrdering(i).SectionID).IsBackwards = True
            End If
        Next

    End Sub

    '''  1
    ''' ||            <---- for instance since stitch spacing is 0.2 I used 0.15 and 0.25 for 0.9 and 1.1
    ''' ||      3
    '''''' 4

    'get the number of column sections it connects too.

    Public Function ThesePointsConnected(ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal Point3 As PointF, ByVal Point4 As PointF, ColumnSpacing As Single) As Boolean
        ' True when the column from Point1 to Point2 sits about one column spacing from the column
        ' from Point3 to Point4 and their Y spans overlap. Only Point1.X and Point3.X are
        ' compared, and the gap must lie between 0.9 and 1.1 times ColumnSpacing: with spacing 2,
        ' a gap of 1.8 to 2.2 passes. The Y tests accept either end order for both columns and
        ' include touching ends, so spans 0–10 and 10–20 connect.
        Dim rValue As Boolean = False

        If Math.Abs(Point1.X - Point3.X) >= ColumnSpacing * 0.9 And Math.Abs(Point1.X - Point3.X) <= ColumnSpacing * 1.1 Then

            '  1
            '  2
            '      3
            '      4

            If Point1.Y >= Point3.Y And Point1.Y <= Point4.Y Then
                rValue = True
                'Point1 inside
            ElseIf Point1.Y <= Point3.Y And Point1.Y >= Point4.Y Then
                rValue = True
                'Point1 inside
            ElseIf Point2.Y >= Point3.Y And Point2.Y <= Point4.Y Then
                rValue = True
                'Point2 inside
            ElseIf Point2.Y <= Point3.Y And Point2.Y >= Point4.Y Then
                rValue = True
                'Point2 inside

                '  1
                '      3
                '  2
                '      4

                '  1
                '  2

                '  3
                '  4

            ElseIf Point3.Y >= Point1.Y And Point3.Y <= Point2.Y Then
                ' When the second span lies wholly inside the first, neither end of the first span
                ' is inside the second, so these branches are needed to catch that overlap.
                rValue = True
                'Point3 inside
            ElseIf Point3.Y <= Point1.Y And Point3.Y >= Point2.Y Then
                rValue = True
                'Point3 inside
            ElseIf Point4.Y >= Point1.Y And Point4.Y <= Point2.Y Then
                rValue = True
                'Point4 inside
            ElseIf Point4.Y <= Point1.Y And Point4.Y >= Point2.Y Then
                rValue = True
                'Point4 inside
            End If


        End If
        Return rValue
    End Function

    ''' <summary>
    ''' Same Y overlap test as ThesePointsConnected, without any X condition: true when an endpoint
    ''' of either span lies within the other, in either direction. Ends count as inside, so spans
    ''' 0–10 and 10–20 cross while 0–10 and 11–20 do not.
    ''' </summary>
    Public Function ThesePointsCrossInY(ByVal Point1 As PointF, ByVal Point2 As PointF, ByVal Point3 As PointF, ByVal Point4 As PointF) As Boolean
        Dim rValue As Boolean = False

        '  1
        '  2
        '      3
        '      4

        If Point1.Y >= Point3.Y And Point1.Y <= Point4.Y Then
            rValue = True
            'Point1 inside
        ElseIf Point1.Y <= Point3.Y And Point1.Y >= Point4.Y Then
            rValue = True
            'Point1 inside
        ElseIf Point2.Y >= Point3.Y And Point2.Y <= Point4.Y Then
            rValue = True
            'Point2 inside
        ElseIf Point2.Y <= Point3.Y And Point2.Y >= Point4.Y Then
            rValue = True
            'Point2 inside
        ElseIf Point3.Y >= Point1.Y And Point3.Y <= Point2.Y Then
            rValue = True
            'Point3 inside
        ElseIf Point3.Y <= Point1.Y And Point3.Y >= Point2.Y Then
            rValue = True
            'Point3 inside
        ElseIf Point4.Y >= Point1.Y And Point4.Y <= Point2.Y Then
            rValue = True
            'Point4 inside
        ElseIf Point4.Y <= Point1.Y And Point4.Y >= Point2.Y Then
            rValue = True
            'Point4 inside
        End If

        Return rValue
    End Function

    ''' <summary>
    ''' Looks for the first later section whose first column continues the last column of section
    ''' FirstID, moves it to sit directly after FirstID, then renumbers. A match needs an X gap of
    ''' 0.9 to 1.1 column spacings and Y midpoints within 1.5 spacings: with spacing 2, a gap of
    ''' 1.8–2.2 and midpoints at most 3 apart. Only sections after FirstID are searched and only the
    ''' first match is used; with none, the list is left untouched.
    ''' </summary>
    Public Sub OrderSectionList(ByVal FirstID As Integer, ByRef MySectionList As List(Of Sections))

        Dim Point1x As Single
        Dim Point1y As Single

        Dim Point2x As Single
        Dim Point2y As Single

        Dim Point3x As Single
        Dim Point3y As Single


        Dim SecondID As Integer

        Dim SpacingMultiplier As Single = 1.5

        Dim ColumnSpacing As Single = MySectionList(FirstID).Columns.Last.ColumnSpacing
        Dim SearchdistanceStitchSpacing As Single = MySectionList(FirstID).Columns.Last.ColumnSpacing * SpacingMultiplier

        Dim FoundConnection As Boolean = False

        ' Point1x is assigned twice; the start point's X is the value the test uses.
        Point1x = MySectionList(FirstID).Columns.Last.ColumnEndPoint.X
        Point1x = MySectionList(FirstID).Columns.Last.ColumnStartPoint.X

        ' The Y value compared is the middle of the column's span, not either end.
        Point1y = (MySectionList(FirstID).Columns.Last.ColumnStartPoint.Y + MySectionList(FirstID).Columns.Last.ColumnEndPoint.Y) / 2

        For i As Integer = FirstID + 1 To MySectionList.Count - 1
            Point2x = MySectionList(i).Columns.First.ColumnStartPoint.X
            Point2y = (MySectionList(i).Columns.First.ColumnStartPoint.Y + MySectionList(i).Columns.First.ColumnEndPoint.Y) / 2

            If Math.Abs(Point2x - Point1x) >= ColumnSpacing * 0.9 And Math.Abs(Point2x - Point1x) <= ColumnSpacing * 1.1 And
                Math.Abs(Point1y - Point2y) <= SearchdistanceStitchSpacing Then
                SecondID = i
                FoundConnection = True
                Exit For
            End If
        Next

        If FoundConnection Then

            'remove the old sort value and replace by new value
            For i As Integer = 0 To MySectionList.Count - 1
                ' IDs are reset to list positions, so only the found section carries a value
                ' derived from FirstID + 0.1 when List.Sort applies the Sections type's own
                ' ordering.
                MySectionList(i).ID = i
            Next

            MySectionList(SecondID).ID = FirstID + 0.1
            MySectionList.Sort()

            'update the new Section ID
            For i As Integer = 0 To MySectionList.Count - 1
                ' After sorting, ID becomes the zero-based position and SectionNumber the
                ' one-based position; for example, the fourth section gets ID 3 and SectionNumber
                ' 4.
                MySectionList(i).ID = i
                MySectionList(i).SectionNumber = i + 1
            Next
        End If


    End Sub

    ''' <summary>
    ''' Curved variant of OrderSectionList. The follower's first column must have a BaseColumnIndexX
    ''' that differs by exactly 1 from that of the last column of section FirstID. The points
    ''' ReturnPoint gives at 0.5 along those two columns must also be at most 10 column spacings
    ''' apart by DistanceTwoPoints, which is 20 units for spacing 2. The move and renumbering match
    ''' OrderSectionList.
    ''' </summary>
    Public Sub CurvedOrderSectionList(ByVal FirstID As Integer, ByRef MySectionList As List(Of Sections))
        Dim Point1 As PointF
        Dim Point2 As PointF

        Dim SecondID As Integer

        Dim SpacingMultiplier As Single = 10

        Dim ColumnSpacing As Single = MySectionList(FirstID).Columns.Last.ColumnSpacing
        Dim SearchdistanceStitchSpacing As Single = MySectionList(FirstID).Columns.Last.ColumnSpacing * SpacingMultiplier

        Dim FoundConnection As Boolean = False

        Point1 = ReturnPoint(MySectionList(FirstID).Columns.Last.ColumnStartPoint, MySectionList(FirstID).Columns.Last.ColumnEndPoint, 0.5)

        Dim FoundCol As Integer = MySectionList(FirstID).Columns.Last.BaseColumnIndexX

        For i As Integer = FirstID + 1 To MySectionList.Count - 1
            Point2 = ReturnPoint(MySectionList(i).Columns.First.ColumnStartPoint, MySectionList(i).Columns.First.ColumnEndPoint, 0.5)

            If Math.Abs(MySectionList(i).Columns.First.BaseColumnIndexX - FoundCol) = 1 AndAlso
                    DistanceTwoPoints(Point1, Point2) <= SearchdistanceStitchSpacing Then
                SecondID = i
                FoundConnection = True
                Exit For
            End If
        Next

        If FoundConnection Then

            'remove the old sort value and replace by new value
            For i As Integer = 0 To MySectionList.Count - 1
                MySectionList(i).ID = i
            Next

            MySectionList(SecondID).ID = FirstID + 0.1
            MySectionList.Sort()

            'update the new Section ID
            For i As Integer = 0 To MySectionList.Count - 1
                MySectionList(i).ID = i
                MySectionList(i).SectionNumber = i + 1
            Next
        End If


    End Sub

    ''' <summary>
    ''' Merges chains of sections. Each section in turn looks for the first later section whose
    ''' first column continues its last column, using the same 0.9–1.1 spacing X gap and 1.5 spacing
    ''' Y midpoint test as OrderSectionList. It appends that section's columns and restarts the scan
    ''' from index 0. Example: if B follows A and C follows B, the first pass merges B into A, the
    ''' next finds C after the grown section's new last column, and the third ends. Any exception
    ''' ends the routine silently, keeping merges already done.
    ''' </summary>
    Public Sub GroupSectionList(ByRef MySectionList As List(Of Sections), ByVal Graphic As GraphicOject)

        Dim ReturnValue As Boolean = False
        Dim Point1x As Single
        Dim Point1y As Single

        Dim Point2x As Single
        Dim Point2y As Single
        Dim MyList As Integer = 0

        Dim Changecount As Integer = 0

        Dim OrderedSectionList As New List(Of Sections) 'we need to know which have already been done and skip, but we also need to not add
        'the same ordered list twice, meaning when a section is reordered to multiple sub orders 1.1 and 1.2, this must only be added once

        Dim SecondID As Integer = 0
        Dim MyCount As Integer = 0

        Dim ColumnSpacing As Single

        Dim SpacingMultiplier As Single = 1.5

        ' when there are no sections the function crashes the program
        If MySectionList.Count = 0 Then
            Exit Sub
        End If

        Try
            Do
                ' MyCount is fixed at the start of each pass; a merge always exits the For before
                ' the shrunken list could be indexed past its end.
                MyCount = MySectionList.Count - 1

                'changed to looking for the best connection and reordering so that the best connection is done first
                For j As Integer = 0 To MyCount
                    MyList = j
                    ' SecondID starting equal to MyList means no match; it changes only when the
                    ' inner search finds one.
                    SecondID = MyList

                    Point1x = MySectionList(MyList).Columns.Last.ColumnEndPoint.X
                    Point1x = MySectionList(MyList).Columns.Last.ColumnStartPoint.X

                    Point1y = (MySectionList(MyList).Columns.Last.ColumnStartPoint.Y + MySectionList(MyList).Columns.Last.ColumnEndPoint.Y) / 2

                    ColumnSpacing = MySectionList(MyList).Columns.Last.ColumnSpacing
                    Dim SearchdistanceStitchSpacing As Single = MySectionList(MyList).Columns.Last.ColumnSpacing * SpacingMultiplier

                    For i As Integer = MyList + 1 To MySectionList.Count - 1
                        Point2x = MySectionList(i).Columns.First.ColumnStartPoint.X
                        Point2y = (MySectionList(i).Columns.First.ColumnStartPoint.Y + MySectionList(i).Columns.First.ColumnEndPoint.Y) / 2

                        If Math.Abs(Point2x - Point1x) >= ColumnSpacing * 0.9 And Math.Abs(Point2x - Point1x) <= ColumnSpacing * 1.1 And
                                Math.Abs(Point1y - Point2y) <= SearchdistanceStitchSpacing Then
                            SecondID = i
                            Exit For
                        End If
                    Next
                    ' A match merges and restarts from the first section, and each merge removes
                    ' one section, so the Do loop cannot run forever. No match at the last index
                    ' means no section can be extended, so the loop ends; no match elsewhere just
                    ' moves on to the next j.
                    If Not MyList = SecondID Then
                        GroupColSectionList(MySectionList, MyList, SecondID)
                        Exit For
                    ElseIf MyList = SecondID And MyList = MySectionList.Count - 1 Then
                        Exit Do
                    End If

                Next


            Loop

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same merge loop as GroupSectionList, but a later section qualifies when the ReturnPoint
    ''' values at 0.5 along the two end columns lie within 10 column spacings by DistanceTwoPoints,
    ''' with no X gap or column index condition. With spacing 2, the first later section whose point
    ''' lies within 20 units is merged.
    ''' </summary>
    Public Sub CurvedGroupSectionList(ByRef MySectionList As List(Of Sections), ByVal Graphic As GraphicOject)

        Dim ReturnValue As Boolean = False
        Dim Point1 As PointF
        Dim Point2 As PointF
        Dim MyList As Integer = 0

        Dim Changecount As Integer = 0

        Dim OrderedSectionList As New List(Of Sections) 'we need to know which have already been done and skip, but we also need to not add
        'the same ordered list twice, meaning when a section is reordered to multiple sub orders 1.1 and 1.2, this must only be added once

        Dim SecondID As Integer = 0
        Dim MyCount As Integer = 0

        Dim ColumnSpacing As Single

        Dim SpacingMultiplier As Single = 10

        Dim SearchDistanceMult As Single

        ' when there are no sections the function crashes the program
        If MySectionList.Count = 0 Then
            Exit Sub
        End If

        Try
            Do
                MyCount = MySectionList.Count - 1

                'changed to looking for the best connection and reordering so that the best connection is done first
                For j As Integer = 0 To MyCount
                    MyList = j
                    SecondID = MyList

                    Point1 = ReturnPoint(MySectionList(MyList).Columns.Last.ColumnStartPoint, MySectionList(MyList).Columns.Last.ColumnEndPoint, 0.5)
                    ColumnSpacing = MySectionList(MyList).Columns.Last.ColumnSpacing

                    SearchDistanceMult = MySectionList(MyList).Columns.Last.ColumnSpacing * SpacingMultiplier

                    For i As Integer = MyList + 1 To MySectionList.Count - 1
                        Point2 = ReturnPoint(MySectionList(i).Columns.First.ColumnStartPoint, MySectionList(i).Columns.First.ColumnEndPoint, 0.5)

                        If DistanceTwoPoints(Point1, Point2) <= SearchDistanceMult Then
                            SecondID = i
                            Exit For
                        End If
                    Next
                    If Not MyList = SecondID Then
                        GroupColSectionList(MySectionList, MyList, SecondID)
                        Exit For
                    ElseIf MyList = SecondID And MyList = MySectionList.Count - 1 Then
                        Exit Do
                    End If

                Next


            Loop

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Appends every column of section SecondID to the end of section FirstID, keeping their order,
    ''' then removes section SecondID. Removal comes after the copy loop because it shifts every
    ''' later index down by one; callers pass a FirstID below SecondID, so FirstID still names the
    ''' grown section afterwards.
    ''' </summary>
    Sub GroupColSectionList(ByRef MySectionList As List(Of Sections), ByVal FirstID As Integer, ByVal SecondID As Integer)

        'add all columns from MySectionList(SecondID) to MySectionList(FirstID)

        For i As Integer = 0 To MySectionList(SecondID).Columns.Count - 1
            MySectionList(FirstID).Columns.Add(MySectionList(SecondID).Columns(i))
        Next

        MySectionList.RemoveAt(SecondID)

    End Sub

    ''' <summary>
    ''' Moves the tail of section SectionId into a new section appended to the list. StopPoint is
    ''' MyHalf percent of the column count, rounded to an Integer, and every column above that index
    ''' moves: 10 columns at 50 give StopPoint 5, so columns 6 to 9 move and 0 to 5 stay. Walking
    ''' down from the last column keeps RemoveAt from shifting indices still to visit, and it also
    ''' puts the moved columns into the new section in reverse order.
    ''' </summary>
    Public Sub SplitColumn(ByRef MySectionList As List(Of Sections), ByVal SectionId As Integer, ByVal MyHalf As Integer)

        MySectionList.Add(New Sections)

        Dim StopPoint As Integer = MySectionList(SectionId).Columns.Count * MyHalf / 100

        For i As Integer = MySectionList(SectionId).Columns.Count - 1 To 0 Step -1
            If i > StopPoint Then
                MySectionList.Last.Columns.Add(CopyClass(MySectionList(SectionId).Columns(i)))
                MySectionList(SectionId).Columns.RemoveAt(i)
            End If
        Next

    End Sub

    ''' <summary>
    ''' True only when the text of Graphic.CombineSections before its first colon is exactly SPLIT;
    ''' for example, SPLIT:2 gives True.
    ''' </summary>
    Public Function SectionIsSplit(ByVal Graphic As GraphicOject) As Boolean
        Dim Words As String() = Split(Graphic.CombineSections, ":")

        If Words.Count > 0 Then
            If Words(0) = "SPLIT" Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds the travel stitches between consecutive sections of Graphic.SectionOrdering. For each
    ''' pair it solves a path through MazeMap from the exit cell of the section just filled to the
    ''' entry cell of the next. It then converts the cells to stitch points through BaseColumnList
    ''' and stores them in a new graphic object passed to AddStartPathGraphic. When
    ''' UsePreviousGraphicsLastPointForStartPath is set and Graphic.ID is at least 2, a leading path
    ''' starts at the last stitch of PreviousGraphic, or else of MyGraphicObjects(Graphic.ID - 2).
    ''' MazeMap is changed as sections are left, so step order matters.
    ''' </summary>
    Sub FindStartPaths(ByRef Graphic As GraphicOject, ByRef PreviousGraphic As GraphicOject, ByRef MazeMap(,) As Integer, ByRef OriginalBoundingBoxPoints() As PointF,
                       ByRef BoundingBoxPoints() As PointF, ByRef MyGraphicObjects As List(Of GraphicOject), ByRef SectionList As List(Of Sections),
                       ByRef BaseColumnList As List(Of PointColumn), ByRef MyCurrentGraphObject As GraphicOject)

        ' i stays 0 unless a leading path is needed, in which case it becomes -1 and the loop
        ' below runs one extra step.
        Dim i As Integer = 0
        Dim LastPointList As New List(Of PointF)

        If Not IsNothing(PreviousGraphic) Then
            If Graphic.UsePreviousGraphicsLastPointForStartPath = True And Graphic.ID - 2 >= 0 Then
                LastPointList.Add(New PointF(PreviousGraphic.StichLinePoints.Last.X, PreviousGraphic.StichLinePoints.Last.Y))

                If Not Graphic.CurvedFills Then
                    ' Non-curved fills are laid out in a frame rotated by Graphic.Angle about
                    ' OriginalBoundingBoxPoints(0), so the previous stitch is rotated into that
                    ' frame before being turned into a grid cell.
                    RotatePointArray(Graphic.Angle, LastPointList, OriginalBoundingBoxPoints(0))
                End If


                i = -1
            End If
        ElseIf Graphic.UsePreviousGraphicsLastPointForStartPath = True And Graphic.ID - 2 >= 0 Then
            LastPointList.Add(New PointF(MyGraphicObjects(Graphic.ID - 2).StichLinePoints.Last.X, MyGraphicObjects(Graphic.ID - 2).StichLinePoints.Last.Y))

            If Not Graphic.CurvedFills Then
                RotatePointArray(Graphic.Angle, LastPointList, OriginalBoundingBoxPoints(0))
            End If


            i = -1
        End If

        ' The loop stops at Count - 2 because each step also reads slot i + 1; with one section
        ' and no leading path it does not run at all.
        For i = i To Graphic.SectionOrdering.Count - 2

            'fill from the last stitch to the first stitch

            Dim maze As New MazeSolverModule.MazeSolver(MazeMap)

            ' A fresh solver is built from MazeMap on every step, after the previous step's
            ' changes to the map.
            Dim MyPath As New List(Of Point)
            Dim Ystart, YEnd, Xstart, XEnd As Integer

            Dim NextSection As Integer

            ' Exit cell of the section just filled: its first column when flagged backwards,
            ' otherwise its last. The row is the column's end Y when IsOdd holds for the column
            ' index, and its start Y otherwise.
            If i >= 0 Then
                NextSection = Graphic.SectionOrdering(i).SectionID

                If Graphic.SectionOrdering(NextSection).IsBackwards Then
                    Xstart = SectionList(NextSection).Columns.First.BaseColumnIndexX
                Else
                    Xstart = SectionList(NextSection).Columns.Last.BaseColumnIndexX
                End If

                If IsOdd(Xstart) Then
                    If Graphic.SectionOrdering(NextSection).IsBackwards Then
                        Ystart = SectionList(NextSection).Columns.First.BaseColumnEndPointY
                    Else
                        Ystart = SectionList(NextSection).Columns.Last.BaseColumnEndPointY
                    End If
                Else
                    If Graphic.SectionOrdering(NextSection).IsBackwards Then
                        Ystart = SectionList(NextSection).Columns.First.BaseColumnStartPointY
                    Else
                        Ystart = SectionList(NextSection).Columns.Last.BaseColumnStartPointY
                    End If
                End If
            Else
                ' For the leading path, the previous stitch is mapped to the grid. The column is
                ' the X offset from BoundingBoxPoints(1) divided by Graphic.Spacing, and the row
                ' is the plain Y offset. With Spacing 2 and an X offset of 7, the value 3.5 is
                ' rounded to an Integer, giving 4.
                Xstart = (LastPointList(0).X - BoundingBoxPoints(1).X) / Graphic.Spacing
                Ystart = LastPointList(0).Y - BoundingBoxPoints(1).Y
            End If

            ' The entry cell of the next section mirrors the exit rule: its last column when that
            ' section is backwards, otherwise its first, with the same odd/even choice of row.
            Dim NextNextSection As Integer = Graphic.SectionOrdering(i + 1).SectionID

            If Graphic.SectionOrdering(NextNextSection).IsBackwards Then
                Xend = SectionList(NextNextSection).Columns.Last.BaseColumnIndexX
            Else
                Xend = SectionList(NextNextSection).Columns.First.BaseColumnIndexX
            End If

            If IsOdd(Xend) Then
                If Graphic.SectionOrdering(NextNextSection).IsBackwards Then
                    YEnd = SectionList(NextNextSection).Columns.Last.BaseColumnEndPointY
                Else
                    YEnd = SectionList(NextNextSection).Columns.First.BaseColumnEndPointY
                End If

            Else
                If Graphic.SectionOrdering(NextNextSection).IsBackwards Then
                    YEnd = SectionList(NextNextSection).Columns.Last.BaseColumnStartPointY
                Else
                    YEnd = SectionList(NextNextSection).Columns.First.BaseColumnStartPointY
                End If

            End If


            ' A blank FillVersion is written back as V1, so the graphic keeps that setting
            ' afterwards; any value other than V1 takes the second branch below.
            If Graphic.FillVersion = "" Then
                Graphic.FillVersion = "V1"
            End If

            If Graphic.FillVersion = "V1" Then
                ' V1 solves on MazeMap as it stands; the section just left is only marked after
                ' its path has been converted.
                maze.AllowDiagonals = True
                maze.GetSolvedPath(Xstart, Ystart, Xend, YEnd, MyPath)

                ' MyCurrentGraphObject is ByRef, so after the loop the caller holds the last path
                ' object created; SectionID stores the next section as a one-based number.
                MyCurrentGraphObject = CreateNewGraphObject()
                MyCurrentGraphObject.SectionID = NextNextSection + 1

                ' Any exception while converting or adding points is swallowed, so that step
                ' simply gets no path graphic.
                Try
                    'copies the points from MyPath to a New List(Of Points) and converts the point(x,y) where x is the column and y is the row in the MazeMap to
                    'simply x being the XPOS and Y being the YPOS in the column of stitches.
                    'points inside a column between the first and last column of a section are moved to the middle of that column
                    Dim temPathList As New List(Of PointF)
                    For Each pts As Point In MyPath
                        Dim row As Integer
                        Dim col As Integer
                        For sec As Integer = 0 To SectionList.Count - 1
                            For colIndex As Integer = 0 To SectionList(sec).Columns.Count - 1
                                ' Each path cell is matched against every column of every section;
                                ' a cell outside all columns is dropped, and one inside several
                                ' produces several points.
                                If pts.X = SectionList(sec).Columns(colIndex).BaseColumnIndexX And pts.Y >= SectionList(sec).Columns(colIndex).BaseColumnStartPointY And pts.Y <= SectionList(sec).Columns(colIndex).BaseColumnEndPointY Then
                                    ' Cells in a section's first or last column keep their row,
                                    ' while cells in an inner column move to that column's middle
                                    ' row; a column spanning rows 4 to 11 sends them to row 8.
                                    If colIndex = 0 Or colIndex = SectionList(sec).Columns.Count - 1 Then
                                        row = pts.Y
                                    Else
                                        row = CInt((SectionList(sec).Columns(colIndex).BaseColumnStartPointY + SectionList(sec).Columns(colIndex).BaseColumnEndPointY) / 2)
                                    End If
                                    col = pts.X
                                    temPathList.Add(New PointF(BaseColumnList(col).Points(row).X, BaseColumnList(col).Points(row).Y))
                                End If
                            Next
                        Next
                    Next

                    If temPathList.Count > 0 Then
                        ' If the Section PathStart, Add point to start of list
                        If i = -1 Then
                            ' The actual previous stitch is prepended so the path starts exactly
                            ' there rather than at the rounded grid cell.
                            temPathList.Insert(0, New PointF(LastPointList(0).X, LastPointList(0).Y))
                        End If

                        ' Short stitches are removed before rotating back; the rotation by
                        ' -Graphic.Angle undoes the earlier rotation for non-curved fills.
                        temPathList = RemoveShortStitches(temPathList, Graphic.StichLength)

                        If Not Graphic.CurvedFills Then
                            RotatePointArray(-Graphic.Angle, temPathList, OriginalBoundingBoxPoints(0))
                        End If


                        For Each pts As PointF In temPathList
                            AddPointsToCurrentGraphic(New PointF(pts.X, pts.Y), MyCurrentGraphObject)
                        Next

                        AddStartPathGraphic(Graphic, MyCurrentGraphObject)

                    End If


                Catch ex As Exception

                End Try

                ' After the step, every cell of the section just left is set to 1 for the rest of
                ' the loop, so later solves see it that way; the leading step has no such section.
                If i >= 0 Then
                    For k As Integer = 0 To SectionList(NextSection).Columns.Count - 1
                        Dim MyCol As PointColumn = SectionList(NextSection).Columns(k)
                        For j As Integer = MyCol.BaseColumnStartPointY To MyCol.BaseColumnEndPointY
                            MazeMap(j, MyCol.BaseColumnIndexX) = 1
                        Next
                    Next
                End If

            Else
                'Make map with all filled, except the col at the last point of the previous section
                'This is the good way to solve a path back and it is not like version1. Version1 just looks
                'at the last point of the currently filled object and does not know which section ordering it is at

                If i >= 0 Then
                    ' Before solving, the section just left is set to 1 everywhere except rows
                    ' strictly within 3 of Ystart, which are set to 0 in each of its columns: with
                    ' Ystart 10, rows 8 to 12 are left at 0.
                    For k As Integer = 0 To SectionList(NextSection).Columns.Count - 1
                        Dim MyCol As PointColumn = SectionList(NextSection).Columns(k)
                        For j As Integer = MyCol.BaseColumnStartPointY To MyCol.BaseColumnEndPointY
                            If j < Ystart + 3 And j > Ystart - 3 Then
                                MazeMap(j, MyCol.BaseColumnIndexX) = 0
                            Else
                                MazeMap(j, MyCol.BaseColumnIndexX) = 1
                            End If

                        Next
                    Next
                End If

                maze.AllowDiagonals = True
                maze.GetSolvedPath(Xstart, Ystart, Xend, YEnd, MyPath)

                If i >= 0 Then
                    ' Afterwards the whole section is set to 1, closing that opening again for
                    ' later steps.
                    For k As Integer = 0 To SectionList(NextSection).Columns.Count - 1
                        Dim MyCol As PointColumn = SectionList(NextSection).Columns(k)
                        For j As Integer = MyCol.BaseColumnStartPointY To MyCol.BaseColumnEndPointY
                            MazeMap(j, MyCol.BaseColumnIndexX) = 1
                        Next
                    Next
                End If

                PathFunctions.MoveFoundPathFromBoundries(MyPath, MazeMap, Graphic.Spacing, Graphic.StartPathOffset)

                MyCurrentGraphObject = CreateNewGraphObject()
                MyCurrentGraphObject.SectionID = NextNextSection + 1

                Try
                    'copies the points from MyPath to a New List(Of Points) and converts the point(x,y) where x is the column and y is the row in the MazeMap to
                    'simply x being the XPOS and Y being the YPOS in the column of stitches.
                    Dim temPathList As New List(Of PointF)
                    For Each pts As Point In MyPath
                        Dim row As Integer = pts.Y
                        Dim col As Integer = pts.X
                        ' Unlike V1, each cell is looked up directly as column X, row Y of
                        ' BaseColumnList, with no matching against sections and no move to column
                        ' middles; a cell outside BaseColumnList throws, and the Catch drops the
                        ' whole path for this step.
                        Dim tmp As PointF = New PointF(BaseColumnList(col).Points(row).X, BaseColumnList(col).Points(row).Y)
                        temPathList.Add(tmp)
                    Next

                    If temPathList.Count > 0 Then
                        ' If the Section PathStart, Add point to start of list
                        If i = -1 Then
                            temPathList.Insert(0, New PointF(LastPointList(0).X, LastPointList(0).Y))
                        End If

                        temPathList = RemoveShortStitches(temPathList, Graphic.StichLength)

                        If Not Graphic.CurvedFills Then
                            RotatePointArray(-Graphic.Angle, temPathList, OriginalBoundingBoxPoints(0))
                        End If


                        For Each pts As PointF In temPathList
                            AddPointsToCurrentGraphic(New PointF(pts.X, pts.Y), MyCurrentGraphObject)
                        Next

                        AddStartPathGraphic(Graphic, MyCurrentGraphObject)

                    End If

                Catch ex As Exception

                End Try

            End If

        Next

    End Sub

End Module
