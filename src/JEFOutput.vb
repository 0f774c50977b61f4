' Writes embroidery designs to the JEF binary format, one file per hoop that holds stitched
' objects. ExportJEFFile picks the hoops and checks each one against the size limit through
' JEFDesignFits. It turns the hoop's objects into color blocks with CreateStitchBlocks and hands
' them to writeJef. writeJef lays down a header whose hoop code, bounds and thread numbers come
' from jefGetHoopSize and FindMatchingColor, streams relative moves through jefEncode, then seeks
' back to patch the header length and stitch count. FindMatchingColor reads the JefThreadColors
' table that BuildJefColorTable fills, so that table has to be built before any export.
#If Not PocketPC Then

Imports System.IO
Imports System.Runtime.InteropServices
Imports EmbroideryWare

Module JEFOutput
	'jef constants
	Public Const JEF_NORMAL As Integer = &H0
	''' <summary>
	''' Command flags for jefEncode, whose Select Case matches each value exactly, so an OR of two
	''' flags such as 3 matches no case and writes nothing.
	''' </summary>
	Public Const JEF_JUMP As Integer = &H1
	Public Const JEF_TRIM As Integer = &H2
	Public Const JEF_STOP As Integer = &H4
	Public Const JEF_END As Integer = &H10

	''' <summary>
	''' Hoop codes stored in the header through jefGetHoopSize, which tests the design against each
	''' hoop's millimetre size times 10.
	''' </summary>
	Public Const HOOP_110X126 As Integer = &H0
	Public Const HOOP_50X50 As Integer = &H1
	Public Const HOOP_140X200 As Integer = &H2
	Public Const HOOP_200X230 As Integer = &H4

	''' <summary>
	''' Returns 1 whatever happens, and a hoop with no stitched object or a failed size check gets
	''' no file. The hoop count comes from the first object, so the list needs at least one object
	''' and every object needs at least that many MultiHoop entries.
	''' </summary>
	Public Function ExportJEFFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String) As Integer
		'not sure object 1 should be passed
		Dim MyStitchBlocks As New List(Of StitchBlocks)

		For i = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
			Dim DesignIsNotBlank As Boolean = False
			'check for stitches in hoop
			For Each MyGraphicObject As GraphicOject In MyGraphicObjects
				' One stitched object is enough to export the hoop, so the scan stops at the first
				' one.
				If MyGraphicObject.MultiHoop(i).IsStitched Then
					DesignIsNotBlank = True
					Exit For
				Else

				End If
			Next
			' JEFDesignFits builds its own stitch blocks with the same hoop and translate type 2
			' as the call below, so the bounds it checks belong to the blocks that get written.
			If DesignIsNotBlank = True And JEFDesignFits(MyGraphicObjects, i, 2) Then

				'create list of jump and digitized stitches

				MyStitchBlocks = CreateStitchBlocks(MyGraphicObjects, i, 1, 2)

				Dim filenames() As String
				' Everything before the first ".jef" is the base name: "design.jef" stays
				' "design.jef" for hoop 0 and becomes "design H2.jef" for hoop 2. The match is
				' case-sensitive, so "design.JEF" keeps its full text and hoop 2 becomes
				' "design.JEF H2.jef".
				filenames = Split(filename, ".jef")
				If i = 0 Then
					filenames(0) &= ".jef"
				Else
					filenames(0) &= " H" & i & ".jef"
				End If
				Try
					' The delete comes first because OpenWrite does not truncate, so an older,
					' longer file would keep its tail after the new data. A failed delete is
					' ignored.
					File.Delete(filenames(0))
				Catch ex As Exception

				End Try

                Dim FileStream As FileStream = System.IO.File.OpenWrite(filenames(0))

                'open for binary
                'start generating header

                Try
                    ' The Finally closes the stream even when writeJef throws.
                    writeJef(MyStitchBlocks, FileStream, filename)
                Finally
				    FileStream.Close()
                End Try

			End If
		Next

		Return 1

	End Function

	''' <summary>
	''' Shows a message and returns False when any edge of the bounds lies more than half the limit
	''' from the origin. The design must therefore sit inside a box centred on the origin, not
	''' merely be small enough.
	''' </summary>
	Function JEFDesignFits(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal HoopNumber As Integer, ByVal TranslateType As Integer) As Boolean
		Dim MyStitchBlocks As New List(Of StitchBlocks)

		Dim SelectionRectangle As Rectangle = StitchBlockGetBounds(CreateStitchBlocks(MyGraphicObjects, HoopNumber, 1, TranslateType))

		' The limits come to 2000 by 2300 units, which is ±1000 horizontally and ±1150 vertically,
		' matching the message's 200 by 230 mm at 10 units per millimetre. A right edge at 1001
		' fails even when the design is only 50 wide.
		Dim maxWidth As Integer = 8.0 * 10 * 25
		Dim maxLength As Integer = 9.2 * 10 * 25

		If Math.Abs(SelectionRectangle.Left) > maxWidth / 2 Or Math.Abs(SelectionRectangle.Right) > maxWidth / 2 Or Math.Abs(SelectionRectangle.Top) > maxLength / 2 Or Math.Abs(SelectionRectangle.Bottom) > maxLength / 2 Then
			MsgBox("JEF files only support hoops up to 200mm wide by 230mm tall.  Consider outputing a DST file or split your design in to multiple hoops.")
			Return False
		Else
			Return True
		End If

	End Function


	''' <summary>
	''' Tests the hoops smallest first and picks the first one that is strictly larger than the
	''' design in both directions, with each limit set to the hoop's millimetres times 10. For
	''' example, width 1200 and height 900 fail 500 and 1100 but pass 1400 by 2000, which gives
	''' HOOP_140X200. A design 2000 or more wide, or 2300 or more tall, matches no branch and keeps
	''' the 50x50 default.
	''' </summary>
	Public Function jefGetHoopSize(width As Integer, height As Integer) As Integer
		Dim size As Integer

		size = HOOP_50X50 'default to small

		If (width < 100 * 5 And height < 100 * 5) Then
			size = HOOP_50X50
		ElseIf (width < 220 * 5 And height < 252 * 5) Then
			size = HOOP_110X126
		ElseIf (width < 280 * 5 And height < 400 * 5) Then
			size = HOOP_140X200
		ElseIf (width < 400 * 5 And height < 460 * 5) Then
			size = HOOP_200X230
		End If

		Return size
	End Function

	''' <summary>
	''' Expects a fresh stream at position 0, because header fields are later patched by seeking to
	''' 0 and to a saved offset. Each patch returns the stream to its end.
	''' </summary>
	Public Sub writeJef(pattern As List(Of StitchBlocks), file As FileStream, ByVal fileName As String)
		Dim currentX, currentY As Integer
		Dim flipNeedle As Integer
		Dim actionDx, actionDy As Integer
		Dim x, y As Integer
		Dim xFract, yFract As Integer
		Dim i, j As Integer
		Dim stitchCount, stitchCount2 As Integer
		Dim patternPos As Integer
		Dim colorCount As Integer
		Dim headerSize As Integer
		Dim DesignBounds As Rectangle
		Dim width, height As Integer
		Dim currentDate As String

		Dim loc As Point
		Dim iPt As Integer

		'global
		currentX = 0
		currentY = 0

		stitchCount = 0

		' Holds the header length for now: 116 fixed bytes plus a pair of values per block. The
		' real position overwrites it once the per-block lists are written.
		binaryWriteInt(file, 116 + pattern.Count * 8)
		binaryWriteInt(file, &HA)

		' The timestamp is the year, then month, day, hour, minute and second, each padded to two
		' digits by Right("00" & n, 2), so 5 becomes "05".
		currentDate = Now.Year
		currentDate = currentDate & Right("00" & Now.Month, 2)
		currentDate = currentDate & Right("00" & Now.Day, 2)
		currentDate = currentDate & Right("00" & Now.Hour, 2)
		currentDate = currentDate & Right("00" & Now.Minute, 2)
		currentDate = currentDate & Right("00" & Now.Second, 2)

		' Count is the character count, and it equals the byte count because every character is an
		' ASCII digit.
		file.Write(System.Text.ASCIIEncoding.ASCII.GetBytes(currentDate), 0, currentDate.Count)
		binaryWriteByte(file, 0)
		binaryWriteByte(file, 0)
		' Each stitch block is treated as one thread, so this color count equals the number of
		' blocks.
		binaryWriteInt(file, pattern.Count)

		' This point total is provisional, because the field at patternPos is rewritten with
		' stitchCount2 after encoding.
		stitchCount = 0
		'get stitch count
		For Each block As StitchBlocks In pattern
			For Each loc In block.MyPoints
				stitchCount += 1
			Next
		Next

		' Saves the offset of the stitch count field so it can be patched at the end.
		patternPos = file.Position

		binaryWriteInt(file, stitchCount)
		DesignBounds = StitchBlockGetBounds(pattern)
		width = DesignBounds.Width
		height = DesignBounds.Height
		binaryWriteInt(file, jefGetHoopSize(width, height))
		' Bounds are stored as distances from the origin, so a Left of -800 is written as 800.
		binaryWriteInt(file, Math.Abs(DesignBounds.Left))
		binaryWriteInt(file, Math.Abs(DesignBounds.Top))
		binaryWriteInt(file, Math.Abs(DesignBounds.Right))
		binaryWriteInt(file, Math.Abs(DesignBounds.Bottom))

		'0x74-0x9f
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)
		binaryWriteInt(file, -1)


		'0xA0-0xB4
		For i = 0 To pattern.Count - 1
			' Each block's thread number is its nearest JefThreadColors entry, counted from 1. An
			' empty table would give -1 + 1 = 0.
			binaryWriteInt(file, FindMatchingColor(GetColorFromIndex(pattern(i).ColorIndex), JefThreadColors) + 1)
		Next

		'0xb4-0x##
		For i = 0 To pattern.Count - 1
			' A constant 13 per block forms the second per-block list, which completes the pair of
			' values per block counted in the placeholder.
			binaryWriteInt(file, 13)
		Next

		' The header length is the position after both lists. It is written into the first field,
		' and the stream returns to the end, where the stitch data starts.
		headerSize = file.Position
		file.Position = 0
		binaryWriteInt(file, headerSize)
		file.Position = file.Length

		' stitchCount2 adds 2 for each four-byte command (jump, trim, stop) and 1 for each
		' two-byte record (normal stitch, end), so it counts two-byte units of stitch data rather
		' than needle points.
		stitchCount2 = 0
		'encode stitches
		jefEncode(file, 0, 0, JEF_JUMP)
		stitchCount2 += 2

		'main encoder
		For i = 0 To pattern.Count - 1
			For iPt = 0 To pattern(i).MyPoints.Count - 1 'each point
				loc = pattern(i).MyPoints(iPt)
				'get delta
				actionDx = loc.X - currentX
				' Y is negated on output and currentY holds the negated value, so every delta is
				' measured on the file's flipped vertical axis.
				actionDy = -loc.Y - currentY


				'maximum distance must be 126 units
				If (Math.Abs(actionDx) > 126 OrElse Math.Abs(actionDy) > 126) Then

					'break the stitch into smaller jumps
					Dim segments As Integer

					' Moves longer than 126 in either axis are split. The segment count comes from
					' the larger axis so that each jump stays within 126, which also keeps the
					' values inside jefEncode's SByte parameters.
					If (Math.Abs(actionDx) > Math.Abs(actionDy)) Then
						segments = Math.Ceiling(Math.Abs(actionDx) / 126.0)
					Else
						segments = Math.Ceiling(Math.Abs(actionDy) / 126.0)
					End If


					x = 0
					y = 0
					' CType to Integer rounds to the nearest value, with halves going to even.
					' Example: dx 300 and dy -50 give 3 segments, xFract 100 and yFract -17 (from
					' -16.67).
					xFract = CType((actionDx / segments), Integer)
					yFract = CType((actionDy / segments), Integer)

					' Every segment is a jump of the same step, and x and y track what has been
					' emitted, 300 and -51 in the example.
					For j = 0 To segments - 1
						x += xFract
						y += yFract

						jefEncode(file, xFract, yFract, JEF_JUMP)
						stitchCount2 += 2
					Next

					' The closing normal stitch covers the rounding leftover, (0, 1) in the
					' example, so the encoded moves add up exactly to the delta and the needle
					' lands on the point.
					jefEncode(file, actionDx - x, actionDy - y, JEF_NORMAL)
					stitchCount2 += 1
				Else
					jefEncode(file, actionDx, actionDy, JEF_NORMAL)
					stitchCount2 += 1
				End If

				' The position is set to the target itself in both branches, so rounding error
				' does not build up across points.
				currentX = loc.X
				currentY = -loc.Y
			Next


			' Each boundary between blocks gets a stop and then a trim, so n blocks give n-1 color
			' changes and nothing follows the last block except the end marker.
			If i <> pattern.Count - 1 Then
				'encode a color change
				jefEncode(file, 0, 0, JEF_STOP)
				stitchCount2 += 2
				jefEncode(file, 0, 0, JEF_TRIM)
				stitchCount2 += 2
			End If
		Next
		' The end marker 80 10 counts as one two-byte unit.
		jefEncode(file, 0, 0, JEF_END)
		stitchCount2 += 1 'stop code
		' The stitch count field receives the unit total, and the stream then goes back to its
		' end.
		file.Position = patternPos
		binaryWriteInt(file, stitchCount2)
		file.Position = file.Length
	End Sub

	''' <summary>
	''' Writes one record. dx and dy arrive as SByte, so callers must keep them within -128..127 or
	''' the conversion fails. Stop, jump and trim write four bytes (80, a command byte, dx, dy), a
	''' normal stitch writes only dx and dy, and end writes 80 10.
	''' </summary>
	Public Sub jefEncode(ByVal file As FileStream, ByVal dx As SByte, ByVal dy As SByte, ByVal flags As Integer)
		Dim b(3) As Byte

		Select Case flags
			Case JEF_STOP
				b(0) = &H80
				b(1) = &H1
				' A negative offset becomes its two's-complement byte, for example -17 becomes 256
				' - 17 = 239 (EF).
				If dx < 0 Then
					b(2) = 256 + dx
				Else
					b(2) = dx
				End If

				If dy < 0 Then
					b(3) = 256 + dy
				Else
					b(3) = dy
				End If
				binaryWriteByte(file, b(0))
				binaryWriteByte(file, b(1))
				binaryWriteByte(file, b(2))
				binaryWriteByte(file, b(3))

			Case JEF_END
				b(0) = &H80
				b(1) = JEF_END
				binaryWriteByte(file, b(0))
				binaryWriteByte(file, b(1))

			' A trim is written exactly like a jump, with the 80 02 prefix.
			Case JEF_JUMP, JEF_TRIM
				b(0) = &H80
				b(1) = &H2
				If dx < 0 Then
					b(2) = 256 + dx
				Else
					b(2) = dx
				End If

				If dy < 0 Then
					b(3) = 256 + dy
				Else
					b(3) = dy
				End If
				binaryWriteByte(file, b(0))
				binaryWriteByte(file, b(1))
				binaryWriteByte(file, b(2))
				binaryWriteByte(file, b(3))

			' A normal stitch has no prefix. A first byte of 80 could only come from dx = -128,
			' and writeJef's 126 limit keeps that value out.
			Case JEF_NORMAL
				If dx < 0 Then
					b(0) = 256 + dx
				Else
					b(0) = dx
				End If

				If dy < 0 Then
					b(1) = 256 + dy
				Else
					b(1) = dy
				End If
				binaryWriteByte(file, b(0))
				binaryWriteByte(file, b(1))

		End Select

	End Sub

	''' <summary>
	''' Returns the index of the entry nearest in straight-line RGB distance. The &lt;= test lets a
	''' later entry win a tie. Example: (250, 0, 0) is 5 from Red (255, 0, 0).
	''' </summary>
	Function FindMatchingColor(ByVal color As Color, ByVal colorArray() As ThreadColorTypes) As Integer
		'strange color matching

		Dim minDistance As Double = 9999999
		' index stays -1 only when the array is empty. minDistance starts above the largest
		' possible RGB distance (about 441.7), so the first entry always replaces it.
		Dim index As Integer = -1
		Dim r As Integer = color.R
		Dim g As Integer = color.G
		Dim b As Integer = color.B
		Dim i As Integer

		For i = 0 To colorArray.Count - 1
			Dim c1 As Color = Nothing
			Dim rd As Integer
			Dim gd As Integer
			Dim bd As Integer
			c1 = colorArray(i).Color

			rd = r - c1.R
			gd = g - c1.G
			bd = b - c1.B

			Dim distance As Double


			' The square root does not change which distance is smallest, so the winning entry is
			' the same as it would be with squared distances.
			distance = Math.Sqrt(rd ^ 2 + gd ^ 2 + bd ^ 2)

			If (distance <= minDistance) Then
				minDistance = distance
				index = i
			End If
		Next
		Return index

	End Function

	''' <summary>
	''' Fills slots 0 to 77 with 78 named colors, all with empty catalog numbers. The header stores
	''' slot + 1, so reordering or inserting entries changes the thread numbers in written files.
	''' </summary>
	Public Sub BuildJefColorTable()

		Dim i As Integer

		' A new object goes into every slot first, so each entry below sets fields on its own
		' instance.
		For i = 0 To 77
			JefThreadColors(i) = New ThreadColorTypes
		Next

		' i starts at -1 and every entry increments it before assigning, so the first color lands
		' in slot 0.
		i = -1
		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(0, 0, 0)
		JefThreadColors(i).Description = "Black"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(255, 255, 255)
		JefThreadColors(i).Description = "White"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(255, 255, 23)
		JefThreadColors(i).Description = "Yellow"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(250, 160, 96)
		JefThreadColors(i).Description = "Orange"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(92, 118, 73)
		JefThreadColors(i).Description = "Olive Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(64, 192, 48)
		JefThreadColors(i).Description = "Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(101, 194, 200)
		JefThreadColors(i).Description = "Sky"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(172, 128, 190)
		JefThreadColors(i).Description = "Purple"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(245, 188, 203)
		JefThreadColors(i).Description = "Pink"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(255, 0, 0)
		JefThreadColors(i).Description = "Red"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(192, 128, 0)
		JefThreadColors(i).Description = "Brown"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(0, 0, 240)
		JefThreadColors(i).Description = "Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(228, 195, 93)
		JefThreadColors(i).Description = "Gold"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(165, 42, 42)
		JefThreadColors(i).Description = "Dark Brown"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(213, 176, 212)
		JefThreadColors(i).Description = "Pale Violet"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(252, 242, 148)
		JefThreadColors(i).Description = "Pale Yellow"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(240, 208, 192)
		JefThreadColors(i).Description = "Pale Pink"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(255, 192, 0)
		JefThreadColors(i).Description = "Peach"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(201, 164, 128)
		JefThreadColors(i).Description = "Beige"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(155, 61, 75)
		JefThreadColors(i).Description = "Wine Red"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(160, 184, 204)
		JefThreadColors(i).Description = "Pale Sky"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(127, 194, 28)
		JefThreadColors(i).Description = "Yellow Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(185, 185, 185)
		JefThreadColors(i).Description = "Silver Grey"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(160, 160, 160)
		JefThreadColors(i).Description = "Grey"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(152, 214, 189)
		JefThreadColors(i).Description = "Pale Aqua"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(184, 240, 240)
		JefThreadColors(i).Description = "Baby Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(54, 139, 160)
		JefThreadColors(i).Description = "Powder Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(79, 131, 171)
		JefThreadColors(i).Description = "Bright Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(56, 106, 145)
		JefThreadColors(i).Description = "Slate Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(0, 32, 107)
		JefThreadColors(i).Description = "Nave Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(229, 197, 202)
		JefThreadColors(i).Description = "Salmon Pink"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(249, 103, 107)
		JefThreadColors(i).Description = "Coral"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(227, 49, 31)
		JefThreadColors(i).Description = "Burnt Orange"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(226, 161, 136)
		JefThreadColors(i).Description = "Cinnamon"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(181, 148, 116)
		JefThreadColors(i).Description = "Umber"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(228, 207, 153)
		JefThreadColors(i).Description = "Blonde"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(225, 203, 0)
		JefThreadColors(i).Description = "Sunflower"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(225, 173, 212)
		JefThreadColors(i).Description = "Orchid Pink"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(195, 0, 126)
		JefThreadColors(i).Description = "Peony Purple"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(128, 0, 75)
		JefThreadColors(i).Description = "Burgundy"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(160, 96, 176)
		JefThreadColors(i).Description = "Royal Purple"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(192, 64, 32)
		JefThreadColors(i).Description = "Cardinal Red"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(202, 224, 192)
		JefThreadColors(i).Description = "Opal Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(137, 152, 86)
		JefThreadColors(i).Description = "Moss Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(0, 170, 0)
		JefThreadColors(i).Description = "Meadow Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(33, 138, 33)
		JefThreadColors(i).Description = "Dark Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(93, 174, 148)
		JefThreadColors(i).Description = "Aquamarine"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(76, 191, 143)
		JefThreadColors(i).Description = "Emerald Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(0, 119, 114)
		JefThreadColors(i).Description = "Peacock Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(112, 112, 112)
		JefThreadColors(i).Description = "Dark Grey"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(242, 255, 255)
		JefThreadColors(i).Description = "Ivory White"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(177, 88, 24)
		JefThreadColors(i).Description = "Hazel"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(203, 138, 7)
		JefThreadColors(i).Description = "Toast"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(247, 146, 123)
		JefThreadColors(i).Description = "Salmon"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(152, 105, 45)
		JefThreadColors(i).Description = "Cocoa Brow"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(162, 113, 72)
		JefThreadColors(i).Description = "Sienna"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(123, 85, 74)
		JefThreadColors(i).Description = "Sepia"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(79, 57, 70)
		JefThreadColors(i).Description = "Dark Sepia"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(82, 58, 151)
		JefThreadColors(i).Description = "Violet Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(0, 0, 160)
		JefThreadColors(i).Description = "Blue Ink"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(0, 150, 222)
		JefThreadColors(i).Description = "Solar Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(178, 221, 83)
		JefThreadColors(i).Description = "Green Dust"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(250, 143, 187)
		JefThreadColors(i).Description = "Crimson"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(222, 100, 158)
		JefThreadColors(i).Description = "Floral Pink"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(181, 80, 102)
		JefThreadColors(i).Description = "Wine"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(94, 87, 71)
		JefThreadColors(i).Description = "Olive Drab"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(76, 136, 31)
		JefThreadColors(i).Description = "Meadow"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(228, 220, 121)
		JefThreadColors(i).Description = "Mustard"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(203, 138, 26)
		JefThreadColors(i).Description = "Yellow Ochre"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(198, 170, 66)
		JefThreadColors(i).Description = "Old Gold"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(236, 176, 44)
		JefThreadColors(i).Description = "Honeydew"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(248, 128, 64)
		JefThreadColors(i).Description = "Tangerine"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(255, 229, 5)
		JefThreadColors(i).Description = "Canary Yellow"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(250, 122, 122)
		JefThreadColors(i).Description = "Vermillion"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(107, 224, 0)
		JefThreadColors(i).Description = "Bright Green"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(56, 108, 174)
		JefThreadColors(i).Description = "Ocean Blue"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		JefThreadColors(i).Color = Color.FromArgb(227, 196, 180)
		JefThreadColors(i).Description = "Beige Grey"
		JefThreadColors(i).CatalogNumber = ""

		i = i + 1
		' The last entry lands in slot 77, matching the upper bound of the loop above, so adding a
		' color means widening that loop as well.
		JefThreadColors(i).Color = Color.FromArgb(227, 172, 129)
		JefThreadColors(i).Description = "Bamboo"
		JefThreadColors(i).CatalogNumber = ""

	End Sub

End Module
#End If
