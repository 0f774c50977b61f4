' Writes stitched graphic objects out as DST embroidery files, one per hoop that has stitches,
' plus a companion EDR file that holds one 4-byte RGB entry per colour block. ExportDSTFile names
' and opens both streams and runs DoStitchToFile twice. The first run only counts stitches,
' colours and extents for the 512-byte text header; the second run writes the 3-byte stitch
' records. DoStitchToFile turns each point into relative moves. ChangeColorIfNeededDST and
' AddTrimAndStopIfNeeded insert colour-change records. EncodeRecord packs one move into a 3-byte
' record.
Imports EmbroideryWare

Module DSTModule
    ''' <summary>
    ''' Module-level position, reset to zero at the start of every DoStitchToFile run.
    ''' </summary>
    Public CurrentDSTXPos As Integer = 0
    Public CurrentDSTYPos As Integer = 0
    ''' <summary>
    ''' These values only select a branch in EncodeRecord; they are not the flag bits written to the
    ''' file.
    ''' </summary>
    Public Const DST_NORMAL As Integer = &H0
    Public Const DST_UNKNOWN As Integer = &H1
    Public Const DST_JUMP As Integer = &H2
    Public Const DST_COLORCHANGE As Integer = &H3
    Public Const DST_END As Integer = &H4
    ''' <summary>
    ''' Widens a running bounding box to include one point, rounding with CInt. Y is negated so that
    ''' the box is in DST orientation (Y up). The bounds start at zero in the caller, so the origin
    ''' is always inside the box and negx and negy never go above 0.
    ''' </summary>
    Public Sub FindMinMax(ByVal MyPoint As PointF, ByRef negy As Integer, ByRef posy As Integer, ByRef negx As Integer, ByRef posx As Integer)
        If MyPoint.X < negx Then
            negx = CInt(MyPoint.X)
        End If
        If MyPoint.X > posx Then
            posx = CInt(MyPoint.X)
        End If
        If -MyPoint.Y < negy Then
            negy = CInt(-MyPoint.Y)
        End If
        If -MyPoint.Y > posy Then
            posy = CInt(-MyPoint.Y)
        End If
    End Sub
    ''' <summary>
    ''' Each hoop that has at least one stitched graphic gets its own pair of files. Hoop count
    ''' comes from the first graphic's MultiHoop, so every graphic must have at least that many
    ''' entries and the list must not be empty. Both streams are closed in the Finally block even if
    ''' a pass throws.
    ''' </summary>
    Public Function ExportDSTFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByVal filename As String, ByVal OutputEDR As Boolean) As Integer
        ' HasStitches skips hoops with nothing stitched, so no empty file is created for them.
        For HoopNumber As Integer = 0 To MyGraphicObjects(0).MultiHoop.Count - 1
            Dim HasStitches As Boolean = False
            For Each MyGraphic As GraphicOject In MyGraphicObjects
                If MyGraphic.MultiHoop(HoopNumber).IsStitched Then
                    HasStitches = True
                    Exit For
                End If
            Next
            If HasStitches Then
                Dim negx As Integer = 0
                Dim posx As Integer = 0
                Dim negy As Integer = 0
                Dim posy As Integer = 0
                Dim ColorCount As Integer = 1
                Dim st As Integer = 0
                Dim record As String = ""
                ' The label is the file name up to its first dot. The output path is everything
                ' before the first ".dst" (case-sensitive), with an " H<n>" suffix for hoops after
                ' the first. For example, "C:\a\rose.dst" with hoop 2 gives "C:\a\rose H2.dst".
                Dim NameParts() As String = Split(My.Computer.FileSystem.GetName(filename), ".")
                Dim DstPathParts() As String = Split(filename, ".dst")
                If HoopNumber = 0 Then
                    DstPathParts(0) += ".dst"
                Else
                    DstPathParts(0) += " H" & CStr(HoopNumber) & ".dst"
                End If
                ' Any existing file is removed first, because OpenWrite would otherwise overwrite
                ' in place and leave old trailing bytes.
                Try
                    IO.File.Delete(DstPathParts(0))
                Catch ex As Exception
                End Try
                Dim MyWriter As System.IO.FileStream = System.IO.File.OpenWrite(DstPathParts(0))
                Dim EdrPathParts() As String = Split(filename, ".dst")
                If HoopNumber = 0 Then
                    EdrPathParts(0) += ".edr"
                Else
                    EdrPathParts(0) += " H" & CStr(HoopNumber) & ".edr"
                End If
                Try
                    IO.File.Delete(EdrPathParts(0))
                Catch ex As Exception
                End Try
                Dim MyWriter2 As System.IO.FileStream = System.IO.File.OpenWrite(EdrPathParts(0))
                Try
                ' Counting pass: it writes nothing, but fills st, ColorCount and the four bounds
                ' by reference, which the header below needs before any stitch bytes are written.
                DoStitchToFile(MyGraphicObjects, MyWriter, negx, posx, negy, posy, st, ColorCount, True, HoopNumber, MyWriter2)


                ' The label field is padded with spaces and cut to 16 characters, so the LA record
                ' is always 20 bytes.
                record = "LA:" + Left(NameParts(0) + "                  ", 16) + Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)


                ' Right() left-pads with spaces to a fixed width. With st = 1234 this gives "ST:
                ' 1234". A count with more digits than the width keeps only its rightmost digits.
                record = "ST:" + Right("        " + CStr(st), 7) + Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = "CO:" + Right("     " + CStr(ColorCount), 3) + Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = "+X:" + Right("     " + CStr(posx), 5) + Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                ' negx and negy are zero or negative, so negating them writes the magnitude of the
                ' minus extent.
                record = "-X:" + Right("     " + CStr(-negx), 5) + Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = "+Y:" + Right("     " + CStr(posy), 5) + Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = "-Y:" + Right("     " + CStr(-negy), 5) + Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)

                record = "AX:    +0" & Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = "AY:    +0" & Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = "MX:    +0" & Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = "MY:    +0" & Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = "PD:******" & Chr(13)
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)

                ' The text records above total 124 bytes (0x7C). So 0x1A lands at offset 0x7C and
                ' 0x00 at 0x7D. The loop then writes 386 spaces covering offsets 0x7E to 0x1FF,
                ' making the header exactly 512 bytes before the stitch data.
                record = Chr(&H1A).ToString()
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = Chr(0).ToString()
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                For i As Integer = &H7D To &H1FE
                    record = " "
                    MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                Next i

                ' Writing pass: it emits the same sequence of records that the counting pass
                ' counted, into both streams.
                DoStitchToFile(MyGraphicObjects, MyWriter, negx, posx, negy, posy, st, ColorCount, False, HoopNumber, MyWriter2)

                Finally
                MyWriter.Close()
                MyWriter2.Close()
                End Try
                ' The EDR file is always produced alongside the DST and only deleted afterwards
                ' when it was not requested.
                If Not OutputEDR Then
                    Try
                        IO.File.Delete(EdrPathParts(0))
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
        ' The result is the same value for every call and carries no success information.
        Return -1
    End Function
    ''' <summary>
    ''' Walks all graphics for one hoop and either counts (OnlyCount) or writes every record. The
    ''' two modes must follow the same path so the header matches the data. Positions are tracked as
    ''' rounded absolute coordinates in lastx and lasty. Each record stores only the difference, so
    ''' rounding does not build up from point to point. Colour state is carried through
    ''' StartingColor and LastAppliqueStep, which ChangeColorIfNeededDST updates by reference.
    ''' </summary>
    Public Sub DoStitchToFile(ByVal MyGraphicObjects As List(Of GraphicOject), ByRef MyWriter As System.IO.FileStream, ByRef negx As Integer, ByRef posx As Integer, ByRef negy As Integer, ByRef posy As Integer, ByRef st As Integer, ByRef co As Integer, ByVal OnlyCount As Boolean, ByVal HoopNumber As Integer, ByRef MyWriter2 As System.IO.FileStream)
        ' Does nothing without an active document window. A counting pass then leaves st at 0.
        Dim MyDocument As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If Not IsNothing(MyDocument) Then
            Dim mycoord(2) As Byte
            Dim i As Integer
            Dim x As Integer = 0
            Dim xcoord() As Integer
            Dim ycoord() As Integer
            Dim j As Integer
            Dim NewJumps As New List(Of System.Drawing.PointF)
            Dim mystep As Integer = 1
            Dim lastx As Integer = 0
            Dim lasty As Integer = 0
            Dim StartingColor As Integer
            Dim lastystep As Integer
            Dim lastxstep As Integer
            Dim totxstep As Integer
            Dim totystep As Integer
            Dim xstep As Integer
            Dim ystep As Integer
            Dim slope As Double
            Dim newy As Integer
            Dim newx As Integer
            Dim LastAppliqueStep As Integer
            Dim MyGraphic As GraphicOject
            Dim record As String
            CurrentDSTXPos = 0
            CurrentDSTYPos = 0
            ' The two zero-length jumps at the start are counted as stitches too, so ST includes
            ' them.
            If OnlyCount Then
                st += 2
            Else
                ' Two zero-length DST_JUMP records open the stitch data.
                EncodeRecord(mycoord, 0, 0, DST_JUMP)
                MyWriter.Write(mycoord, 0, 3)
                EncodeRecord(mycoord, 0, 0, DST_JUMP)
                MyWriter.Write(mycoord, 0, 3)
            End If
            ' The initial colour and applique step come from the first non-Construction graphic,
            ' so a change is only emitted when a later block differs. If all graphics are
            ' Construction, both stay 0.
            For i = 0 To MyGraphicObjects.Count - 1
                If MyGraphicObjects(i).TypeOfStichLine <> "Construction" Then
                    StartingColor = MyGraphicObjects(i).StitchLineInfo(0).ColorNumber
                    LastAppliqueStep = MyGraphicObjects(i).StitchLineInfo(0).AppliqueStep
                    Exit For
                End If
            Next
            ' The first EDR entry is taken from the first graphic in the list, whatever its type.
            ' Each entry is R, G, B and a zero pad byte.
            If Not OnlyCount Then
                binaryWriteByte(MyWriter2, MyGraphicObjects.First.Color.R)
                binaryWriteByte(MyWriter2, MyGraphicObjects.First.Color.G)
                binaryWriteByte(MyWriter2, MyGraphicObjects.First.Color.B)
                binaryWriteByte(MyWriter2, 0)
            End If
            For GraphicIndex = 0 To MyGraphicObjects.Count - 1
                MyGraphic = MyGraphicObjects.Item(GraphicIndex)
                ' Only graphics stitched in this hoop, and not of Construction type, produce
                ' records.
                If MyGraphic.MultiHoop(HoopNumber).IsStitched = True And MyGraphic.TypeOfStichLine <> "Construction" Then
                    NewJumps = CopyClasses.CopyClass(MyGraphic.JumpAnchorPoints)
                    If MyGraphic.AddStitchesToJumpLines Then
                        If NewJumps.Count > 0 Then
                            MyDocument.MyCanvasControl.AddStichesToLongLines(NewJumps, MyGraphic.StichLength)
                        End If
                    End If
                    ' Any colour change goes before the travel moves, so the jumps to the new
                    ' block are made with the new colour.
                    ChangeColorIfNeededDST(0, MyWriter, MyGraphic, StartingColor, LastAppliqueStep, co, OnlyCount, MyWriter2)
                    If NewJumps.Count > 0 And MyGraphic.TypeOfStichLine <> "Cutwork" Then
                        For i = 0 To NewJumps.Count - 1
                            ' DST Y points up while point Y points down, hence the negation.
                            ' Deltas are taken against the last rounded absolute position.
                            newx = CInt(NewJumps.Item(i).X) - lastx
                            newy = CInt(-NewJumps.Item(i).Y) - lasty
                            ' Moves of up to ±120 on both axes fit in one record. Larger moves are
                            ' split into equal jump steps plus a final remainder.
                            If Math.Abs(newx) < 121 And Math.Abs(newy) < 121 Then
                                If OnlyCount Then
                                    st += 1
                                Else
                                    EncodeRecord(mycoord, newx, newy, DST_NORMAL)
                                    MyWriter.Write(mycoord, 0, 3)
                                End If
                            Else
                                ' The step count comes from the larger axis. For example, newx =
                                ' 300 and newy = -50 give 3 steps of (100, -17). Those sum to
                                ' (300, -51), so the closing record is (0, 1). CInt rounds halves
                                ' to even.
                                If Math.Abs(newx) > Math.Abs(newy) Then
                                    totxstep = CInt(Math.Ceiling(Math.Abs(newx) / 121))
                                Else
                                    totxstep = CInt(Math.Ceiling(Math.Abs(newy) / 121))
                                End If
                                lastxstep = 0
                                lastystep = 0
                                xstep = CInt(newx / totxstep)
                                ystep = CInt(newy / totxstep)
                                For j = 0 To totxstep - 1
                                    lastxstep += xstep
                                    lastystep += ystep
                                    If OnlyCount Then
                                        st += 1
                                    Else
                                        EncodeRecord(mycoord, xstep, ystep, DST_JUMP)
                                        MyWriter.Write(mycoord, 0, 3)
                                    End If
                                Next
                                If OnlyCount Then
                                    st += 1
                                Else
                                    ' The remainder record brings the position exactly onto the
                                    ' anchor point. For anchor points this last record is a normal
                                    ' stitch.
                                    EncodeRecord(mycoord, newx - lastxstep, newy - lastystep, DST_NORMAL)
                                    MyWriter.Write(mycoord, 0, 3)
                                End If
                            End If
                            ' lastx and lasty store the target point itself, not the sum of the
                            ' emitted steps. So the next delta is measured from the true rounded
                            ' point.
                            lastx = CInt(NewJumps.Item(i).X)
                            lasty = -CInt(NewJumps.Item(i).Y)
                        Next i
                        ' After the anchors, the move to the first stitch point is made only with
                        ' jump records, including its remainder. This needs StichLinePoints to
                        ' have at least one point.
                        newx = CInt(MyGraphic.StichLinePoints.Item(0).X) - lastx
                        newy = -CInt(MyGraphic.StichLinePoints.Item(0).Y) - lasty
                        If Math.Abs(newx) < 121 And Math.Abs(newy) < 121 Then
                            If OnlyCount Then
                                st += 1
                            Else
                                EncodeRecord(mycoord, newx, newy, DST_JUMP)
                                MyWriter.Write(mycoord, 0, 3)
                            End If
                        Else
                            If Math.Abs(newx) > Math.Abs(newy) Then
                                totxstep = CInt(Math.Ceiling(Math.Abs(newx) / 121))
                            Else
                                totxstep = CInt(Math.Ceiling(Math.Abs(newy) / 121))
                            End If
                            lastxstep = 0
                            lastystep = 0
                            xstep = CInt(newx / totxstep)
                            ystep = CInt(newy / totxstep)
                            For j = 0 To totxstep - 1
                                lastxstep += xstep
                                lastystep += ystep
                                If OnlyCount Then
                                    st += 1
                                Else
                                    EncodeRecord(mycoord, xstep, ystep, DST_JUMP)
                                    MyWriter.Write(mycoord, 0, 3)
                                End If
                            Next
                            If OnlyCount Then
                                st += 1
                            Else
                                EncodeRecord(mycoord, newx - lastxstep, newy - lastystep, DST_JUMP)
                                MyWriter.Write(mycoord, 0, 3)
                            End If
                        End If
                        ' After that travel, point 0 produces a zero-length normal stitch in the
                        ' loop below, because lastx and lasty already equal it.
                        lastx = CInt(MyGraphic.StichLinePoints.Item(0).X)
                        lasty = -CInt(MyGraphic.StichLinePoints.Item(0).Y)
                    End If
                    ' Uses the same split rule as above. Within a block, oversized moves become
                    ' jumps, and the final landing on the point is a normal stitch.
                    For PointIndex = 0 To MyGraphic.StichLinePoints.Count - 1
                        ' StitchLineInfo is indexed with the point index, so it is read in step
                        ' with StichLinePoints and can switch colour in the middle of a graphic.
                        ChangeColorIfNeededDST(PointIndex, MyWriter, MyGraphic, StartingColor, LastAppliqueStep, co, OnlyCount, MyWriter2)
                        newx = CInt(MyGraphic.StichLinePoints.Item(PointIndex).X) - lastx
                        newy = -CInt(MyGraphic.StichLinePoints.Item(PointIndex).Y) - lasty
                        If Math.Abs(newx) < 121 And Math.Abs(newy) < 121 Then
                            If OnlyCount Then
                                st += 1
                            Else
                                EncodeRecord(mycoord, newx, newy, DST_NORMAL)
                                MyWriter.Write(mycoord, 0, 3)
                            End If
                        Else
                            If Math.Abs(newx) > Math.Abs(newy) Then
                                totxstep = CInt(Math.Ceiling(Math.Abs(newx) / 121))
                            Else
                                totxstep = CInt(Math.Ceiling(Math.Abs(newy) / 121))
                            End If
                            lastxstep = 0
                            lastystep = 0
                            xstep = CInt(newx / totxstep)
                            ystep = CInt(newy / totxstep)
                            For j = 0 To totxstep - 1
                                lastxstep += xstep
                                lastystep += ystep
                                If OnlyCount Then
                                    st += 1
                                Else
                                    EncodeRecord(mycoord, xstep, ystep, DST_JUMP)
                                    MyWriter.Write(mycoord, 0, 3)
                                End If
                            Next
                            If OnlyCount Then
                                st += 1
                            Else
                                EncodeRecord(mycoord, newx - lastxstep, newy - lastystep, DST_NORMAL)
                                MyWriter.Write(mycoord, 0, 3)
                            End If
                        End If
                        lastx = CInt(MyGraphic.StichLinePoints.Item(PointIndex).X)
                        lasty = -CInt(MyGraphic.StichLinePoints.Item(PointIndex).Y)
                        ' Extents are gathered only in the counting pass and only from stitch
                        ' points, not from jump anchors or split steps.
                        If OnlyCount Then FindMinMax(MyGraphic.StichLinePoints.Item(PointIndex), negy, posy, negx, posx)
                    Next PointIndex
                    ' No trim or stop is added after the graphic at the last index of the list,
                    ' nor after a graphic with no points.
                    If GraphicIndex <> MyGraphicObjects.Count - 1 AndAlso MyGraphic.StichLinePoints.Count > 0 Then
                        AddTrimAndStopIfNeeded(MyWriter, MyGraphic, MyWriter2, co, OnlyCount)
                    End If
                End If
            Next GraphicIndex
            ' The END record is counted in ST. Colour-change records are counted in co instead,
            ' never in st.
            If OnlyCount Then
                st += 1
            Else
                EncodeRecord(mycoord, 0, 0, DST_END)
                MyWriter.Write(mycoord, 0, 3)
                ' After the END record come 0x1A and two zero bytes.
                record = Chr(&H1A).ToString()
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = Chr(0).ToString()
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
                record = Chr(0).ToString()
                MyWriter.Write(System.Text.Encoding.ASCII.GetBytes(record), 0, record.Count)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Emits a colour change when the colour number or the applique step at Index differs from the
    ''' last one seen. It then stores both values back through the ByRef parameters, so the next
    ''' call compares against them. In counting mode it only increments co. Graphics with no
    ''' StitchLineInfo never trigger a change, and Index must be within StitchLineInfo.
    ''' </summary>
    Public Sub ChangeColorIfNeededDST(ByVal Index As Integer, ByRef MyWriter As System.IO.FileStream, ByVal Graphic As GraphicOject, ByRef LastColor As Integer, ByRef LastAppliqueStep As Integer, ByRef co As Integer, ByRef OnlyCount As Integer, ByRef MyWriter2 As System.IO.FileStream)
        Dim mycoord(2) As Byte
        If Graphic.StitchLineInfo.Count > 0 Then
            If (LastColor <> Graphic.StitchLineInfo(Index).ColorNumber) Or LastAppliqueStep <> Graphic.StitchLineInfo(Index).AppliqueStep Then
                If OnlyCount Then
                    co += 1
                Else
                    EncodeRecord(mycoord, 0, 0, DST_COLORCHANGE)
                    MyWriter.Write(mycoord, 0, 3)
                    ' The EDR entry uses the whole graphic's Color, not a colour looked up from
                    ' the ColorNumber.
                    binaryWriteByte(MyWriter2, Graphic.Color.R)
                    binaryWriteByte(MyWriter2, Graphic.Color.G)
                    binaryWriteByte(MyWriter2, Graphic.Color.B)
                    binaryWriteByte(MyWriter2, 0)
                End If
                LastColor = Graphic.StitchLineInfo(Index).ColorNumber
                LastAppliqueStep = Graphic.StitchLineInfo(Index).AppliqueStep
            End If
        End If
    End Sub
    ''' <summary>
    ''' Adds a stop, encoded as a colour-change record with a matching EDR entry repeating the
    ''' graphic's colour. This happens only when AddTrimAndStop is set and AddTrimsBetweenLetters is
    ''' not. It does not update the colour state used by ChangeColorIfNeededDST.
    ''' </summary>
    Public Sub AddTrimAndStopIfNeeded(ByRef MyWriter As System.IO.FileStream, ByVal Graphic As GraphicOject, ByRef MyWriter2 As System.IO.FileStream, ByRef co As Integer, ByRef OnlyCount As Integer)
        Dim mycoord(2) As Byte
        If Graphic.AddTrimAndStop = True And Not Graphic.AddTrimsBetweenLetters Then
            If OnlyCount Then
                co += 1
            Else
                EncodeRecord(mycoord, 0, 0, DST_COLORCHANGE)
                MyWriter.Write(mycoord, 0, 3)
                binaryWriteByte(MyWriter2, Graphic.Color.R)
                binaryWriteByte(MyWriter2, Graphic.Color.G)
                binaryWriteByte(MyWriter2, Graphic.Color.B)
                binaryWriteByte(MyWriter2, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a byte with only bit pos set, for pos from 0 to 7.
    ''' </summary>
    Private Function setbit(ByVal pos As Integer) As Byte
        Return (1 << pos)
    End Function

    ''' <summary>
    ''' Encodes one relative move in DST balanced ternary. Each axis is split into digits of weight
    ''' 81, 27, 9, 3 and 1, each digit being -1, 0 or +1, giving a range of ±121. Each digit sets
    ''' one of two bits in b0, b1 or b2. The flags then add control bits to b2. It returns False and
    ''' leaves b untouched when a value cannot be encoded.
    ''' </summary>
    Private Function EncodeRecord(ByRef b() As Byte, ByVal x As Integer, ByVal y As Integer, ByVal flags As Integer) As Boolean
        Dim b0, b1, b2 As Byte
        b2 = 0
        b1 = b2
        b0 = b1
        ' 81 + 27 + 9 + 3 + 1 = 121 is the largest value the five digits can reach.
        If ((x > 121) Or (x < -121)) Then Return False
        If ((y > 121) Or (y < -121)) Then Return False
        ' Each threshold is half the weight, rounded up, so every step leaves a value the smaller
        ' digits can still cover. For example, x = 50 uses +81 and leaves -31. That uses -27 and
        ' leaves -4. Then -3 leaves -1, and -1 leaves 0, giving bits b2.3, b1.3, b1.1 and b0.1.
        If ((x >= 41)) Then
            b2 = b2 + setbit(2)
            x = x - 81
        End If
        If ((x <= -41)) Then
            b2 = b2 + setbit(3)
            x = x + 81
        End If
        If ((x >= 14)) Then
            b1 = b1 + setbit(2)
            x = x - 27
        End If
        If ((x <= -14)) Then
            b1 = b1 + setbit(3)
            x = x + 27
        End If
        If ((x >= 5)) Then
            b0 = b0 + setbit(2)
            x = x - 9
        End If
        If ((x <= -5)) Then
            b0 = b0 + setbit(3)
            x = x + 9
        End If
        If ((x >= 2)) Then
            b1 = b1 + setbit(0)
            x = x - 3
        End If
        If ((x <= -2)) Then
            b1 = b1 + setbit(1)
            x = x + 3
        End If
        If ((x >= 1)) Then
            b0 = b0 + setbit(0)
            x = x - 1
        End If
        If ((x <= -1)) Then
            b0 = b0 + setbit(1)
            x = x + 1
        End If
        If (x <> 0) Then Return False
        ' Y uses the same weights on the other bits. Positive digits use bit 7 (units of 1 and 3)
        ' or bit 5 (9, 27, 81), and negative digits use bit 6 or bit 4.
        If ((y >= 41)) Then
            b2 = b2 + setbit(5)
            y = y - 81
        End If
        If ((y <= -41)) Then
            b2 = b2 + setbit(4)
            y = y + 81
        End If
        If ((y >= 14)) Then
            b1 = b1 + setbit(5)
            y = y - 27
        End If
        If ((y <= -14)) Then
            b1 = b1 + setbit(4)
            y = y + 27
        End If
        If ((y >= 5)) Then
            b0 = b0 + setbit(5)
            y = y - 9
        End If
        If ((y <= -5)) Then
            b0 = b0 + setbit(4)
            y = y + 9
        End If
        If ((y >= 2)) Then
            b1 = b1 + setbit(7)
            y = y - 3
        End If
        If ((y <= -2)) Then
            b1 = b1 + setbit(6)
            y = y + 3
        End If
        If ((y >= 1)) Then
            b0 = b0 + setbit(7)
            y = y - 1
        End If
        If ((y <= -1)) Then
            b0 = b0 + setbit(6)
            y = y + 1
        End If
        If ((y <> 0)) Then Return False
        ' Bits 0 and 1 of b2 are set for every move type. JUMP also sets bit 7 (131 = 0x83), and
        ' COLORCHANGE sets bits 7 and 6 (195 = 0xC3). DST_UNKNOWN and any other value add no
        ' control bits.
        Select Case (flags)
            Case DST_NORMAL
                Dim a As Byte = 3
                b2 = b2 + a
            Case DST_END
                ' END discards the move and writes the fixed bytes 00 00 F3.
                b2 = Convert.ToByte(243)
                b1 = Convert.ToByte(0)
                b0 = Convert.ToByte(0)
            Case DST_JUMP
                Dim a As Byte = 131
                b2 = b2 + a
            Case DST_COLORCHANGE
                Dim a As Byte = 195
                b2 = b2 + a
        End Select

        b(0) = b0
        b(1) = b1
        b(2) = b2
        Return True
    End Function
End Module
