Option Explicit On
Imports System.IO
Imports EmbroideryWare

Module VP3Format
    ''' <summary>
    ''' Writes the header with placeholder length fields, then one colour block per stitch block.
    ''' The placeholders are patched only after everything is written, because the lengths are known
    ''' only then.
    ''' </summary>
    Public Sub writeVP3(pattern As List(Of PesPECOutputModule.StitchBlocks), ByVal file As FileStream, fileName As String)

        Dim nextBlockOffset As Integer, stitchListOffset As Integer
        Dim previousState As Integer = 1
        Dim blockCount As Integer = 0
        Dim rgb As Color

        Dim bounds As Rectangle = PesPECOutputModule.StitchBlockGetBounds(pattern)

        Dim header As String = "%vsm%"
        file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)
        PesPECOutputModule.binaryWriteByte(file, 0)   ' File terminator

        header = "EmbroideryWare"
        file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)
        PesPECOutputModule.binaryWriteByte(file, 0)   ' File terminator
        PesPECOutputModule.binaryWriteByte(file, 2)	' Major version? (always 2 for v3 formats)
        PesPECOutputModule.binaryWriteByte(file, 0)	' Minor version? (always 0 it seems)

        ' This is a placeholder. It is overwritten at the end with the number of bytes that follow
        ' it.
        nextBlockOffset = file.Position
        PesPECOutputModule.binaryWriteInt(file, 0)

        header = Chr(0)
        file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)	' for v3, the header is instead a file terminator string

        ' Bounds are stored big-endian in 1/1000 mm, the design units (0.1 mm) times 100, so a
        ' right edge of 50 is written as 5000.
        PesPECOutputModule.binaryWriteIntBE(file, bounds.Right * 100)	' right (max x) - arbitrary?
        PesPECOutputModule.binaryWriteIntBE(file, bounds.Bottom * 100)	' bottom (max y) - arbitrary?
        PesPECOutputModule.binaryWriteIntBE(file, bounds.Left * 100)	' left (min x) - arbitrary?
        PesPECOutputModule.binaryWriteIntBE(file, bounds.Top * 100)	' top (min y) - arbitrary?

        PesPECOutputModule.binaryWriteInt(file, 0)	' unknown - always 0?
        PesPECOutputModule.binaryWriteByte(file, 0)

        blockCount = pattern.Count
        PesPECOutputModule.binaryWriteByte(file, blockCount)	' block count
        PesPECOutputModule.binaryWriteByte(file, 12)	' object count
        PesPECOutputModule.binaryWriteByte(file, 0)	' object index ?
        PesPECOutputModule.binaryWriteByte(file, 1)	' flags?
        PesPECOutputModule.binaryWriteByte(file, 0)	' 32 index ?
        PesPECOutputModule.binaryWriteByte(file, 3)	' 32 index ? (always 3)
        PesPECOutputModule.binaryWriteByte(file, 0)	' unknown - always 0?

        stitchListOffset = file.Position
        PesPECOutputModule.binaryWriteInt(file, 0)

        PesPECOutputModule.binaryWriteIntBE(file, 0)	' always 0?  - Maybe unknown counts.
        PesPECOutputModule.binaryWriteIntBE(file, 0)	' always 0?

        PesPECOutputModule.binaryWriteByte(file, 0)	' Unknown byte - always 0? maybe part of a stitch count and the remainder of a glitchy integer?
        PesPECOutputModule.binaryWriteByte(file, 0)
        PesPECOutputModule.binaryWriteByte(file, 0)

        PesPECOutputModule.binaryWriteIntBE(file, bounds.Right * 100)	' right (max x)
        PesPECOutputModule.binaryWriteIntBE(file, bounds.Bottom * 100)	' bottom (max y)
        PesPECOutputModule.binaryWriteIntBE(file, bounds.Left * 100)	' left (min x)
        PesPECOutputModule.binaryWriteIntBE(file, bounds.Top * 100)	' top (min y)

        PesPECOutputModule.binaryWriteIntBE(file, (bounds.Right - bounds.Left) * 100)
        PesPECOutputModule.binaryWriteIntBE(file, (bounds.Bottom - bounds.Top) * 100)

        header = Chr(0)
        file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)
        PesPECOutputModule.binaryWriteShortBE(file, 25700)
        PesPECOutputModule.binaryWriteIntBE(file, 4096)
        PesPECOutputModule.binaryWriteIntBE(file, 0)
        PesPECOutputModule.binaryWriteIntBE(file, 0)
        PesPECOutputModule.binaryWriteIntBE(file, 4096)

        header = "xxPP"
        file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)
        header = Chr(0)
        file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)
        PesPECOutputModule.binaryWriteShortBE(file, CType(blockCount, Short))

        For x As Integer = 0 To pattern.Count - 1
            Dim flags() As SByte = {New SByte, New SByte, New SByte, New SByte, New SByte, New SByte, New SByte, New SByte}

            If previousState = 0 Then
                PesPECOutputModule.binaryWriteByte(file, 0)
            End If
            PesPECOutputModule.binaryWriteByte(file, 0)
            PesPECOutputModule.binaryWriteByte(file, 5)	' block type - vp3 type, always 5 for stitches?
            PesPECOutputModule.binaryWriteByte(file, 0)

            ' This is a placeholder for the block length. It is patched with adjustment -3 once
            ' the block's stitches are written.
            Dim offsetToBlockHeader As Integer = file.Position
            PesPECOutputModule.binaryWriteInt(file, 0)

            PesPECOutputModule.binaryWriteIntBE(file, pattern(x).MyPoints(0).X * 100)	' min x - absolute
            PesPECOutputModule.binaryWriteIntBE(file, -pattern(x).MyPoints(0).Y * 100)	' min y - absolute

            previousState = 0	' an unknown value - not related to contiguity?

            ' write the block header
            rgb = GetColorFromIndex(pattern(x).ColorIndex)
            PesPECOutputModule.binaryWriteByte(file, 1)	' unknown
            PesPECOutputModule.binaryWriteByte(file, 0)	' color code
            PesPECOutputModule.binaryWriteByte(file, rgb.R)	' red
            PesPECOutputModule.binaryWriteByte(file, rgb.G)	' green
            PesPECOutputModule.binaryWriteByte(file, rgb.B)	' blue
            PesPECOutputModule.binaryWriteByte(file, 0)	' unknown
            PesPECOutputModule.binaryWriteByte(file, 0)	' unknown
            PesPECOutputModule.binaryWriteByte(file, 0)	' unknown

            PesPECOutputModule.binaryWriteByte(file, 5)	' name length???
            PesPECOutputModule.binaryWriteByte(file, 40)
            header = Chr(0)
            file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)
            header = "#" & rgb.R.ToString("x2") & rgb.G.ToString("x2") & rgb.B.ToString("x2")
            file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)
            header = Chr(0)
            file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)	' name terminator (?)
            PesPECOutputModule.binaryWriteIntBE(file, 0)	' unknown
            PesPECOutputModule.binaryWriteIntBE(file, 0)	' unknown

            header = Chr(0)
            file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)
            header = Chr(0)
            file.Write(System.Text.Encoding.ASCII.GetBytes(header), 0, header.Count)

            ' set stitch start point
            Dim offsetToStitchListCount As Integer = file.Position
            PesPECOutputModule.binaryWriteInt(file, 0)	' total number of colour-change and stitch records
            PesPECOutputModule.binaryWriteByte(file, 10)
            PesPECOutputModule.binaryWriteByte(file, 246)
            PesPECOutputModule.binaryWriteByte(file, 0)

            ' convert (if necessary) to short relative offsets, the first from the block's start
            Dim lastPointX As Double = pattern(x).MyPoints(0).X, lastPointY As Double = pattern(x).MyPoints(0).Y
            For i As Integer = 0 To pattern(x).MyPoints.Count - 1
                Dim pX, pY As Integer
                Dim p As Point = pattern(x).MyPoints(i)
                ' Offsets are in the design units (0.1 mm), so a move from 12 to 15 gives 3. The
                ' position advances by the written offset rather than the raw point.
                pX = p.X - lastPointX
                pY = p.Y - lastPointY
                lastPointX += pX
                lastPointY += pY

                ' One signed byte per axis holds at most ±127 units, which is 12.7 mm. Larger
                ' moves use an 8-byte record: 0x80 0x01, then 16-bit big-endian X and Y, then 0x80
                ' 0x02.
                If pX < -127 OrElse pX > 127 OrElse pY < -127 OrElse pY > 127 Then
                    ' if the offset is too big to store as a short, write as a full record
                    PesPECOutputModule.binaryWriteByte(file, 128)
                    PesPECOutputModule.binaryWriteByte(file, 1)
                    PesPECOutputModule.binaryWriteShortBE(file, pX)
                    PesPECOutputModule.binaryWriteShortBE(file, pY)
                    PesPECOutputModule.binaryWriteByte(file, 128)
                    PesPECOutputModule.binaryWriteByte(file, 2)
                Else
                    ' otherwise write as a short relative offset
                    PesPECOutputModule.binaryWriteByte(file, CByte(pX And &HFF))
                    PesPECOutputModule.binaryWriteByte(file, CByte(pY And &HFF))
                End If

            Next
            ' time to patch bytecounts - if they're adjusted for length, it won't reflect multi-byte stitch lengths or stitch count
            vp3PatchByteCount(file, offsetToStitchListCount, -4)

            vp3PatchByteCount(file, offsetToBlockHeader, -3)
        Next

        ' time to patch bytecounts - if they're adjusted for length, it won't reflect multi-byte stitch lengths or stitch count
        vp3PatchByteCount(file, stitchListOffset, -4)
        vp3PatchByteCount(file, nextBlockOffset, -4)

    End Sub
    ''' <summary>
    ''' Writes the big-endian count pos - offset + adjustment at offset, then returns to the end so
    ''' writing can continue. With -4 the 4-byte field itself is excluded: a field at 100 with the
    ''' end at 160 gives 56.
    ''' </summary>
    Private Sub vp3PatchByteCount(file As FileStream, offset As Integer, adjustment As Integer)
        Dim pos As Integer = file.Position
        file.Position = offset
        PesPECOutputModule.binaryWriteIntBE(file, pos - offset + adjustment)
        file.Position = pos
    End Sub

    ''' <summary>
    ''' The hoop count comes from the first object. The list must therefore be non-empty, and every
    ''' object needs at least that many MultiHoop entries. A hoop with no stitched object produces
    ''' no file.
    ''' </summary>
    Public Sub ExportVP3File(MyGraphicObjects As List(Of GraphicOject), filename As String)
        Dim stitchBLocks As New List(Of PesPECOutputModule.StitchBlocks)
        For hoop = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
            Dim atLeastOneIsStitched As Boolean = False
            For Each MyGraphicObject In MyGraphicObjects
                If MyGraphicObject.MultiHoop(hoop).IsStitched Then
                    atLeastOneIsStitched = True
                    Exit For
                End If
            Next
            If atLeastOneIsStitched = False Then Continue For

            ' Keeps the text before the first ".vp3", matched case-sensitively. For "design.vp3",
            ' hoop 0 writes "design.vp3" and hoop 2 writes "design H2.vp3".
            Dim hoopString() As String = Split(filename, ".vp3")
            If hoop = 0 Then
                hoopString(0) += ".vp3"
            Else
                hoopString(0) += " H" & hoop & ".vp3"
            End If
            ' OpenWrite does not truncate an existing file, so the old file is deleted first.
            ' Otherwise a shorter export would leave stale bytes at the end. A failed delete, for
            ' example when the file is missing, is ignored.
            Try
                IO.File.Delete(hoopString(0))
            Catch ex As Exception
            End Try
            Using stream As FileStream = IO.File.OpenWrite(hoopString(0))
                writeVP3(Misc.CreateStitchBlocks(MyGraphicObjects, hoop, 1.0F, 0), stream, filename)
            End Using
        Next
    End Sub

End Module
