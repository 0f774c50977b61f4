Imports System.IO
Imports System.Xml

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ' The machine formats in the order of the SaveOptions boxes and of SaveFileOptions.
    Private ReadOnly MachineFileFormats() As String = {"DST", "DSTEDR", "DSTCenterAllHoops", "PES", "PEC", "EXPUSB", "EXP", "JEF", "VP3", "SVG"}
    ''' <summary>
    ''' Entry i here is the extension for MachineFileFormats(i), so both arrays must keep the same
    ''' length and order; the three DST variants share ".dst" and the two EXP variants share ".exp".
    ''' </summary>
    Private ReadOnly MachineFileExtensions() As String = {".dst", ".dst", ".dst", ".pes", ".pec", ".exp", ".exp", ".jef", ".vp3", ".svg"}

    ''' <summary>
    ''' After a .stich save, writes every machine format ticked in SaveOptions beside it, named
    ''' BaseFileName plus the format's extension.
    ''' </summary>
    Public Sub ExportEmbroideryFilesFromSave(BaseFileName As String)
        ' SaveFileOptions holds one comma-separated flag per format, in MachineFileFormats order.
        ' For example "1,0,0,1" writes BaseFileName & ".dst" as DST and BaseFileName & ".pes" as
        ' PES.
        Dim Options() As String = Split(AppSettings.Defaults.SaveFileOptions, ",")
        ' Bounding by the shorter array means a short option string leaves the later formats
        ' unexported, and extra option entries are ignored.
        For i = 0 To Math.Min(Options.Count, MachineFileFormats.Count) - 1
            ' Val reads non-numeric text as 0, so a flag exports only when its leading number is
            ' exactly 1.
            If Val(Options(i)) = 1 Then ExportMachineFile(MachineFileFormats(i), BaseFileName & MachineFileExtensions(i))
        Next
    End Sub

    ''' <summary>
    ''' Brings the active design's stitches up to date and writes it in one machine format.
    ''' </summary>
    Public Sub ExportMachineFile(Format As String, FileName As String)
        ' With no active child the export writes nothing, and a design with no graphics also
        ' produces no file.
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        If MyDoc.MyCanvasControl.MyGraphicObjects.Count = 0 Then Exit Sub
        ' Bringing the stitches up to date marks the document "Modified"; an export changes nothing,
        ' so the status it had (for example "Saved" by Save) is kept.
        Dim Status As String = MyDoc.DocumentStatus
        MyDoc.MyCanvasControl.UpdateUndoBuffer(False, True)
        MyDoc.DocumentStatus = Status
        ' Every writer below receives this colour-ordered list rather than MyGraphicObjects
        ' itself.
        Dim Graphics As List(Of GraphicOject) = MyDoc.MyCanvasControl.OrderGraphicByColor(MyDoc.MyCanvasControl.MyGraphicObjects, False)
        ' A Format string matching no case writes no file, although the stitches have already been
        ' brought up to date above.
        Select Case Format
            Case "DST"
                ExportDSTFile(Graphics, FileName, False)
            Case "DSTEDR"
                ' DST and DSTEDR share one writer and differ only in this flag.
                ExportDSTFile(Graphics, FileName, True)
            Case "DSTCenterAllHoops"
                ' The centred-hoops variant passes the graphics through
                ' Misc.TranslateAndRotateGraphicsAsNeeded before the plain DST writer runs.
                ExportDSTFile(Misc.TranslateAndRotateGraphicsAsNeeded(Graphics), FileName, False)
            Case "PES"
                ExportPESFile(Graphics, FileName)
            Case "PEC"
                ExportPECFile(Graphics, FileName)
            Case "EXPUSB"
                ExportEXPFile(Graphics, FileName, True)
            Case "EXP"
                ExportEXPFile(Graphics, FileName, False)
            Case "JEF"
                ExportJEFFile(Graphics, FileName)
            Case "VP3"
                ExportVP3File(Graphics, FileName)
            Case "SVG"
                ' SVG output is a root svg element in the SVG namespace whose children are added
                ' by CreateXMLPathNodes, and ImportSVGFile reads those path elements back.
                Dim XmlDoc As New XmlDocument
                Dim MySVGNode As XmlNode = XmlDoc.CreateElement(String.Empty, "svg", "http://www.w3.org/2000/svg")
                XmlDoc.AppendChild(MySVGNode)
                CreateXMLPathNodes(XmlDoc, MySVGNode)
                XmlDoc.Save(FileName)
        End Select
    End Sub

    ''' <summary>
    ''' One handler serves all ten export menu items.
    ''' </summary>
    Private Sub ExportMenu_Click(sender As Object, e As EventArgs) Handles DSTMenu.Click, DSTPlusEDRTMenu.Click, DSTCenterAllHoopsMenu.Click, PESMenu.Click, ExportFilePECMenu.Click, ExportFileUSBEXPMenu.Click, MelcoEXPMenu.Click, ExportFileJEFJanomeMenu.Click, EXPVikingPfaffMenu.Click, SVGScalableVectorGraphicsMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        ' The menu order in this array must match MachineFileFormats. For example, PESMenu sits at
        ' index 3, which selects "PES" and ".pes".
        Dim Index As Integer = Array.IndexOf({DSTMenu, DSTPlusEDRTMenu, DSTCenterAllHoopsMenu, PESMenu, ExportFilePECMenu, ExportFileUSBEXPMenu, MelcoEXPMenu, ExportFileJEFJanomeMenu, EXPVikingPfaffMenu, SVGScalableVectorGraphicsMenu}, sender)
        Dim Extension As String = MachineFileExtensions(Index)
        Dim MySaveFileDialog As New SaveFileDialog
        MySaveFileDialog.Title = "Export " & sender.Text
        ' A menu text of "PES" would give the filter "PES (*.pes)|*.pes".
        MySaveFileDialog.Filter = sender.Text & " (*" & Extension & ")|*" & Extension
        If Directory.Exists(AppSettings.Defaults.CurrentDirectory) Then MySaveFileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory
        ' The suggested name is the document caption without its extension.
        MySaveFileDialog.FileName = Path.GetFileNameWithoutExtension(MyDoc.Text)
        If MySaveFileDialog.ShowDialog() = DialogResult.OK Then ExportMachineFile(MachineFileFormats(Index), MySaveFileDialog.FileName)
    End Sub

    ''' <summary>
    ''' Adds the stitches of a PES or PEC file to the active design: one graphic per colour block,
    ''' in its PES thread colour, whose stitches are the file's.
    ''' </summary>
    Public Sub ImportPESFile(FileName As String)
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        For Each Block In ReadPESFile(FileName)
            ' Empty colour blocks are skipped, so no graphic is created without stitches.
            If Block.MyPoints.Count = 0 Then Continue For
            Dim NewGraphic As GraphicOject = CreateGraphicFromStitchBlock(Block)
            ' IDs continue from the list length: with 5 graphics present, the new one gets ID 6.
            NewGraphic.ID = MyDoc.MyCanvasControl.MyGraphicObjects.Count + 1
            MyDoc.MyCanvasControl.MyGraphicObjects.Add(NewGraphic)
        Next
        ' A single undo push after the loop makes the whole import one undo step.
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub

    ''' <summary>
    ''' Adds the paths of an SVG file (M, L and C commands, as the SVG export writes them) to the
    ''' active design, undoing the export's scale and hoop offset.
    ''' </summary>
    Public Sub ImportSVGFile(FileName As String)
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Exit Sub
        Dim RatioToSVG As Double = 0.37795275591
        Dim XmlDoc As New XmlDocument
        XmlDoc.Load(FileName)
        For Each PathNode As XmlNode In XmlDoc.GetElementsByTagName("path")
            Dim NewGraphic As GraphicOject = CreateNewGraphObject()
            ' The half-hoop offsets are in SVG units and come from the first hoop of each new
            ' graphic.
            Dim HalfHoopWidth As Double = NewGraphic.MultiHoop(0).Width * RatioToSVG / 2
            Dim HalfHoopHeight As Double = NewGraphic.MultiHoop(0).Height * RatioToSVG / 2
            ' Tokens are the letters M, L and C in either case, or signed decimals with an
            ' optional exponent. Other command letters do not match, so they never change Command.
            Dim Tokens = System.Text.RegularExpressions.Regex.Matches(PathNode.Attributes("d").Value, "[MLCmlc]|-?[0-9.]+(E-?[0-9]+)?")
            ' Numbers before any command letter are taken as "M" end points.
            Dim Command As String = "M"
            Dim PairsInCommand As Integer = 0
            Dim Numbers As New List(Of Double)
            For Each Token As System.Text.RegularExpressions.Match In Tokens
                If Char.IsLetter(Token.Value(0)) Then
                    Command = Token.Value.ToUpper
                    PairsInCommand = 0
                    Continue For
                End If
                Numbers.Add(Val(Token.Value))
                ' Numbers are buffered until a full x,y pair is present.
                If Numbers.Count < 2 Then Continue For
                ' The export's offset is subtracted and then divided by RatioToSVG. An SVG x equal
                ' to HalfHoopWidth therefore maps to 0, the hoop centre.
                NewGraphic.PathPoints.Add(New PointF((Numbers(0) - HalfHoopWidth) / RatioToSVG, (Numbers(1) - HalfHoopHeight) / RatioToSVG))
                NewGraphic.NodeSnaps.Add(New NodeSnapsClass)
                ' A cubic is two control points then its end point.
                NewGraphic.PointTypes.Add(If(Command = "C" And PairsInCommand Mod 3 <> 2, "ControlPoint", "EndPoint"))
                ' For a C command with six pairs, PairsInCommand runs 0 to 5 and the points are
                ' typed control, control, end, control, control, end.
                PairsInCommand += 1
                Numbers.Clear()
            Next
            ' Paths with fewer than two points are dropped without being added.
            If NewGraphic.PathPoints.Count < 2 Then Continue For
            NewGraphic.ID = MyDoc.MyCanvasControl.MyGraphicObjects.Count + 1
            MyDoc.MyCanvasControl.MyGraphicObjects.Add(NewGraphic)
            ' The flags are set after the add so the new graphic is rebuilt.
            MyDoc.MyCanvasControl.SetGraphicUpdateFlags(NewGraphic)
        Next
        ' As with PES, the whole SVG import becomes one undo step.
        MyDoc.MyCanvasControl.UpdateUndoBuffer(True, True)
    End Sub

    Private Sub ImportFileMenu_Click(sender As Object, e As EventArgs) Handles ImportFilePESMenu.Click, ImportFileSVGMenu.Click
        If AddUsersToToolbarNoCheckChange(sender.name) Then Exit Sub
        If RunHelpVideo(sender.name) Then Exit Sub
        If IsNothing(ActiveMdiChild) Then Exit Sub
        Dim MyOpenFileDialog As New OpenFileDialog
        ' The same sender test picks the filter here and the importer below, so the two always
        ' stay paired.
        If sender Is ImportFilePESMenu Then
            MyOpenFileDialog.Filter = "PES files (*.pes)|*.pes|PEC files (*.pec)|*.pec"
        Else
            MyOpenFileDialog.Filter = "SVG files (*.svg)|*.svg"
        End If
        If Directory.Exists(AppSettings.Defaults.CurrentDirectory) Then MyOpenFileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory
        If MyOpenFileDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        If sender Is ImportFilePESMenu Then
            ImportPESFile(MyOpenFileDialog.FileName)
        Else
            ImportSVGFile(MyOpenFileDialog.FileName)
        End If
        ' SelectingItems runs only when a file was chosen and imported.
        SelectingItems()
    End Sub

End Class
