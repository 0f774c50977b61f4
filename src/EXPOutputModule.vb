' Writes a design's stitch blocks out as an EXP stitch file, one per stitched hoop, and on request
' also writes a companion .inf thread-colour file and a 100-by-100 .bmp preview. ExportEXPFile
' picks the hoops, builds their stitch blocks and opens each destination. WriteExp turns points
' into relative moves that EXPEncode packs into bytes, WriteInf writes one colour record per
' block, and WriteBMP plots points onto a grid that SetPixelsOfImage copies into a bitmap.
' WriteInf reads the ExpThreadColors table that BuildEXPColorTable fills, so that table has to be
' built before an export asks for .inf output.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Imaging
Imports EmbroideryWare

Module EXPOutputModule

    ''' <summary>
    ''' Flag values EXPEncode switches on; pass exactly one per call, since a combined value such as
    ''' EXP_JUMP Or EXP_TRIM matches no case and writes nothing.
    ''' </summary>
    Public Const EXP_NORMAL = &H0
    Public Const EXP_JUMP = &H1
    Public Const EXP_TRIM = &H2

    Public Const EXP_STOP = &H4
    Public Const EXP_END = &H10

    ''' <summary>
    ''' Writes the .inf colour file: a 16-byte header of four big-endian 32-bit values, then one
    ''' record per stitch block. The third header value starts as 0 and is patched after the
    ''' records, so the stream must be seekable and start at position 0.
    ''' </summary>
    Public Sub WriteInf(ByVal pattern As List(Of PesPECOutputModule.StitchBlocks), ByVal file As FileStream, ByVal fileName As String)
        Dim str As String
        Dim enc As System.Text.Encoding
        Dim tempColor As Color = New Color
        Dim ThreadIndex As Integer
        Dim i As Integer

        Call PesPECOutputModule.binaryWriteUIntBE(file, 1)
        Call PesPECOutputModule.binaryWriteUIntBE(file, 8)
        Call PesPECOutputModule.binaryWriteUIntBE(file, 0)
        ' The fourth header value is the record count, which matches the number of loop passes
        ' below.
        Call PesPECOutputModule.binaryWriteUIntBE(file, pattern.Count)

        For i = 0 To pattern.Count - 1
            str = New String(Chr(0), 50)
            tempColor = Color.Empty
            ' The block colour is replaced by the ExpThreadColors entry at the index
            ' FindMatchingColor returns, so the RGB written is the table colour, not the design
            ' colour, and the description names that thread.
            tempColor = GetColorFromIndex(pattern(i).ColorIndex)
            ThreadIndex = FindMatchingColor(tempColor, ExpThreadColors)
            tempColor = ExpThreadColors(ThreadIndex).Color
            ' The record text is a fixed seven-letter ASCII prefix, a NUL separator and the thread
            ' description, which makes 11 characters for Red.
            str = "BERNINA" & Chr(0) & ExpThreadColors(ThreadIndex).Description


            ' The size covers the whole record including this field: 2 size + 2 index + 3 RGB + 2
            ' needle + text + 1 terminator = 10 + text length, so Red gives 21.
            Call PesPECOutputModule.binaryWriteUShortBE(file, 10 + str.Length) ' block size
            ' Record and needle numbers are both the 1-based block position, so block 0 is written
            ' as 1.
            Call PesPECOutputModule.binaryWriteUShortBE(file, i + 1)
            Call PesPECOutputModule.binaryWriteByte(file, tempColor.R)
            Call PesPECOutputModule.binaryWriteByte(file, tempColor.G)
            Call PesPECOutputModule.binaryWriteByte(file, tempColor.B)
            Call PesPECOutputModule.binaryWriteUShortBE(file, i + 1) ' Needle
            enc = System.Text.Encoding.ASCII
            ' ASCII encoding gives one byte per character, turning non-ASCII characters into
            ' question marks, so the byte count equals str.Count and agrees with the size written
            ' above.
            file.Write(enc.GetBytes(str), 0, str.Count)
            Call PesPECOutputModule.binaryWriteByte(file, 0)
        Next

        ' The file length minus the 8 bytes before the patched field; with one Red record that is
        ' 16 + 21 - 8 = 29. Length is a Long narrowed to Integer here.
        Dim fileSize As Integer = file.Length - 8
        ' Seeking back overwrites the 0 placeholder written third in the header.
        file.Position = 8
        Call PesPECOutputModule.binaryWriteUIntBE(file, fileSize)

    End Sub

    ''' <summary>
    ''' Saves a 100-by-100 preview of the stitch points at fileName. It scales the design's bounds
    ''' uniformly so the longer side spans the grid, and it creates its own file rather than taking
    ''' a stream.
    ''' </summary>
    Public Sub WriteBMP(ByVal pattern As List(Of PesPECOutputModule.StitchBlocks), ByVal fileName As String)
        Dim bounds As Rectangle = PesPECOutputModule.StitchBlockGetBounds(pattern)
        Dim hScale, Vscale As Single
        Dim PTop, PLeft As Integer

        PTop = bounds.Top
        PLeft = bounds.Left

        Dim width As Integer = bounds.Width
        Dim height As Integer = bounds.Height


        ' One factor for both axes keeps the aspect ratio: bounds 200 wide and 50 high give 0.5,
        ' so the design fills 100 by 25 cells and the rest stays white.
        If height > width Then
            hScale = 100 / height
            Vscale = 100 / height
        Else
            hScale = 100 / width
            Vscale = 100 / width
        End If

        ' Indexed (x, y), the order SetPixelsOfImage reads it; white remains in every cell no
        ' point reaches.
        Dim GridPattern(0 To 99, 0 To 99) As Color
        Dim i, j As Integer
        Dim x As Integer
        For i = 0 To 99
            For j = 0 To 99
                GridPattern(i, j) = Color.White
            Next
        Next

        For Each stitchblock In pattern
            For Each point In stitchblock.MyPoints
                ' Points are measured from the bounds' top-left corner. A point on the right edge
                ' of a 200-wide design maps to 200 * 0.5 = 100, one past the grid, and the clamps
                ' below pull it back to 99.
                x = roundDouble((point.X - PLeft) * Vscale)
                Dim y = roundDouble((point.Y - PTop) * hScale)

                If x < 0 Then
                    x = 0
                End If
                If x > 99 Then
                    x = 99
                End If
                If y < 0 Then
                    y = 0
                End If
                If y > 99 Then
                    y = 99
                End If

                ' Each point colours only its own cell, with no lines between points, and a later
                ' point overwrites an earlier one in a shared cell. The colour comes from
                ' PESThreadColors, not from the EXP table WriteInf uses.
                GridPattern(x, y) = PESThreadColors(stitchblock.ColorIndex).Color
            Next
        Next

        Dim PatternBitmap As New Bitmap(100, 100)
        SetPixelsOfImage(PatternBitmap, GridPattern)
        ' Saved in BMP format whatever extension fileName carries.
        PatternBitmap.Save(fileName, ImageFormat.Bmp)
        PatternBitmap.Dispose()
    End Sub

    ''' <summary>
    ''' Appends one command to the EXP stream: two bytes for a normal stitch, or four bytes starting
    ''' with 0x80 for a control record. dx and dy are signed single-byte deltas, so callers keep
    ''' them within -128 to 127.
    ''' </summary>
    Public Sub EXPEncode(ByVal file As FileStream, ByVal dx As SByte, ByVal dy As SByte, ByVal flags As Integer)
        Dim b(3) As Byte
        Select Case flags
            ' Stop record 0x80 0x01 followed by the deltas; WriteExp only ever sends 0,0 here,
            ' between colour blocks.
            Case EXP_STOP
                b(0) = &H80
                b(1) = &H1
                ' A negative SByte is stored as its two's-complement byte by adding 256, so -5
                ' becomes 251.
                If (dx < 0) Then
                    b(2) = 256 + dx
                Else
                    b(2) = dx
                End If
                If (dy < 0) Then
                    b(3) = 256 + dy
                Else
                    b(3) = dy
                End If
                PesPECOutputModule.binaryWriteByte(file, b(0))
                PesPECOutputModule.binaryWriteByte(file, b(1))
                PesPECOutputModule.binaryWriteByte(file, b(2))
                PesPECOutputModule.binaryWriteByte(file, b(3))
            ' End record 0x80 0x10 0 0, which ignores dx and dy.
            Case EXP_END
                b(0) = &H80
                b(1) = EXP_END
                b(2) = 0
                b(3) = 0
                PesPECOutputModule.binaryWriteByte(file, b(0))
                PesPECOutputModule.binaryWriteByte(file, b(1))
                PesPECOutputModule.binaryWriteByte(file, b(2))
                PesPECOutputModule.binaryWriteByte(file, b(3))
            ' Trim and jump share one encoding, 0x80 0x02 followed by the deltas, so the output
            ' does not distinguish them.
            Case EXP_TRIM, EXP_JUMP
                b(0) = &H80
                b(1) = &H2
                If (dx < 0) Then
                    b(2) = 256 + dx
                Else
                    b(2) = dx
                End If
                If (dy < 0) Then
                    b(3) = 256 + dy
                Else
                    b(3) = dy
                End If
                PesPECOutputModule.binaryWriteByte(file, b(0))
                PesPECOutputModule.binaryWriteByte(file, b(1))
                PesPECOutputModule.binaryWriteByte(file, b(2))
                PesPECOutputModule.binaryWriteByte(file, b(3))
            Case EXP_NORMAL
                If (dx < 0) Then
                    b(0) = 256 + dx
                Else
                    b(0) = dx
                End If
                If (dy < 0) Then
                    b(1) = 256 + dy
                Else
                    b(1) = dy
                End If
                PesPECOutputModule.binaryWriteByte(file, b(0))
                PesPECOutputModule.binaryWriteByte(file, b(1))
        End Select
    End Sub

    ''' <summary>
    ''' Writes every block's points as moves relative to the previous point, starting from (0,0).
    ''' ptx and pty carry across blocks, so a block's first stitch is measured from the last point
    ''' of the block before. No end record is written.
    ''' </summary>
    Public Sub WriteExp(ByVal pattern As List(Of PesPECOutputModule.StitchBlocks), ByVal file As FileStream, ByVal fileName As String)
        Dim buf(3) As Byte
        Dim dx, dy, distX, distY, tx, ty As Integer
        Dim entasks As Integer
        Dim n As Integer
        Dim ptx, pty As Integer

        For n = 0 To pattern.Count - 1
            For Each point In pattern(n).MyPoints
                dx = point.X - ptx
                ' Y is negated on output, so a point lower in the design gives a negative dy; pty
                ' stores the negated Y to match.
                dy = -point.Y - pty
                ' A move of 127 or more on either axis is split into equal jumps, because one
                ' command carries at most a signed byte.
                If Math.Abs(dx) >= 127 OrElse Math.Abs(dy) >= 127 Then
                    If Math.Abs(dx) > Math.Abs(dy) Then
                        ' The jump count keeps each step under 128 on the longer axis: dx = 300
                        ' gives Ceiling(2.36) = 3.
                        entasks = Math.Ceiling(Math.Abs(dx) / 127)
                    Else
                        entasks = Math.Ceiling(Math.Abs(dy) / 127)
                    End If

                    tx = 0
                    ty = 0
                    ' The division is floating-point and the Integer assignment rounds it, so the
                    ' steps can miss dx: dx = 260 gives 3 steps of Round(86.67) = 87, totalling
                    ' 261.
                    distX = dx / entasks
                    distY = dy / entasks

                    For i As Integer = 0 To entasks - 1
                        tx += distX
                        ty += distY
                        EXPEncode(file, distX, distY, EXP_JUMP)
                    Next

                    ' The remainder after the jumps lands as a normal stitch so the needle ends on
                    ' the true point. Here it is 260 - 261 = -1; when the division is exact, the
                    ' remainder is a 0,0 stitch.
                    EXPEncode(file, dx - tx, dy - ty, EXP_NORMAL)
                Else
                    EXPEncode(file, dx, dy, EXP_NORMAL)
                End If
                ' Jumps plus remainder sum exactly to dx and dy, so the encoded position now
                ' equals this point, which becomes the base for the next delta.
                ptx = point.X
                pty = -point.Y
            Next

            ' A stop separates consecutive blocks, so n blocks give n - 1 stops.
            If n <> pattern.Count - 1 Then EXPEncode(file, 0, 0, EXP_STOP)
        Next
        Dim BackToPreviousCol As String = Chr(26)

    End Sub

    ''' <summary>
    ''' Writes one EXP file per stitched hoop, plus .inf and .bmp files when OutputUSBEXP is set.
    ''' The hoop count comes from the first graphic object, so the list must be non-empty and every
    ''' object needs at least that many MultiHoop entries.
    ''' </summary>
    Public Sub ExportEXPFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String, ByVal OutputUSBEXP As Boolean)
        Dim i As Integer
        Dim ThisStitchBlock As Collections.Generic.List(Of PesPECOutputModule.StitchBlocks) = New Collections.Generic.List(Of PesPECOutputModule.StitchBlocks)

        For i = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
            Dim OnFound As Boolean = False
            ' A hoop is exported if any object is stitched in it; a hoop with none writes no files
            ' at all.
            For Each thisGraphicObject As GraphicOject In MyGraphicObjects
                If thisGraphicObject.MultiHoop(i).IsStitched = True Then
                    OnFound = True
                    Exit For
                End If
            Next
            If OnFound = True Then
                ThisStitchBlock = CreateStitchBlocks(MyGraphicObjects, i, 1, 2)

                Dim tokens() As String
                Dim destFile As FileStream
                ' Split is case-sensitive, and tokens(0) is the text before the first .exp. With i
                ' = 2, design.exp becomes design H2.exp, while design.EXP has no match and becomes
                ' design.EXP.exp.
                tokens = Split(filename, ".exp")
                If i = 0 Then
                    tokens(0) += ".exp"
                Else
                    tokens(0) += " H" & CStr(i) & ".exp"
                End If
                Try
                    ' Any existing file is removed first because File.OpenWrite does not truncate;
                    ' errors from the delete are ignored.
                    System.IO.File.Delete(tokens(0))
                Catch ex As Exception

                End Try
                destFile = IO.File.OpenWrite(tokens(0))
                ' Finally closes the stream even when writing throws; the exception still reaches
                ' the caller and stops the remaining hoops.
                Try
                    Call WriteExp(ThisStitchBlock, destFile, filename)
                Finally
                    destFile.Close()
                End Try

                If OutputUSBEXP = True Then
                    ' Split again because tokens(0) already has the .exp suffix appended.
                    tokens = Split(filename, ".exp")
                    If i = 0 Then
                        tokens(0) += ".inf"
                    Else
                        tokens(0) += " H" & CStr(i) & ".inf"
                    End If

                    Try
                        System.IO.File.Delete(tokens(0))
                    Catch ex As Exception

                    End Try
                    destFile = IO.File.OpenWrite(tokens(0))
                    Try
                        Call WriteInf(ThisStitchBlock, destFile, filename)
                    Finally
                        destFile.Close()
                    End Try
                End If

                If OutputUSBEXP = True Then
                    tokens = Split(filename, ".exp")
                    If i = 0 Then
                        tokens(0) += ".bmp"
                    Else
                        tokens(0) += " H" & CStr(i) & ".bmp"
                    End If

                    Try
                        System.IO.File.Delete(tokens(0))
                    Catch ex As Exception

                    End Try
                    ' WriteBMP creates the file itself from this path, so no stream is opened
                    ' here.
                    Call WriteBMP(ThisStitchBlock, tokens(0))
                End If

            End If
        Next
    End Sub


    ''' <summary>
    ''' Fills ExpThreadColors slots 0 to 55 with 56 named thread colours. WriteInf writes the RGB
    ''' and description of the entry at the matched index, so reordering entries changes what the
    ''' .inf records.
    ''' </summary>
    Public Sub BuildEXPColorTable()
        Dim index As Integer
        ' Every slot gets a fresh ThreadColorTypes before the members below are set on it; this
        ' loop has to cover every index assigned below.
        For index = 0 To 55
            ExpThreadColors(index) = New ThreadColorTypes
        Next index
        ' index is incremented before each entry, so the first colour lands in slot 0 and Hot
        ' Pink, the last, in slot 55.
        index = -1

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(40, 22, 111)
        ExpThreadColors(index).Description = "Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(0, 147, 221)
        ExpThreadColors(index).Description = "Cyan"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(0, 146, 63)
        ExpThreadColors(index).Description = "Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(255, 245, 0)
        ExpThreadColors(index).Description = "Yellow"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(218, 27, 29)
        ExpThreadColors(index).Description = "Red"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(183, 103, 60)
        ExpThreadColors(index).Description = "Brick Red"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(221, 19, 123)
        ExpThreadColors(index).Description = "Magenta"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(151, 69, 120)
        ExpThreadColors(index).Description = "Purple"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(231, 120, 23)
        ExpThreadColors(index).Description = "Orange"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(239, 155, 160)
        ExpThreadColors(index).Description = "Pink"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(113, 98, 91)
        ExpThreadColors(index).Description = "Dark Brown"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(186, 179, 214)
        ExpThreadColors(index).Description = "Powder Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(31, 26, 23)
        ExpThreadColors(index).Description = "Black"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(131, 130, 129)
        ExpThreadColors(index).Description = "Grey"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(255, 255, 255)
        ExpThreadColors(index).Description = "White"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(142, 132, 183)
        ExpThreadColors(index).Description = "Pastel Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(102, 122, 179)
        ExpThreadColors(index).Description = "Baby Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(73, 86, 116)
        ExpThreadColors(index).Description = "Navy Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(73, 72, 91)
        ExpThreadColors(index).Description = "Deep Navy Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(97, 111, 133)
        ExpThreadColors(index).Description = "Desert Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(0, 124, 195)
        ExpThreadColors(index).Description = "Sky Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(117, 197, 240)
        ExpThreadColors(index).Description = "Ice Blue"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(150, 174, 190)
        ExpThreadColors(index).Description = "Light BlueGreen"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(121, 137, 146)
        ExpThreadColors(index).Description = "Ocean Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(94, 104, 110)
        ExpThreadColors(index).Description = "Moss Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(68, 146, 132)
        ExpThreadColors(index).Description = "Light Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(59, 179, 194)
        ExpThreadColors(index).Description = "Turquoise"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(66, 146, 157)
        ExpThreadColors(index).Description = "Sea Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(151, 175, 160)
        ExpThreadColors(index).Description = "Faded Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(182, 221, 199)
        ExpThreadColors(index).Description = "Ghost Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(123, 196, 160)
        ExpThreadColors(index).Description = "Mint Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(153, 174, 106)
        ExpThreadColors(index).Description = "Martian Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(132, 194, 37)
        ExpThreadColors(index).Description = "Chartreuse"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(184, 219, 124)
        ExpThreadColors(index).Description = "Moon Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(76, 72, 64)
        ExpThreadColors(index).Description = "Murky Green"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(113, 111, 97)
        ExpThreadColors(index).Description = "Olive Drab"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(151, 148, 127)
        ExpThreadColors(index).Description = "Khaki"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(151, 148, 107)
        ExpThreadColors(index).Description = "Olive"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(196, 191, 102)
        ExpThreadColors(index).Description = "Banana Yellow"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(255, 249, 116)
        ExpThreadColors(index).Description = "Light Yellow"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(255, 251, 156)
        ExpThreadColors(index).Description = "Chalk"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(255, 252, 200)
        ExpThreadColors(index).Description = "Pale Yellow"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(149, 127, 102)
        ExpThreadColors(index).Description = "Brown"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(187, 130, 91)
        ExpThreadColors(index).Description = "Red Brown"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(192, 160, 98)
        ExpThreadColors(index).Description = "Gold"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(231, 120, 68)
        ExpThreadColors(index).Description = "Autumn Orange"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(239, 154, 72)
        ExpThreadColors(index).Description = "Light Orange"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(238, 154, 105)
        ExpThreadColors(index).Description = "Peach"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(248, 165, 0)
        ExpThreadColors(index).Description = "Deep Yellow"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(245, 196, 145)
        ExpThreadColors(index).Description = "Sand"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(231, 120, 95)
        ExpThreadColors(index).Description = "Tropical Pink"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(238, 154, 133)
        ExpThreadColors(index).Description = "Soft Pink"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(247, 197, 180)
        ExpThreadColors(index).Description = "Faded Pink"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(219, 33, 76)
        ExpThreadColors(index).Description = "Neon Red"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(232, 120, 119)
        ExpThreadColors(index).Description = "Deep Pink"
        ExpThreadColors(index).CatalogNumber = ""

        index += 1
        ExpThreadColors(index).Color = Color.FromArgb(227, 85, 106)
        ExpThreadColors(index).Description = "Hot Pink"
        ExpThreadColors(index).CatalogNumber = ""
    End Sub

    ''' <summary>
    ''' Rounds a scaled coordinate to the nearest pixel index.
    ''' </summary>
    Public Function roundDouble(ByVal Value As Double) As Integer
        ' Math.Round defaults to round-half-to-even, so 2.5 gives 2 and 3.5 gives 4.
        Return CInt(Math.Round(Value))
    End Function

    ''' <summary>
    ''' Copies the colour grid, indexed (x, y), into the bitmap's pixels.
    ''' </summary>
    Public Sub SetPixelsOfImage(ByVal MyBitmap As Bitmap, ByVal GridPattern(,) As Color)
        ' Taking the minimum of both sizes crops a grid larger than the bitmap and leaves the
        ' extra pixels of a smaller grid untouched.
        For x = 0 To Math.Min(MyBitmap.Width, GridPattern.GetLength(0)) - 1
            For y = 0 To Math.Min(MyBitmap.Height, GridPattern.GetLength(1)) - 1
                MyBitmap.SetPixel(x, y, GridPattern(x, y))
            Next
        Next
    End Sub

End Module
