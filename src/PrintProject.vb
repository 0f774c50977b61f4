' Builds a printable report of the active design: for each hoop that has stitched objects, pages
' carry a header of totals, the stitches drawn in the middle of the left area, and a right-hand
' column listing each colour stitch block with a thumbnail and running counts. PrintPage draws one
' page per call and keeps its place between calls in CurrentHoop, CurrrentStitchBlock and
' CurrentPage. The preview document (docToPrint) records each page's hoop and starting block in
' PageHoop and PageStitchBlock. The real print through PrintDocument1 reads those lists to jump to
' the chosen pages, so the preview is rebuilt whenever layout settings change.
Imports EmbroideryWare

Public Class PrintProject
    Public PrintFont As New Font("Arial", 10) 'use for text printing
    Public HeaderHeight As Integer = 100  'space left for printing the header at top of page in pixels
    Public FooterHeight As Integer = 20 'space left for printing the footer at bottom of page in pixels
    Public StitchOrderWidth As Integer = 150 'with of space alllocated to a each stitchblock
    Public StitchOrderHeight As Integer = 72 'height of the space alllocated to a each stitchblock
    Public LeftSideDesignInfo As Integer 'where the text typically goes for the design information to the left of the thumbnail of each stitchblock
    ''' <summary>
    ''' These layout positions are recomputed from ev.MarginBounds at the start of every page
    ''' PrintPage draws, so values set elsewhere do not carry over.
    ''' </summary>
    Public RightSideDesignInfo As Integer
    Public LeftSideTitle As Integer
    Public TopDesignInfo As Integer
    Public TopTitle As Integer
    Public TopMargin As Integer
    ''' <summary>
    ''' CurrentHoop, CurrrentStitchBlock and CurrentPage hold the position between PrintPage calls:
    ''' the hoop being printed, the first stitch block listed on the next page, and the count of
    ''' pages drawn so far. PrintButton_Click and CreatePrintPreviewControl reset them to 0 before a
    ''' new pass.
    ''' </summary>
    Public CurrentHoop As Integer
    'when a thread color change occurs in a single hoop design the pages in printing the design needs to be equal to the pages that it was created for.
    'there are two addlists to overcome this problem
    Public PageStitchBlock As New List(Of Integer)
    Public PageHoop As New List(Of Integer)
    Public CurrrentStitchBlock As Integer
    Public CurrentPage As Integer
    ''' <summary>
    ''' docToPrint feeds only the preview control and is wired to PrintPage in PrintProject_Load;
    ''' actual printing goes through PrintDocument1.
    ''' </summary>
    Public docToPrint As New Printing.PrintDocument
    Public PreviewingDocument As Boolean = False 'if previewing then PrintPage is called when the design is created and the number of page is counted, when printing PrintPagedoes not receive a call until PrintPreviewControl1.Document = docToPrint
    ''' <summary>
    ''' Black pen shared by the page border, the header and footer rules and the column divider.
    ''' </summary>
    Dim myPens As New Pen(Color.Black)
    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        Dim mymdichild As MyDocument = StartUp.MyTopForm.ActiveMdiChild 'has to be there or the referring window would not be open
        If IsNothing(mymdichild) Then
            Exit Sub
        End If
        ' Uses the same page settings as the preview so that page breaks fall where
        ' PageStitchBlock and PageHoop recorded them; a different paper size would change how many
        ' blocks fit on a page.
        PrintDocument1.DefaultPageSettings = StartUp.AppSettings.PrinterPageSettings
        PrintFont = New Font("Arial", 10)

        ' Positions are zeroed so the print pass starts clean; PrintDocument_PrintPage then jumps
        ' ahead using the lists recorded by the preview.
        CurrentHoop = 0
        CurrrentStitchBlock = 0
        CurrentPage = 0

        If IsNothing(mymdichild) Then
            Exit Sub
        End If
        If mymdichild.mycanvascontrol.MyGraphicObjects.Count = 0 Then
            Exit Sub
        End If
        Dim PrintDialog1 As PrintDialog = New PrintDialog()
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.AllowCurrentPage = True
        PrintDialog1.AllowSomePages = True
        PrintDialog1.PrinterSettings.MinimumPage = 1
        ' The page range is the number of pages the preview pass recorded.
        PrintDialog1.PrinterSettings.MaximumPage = PageHoop.Count
        PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        PrintDialog1.PrinterSettings.FromPage = 1
        PrintDialog1.PrinterSettings.ToPage = PageHoop.Count

        ' False stops PrintPage from appending to the page lists and lets it halt at ToPage.
        PreviewingDocument = False
        Dim dr As DialogResult = PrintDialog1.ShowDialog()

        If dr = Windows.Forms.DialogResult.OK Then
            ' With All Pages chosen the range is set to the full recorded count, so
            ' PrintDocument_PrintPage and the ToPage check in PrintPage cover every recorded page.
            If PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages Then
                PrintDialog1.PrinterSettings.FromPage = 1
                PrintDialog1.PrinterSettings.ToPage = PageHoop.Count
            End If
            PrintDocument1.PrinterSettings = PrintDialog1.PrinterSettings
            PrintDocument1.Print()
        End If

        ' Runs whether or not the dialog was accepted; printing moved the shared position fields,
        ' so the preview and its page lists are rebuilt from scratch.
        CreatePrintPreviewControl()
    End Sub

    Private Sub CreatePrintPreviewControl()
        Dim mymdichild As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(mymdichild) Then
            Exit Sub
        End If
        If mymdichild.mycanvascontrol.MyGraphicObjects.Count = 0 Then
            Exit Sub
        End If

        ' Taller rows leave room for the two comment lines drawn at five and six line heights. The
        ' row height sets how many blocks fit per page: a 780-unit list area holds 10 rows at 72
        ' but 6 at 120.
        If CommentsCheckBox.Checked Then
            StitchOrderHeight = 120
        Else
            StitchOrderHeight = 72
        End If
        ' Page settings come from the shared application settings, the same ones PrintButton_Click
        ' gives PrintDocument1.
        docToPrint.DefaultPageSettings = StartUp.AppSettings.PrinterPageSettings

        PrintPreviewControl1.Zoom = 1
        PrintPreviewControl1.UseAntiAlias = True

        PrintPreviewControl1.Document = docToPrint
        PrintFont = New Font("Arial", 10)

        CurrentHoop = 0
        CurrrentStitchBlock = 0
        CurrentPage = 0
        PreviewingDocument = True 'if previewing then PrintPage is called when the design is created and the number of page is counted, when printing PrintPagedoes not receive a call until PrintPreviewControl1.Document = docToPrint
        ' Emptying the lists before InvalidatePreview lets the regenerated preview pages refill
        ' them in order, one entry per page.
        PageHoop.Clear()
        PageStitchBlock.Clear()
        PrintPreviewControl1.InvalidatePreview()
        If IsNothing(mymdichild) Then
            Exit Sub
        End If
    End Sub

    Private Sub PrintPage(sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim mymdichild As MyDocument = StartUp.MyTopForm.ActiveMdiChild
        If IsNothing(mymdichild) Then
            Exit Sub
        End If
        If IsNothing(mymdichild) Then
            Exit Sub
        End If
        If mymdichild.mycanvascontrol.MyGraphicObjects.Count = 0 Then
            Exit Sub
        End If
        ' Starting at CurrentHoop, finds the first hoop in which any object is stitched and makes
        ' it current; while previewing, that hoop is recorded as this page's hoop. The hoop count
        ' is taken from the first object. If no hoop from here on has stitching, the call returns
        ' without drawing, leaving HasMorePages false so the document ends.
        Dim FoundOne As Boolean = False
        For MyHoop As Integer = CurrentHoop To mymdichild.mycanvascontrol.MyGraphicObjects(0).MultiHoop.Count - 1
            For Each MyGraphicObject In mymdichild.mycanvascontrol.MyGraphicObjects
                If MyGraphicObject.MultiHoop(MyHoop).IsStitched Then
                    CurrentHoop = MyHoop
                    If PreviewingDocument Then
                        PageHoop.Add(MyHoop)
                    End If
                    FoundOne = True
                    Exit For
                End If
                If FoundOne Then
                    Exit For
                End If
            Next
            If FoundOne Then
                Exit For
            End If
        Next
        If Not FoundOne Then
            Exit Sub
        End If

        ' SortedList is the colour-ordered object list used for the units lookup, the drawing and
        ' the block listing.
        Dim SortedList As List(Of GraphicOject) = mymdichild.mycanvascontrol.OrderGraphicByColor(mymdichild.mycanvascontrol.MyGraphicObjects, False)

        Try
            Dim points(4) As Point 'draw borders
            points(0) = New Point(ev.MarginBounds.Left, ev.MarginBounds.Top)
            points(1) = New Point(ev.MarginBounds.Right, ev.MarginBounds.Top)
            points(2) = New Point(ev.MarginBounds.Right, ev.MarginBounds.Bottom)
            points(3) = New Point(ev.MarginBounds.Left, ev.MarginBounds.Bottom)
            points(4) = New Point(ev.MarginBounds.Left, ev.MarginBounds.Top)
            ev.Graphics.DrawLines(myPens, points)

            ' Paper size and MarginBounds share the same page units, so these give the widths of
            ' the right and bottom margins.
            Dim rightmargin As Integer = ev.PageSettings.PaperSize.Width - ev.MarginBounds.Right
            Dim bottommargin As Integer = ev.PageSettings.PaperSize.Height - ev.MarginBounds.Bottom

            ' NewLeft and NewTop are the middle of the drawing area, which runs from the left
            ' margin to the stitch-order column and from the header to the footer. With 850 by
            ' 1100 paper and 100 margins, NewLeft = (850 - (100 + 150 + 100)) / 2 + 100 = 350, the
            ' middle of 100 to 600. NewTop = (1100 - 420) / 2 + 100 + 100 = 590, the middle of 200
            ' to 980.
            Dim NewLeft As Integer = CInt((ev.PageSettings.PaperSize.Width - (ev.MarginBounds.Left + StitchOrderWidth + rightmargin)) / 2 + ev.MarginBounds.Left) 'shift the margin by half of unused space
            Dim NewTop As Integer = CInt((ev.PageSettings.PaperSize.Height - (ev.MarginBounds.Top + HeaderHeight + FooterHeight + bottommargin)) / 2 + ev.MarginBounds.Top + HeaderHeight)
            ' Number of stitch-block rows that fit below the header; in the same example floor(780
            ' / 72) = 10.
            Dim NumStitchBlocksOnAPage As Double = Math.Floor((ev.PageSettings.PaperSize.Height - ev.MarginBounds.Top - HeaderHeight - FooterHeight - bottommargin) / StitchOrderHeight)
            ' The design's origin is placed at this point, the centre of the drawing area, and the
            ' cross hairs pass through it.
            Dim HoopLeftBottom As New Point(NewLeft, NewTop)

            ' The stitch-order column is the rightmost StitchOrderWidth of the printable area,
            ' bounded by the vertical rule drawn below.
            LeftSideDesignInfo = ev.MarginBounds.Right - StitchOrderWidth

            TopDesignInfo = ev.MarginBounds.Top + HeaderHeight
            RightSideDesignInfo = ev.MarginBounds.Right
            LeftSideTitle = ev.MarginBounds.Left + 100
            TopTitle = ev.MarginBounds.Top + 30
            TopMargin = ev.MarginBounds.Top
            ev.Graphics.DrawLine(myPens, New Point(ev.MarginBounds.Left, ev.MarginBounds.Top + HeaderHeight), New Point(ev.MarginBounds.Right, ev.MarginBounds.Top + HeaderHeight))
            ev.Graphics.DrawLine(myPens, New Point(ev.MarginBounds.Left, ev.MarginBounds.Bottom - FooterHeight), New Point(ev.MarginBounds.Right, ev.MarginBounds.Bottom - FooterHeight))
            ev.Graphics.DrawLine(myPens, New Point(ev.MarginBounds.Right - StitchOrderWidth, ev.MarginBounds.Top + HeaderHeight), New Point(ev.MarginBounds.Right - StitchOrderWidth, ev.MarginBounds.Bottom - FooterHeight))
            ev.Graphics.DrawImage(LogoImage.Image, ev.MarginBounds.Left + 10, ev.MarginBounds.Top + 10, 80, 80) 'weird that "ev.Graphics.ResolutionX" is not set

            Dim ColorStitchBlocks As New List(Of PesPECOutputModule.StitchBlocks)

            Dim ProjectLength As Single = 0, PrintString As String = "", PrintMeasurement As Single = 0.0, PrintStringNext As Single = 0.0, DisplayUnit As String = "", DisplayUnitLabel As String = ""
            Dim designtitle As String = System.IO.Path.GetFileNameWithoutExtension(mymdichild.Text)
            Dim TitleToDisplay As String = designtitle
            Dim FoundOne2 As Boolean = False
            ' Cleared here; only a page overflow or a later stitched hoop sets it back to True.
            ev.HasMorePages = False
            ' Units come from the first sorted object stitched in this hoop. Both metric choices
            ' divide lengths by 10000 and sizes by 100, while inches divide by 9144 and 254, so a
            ' width of 1000 prints as 10.00 cm or 3.94 in.
            For Each graphicobj In SortedList
                If graphicobj.MultiHoop(CurrentHoop).IsStitched Then
                    If graphicobj.MultiHoop(CurrentHoop).Units = Grid.GridUnits.Millimeters Then
                        ProjectLength = 10000
                        PrintMeasurement = 100.0
                        DisplayUnit = " m"
                        DisplayUnitLabel = " cm"
                    ElseIf graphicobj.MultiHoop(CurrentHoop).Units = Grid.GridUnits.Centimeters Then
                        ProjectLength = 10000
                        PrintMeasurement = 100.0
                        DisplayUnit = " m"
                        DisplayUnitLabel = " cm"
                    ElseIf graphicobj.MultiHoop(CurrentHoop).Units = Grid.GridUnits.Inches Then
                        ProjectLength = 9144 ' 10 yds in mm
                        PrintMeasurement = 254.0
                        DisplayUnit = " yd"
                        DisplayUnitLabel = " in"
                    End If
                    FoundOne2 = True
                    Exit For
                End If
            Next
            If FoundOne2 Then
                ' The hoop suffix is added only after the first hoop; with CurrentHoop 2, a design
                ' named Rose is titled Rose H2.
                If CurrentHoop = 0 Then
                    TitleToDisplay = designtitle
                Else
                    TitleToDisplay = designtitle & " H" & CurrentHoop
                End If

                Dim myfont As New Font("Arial", 12)
                ev.Graphics.DrawString("Design:" & TitleToDisplay, myfont, Brushes.Black, LeftSideTitle, TopTitle, New StringFormat())
                ev.Graphics.DrawString("Created with EmbroideryWare", myfont, Brushes.Black, LeftSideTitle, TopTitle + 20, New StringFormat())

                ' The whole hoop's blocks are rebuilt on every page, so each page of a hoop
                ' repeats the full design drawing and header totals.
                ColorStitchBlocks = Misc.CreateStitchBlocks(SortedList, CurrentHoop, 1.0F, 0)
                Dim theBounds As Rectangle = PesPECOutputModule.StitchBlockGetBounds(ColorStitchBlocks)
                If CrossHairsCheckBox.Checked Then
                    ev.Graphics.DrawLine(myPens, New Point(HoopLeftBottom.X, ev.MarginBounds.Top + HeaderHeight + 25), New Point(HoopLeftBottom.X, ev.MarginBounds.Bottom - FooterHeight - 25))
                    ev.Graphics.DrawLine(myPens, New Point(ev.MarginBounds.Left + 25, HoopLeftBottom.Y), New Point(ev.MarginBounds.Right - StitchOrderWidth - 25, HoopLeftBottom.Y))
                End If

                ' Per-colour totals over the whole hoop: BobbinColorLengths sums block path
                ' lengths and BobbinColorPoints sums stitch counts, giving the totals shown beside
                ' each block. ObjectPointLength keeps each block's own length by block index.
                Dim ObjectPointLength(ColorStitchBlocks.Count) As Integer
                Dim NewPoints As New List(Of Point)
                Dim BobbinColorLengths As New Dictionary(Of Integer, Integer)
                Dim BobbinColorPoints As New Dictionary(Of Integer, Integer)
                Dim RunningColorLengths As New Dictionary(Of Integer, Integer)
                For i = 0 To ColorStitchBlocks.Count - 1
                    ObjectPointLength(i) = GeometryAndPointFunctions.TotalPathLength(ColorStitchBlocks(i).MyPoints)
                    If BobbinColorLengths.ContainsKey(ColorStitchBlocks(i).ColorIndex) Then
                        BobbinColorLengths(ColorStitchBlocks(i).ColorIndex) += ObjectPointLength(i)
                    Else
                        BobbinColorLengths.Add(ColorStitchBlocks(i).ColorIndex, ObjectPointLength(i))
                    End If
                    If BobbinColorPoints.ContainsKey(ColorStitchBlocks(i).ColorIndex) Then
                        BobbinColorPoints(ColorStitchBlocks(i).ColorIndex) += ColorStitchBlocks(i).MyPoints.Count
                    Else
                        BobbinColorPoints.Add(ColorStitchBlocks(i).ColorIndex, ColorStitchBlocks(i).MyPoints.Count)
                    End If
                    ' Points at indices 0, 2, 4 and so on of every block go through ReturnPoint
                    ' into one list spanning all blocks, whose path length gives the bobbin
                    ' estimate.
                    For j = 0 To ColorStitchBlocks(i).MyPoints.Count - 2 Step 2
                        NewPoints.Add(GeometryAndPointFunctions.ReturnPoint(ColorStitchBlocks(i).MyPoints(j), ColorStitchBlocks(i).MyPoints(j), 0.5))
                    Next
                Next
                Dim NumberOfPoints As Integer = 0
                For i = 0 To ColorStitchBlocks.Count - 1
                    NumberOfPoints += ColorStitchBlocks(i).MyPoints.Count
                Next
                ' Dividing by ProjectLength gives the figure shown in the unit picked above; a
                ' length of 25000 with metric units prints Bobbin: 2.5 m.
                Dim TotalLength As Single = GeometryAndPointFunctions.TotalPathLength(NewPoints) / ProjectLength

                ev.Graphics.DrawString("Bobbin: " & Format(TotalLength, "0.0") & DisplayUnit, PrintFont, Brushes.Black, LeftSideDesignInfo, TopMargin + 2, New StringFormat())
                ev.Graphics.DrawString("Width: " & Format(theBounds.Width / PrintMeasurement, "0.00") & DisplayUnitLabel, PrintFont, Brushes.Black, LeftSideDesignInfo, TopMargin + 22, New StringFormat())
                ev.Graphics.DrawString("Height: " & Format(theBounds.Height / PrintMeasurement, "0.00") & DisplayUnitLabel, PrintFont, Brushes.Black, LeftSideDesignInfo, TopMargin + 42, New StringFormat())
                ev.Graphics.DrawString("Total Stiches: " & NumberOfPoints, PrintFont, Brushes.Black, LeftSideDesignInfo, TopMargin + 62, New StringFormat())
                ' Run time is the stitch count over 300 per minute; 4500 stitches prints 15 mins.
                ev.Graphics.DrawString("Est Run Time: " & Format(NumberOfPoints / 300, "0") & " mins", PrintFont, Brushes.Black, LeftSideDesignInfo, TopMargin + 82, New StringFormat())

                ' Counted only when a page is actually drawn; it numbers the footer and, when
                ' printing, is compared with ToPage.
                CurrentPage += 1
                ' Each block's points are scaled by 0.3937 (1 / 2.54) and then shifted to the
                ' drawing centre; both transforms run on an array copy, leaving MyPoints as built.
                For i = 0 To ColorStitchBlocks.Count - 1
                    Dim myPen As New Pen(Misc.GetColorFromIndex(ColorStitchBlocks(i).ColorIndex), 1.0)
                    Dim matScale As New Drawing2D.Matrix
                    matScale.Scale(0.393700787, 0.393700787)
                    Dim CopyPoints2 As Point() = ColorStitchBlocks(i).MyPoints.ToArray()
                    Dim CopyPoints As Point() = CopyClasses.CopyClass(CopyPoints2)
                    matScale.TransformPoints(CopyPoints)
                    Dim matTrans As New Drawing2D.Matrix
                    matTrans.Translate(HoopLeftBottom.X, HoopLeftBottom.Y)
                    matTrans.TransformPoints(CopyPoints)
                    ' Consecutive points are joined, so each block draws as one continuous line in
                    ' its thread colour.
                    For j = 0 To CopyPoints.Count - 2
                        ev.Graphics.DrawLine(myPen, CopyPoints(j), CopyPoints(j + 1))
                    Next
                    myPen.Dispose()
                    matScale.Dispose()
                    matTrans.Dispose()
                Next
                ' Records the block this page's listing starts from, before the loop below may
                ' advance CurrrentStitchBlock for the next page.
                If PreviewingDocument Then
                    PageStitchBlock.Add(CurrrentStitchBlock)
                End If


                ' Running stitch counts per colour: blocks listed on earlier pages are added
                ' first, so a colour's count continues across page breaks. A colour with blocks of
                ' 200 and 300 stitches shows 200/500 on the first row and 500/500 on the second.
                Dim PrintStichBlocks As New Dictionary(Of Integer, Integer)
                For I = 0 To CurrrentStitchBlock - 1
                    If PrintStichBlocks.ContainsKey(ColorStitchBlocks(I).ColorIndex) Then
                        PrintStichBlocks(ColorStitchBlocks(I).ColorIndex) += ColorStitchBlocks(I).MyPoints.Count
                    Else
                        PrintStichBlocks.Add(ColorStitchBlocks(I).ColorIndex, ColorStitchBlocks(I).MyPoints.Count)
                    End If
                Next
                For I = CurrrentStitchBlock To ColorStitchBlocks.Count - 1
                    ' Rows are counted from the page's first block; once NumStitchBlocksOnAPage
                    ' rows are used, the current index becomes the next page's start and the page
                    ' ends, with the preview set to one column.
                    If I - CurrrentStitchBlock >= NumStitchBlocksOnAPage Then 'ran out of space on the bottom of the page
                        ev.HasMorePages = True
                        PrintPreviewControl1.Columns = 1
                        PrintPreviewControl1.Rows = SortedList(0).MultiHoop.Count
                        CurrrentStitchBlock = I
                        Exit For
                    End If
                    If PrintStichBlocks.ContainsKey(ColorStitchBlocks(I).ColorIndex) Then
                        PrintStichBlocks(ColorStitchBlocks(I).ColorIndex) += ColorStitchBlocks(I).MyPoints.Count
                    Else
                        PrintStichBlocks.Add(ColorStitchBlocks(I).ColorIndex, ColorStitchBlocks(I).MyPoints.Count)
                    End If
                    Dim NextStitch As Single = TopDesignInfo + (I - CurrrentStitchBlock) * StitchOrderHeight
                    Dim ColorStitch As New Pen(Misc.GetColorFromIndex(ColorStitchBlocks(I).ColorIndex), 1.0)
                    Using Thumb As Bitmap = CreateThumbnails(ColorStitchBlocks(I))
                        ev.Graphics.DrawImage(Thumb, RightSideDesignInfo - 71, NextStitch + 1, 70, 70)
                    End Using
                    ColorStitch.Dispose()
                    ' Block numbers are 1-based across the whole hoop, not restarted per page.
                    PrintString = "# " & I + 1
                    ev.Graphics.DrawString(PrintString, PrintFont, Brushes.Black, LeftSideDesignInfo, NextStitch, New StringFormat())
                    PrintString = Misc.PESThreadColors(ColorStitchBlocks(I).ColorIndex).Description
                    ev.Graphics.DrawString(PrintString, PrintFont, Brushes.Black, LeftSideDesignInfo, NextStitch + PrintFont.GetHeight(ev.Graphics) * 1, New StringFormat())
                    ' Shown as stitches so far for this colour / all stitches of this colour in
                    ' the hoop.
                    PrintString = PrintStichBlocks(ColorStitchBlocks(I).ColorIndex) & "/" & BobbinColorPoints(ColorStitchBlocks(I).ColorIndex)
                    ev.Graphics.DrawString(PrintString, PrintFont, Brushes.Black, LeftSideDesignInfo, NextStitch + PrintFont.GetHeight(ev.Graphics) * 2, New StringFormat())
                    ' This block's length over the colour's whole length, both divided by
                    ' ProjectLength; 5000 and 12000 with metric units print 0.5/1.2 m.
                    ev.Graphics.DrawString(Format(ObjectPointLength(I) / ProjectLength, "0.0") & "/" & Format(BobbinColorLengths(ColorStitchBlocks(I).ColorIndex) / ProjectLength, "0.0") & DisplayUnit, PrintFont, Brushes.Black, LeftSideDesignInfo, NextStitch + PrintFont.GetHeight(ev.Graphics) * 3, New StringFormat())
                    If CommentsCheckBox.Checked Then
                        ' Comments wrap onto at most two lines: words are added until a line
                        ' passes 14 characters, and the second line resumes after the word that
                        ' ended the first. Use gold metallic thread here prints as Use gold
                        ' metallic, then thread here; words beyond the second line are not
                        ' printed.
                        Dim words() As String = Split(ColorStitchBlocks(I).Comments, " ")
                        Dim z As Integer = 0
                        PrintString = ""
                        For z = z To words.Count - 1
                            PrintString &= words(z) & " "
                            If PrintString.Count > 14 Then
                                Exit For
                            End If
                        Next
                        ev.Graphics.DrawString(PrintString, PrintFont, Brushes.Black, LeftSideDesignInfo, NextStitch + PrintFont.GetHeight(ev.Graphics) * 5, New StringFormat())
                        PrintString = ""
                        ' After an Exit For, z is the last word already printed; if the first loop
                        ' ran out of words, z is past the end and the second loop prints nothing.
                        z += 1
                        For z = z To words.Count - 1
                            PrintString &= words(z) & " "
                            If PrintString.Count > 14 Then
                                Exit For
                            End If
                        Next
                        ev.Graphics.DrawString(PrintString, PrintFont, Brushes.Black, LeftSideDesignInfo, NextStitch + PrintFont.GetHeight(ev.Graphics) * 6, New StringFormat())
                    End If

                    Dim ExternalPen As New Pen(Color.Black)
                    ' Rule under each row at the full row height, across the column.
                    ev.Graphics.DrawLine(ExternalPen, New Point(LeftSideDesignInfo, NextStitch + StitchOrderHeight), New Point(RightSideDesignInfo, NextStitch + StitchOrderHeight))
                    ExternalPen.Dispose()
                Next
            End If
        Catch e As Exception
            Throw
        End Try
        ' When this hoop's listing is finished, move to the next hoop and continue only if some
        ' later hoop has stitching; CurrrentStitchBlock returns to 0 so the next listing starts at
        ' its first block.
        If ev.HasMorePages = False Then
            If CurrentHoop >= SortedList(0).MultiHoop.Count - 1 Then
                CurrrentStitchBlock = 0
            Else
                CurrentHoop += 1
                ev.HasMorePages = StitchedHoopFollows(SortedList, CurrentHoop)
                CurrrentStitchBlock = 0
            End If
        End If
        ' The preview stacks every generated page in a single column; the footer carries the
        ' current date and time and the page number.
        If CurrentPage <> 0 Then 'at least one page was printed
            PrintPreviewControl1.Columns = 1
            PrintPreviewControl1.Rows = CurrentPage
            ev.Graphics.DrawString("Date: " & Now, PrintFont, Brushes.Black, ev.MarginBounds.Left + 10, ev.MarginBounds.Bottom - FooterHeight + 2, New StringFormat())
            ev.Graphics.DrawString("Page: " & CurrentPage, PrintFont, Brushes.Black, ev.MarginBounds.Right - 70, ev.MarginBounds.Bottom - FooterHeight + 2, New StringFormat())

        End If
        Me.Left = 0
        Me.Top = 0
        ' When printing, the job ends at ToPage even if more pages remain; the preview pass skips
        ' this so it counts every page.
        If CurrentPage >= PrintDocument1.PrinterSettings.ToPage And PreviewingDocument = False Then
            ev.HasMorePages = False
        End If
        BringToFront()
        WindowState = FormWindowState.Maximized
    End Sub

    Private Sub PageSetupButton_Click(sender As Object, e As EventArgs) Handles PageSetupButton.Click
        ' Edits the shared page settings and stores them back, then rebuilds the preview because
        ' paper and margins decide the layout and the page breaks.
        PageSetupDialog1.PageSettings = StartUp.AppSettings.PrinterPageSettings
        PageSetupDialog1.AllowPaper = True
        PageSetupDialog1.AllowPrinter = True
        PageSetupDialog1.ShowDialog()
        StartUp.AppSettings.PrinterPageSettings = PageSetupDialog1.PageSettings
        CreatePrintPreviewControl()
    End Sub

    Private Sub ZoomUpDown_ValueChanged(sender As Object, e As EventArgs) Handles ZoomUpDown.ValueChanged
        ' ZoomUpDown is a percentage, so 150 becomes a zoom of 1.5.
        PrintPreviewControl1.Zoom = ZoomUpDown.Value / 100
        PrintPreviewControl1.Refresh()
    End Sub



    ''' <summary>
    ''' Renders one block into a square white bitmap with 10% padding, the side being 1.2 times the
    ''' larger of its width and height. A block 500 wide and 200 tall gives a 600 by 600 bitmap,
    ''' with the path shifted so its bounding box starts at 50, 50. The returned image is a copy of
    ''' the temporary bitmap, which is disposed here, so the caller disposes the result.
    ''' </summary>
    Private Function CreateThumbnails(ByRef MyStitchBlock As PesPECOutputModule.StitchBlocks) As Bitmap
        Dim ColorStitchBlocks As New List(Of PesPECOutputModule.StitchBlocks)
        Dim ColorStitch As New Pen(Misc.GetColorFromIndex(MyStitchBlock.ColorIndex), 1.0)
        Dim ThumbNailImage As New Bitmap(1, 1)

        Dim BlockPath As New Drawing2D.GraphicsPath()
        Dim AMatrix As New Drawing2D.Matrix()
        Dim OriginalCopy As New List(Of Drawing2D.GraphicsPath)

        For i As Integer = 0 To MyStitchBlock.MyPoints.Count - 2
            BlockPath.AddLine(MyStitchBlock.MyPoints(i), MyStitchBlock.MyPoints(i + 1))
        Next

        Dim BoundingBox As RectangleF = BlockPath.GetBounds()
        Dim mywidth As Single = BoundingBox.Width
        Dim myheight As Single = BoundingBox.Height
        If mywidth > myheight Then
            myheight = mywidth
        Else
            mywidth = myheight
        End If
        Dim TempBit As New Bitmap(CInt(1.2 * mywidth), CInt(1.2 * myheight))
        Dim newGraphic As Graphics = Graphics.FromImage(TempBit)
        newGraphic.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        newGraphic.Clear(Color.White)
        AMatrix.Translate(-BoundingBox.Left + 0.1 * mywidth, -BoundingBox.Top + 0.1 * myheight)
        BlockPath.Transform(AMatrix)
        Dim BlockPen As New Pen(Misc.GetColorFromIndex(MyStitchBlock.ColorIndex), 3)
        newGraphic.DrawPath(BlockPen, BlockPath)
        BlockPen.Dispose()
        newGraphic.Dispose()
        ColorStitch.Dispose()
        ThumbNailImage.Dispose()
        AMatrix.Dispose()
        BlockPath.Dispose()

        CreateThumbnails = CopyClasses.CopyBySerialization(TempBit)
        TempBit.Dispose()
    End Function

    ''' <summary>
    ''' Returns True if any object is stitched in FromHoop or any later hoop, using the first
    ''' object's hoop count as the limit for all.
    ''' </summary>
    Private Function StitchedHoopFollows(Objects As List(Of GraphicOject), FromHoop As Integer) As Boolean
        For MyHoop As Integer = FromHoop To Objects(0).MultiHoop.Count - 1
            For Each graphicobj In Objects
                If graphicobj.MultiHoop(MyHoop).IsStitched Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' docToPrint is wired here and unhooked in FormClosed, while PrintDocument1 uses a Handles
    ''' clause. Building the preview on load starts the pass that fills PageHoop and PageStitchBlock
    ''' for the Print button.
    ''' </summary>
    Private Sub PrintProject_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler docToPrint.PrintPage, AddressOf PrintPage
        CreatePrintPreviewControl()
    End Sub

    ''' <summary>
    ''' Cross hairs do not move page breaks, but the preview is rebuilt to show them.
    ''' </summary>
    Private Sub CrossHairsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CrossHairsCheckBox.CheckedChanged
        CreatePrintPreviewControl()
    End Sub

    ''' <summary>
    ''' Maps the chosen print range onto the pages recorded by the preview, where list index = page
    ''' number - 1. With FromPage 3, CurrentPage jumps to 2, the third page's hoop and starting
    ''' block are loaded, and PrintPage numbers it Page: 3. Outside the range the handler returns
    ''' without drawing, leaving HasMorePages false so the job ends.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        If CurrentPage < PrintDocument1.PrinterSettings.FromPage Then
            CurrentPage = PrintDocument1.PrinterSettings.FromPage - 1
        End If
        If CurrentPage + 1 >= PrintDocument1.PrinterSettings.FromPage And CurrentPage + 1 <= PrintDocument1.PrinterSettings.ToPage Then
            ' Reloading from the lists on every page makes printed pages start where the preview
            ' pages did, even when printing begins mid-document.
            CurrrentStitchBlock = PageStitchBlock(CurrentPage)
            CurrentHoop = PageHoop(CurrentPage)
            PrintPage(sender, e)
        End If
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("PrintProject")
    End Sub

    Private Sub PrintProject_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Detaches the handler added in PrintProject_Load before control returns to the main form.
        RemoveHandler docToPrint.PrintPage, AddressOf PrintPage
        StartUp.MyTopForm.SelectingItems()
    End Sub

    Private Sub CommentsCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CommentsCheckBox.CheckedChanged
        ' Comment rows are taller, so the page breaks and the recorded page lists must be rebuilt.
        CreatePrintPreviewControl()
    End Sub


End Class
