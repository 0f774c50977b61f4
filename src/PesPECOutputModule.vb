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

End Module
