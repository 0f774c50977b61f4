' Rebuilds the screen geometry of one design object: its own path, its children's paths and, when
' asked, its edit handles, all mapped from design units to the view by one zoom-and-scroll matrix.
' For an automatic satin or line-column object it first regenerates the two rail children from the
' object's own outline and keeps only selected helper children. For a plain satin it then rebuilds
' a trailing container child that holds the underlay pieces chosen by UnderlayType and
' StartEndPoint. ReturnCappedSatin supplies a capped copy of an automatic satin, which is handed
' with the original to the two-argument CreatePaths. Children 0 and 1 of a satin are its rails, so
' every removal loop here stops at index 2.
Option Strict Off
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.InteropServices
Imports System.Windows.Documents
Imports EmbroideryWare
Imports System.Xml.Serialization
Imports System.Globalization.CultureInfo
Imports System.Resources
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports Microsoft.Win32

Partial Public Class CanvasControl
    Inherits UserControl


    ''' <summary>
    ''' Graphic is changed in place: its ChildGraphic list may be rebuilt, and its paths and handle
    ''' paths are regenerated. DrawControlPoints selects between building handles for editing and
    ''' clearing them. The object's TypeOfStichLine picks which children get paths and handles: all
    ''' of them for ordinary objects, only holes for lettering, only the first shape curve for
    ''' "Object", and all or none for "ObjectPattern" depending on the canvas mode.
    ''' </summary>
    Public Sub UpdateMainPath(ByRef Graphic As GraphicOject, DrawControlPoints As Boolean)

        ' One matrix is shared by every path and handle built below, so the object, its children
        ' and its handles all land in the same view coordinates.
        Dim CurrentMatrix As New Matrix
        Dim tmpPointList As New List(Of PointF)
        Dim t As Integer

        ' Both calls prepend, so a point is scaled first and then shifted. For example, with zoom
        ' 2 and a start of (100, 50), the design point (10, 5) maps to (120, 60).
        CurrentMatrix.Translate(CanvasStartX, CanvasStartY)
        CurrentMatrix.Scale(CurrentZoomValue, CurrentZoomValue)

        TimesRedrawingGraphics = ""
        ' Automatic satins and line columns have their rails regenerated from the main outline on
        ' every update. Manual satins keep whatever children they already have.
        If Graphic.SatinManual = False And IsSatinOrLineColumns(Graphic) = True Then
            Dim tmpChildList As New List(Of GraphicOject)

            ' Only the first underlay child is preserved, because Exit For stops at the first
            ' match. Its points are copied with CopyClass and a few stitch settings are carried
            ' over into a fresh object, so the kept child does not share point lists with the old
            ' one.
            For Each ChildG As GraphicOject In Graphic.ChildGraphic
                If ChildG.IsUnderlay = True Then
                    tmpChildList.Add(New GraphicOject)
                    tmpChildList.Last.InitializeNonSerialiableComponents()
                    tmpChildList.Last.PathPoints = CopyClass(ChildG.PathPoints)
                    tmpChildList.Last.PointTypes = CopyClass(ChildG.PointTypes)
                    tmpChildList.Last.NodeSnaps = CopyClass(ChildG.NodeSnaps)
                    tmpChildList.Last.TypeOfStichLine = ChildG.TypeOfStichLine
                    tmpChildList.Last.StichLength = ChildG.StichLength
                    tmpChildList.Last.IsUnderlay = True
                    Exit For
                End If
            Next

            ' As with the underlay, only the first end-path child is carried over.
            For Each ChildG As GraphicOject In Graphic.ChildGraphic
                If ChildG.IsEndPath = True Then
                    tmpChildList.Add(New GraphicOject)
                    tmpChildList.Last.InitializeNonSerialiableComponents()
                    tmpChildList.Last.PathPoints = CopyClass(ChildG.PathPoints)
                    tmpChildList.Last.PointTypes = CopyClass(ChildG.PointTypes)
                    tmpChildList.Last.NodeSnaps = CopyClass(ChildG.NodeSnaps)
                    tmpChildList.Last.TypeOfStichLine = ChildG.TypeOfStichLine
                    tmpChildList.Last.StichLength = ChildG.StichLength
                    tmpChildList.Last.IsEndPath = True
                    Exit For
                End If
            Next

            ' Every hole child is kept, with no Exit For, and each gets its own copied point
            ' lists.
            For Each ChildG As GraphicOject In Graphic.ChildGraphic
                If ChildG.IsHole = True Then
                    tmpChildList.Add(New GraphicOject)
                    tmpChildList.Last.InitializeNonSerialiableComponents()
                    tmpChildList.Last.PathPoints = CopyClass(ChildG.PathPoints)
                    tmpChildList.Last.PointTypes = CopyClass(ChildG.PointTypes)
                    tmpChildList.Last.NodeSnaps = CopyClass(ChildG.NodeSnaps)
                    tmpChildList.Last.TypeOfStichLine = ChildG.TypeOfStichLine
                    tmpChildList.Last.StichLength = ChildG.StichLength
                    tmpChildList.Last.IsHole = True
                End If
            Next

            ' Every emboss child is kept. Besides points and stitch type, the emboss length,
            ' edges, width and the Closed flag are carried over.
            For Each ChildG As GraphicOject In Graphic.ChildGraphic
                If ChildG.IsEmboss = True Then
                    tmpChildList.Add(New GraphicOject)
                    tmpChildList.Last.InitializeNonSerialiableComponents()
                    tmpChildList.Last.PathPoints = CopyClass(ChildG.PathPoints)
                    tmpChildList.Last.PointTypes = CopyClass(ChildG.PointTypes)
                    tmpChildList.Last.NodeSnaps = CopyClass(ChildG.NodeSnaps)
                    tmpChildList.Last.TypeOfStichLine = ChildG.TypeOfStichLine
                    tmpChildList.Last.StichLength = ChildG.StichLength
                    tmpChildList.Last.EmbossStitchLength = ChildG.EmbossStitchLength
                    tmpChildList.Last.EmbossStitchEdges = ChildG.EmbossStitchEdges
                    tmpChildList.Last.EmbossWidth = ChildG.EmbossWidth
                    tmpChildList.Last.Closed = ChildG.Closed
                    tmpChildList.Last.IsEmboss = True
                End If
            Next

            ' Every satin shape curve child is kept. Any child that matches none of these five
            ' flags, such as an earlier underlay container, is dropped when the list is cleared
            ' below.
            For Each ChildG As GraphicOject In Graphic.ChildGraphic
                If ChildG.IsSatinShapeCurve = True Then
                    tmpChildList.Add(New GraphicOject)
                    tmpChildList.Last.InitializeNonSerialiableComponents()
                    tmpChildList.Last.PathPoints = CopyClass(ChildG.PathPoints)
                    tmpChildList.Last.PointTypes = CopyClass(ChildG.PointTypes)
                    tmpChildList.Last.NodeSnaps = CopyClass(ChildG.NodeSnaps)
                    tmpChildList.Last.TypeOfStichLine = ChildG.TypeOfStichLine
                    tmpChildList.Last.StichLength = ChildG.StichLength
                    tmpChildList.Last.IsSatinShapeCurve = True
                End If
            Next

            ' The list is emptied so that the two rails can take indices 0 and 1 before the
            ' preserved helpers are appended after them.
            Graphic.ChildGraphic.Clear()

            ' The first rail starts as a copy of the object's own points, point types and node
            ' snaps.
            Graphic.ChildGraphic.Add(New GraphicOject)
            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
            Graphic.ChildGraphic.Last.PathPoints = CopyClass(Graphic.PathPoints)
            Graphic.ChildGraphic.Last.PointTypes = CopyClass(Graphic.PointTypes)
            Graphic.ChildGraphic.Last.NodeSnaps = CopyClass(Graphic.NodeSnaps)
            Graphic.ChildGraphic.Last.TypeOfStichLine = "Satin"

            ' The second rail also starts as an identical copy of the outline. The two rails only
            ' differ after the offset step below.
            Graphic.ChildGraphic.Add(New GraphicOject)
            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
            Graphic.ChildGraphic.Last.PathPoints = CopyClass(Graphic.PathPoints)
            Graphic.ChildGraphic.Last.PointTypes = CopyClass(Graphic.PointTypes)
            Graphic.ChildGraphic.Last.NodeSnaps = CopyClass(Graphic.NodeSnaps)
            Graphic.ChildGraphic.Last.TypeOfStichLine = "Satin"

            ' The preserved helpers keep their collection order: underlay, end path, holes,
            ' emboss, then shape curves, all from index 2 on.
            For Each Gchildtomove As GraphicOject In tmpChildList
                Graphic.ChildGraphic.Add(Gchildtomove)
            Next

            ' OffsetGraphic runs only after the rails and helpers are in place, so it works on the
            ' freshly rebuilt child list.
            OffsetGraphic(Graphic)
        End If

        ' The object's path is built in design units and then moved into view coordinates.
        CreatePaths(Graphic)
        Graphic.MainPath.Transform(CurrentMatrix)


        ' Ordinary objects get a path for every child. Lettering, Object and ObjectPattern are
        ' handled by their own branches below.
        If Graphic.TypeOfStichLine <> "Lettering" And Graphic.TypeOfStichLine <> "Object" And Graphic.TypeOfStichLine <> "ObjectPattern" Then

            For i As Integer = 0 To Graphic.ChildGraphic.Count - 1

                Graphic.ChildGraphic(i).InitializeNonSerialiableComponents()

                ' For a satin parent, the first two children are forced to be satin rails again
                ' before their paths are built, whatever their stored type is.
                If (Graphic.TypeOfStichLine = "Satin" And i = 0) Or (Graphic.TypeOfStichLine = "Satin" And i = 1) Then
                    Graphic.ChildGraphic(i).TypeOfStichLine = "Satin"
                End If

                CreatePaths(Graphic.ChildGraphic(i))

                Graphic.ChildGraphic(i).MainPath.Transform(CurrentMatrix)
            Next
        End If


        ' Lettering only needs hole children rebuilt and transformed. Its other children are left
        ' untouched.
        If Graphic.TypeOfStichLine = "Lettering" Then

            For i As Integer = 0 To Graphic.ChildGraphic.Count - 1

                If Graphic.ChildGraphic(i).IsHole = True Then

                    Graphic.ChildGraphic(i).InitializeNonSerialiableComponents()

                    CreatePaths(Graphic.ChildGraphic(i))

                    Graphic.ChildGraphic(i).MainPath.Transform(CurrentMatrix)
                End If

            Next
        End If

        ' For an Object, only the first child flagged as a shape curve is rebuilt, and the loop
        ' stops there.
        If Graphic.TypeOfStichLine = "Object" Then

            For i As Integer = 0 To Graphic.ChildGraphic.Count - 1
                If Graphic.ChildGraphic(i).IsShapeCurve = True Then

                    Graphic.ChildGraphic(i).InitializeNonSerialiableComponents()

                    CreatePaths(Graphic.ChildGraphic(i))

                    Graphic.ChildGraphic(i).MainPath.Transform(CurrentMatrix)
                    Exit For
                End If
            Next
        End If

        If Graphic.TypeOfStichLine = "ObjectPattern" Then

            ' The pattern's children are only drawn while the canvas is in RemoveGraphic mode.
            ' Otherwise each child's MainPath is reset so that nothing of it is drawn.
            If MyLocalCurrentDocument.MyCanvasControl.CurrentMode = "RemoveGraphic" Then
                For i As Integer = 0 To Graphic.ChildGraphic.Count - 1

                    Graphic.ChildGraphic(i).InitializeNonSerialiableComponents()

                    CreatePaths(Graphic.ChildGraphic(i))

                    Graphic.ChildGraphic(i).MainPath.Transform(CurrentMatrix)
                Next
            Else
                For Each GraphicObject In Graphic.ChildGraphic

                    GraphicObject.MainPath.Reset()
                Next
            End If
        End If

        ' A capped copy exists only for an automatic satin with a start or end cap. For every
        ' other object this block is skipped.
        Dim tmpg As GraphicOject = ReturnCappedSatin(Graphic)
        If Not IsNothing(tmpg) Then

            ' The two-argument CreatePaths receives both the original and its capped copy.
            CreatePaths(Graphic, tmpg)

            If tmpg.TypeOfStichLine <> "Lettering" And tmpg.TypeOfStichLine <> "Object" Then

                ' Children are paired by index between the original and the copy. This requires
                ' the copy to have at least as many children as the copy loop visits, which holds
                ' while capping leaves the child list alone.
                For i As Integer = 0 To tmpg.ChildGraphic.Count - 1

                    tmpg.ChildGraphic(i).InitializeNonSerialiableComponents()

                    If (tmpg.TypeOfStichLine = "Satin" And i = 0) Or (tmpg.TypeOfStichLine = "Satin" And i = 1) Then
                        tmpg.ChildGraphic(i).TypeOfStichLine = "Satin"
                    End If

                    CreatePaths(Graphic.ChildGraphic(i), tmpg.ChildGraphic(i))

                Next
            End If

            ' For this type, only the first shape-curve pair is passed to CreatePaths.
            If tmpg.TypeOfStichLine = "Object" Then

                For i As Integer = 0 To tmpg.ChildGraphic.Count - 1

                    If tmpg.ChildGraphic(i).IsShapeCurve = True Then
                        tmpg.ChildGraphic(i).InitializeNonSerialiableComponents()
                        CreatePaths(Graphic.ChildGraphic(i), tmpg.ChildGraphic(i))

                        Exit For
                    End If

                Next
            End If
        End If

        ' A LineSatins object has any old underlay containers removed. The loop walks backwards so
        ' that RemoveAt does not shift children still to be visited, and it never touches the
        ' rails at 0 and 1.
        If Graphic.TypeOfStichLine = "LineSatins" Then
            For i As Integer = Graphic.ChildGraphic.Count - 1 To 2 Step -1
                If Graphic.ChildGraphic(i).TypeOfStichLine = "ObjectsChildren" Then
                    Graphic.ChildGraphic.RemoveAt(i)
                End If
            Next
        End If

        ' Underlay satin copies made below carry the Comments "UnderlaySatin0" or
        ' "UnderlaySatin1". Excluding them stops such a copy from receiving an underlay container
        ' of its own whenever it passes through here.
        If Graphic.TypeOfStichLine = "Satin" And Graphic.Comments <> "UnderlaySatin1" And Graphic.Comments <> "UnderlaySatin0" Then

            ' Any previous container is removed before a new one is added, so repeated updates
            ' leave exactly one ObjectsChildren child at the end of the list.
            For i As Integer = Graphic.ChildGraphic.Count - 1 To 2 Step -1
                If Graphic.ChildGraphic(i).TypeOfStichLine = "ObjectsChildren" Then
                    Graphic.ChildGraphic.RemoveAt(i)
                End If
            Next
            ' The new container is always the last child, which is why ChildGraphic.Last is used
            ' below to reach it.
            Graphic.ChildGraphic.Add(New GraphicOject)
            Graphic.ChildGraphic.Last.InitializeNonSerialiableComponents()
            Graphic.ChildGraphic.Last.TypeOfStichLine = "ObjectsChildren"

            ' Each variable either stays -1, meaning its underlay piece is not created, or becomes
            ' 0 or 1. That number is then stored in the piece's Comments, for satin copies as the
            ' suffix of "UnderlaySatin".
            Dim LeftSatinFirst As Integer = -1
            Dim LeftSatinSecond As Integer = -1
            Dim CenterSatin As Integer = -1
            Dim RightSatinFirst As Integer = -1
            Dim RightSatinSecond As Integer = -1
            Dim SingleLine As Integer = -1
            Dim InColumn As Integer = -1

            ' When UnderlayType matches no Case, all seven values stay -1. The container then gets
            ' the Comments "-1" and holds no pieces.
            Select Case Graphic.UnderlayType
                Case "None"
                    ' With no underlay, only the container's InColumn tag differs between the two
                    ' StartEndPoint settings. It is 1 for "Same" and 0 otherwise.
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = 1

                    Else
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = 0

                    End If

                Case "Single"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = 1

                    Else
                        CenterSatin = 0
                        LeftSatinFirst = 1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = 0

                    End If

                Case "EdgeWalk"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = 1
                        InColumn = 1

                    Else
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = 0
                        InColumn = 0

                    End If

                ' For example, with "ZigZag" and a StartEndPoint other than "Same", CenterSatin is
                ' 0 and LeftSatinSecond is 1. This produces a "Single" run line tagged "0" and a
                ' zigzag satin copy tagged "UnderlaySatin1", and the container gets the Comments
                ' "0".
                Case "ZigZag"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = 0
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = 1

                    Else
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = 0

                    End If

                Case "DoubleZigZag"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = 0
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = 1

                    Else
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = 0
                        RightSatinFirst = 1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = 0

                    End If

                Case "EdgeWalkZigZag"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = -1
                        RightSatinSecond = 0
                        SingleLine = 1
                        InColumn = 1

                    Else
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = 0
                        InColumn = 0

                    End If

                Case "EdgeWalkDoubleZigZag"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = 0
                        RightSatinSecond = -1
                        SingleLine = 1
                        InColumn = 1

                    Else
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = 0
                        RightSatinFirst = 1
                        RightSatinSecond = -1
                        SingleLine = 0
                        InColumn = 0

                    End If

                ' The NoTop variants leave InColumn at -1, so their container is tagged "-1" while
                ' still holding pieces.
                Case "SingleNoTop"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = 1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = -1

                    Else
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = -1

                    End If
                Case "ZigZagNoTop"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = -1

                    Else
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = 0
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = -1

                    End If

                Case "DoubleZigZagNoTop"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = 0
                        RightSatinFirst = 1
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = -1

                    Else
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = 0
                        RightSatinSecond = -1
                        SingleLine = -1
                        InColumn = -1

                    End If


                Case "EdgeWalkNoTop"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = 0
                        InColumn = -1

                    Else
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = -1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = 1
                        InColumn = -1

                    End If

                Case "EdgeWalkZigZagNoTop"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = 0
                        InColumn = -1

                    Else
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = 0
                        RightSatinFirst = -1
                        RightSatinSecond = -1
                        SingleLine = 1
                        InColumn = -1

                    End If

                Case "EdgeWalkDoubleZigZagNoTop"
                    If Graphic.StartEndPoint = "Same" Then
                        CenterSatin = -1
                        LeftSatinFirst = -1
                        LeftSatinSecond = 0
                        RightSatinFirst = 1
                        RightSatinSecond = -1
                        SingleLine = 0
                        InColumn = -1

                    Else
                        CenterSatin = 0
                        LeftSatinFirst = -1
                        LeftSatinSecond = 1
                        RightSatinFirst = 0
                        RightSatinSecond = -1
                        SingleLine = 1
                        InColumn = -1

                    End If
            End Select

            ' The number is stored in Comments and so is carried as text. This depends on Option
            ' Strict Off allowing the integer to be assigned to that property.
            Graphic.ChildGraphic.Last.Comments = InColumn

            ' Pieces are added in a fixed order: center, left first, left second, right first,
            ' right second, edge walk. Their position in the container therefore follows this code
            ' order, not their numeric tags.
            If CenterSatin <> -1 Then
                ' A center piece is a plain "Single" line along the object's own points. Its
                ' stitch length is taken from UnderlaySpacing and its colour matches the parent.
                Dim newgraphic2 As New GraphicOject

                newgraphic2.InitializeNonSerialiableComponents()
                newgraphic2.PathPoints = CopyClass(Graphic.PathPoints)
                newgraphic2.PointTypes = CopyClass(Graphic.PointTypes)
                newgraphic2.NodeSnaps = CopyClass(Graphic.NodeSnaps)
                newgraphic2.ColorNumber = Graphic.ColorNumber
                newgraphic2.TypeOfStichLine = "Single"
                newgraphic2.StichLength = Graphic.UnderlaySpacing
                newgraphic2.Comments = CenterSatin
                Graphic.ChildGraphic.Last.ChildGraphic.Add(newgraphic2)
            End If

            If LeftSatinFirst <> -1 Then
                Dim newgraphic2 As New GraphicOject
                newgraphic2.InitializeNonSerialiableComponents()
                newgraphic2.PathPoints = CopyClass(Graphic.PathPoints)
                newgraphic2.PointTypes = CopyClass(Graphic.PointTypes)
                newgraphic2.NodeSnaps = CopyClass(Graphic.NodeSnaps)
                newgraphic2.ColorNumber = Graphic.ColorNumber
                newgraphic2.TypeOfStichLine = "Single"
                newgraphic2.StichLength = Graphic.UnderlaySpacing
                newgraphic2.Comments = LeftSatinFirst
                Graphic.ChildGraphic.Last.ChildGraphic.Add(newgraphic2)
            End If

            ' This piece is a full satin copy of the object turned into a zigzag underlay. It is
            ' drawn inset by UnderlayOffset on both edges.
            If LeftSatinSecond <> -1 Then
                Dim newgraphic3 As New GraphicOject

                ' The copy is taken after the empty container was added at the end of the list, so
                ' it carries that container and any earlier pieces, which are stripped next.
                newgraphic3 = CopyClass(Graphic)

                ' The copy's ObjectsChildren entries are removed from index 2 upwards, so the copy
                ' keeps only its rails and helpers.
                For i As Integer = newgraphic3.ChildGraphic.Count - 1 To 2 Step -1
                    If newgraphic3.ChildGraphic(i).TypeOfStichLine = "ObjectsChildren" Then
                        newgraphic3.ChildGraphic.RemoveAt(i)
                    End If
                Next

                ' The copy and each of its children are reinitialised in the same way as every new
                ' object created in this method.
                newgraphic3.InitializeNonSerialiableComponents()
                For Each underlayPath As GraphicOject In newgraphic3.ChildGraphic
                    underlayPath.InitializeNonSerialiableComponents()
                Next
                ' The "UnderlaySatin" tag also keeps this copy out of the underlay rebuild at the
                ' top of this block.
                newgraphic3.Comments = "UnderlaySatin" & LeftSatinSecond
                newgraphic3.DisableCornerShortStitching = True
                ' Negative feathers of equal size on both sides, with the "Offset" edge type, pull
                ' each rail inward by UnderlayOffset.
                newgraphic3.FeatherInside = -Graphic.UnderlayOffset
                newgraphic3.FeatherOutside = -Graphic.UnderlayOffset
                newgraphic3.FeatherEdgeType = "Offset"
                newgraphic3.SatinShape = "ZigZagUnderlay"
                newgraphic3.SatinSpacing = Graphic.UnderlaySpacing

                Graphic.ChildGraphic.Last.ChildGraphic.Add(newgraphic3)
            End If

            ' A right-first piece is built the same way as the left-second satin copy.
            If RightSatinFirst <> -1 Then
                Dim newgraphic4 As New GraphicOject

                newgraphic4 = CopyClass(Graphic)

                For i As Integer = newgraphic4.ChildGraphic.Count - 1 To 2 Step -1
                    If newgraphic4.ChildGraphic(i).TypeOfStichLine = "ObjectsChildren" Then
                        newgraphic4.ChildGraphic.RemoveAt(i)
                    End If
                Next

                newgraphic4.InitializeNonSerialiableComponents()
                For Each underlayPath As GraphicOject In newgraphic4.ChildGraphic
                    underlayPath.InitializeNonSerialiableComponents()
                Next
                ' Math.Abs keeps the tag in the same form as the others; for the values 0 and 1
                ' set above it changes nothing.
                newgraphic4.Comments = "UnderlaySatin" & Math.Abs(RightSatinFirst)
                newgraphic4.DisableCornerShortStitching = True
                newgraphic4.FeatherInside = -Graphic.UnderlayOffset
                newgraphic4.FeatherOutside = -Graphic.UnderlayOffset
                newgraphic4.FeatherEdgeType = "Offset"
                newgraphic4.SatinShape = "ZigZagUnderlay"
                newgraphic4.SatinSpacing = Graphic.UnderlaySpacing

                Graphic.ChildGraphic.Last.ChildGraphic.Add(newgraphic4)
            End If

            ' A right-second piece is a plain "Single" run line like the center piece, tagged with
            ' its own number.
            If RightSatinSecond <> -1 Then
                Dim newgraphic5 As New GraphicOject

                newgraphic5.InitializeNonSerialiableComponents()
                newgraphic5.PathPoints = CopyClass(Graphic.PathPoints)
                newgraphic5.PointTypes = CopyClass(Graphic.PointTypes)
                newgraphic5.NodeSnaps = CopyClass(Graphic.NodeSnaps)
                newgraphic5.ColorNumber = Graphic.ColorNumber
                newgraphic5.TypeOfStichLine = "Single"
                newgraphic5.StichLength = Graphic.UnderlaySpacing
                newgraphic5.Comments = RightSatinSecond
                Graphic.ChildGraphic.Last.ChildGraphic.Add(newgraphic5)
            End If

            ' The edge-walk piece is a satin copy that differs from the zigzag copies only in its
            ' SatinShape.
            If SingleLine <> -1 Then
                Dim newgraphic6 As New GraphicOject

                newgraphic6 = CopyClass(Graphic)

                For i As Integer = newgraphic6.ChildGraphic.Count - 1 To 2 Step -1
                    If newgraphic6.ChildGraphic(i).TypeOfStichLine = "ObjectsChildren" Then
                        newgraphic6.ChildGraphic.RemoveAt(i)
                    End If
                Next

                newgraphic6.InitializeNonSerialiableComponents()
                For Each underlayPath As GraphicOject In newgraphic6.ChildGraphic
                    underlayPath.InitializeNonSerialiableComponents()
                Next
                newgraphic6.Comments = "UnderlaySatin" & SingleLine
                newgraphic6.DisableCornerShortStitching = True
                newgraphic6.FeatherInside = -Graphic.UnderlayOffset
                newgraphic6.FeatherOutside = -Graphic.UnderlayOffset
                newgraphic6.FeatherEdgeType = "Offset"
                newgraphic6.SatinShape = "EdgeWalk"
                newgraphic6.SatinSpacing = Graphic.UnderlaySpacing

                Graphic.ChildGraphic.Last.ChildGraphic.Add(newgraphic6)
            End If

        End If

        ' Handle paths are built one per path point. Each loop below transforms indices 0 to
        ' PathPoints.Count - 1, so CreateHandles must leave at least that many handle paths.
        If DrawControlPoints = True Then
            ' -1 marks the parent object. Children receive their own index in the loop further
            ' down.
            CreateHandles(Me, Graphic, -1)

            For t = 0 To Graphic.PathPoints.Count - 1
                Graphic.HandlePath(t).Transform(CurrentMatrix)
            Next

#Region "Bounding Box Drawing"
            ' Bounding-box handles are built only while the quick edit box menu item is checked.
            ' When it is unchecked, any existing box handles are left untouched here.
            If StartUp.MyTopForm.QuickEditBoxMenu.Checked = True Then

                CreateBoundingBoxHandlePath(Me, Graphic.BoundingBoxHandlePath, Graphic.BoundingBoxRectangle)

                For t = 0 To Graphic.BoundingBoxHandlePath.Count - 1
                    Graphic.BoundingBoxHandlePath(t).Transform(CurrentMatrix)
                Next
            End If
#End Region

            If Graphic.TypeOfStichLine <> "Lettering" And Graphic.TypeOfStichLine <> "Object" And Graphic.TypeOfStichLine <> "ObjectPattern" Then

                ' Handles are built for every child, with the child's index passed to
                ' CreateHandles.
                For i As Integer = 0 To Graphic.ChildGraphic.Count - 1

                    CreateHandles(Me, Graphic.ChildGraphic(i), i)

                    For t = 0 To Graphic.ChildGraphic(i).PathPoints.Count - 1
                        Graphic.ChildGraphic(i).HandlePath(t).Transform(CurrentMatrix)
                    Next
                Next
            End If

            ' For an Object, only the first shape-curve child gets handles, in line with the path
            ' rebuild above.
            If Graphic.TypeOfStichLine = "Object" Then

                For Each GraphicObject In Graphic.ChildGraphic
                    If GraphicObject.IsShapeCurve = True Then

                        CreateHandles(Me, GraphicObject, -1)

                        For t = 0 To GraphicObject.PathPoints.Count - 1
                            GraphicObject.HandlePath(t).Transform(CurrentMatrix)
                        Next
                        Exit For
                    End If
                Next
            End If

            ' Pattern children get handles only in RemoveGraphic mode, as with their paths above.
            If Graphic.TypeOfStichLine = "ObjectPattern" And MyLocalCurrentDocument.MyCanvasControl.CurrentMode = "RemoveGraphic" Then
                If MyLocalCurrentDocument.MyCanvasControl.CurrentMode = "RemoveGraphic" Then
                    For Each GraphicObject In Graphic.ChildGraphic


                        CreateHandles(Me, GraphicObject, -1)

                        For t = 0 To GraphicObject.PathPoints.Count - 1
                            GraphicObject.HandlePath(t).Transform(CurrentMatrix)
                        Next
                    Next
                Else
                    For Each GraphicObject In Graphic.ChildGraphic
                        GraphicObject.HandlePath.Clear()
                    Next
                End If
            End If

        Else
            'Clear the handle path because user clicked away from selected object
            'or canvascontrol.mode = "none"
            Graphic.HandlePath.Clear()
            ' Bounding-box handles are cleared only for ordinary objects. Lettering, Object and
            ' ObjectPattern keep theirs in this branch.
            If Graphic.TypeOfStichLine <> "Lettering" And Graphic.TypeOfStichLine <> "Object" And Graphic.TypeOfStichLine <> "ObjectPattern" Then
                Graphic.BoundingBoxHandlePath.Clear()
                For Each GraphicObject In Graphic.ChildGraphic
                    GraphicObject.HandlePath.Clear()
                Next
            End If

            ' Only the first shape curve is cleared, the same child that received handles in the
            ' drawing branch.
            If Graphic.TypeOfStichLine = "Object" Then

                For Each GraphicObject In Graphic.ChildGraphic
                    If GraphicObject.IsShapeCurve = True Then
                        GraphicObject.HandlePath.Clear()
                        Exit For
                    End If
                Next
            End If

            ' Every pattern child has its handles cleared, whatever the canvas mode.
            If Graphic.TypeOfStichLine = "ObjectPattern" Then
                For Each GraphicObject In Graphic.ChildGraphic
                    GraphicObject.HandlePath.Clear()
                Next
            End If


        End If

    End Sub

    ''' <summary>
    ''' The copy of an automatic satin with its StartCap and EndCap added (AddCapAtEndpoint), as
    ''' it is drawn and stitched, or Nothing when it is not an automatic satin with a cap.
    ''' </summary>
    Public Function ReturnCappedSatin(Graphic As GraphicOject) As GraphicOject
        ' A cap counts only when it is neither "None" nor empty. Manual satins and non-satin
        ' objects always return Nothing.
        If (Graphic.TypeOfStichLine = "Satin" And Graphic.SatinManual = False) And
            ((Graphic.StartCap <> "None" And Graphic.StartCap <> "") Or
            (Graphic.EndCap <> "None" And Graphic.EndCap <> "")) Then

            Dim tmpg As GraphicOject

            ' The caps are added to a copy, so the original object's points stay unchanged.
            tmpg = CopyClass(Graphic)

            ' The end cap is applied first, at the index PathPoints.Count - 1 read from the copy
            ' at that moment. With no points, -1 is passed.
            If Graphic.EndCap <> "None" And Graphic.EndCap <> "" Then
                AddCapAtEndpoint(tmpg, tmpg.PathPoints.Count - 1, Graphic.EndCap)
            End If

            ' The start cap is always applied at point index 0.
            If Graphic.StartCap <> "None" And Graphic.StartCap <> "" Then
                AddCapAtEndpoint(tmpg, 0, Graphic.StartCap)
            End If
            Return tmpg
        End If
        ' Returning Nothing tells the caller to skip the capped path building.
        Return Nothing
    End Function

End Class
