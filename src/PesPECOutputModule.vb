Imports System.IO
Imports EmbroideryWare

''' <summary>
''' Stitch blocks shared by every machine-file writer, the byte writers they use (little-endian by
''' default, BE for big-endian), and the Brother PES and PEC writers.
''' </summary>
Module PesPECOutputModule

    ''' <summary>
    ''' The stitches of one colour, in machine units.
    ''' </summary>
    Public Class StitchBlocks
        Public ColorIndex As Integer
        Public Comments As String = ""
        Public MyPoints As New List(Of Point)
    End Class

    Public Sub binaryWriteByte(file As FileStream, value As Integer)
        file.WriteByte(CByte(value And &HFF))
    End Sub

    Public Sub binaryWriteShort(file As FileStream, value As Integer)
        binaryWriteByte(file, value)
        binaryWriteByte(file, value >> 8)
    End Sub

    Public Sub binaryWriteInt(file As FileStream, value As Integer)
        binaryWriteShort(file, value)
        binaryWriteShort(file, value >> 16)
    End Sub

    Public Sub binaryWriteShortBE(file As FileStream, value As Integer)
        binaryWriteByte(file, value >> 8)
        binaryWriteByte(file, value)
    End Sub

    Public Sub binaryWriteUShortBE(file As FileStream, value As Integer)
        binaryWriteShortBE(file, value)
    End Sub

    Public Sub binaryWriteIntBE(file As FileStream, value As Integer)
        binaryWriteShortBE(file, value >> 16)
        binaryWriteShortBE(file, value)
    End Sub

    Public Sub binaryWriteUIntBE(file As FileStream, value As Long)
        binaryWriteShortBE(file, CInt((value >> 16) And &HFFFF))
        binaryWriteShortBE(file, CInt(value And &HFFFF))
    End Sub

    ''' <summary>
    ''' Smallest rectangle holding every point of every block.
    ''' </summary>
    Public Function StitchBlockGetBounds(Blocks As List(Of StitchBlocks)) As Rectangle
        Dim Points = Blocks.SelectMany(Function(Block) Block.MyPoints).ToList
        If Points.Count = 0 Then Return Rectangle.Empty
        Dim MinX = Points.Min(Function(P) P.X), MinY = Points.Min(Function(P) P.Y)
        Return Rectangle.FromLTRB(MinX, MinY, Points.Max(Function(P) P.X), Points.Max(Function(P) P.Y))
    End Function

    ''' <summary>
    ''' Smallest rectangle holding the stitches of every graphic.
    ''' </summary>
    Public Function StitchBlockGetBounds(Graphics As List(Of GraphicOject)) As Rectangle
        Dim Block As New StitchBlocks
        For Each Graphic In Graphics
            For Each P In Graphic.StichLinePoints
                Block.MyPoints.Add(New Point(CInt(P.X), CInt(P.Y)))
            Next
        Next
        Return StitchBlockGetBounds(New List(Of StitchBlocks) From {Block})
    End Function

    ''' <summary>
    ''' True when stitch i of the graphic opens a new block: the first stitch of the design, or a
    ''' stitch whose thread colour differs from the current one. ColorIndex, ColorIDRef (the number
    ''' of blocks opened) and Comments then describe the new block.
    ''' </summary>
    Public Function ChangeColorIfNeededPESAndOthers(i As Integer, Graphic As GraphicOject, ByRef ColorIndex As Integer, ByRef ColorIDRef As Integer, ByRef Comments As String) As Boolean
        Dim StitchColor As Integer = Graphic.ColorNumber
        If i < Graphic.StitchLineInfo.Count Then StitchColor = Graphic.StitchLineInfo(i).ColorNumber
        If ColorIDRef > 0 And StitchColor = ColorIndex Then Return False
        ColorIndex = StitchColor
        ColorIDRef += 1
        Comments = Graphic.Comments
        Return True
    End Function

    ''' <summary>
    ''' Writes one Brother PES file (version 1, with its PEC part) per hoop that has a stitched
    ''' object: "name.pes" for hoop 0 and "name Hn.pes" for hoop n. Always returns 1.
    ''' </summary>
    Public Function ExportPESFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String) As Integer
        ExportBrotherFile(MyGraphicObjects, filename, ".pes")
        Return 1
    End Function

    ''' <summary>
    ''' Writes one Brother PEC file per hoop that has a stitched object, named as ExportPESFile
    ''' names them. Always returns 1.
    ''' </summary>
    Public Function ExportPECFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String) As Integer
        ExportBrotherFile(MyGraphicObjects, filename, ".pec")
        Return 1
    End Function

    Private Sub ExportBrotherFile(MyGraphicObjects As List(Of GraphicOject), filename As String, Extension As String)
        For Hoop As Integer = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
            Dim ThisHoop As Integer = Hoop
            If Not MyGraphicObjects.Any(Function(Graphic) Graphic.MultiHoop(ThisHoop).IsStitched) Then Continue For
            Dim HoopFileName As String = Split(filename, Extension)(0)
            If Hoop = 0 Then
                HoopFileName &= Extension
            Else
                HoopFileName &= " H" & Hoop & Extension
            End If
            Dim Label As String = Split(My.Computer.FileSystem.GetName(HoopFileName), ".")(0)
            Dim Pattern = Misc.CreateStitchBlocks(MyGraphicObjects, Hoop, 1.0F, 0)
            Using MyStream As New FileStream(HoopFileName, FileMode.Create, FileAccess.Write)
                If Extension = ".pes" Then
                    writePes(Pattern, MyStream, Label)
                Else
                    WriteAscii(MyStream, "#PEC0001")
                    writePec(Pattern, MyStream, Label)
                End If
            End Using
        Next
    End Sub

    Private Sub WriteAscii(file As FileStream, Text As String)
        For Each Character In Text
            binaryWriteByte(file, AscW(Character))
        Next
    End Sub

    ''' <summary>
    ''' PES version 1: the header points at the PEC part, then one CEmbOne object whose CSewSeg
    ''' holds a segment per colour block (design units of 0.1 mm, Y down).
    ''' </summary>
    Public Sub writePes(pattern As List(Of StitchBlocks), file As FileStream, Label As String)
        Dim Bounds As Rectangle = StitchBlockGetBounds(pattern)
        WriteAscii(file, "#PES0001")
        Dim PecOffsetPosition As Long = file.Position
        binaryWriteInt(file, 0)
        binaryWriteShort(file, If(Bounds.Width > 1000 Or Bounds.Height > 1000, 1, 0))
        binaryWriteShort(file, 1)
        binaryWriteShort(file, 1)
        binaryWriteShort(file, &HFFFF)
        binaryWriteShort(file, 0)
        binaryWriteShort(file, 7)
        WriteAscii(file, "CEmbOne")
        For Repeat = 1 To 2
            binaryWriteShort(file, Bounds.Left)
            binaryWriteShort(file, Bounds.Top)
            binaryWriteShort(file, Bounds.Right)
            binaryWriteShort(file, Bounds.Bottom)
        Next
        For Each Value As Single In {1, 0, 0, 1, 0, 0}
            binaryWriteInt(file, BitConverter.ToInt32(BitConverter.GetBytes(Value), 0))
        Next
        binaryWriteShort(file, 1)
        binaryWriteShort(file, 0)
        binaryWriteShort(file, 0)
        binaryWriteShort(file, Bounds.Width)
        binaryWriteShort(file, Bounds.Height)
        For i = 1 To 8
            binaryWriteByte(file, 0)
        Next
        binaryWriteShort(file, pattern.Count)
        binaryWriteShort(file, &HFFFF)
        binaryWriteShort(file, 0)
        binaryWriteShort(file, 7)
        WriteAscii(file, "CSewSeg")
        For i = 0 To pattern.Count - 1
            If i > 0 Then binaryWriteShort(file, &H8003)
            binaryWriteShort(file, 0)
            binaryWriteShort(file, pattern(i).ColorIndex)
            binaryWriteShort(file, pattern(i).MyPoints.Count)
            For Each MyPoint In pattern(i).MyPoints
                binaryWriteShort(file, MyPoint.X)
                binaryWriteShort(file, MyPoint.Y)
            Next
        Next
        binaryWriteShort(file, pattern.Count)
        For i = 0 To pattern.Count - 1
            binaryWriteShort(file, i)
            binaryWriteShort(file, pattern(i).ColorIndex)
        Next
        binaryWriteShort(file, 0)
        binaryWriteShort(file, 0)
        Dim PecOffset As Long = file.Position
        file.Position = PecOffsetPosition
        binaryWriteInt(file, CInt(PecOffset))
        file.Position = PecOffset
        writePec(pattern, file, Label)
    End Sub

    ''' <summary>
    ''' The PEC part: label, colour list (PES thread table indexes), sizes, the stitches as moves
    ''' from the origin (7 bits, or 12 bits with jump flag for long moves), colour changes FE B0,
    ''' end FF, then the icons: one of the whole design and one per colour block (WritePecIcon).
    ''' </summary>
    Public Sub writePec(pattern As List(Of StitchBlocks), file As FileStream, Label As String)
        Dim Bounds As Rectangle = StitchBlockGetBounds(pattern)
        Dim Start As Long = file.Position
        WriteAscii(file, "LA:" & Left(Label, 16).PadRight(16) & vbCr)
        WriteAscii(file, Space(12))
        binaryWriteByte(file, &HFF)
        binaryWriteByte(file, 0)
        binaryWriteByte(file, 6)
        binaryWriteByte(file, 38)
        WriteAscii(file, Space(12))
        binaryWriteByte(file, pattern.Count - 1)
        For Each Block In pattern
            binaryWriteByte(file, Block.ColorIndex)
        Next
        WriteAscii(file, Space(463 - pattern.Count))
        binaryWriteShort(file, 0)
        Dim ThumbnailOffsetPosition As Long = file.Position
        WriteAscii(file, "   ")
        binaryWriteByte(file, &H31)
        binaryWriteByte(file, &HFF)
        binaryWriteByte(file, &HF0)
        binaryWriteShort(file, Bounds.Width)
        binaryWriteShort(file, Bounds.Height)
        binaryWriteShort(file, &H1E0)
        binaryWriteShort(file, &H1B0)
        binaryWriteShortBE(file, &H9000 Or (-Bounds.Left And &HFFF))
        binaryWriteShortBE(file, &H9000 Or (-Bounds.Top And &HFFF))
        Dim CurrentX, CurrentY As Integer
        For i = 0 To pattern.Count - 1
            If i > 0 Then
                binaryWriteByte(file, &HFE)
                binaryWriteByte(file, &HB0)
                binaryWriteByte(file, If(i Mod 2 = 1, 2, 1))
            End If
            For Each MyPoint In pattern(i).MyPoints
                Dim dx As Integer = MyPoint.X - CurrentX, dy As Integer = MyPoint.Y - CurrentY
                Dim Steps As Integer = Math.Max(1, CInt(Math.Ceiling(Math.Max(Math.Abs(dx), Math.Abs(dy)) / 2047.0)))
                For s = 1 To Steps
                    Dim StepX As Integer = dx * s \ Steps - dx * (s - 1) \ Steps
                    Dim StepY As Integer = dy * s \ Steps - dy * (s - 1) \ Steps
                    pecEncode(file, StepX, StepY, Math.Abs(StepX) > 121 Or Math.Abs(StepY) > 121)
                Next
                CurrentX = MyPoint.X
                CurrentY = MyPoint.Y
            Next
        Next
        binaryWriteByte(file, &HFF)
        Dim ThumbnailOffset As Long = file.Position - (Start + 512)
        WritePecIcon(file, pattern, Bounds)
        For Each Block In pattern
            WritePecIcon(file, New List(Of StitchBlocks) From {Block}, Bounds)
        Next
        Dim EndPosition As Long = file.Position
        file.Position = ThumbnailOffsetPosition
        binaryWriteByte(file, CInt(ThumbnailOffset))
        binaryWriteByte(file, CInt(ThumbnailOffset >> 8))
        binaryWriteByte(file, CInt(ThumbnailOffset >> 16))
        file.Position = EndPosition
    End Sub

    ''' <summary>
    ''' One 48 x 38 pixel PEC icon, 6 bytes a row from the top, the leftmost pixel of a byte in its
    ''' lowest bit: the stitches of each of Blocks drawn as lines, with Bounds (the whole design)
    ''' scaled to fit inside a 2 pixel margin and centred, so every colour's icon shows its part
    ''' where it lies in the design.
    ''' </summary>
    Private Sub WritePecIcon(file As FileStream, Blocks As List(Of StitchBlocks), Bounds As Rectangle)
        Dim Scale As Single = Math.Min(43.0F / Math.Max(1, Bounds.Width), 33.0F / Math.Max(1, Bounds.Height))
        Dim Left As Single = (47 - Bounds.Width * Scale) / 2, Top As Single = (37 - Bounds.Height * Scale) / 2
        Using Icon As New Bitmap(48, 38), Drawing As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Icon)
            For Each Block In Blocks.Where(Function(b) b.MyPoints.Count > 1)
                Drawing.DrawLines(Pens.Black, Block.MyPoints.Select(Function(P) New PointF(Left + (P.X - Bounds.Left) * Scale, Top + (P.Y - Bounds.Top) * Scale)).ToArray)
            Next
            For y = 0 To 37
                For Column = 0 To 5
                    Dim Bits As Integer = 0
                    For Bit = 0 To 7
                        If Icon.GetPixel(Column * 8 + Bit, y).A > 0 Then Bits = Bits Or (1 << Bit)
                    Next
                    binaryWriteByte(file, Bits)
                Next
            Next
        End Using
    End Sub

    ''' <summary>
    ''' One move: each axis as a 7-bit byte when it fits (-64 to 63) and the move is not a jump,
    ''' else as a big-endian 12-bit value with bit 15 set and the jump flag (&H1000) when asked.
    ''' </summary>
    Public Sub pecEncode(file As FileStream, dx As Integer, dy As Integer, Jump As Boolean)
        Dim IsShort As Boolean = Not Jump And dx >= -64 And dx <= 63 And dy >= -64 And dy <= 63
        For Each Value In {dx, dy}
            If IsShort Then
                binaryWriteByte(file, Value And &H7F)
            Else
                binaryWriteShortBE(file, &H8000 Or If(Jump, &H1000, 0) Or (Value And &HFFF))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the stitches of a PES or PEC file from its PEC part: one block per colour, points in
    ''' design units from the origin, ColorIndex from the PES thread table.
    ''' </summary>
    Public Function ReadPESFile(FileName As String) As List(Of StitchBlocks)
        Dim Bytes As Byte() = IO.File.ReadAllBytes(FileName)
        Dim PecStart As Integer = 8
        If Text.Encoding.ASCII.GetString(Bytes, 0, 4) = "#PES" Then PecStart = BitConverter.ToInt32(Bytes, 8)
        Dim Blocks As New List(Of StitchBlocks)
        For i = 0 To Bytes(PecStart + 48)
            Blocks.Add(New StitchBlocks With {.ColorIndex = Bytes(PecStart + 49 + i)})
        Next
        Dim Position As Integer = PecStart + 532
        Dim X, Y, Block As Integer
        Do While Bytes(Position) <> &HFF
            If Bytes(Position) = &HFE And Bytes(Position + 1) = &HB0 Then
                Position += 3
                Block = Math.Min(Block + 1, Blocks.Count - 1)
                Continue Do
            End If
            X += pecDecode(Bytes, Position)
            Y += pecDecode(Bytes, Position)
            Blocks(Block).MyPoints.Add(New Point(X, Y))
        Loop
        Return Blocks
    End Function

    Private Function pecDecode(Bytes As Byte(), ByRef Position As Integer) As Integer
        Dim Value As Integer = Bytes(Position)
        Position += 1
        If (Value And &H80) <> 0 Then
            Value = ((Value And &HF) << 8) Or Bytes(Position)
            Position += 1
            If Value >= &H800 Then Value -= &H1000
        ElseIf Value >= &H40 Then
            Value -= &H80
        End If
        Return Value
    End Function

    ''' <summary>
    ''' A graphic in the block's PES thread colour whose path and stitches are the block's points.
    ''' </summary>
    Public Function CreateGraphicFromStitchBlock(Block As StitchBlocks) As GraphicOject
        Dim NewGraphic As GraphicOject = CreateNewGraphObject()
        NewGraphic.ColorNumber = Block.ColorIndex
        NewGraphic.Color = Misc.GetColorFromIndex(Block.ColorIndex)
        NewGraphic.AddStitchesToLines = False
        For Each MyPoint In Block.MyPoints
            NewGraphic.PathPoints.Add(MyPoint)
            NewGraphic.PointTypes.Add("EndPoint")
            NewGraphic.NodeSnaps.Add(New NodeSnapsClass)
            NewGraphic.StichLinePoints.Add(MyPoint)
            NewGraphic.StitchLineInfo.Add(New StitchPointProperties(-1, 0, False, False, False, ReturnAppliqueType(NewGraphic.AppliqueStep), NewGraphic.ColorNumber, NewGraphic.Comments))
        Next
        NewGraphic.StitchesNeedUpdate = False
        Return NewGraphic
    End Function

End Module
