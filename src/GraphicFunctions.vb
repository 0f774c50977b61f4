Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Helpers that create graphics and attach parts to them. The members are called unqualified from
''' many files, so this stays a Module.
''' </summary>
Module GraphicFunctions

    ''' <summary>
    ''' A new graphic with the default settings (slot 0 of the defaults file) in the current colour,
    ''' built as AddAddedHoleEmbossToObject (CanvasControl.AttachHolesAndUnderlay.vb) builds one.
    ''' </summary>
    Public Function CreateNewGraphObject() As GraphicOject
        Dim NewGraphic As New GraphicOject
        NewGraphic.InitializeNonSerialiableComponents()
        Dim ColorNumber As Integer = 1
        If Not IsNothing(StartUp.MyTopForm) Then ColorNumber = StartUp.MyTopForm.CurrentColorNumber
        If StartUp.DefaultFileGraphicObject.Count > 0 Then
            NewGraphic.SetToDefaults(StartUp.DefaultFileGraphicObject(0), ColorNumber, Misc.GetColorFromIndex(ColorNumber))
        Else
            NewGraphic.SetToDefaults(ColorNumber, Misc.GetColorFromIndex(ColorNumber))
        End If
        Return NewGraphic
    End Function

    ''' <summary>
    ''' Attaches the drawn path as the start path of the section chosen in the section ordering of
    ''' the first selected graphic.
    ''' </summary>
    Public Sub AddStartPathGraphic(Graphics As List(Of GraphicOject), StartPath As GraphicOject)
        For Each Graphic In Graphics
            If Graphic.Selected Then
                If Graphic.CurrentSectionSelectedItem >= 0 And Graphic.CurrentSectionSelectedItem < Graphic.SectionOrdering.Count Then
                    StartPath.SectionID = Graphic.SectionOrdering(Graphic.CurrentSectionSelectedItem).SectionID + 1
                    AddStartPathGraphic(Graphic, StartPath)
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes StartPath the start-path child of its section (StartPath.SectionID) in Target,
    ''' replacing the one that section had.
    ''' </summary>
    Public Sub AddStartPathGraphic(Target As GraphicOject, StartPath As GraphicOject)
        Target.ChildGraphic.RemoveAll(Function(Child) Child.IsSectionStartPath And Child.SectionID = StartPath.SectionID)
        StartPath.IsSectionStartPath = True
        StartPath.ColorNumber = Target.ColorNumber
        StartPath.Color = Target.Color
        StartPath.StichLength = Target.StichLength
        StartPath.TypeOfStichLine = "Single"
        StartPath.PathNeedsUpdate = True
        StartPath.StitchesNeedUpdate = True
        Target.ChildGraphic.Add(StartPath)
        Target.PathNeedsUpdate = True
        Target.StitchesNeedUpdate = True
    End Sub

    ''' <summary>
    ''' Loads the .stipat file named by StitchPatternFilename into StichObjectPoints. A file of
    ''' graphics gives their stitches in order. On failure StichObjectPoints is left empty.
    ''' </summary>
    Public Sub OpenStitchPattern(ByRef Graphic As GraphicOject)
        Graphic.StichObjectPoints = New List(Of PointF)
        Try
            Dim Pattern As Object
            Using MyStream As New FileStream(Graphic.StitchPatternFilename, FileMode.Open, FileAccess.Read)
                Pattern = (New BinaryFormatter With {.Binder = New DesignFileBinder}).Deserialize(MyStream)
            End Using
            If TypeOf Pattern Is List(Of PointF) Then
                Graphic.StichObjectPoints = Pattern
            ElseIf TypeOf Pattern Is List(Of GraphicOject) Then
                For Each PatternGraphic As GraphicOject In Pattern
                    Graphic.StichObjectPoints.AddRange(PatternGraphic.StichLinePoints)
                Next
            End If
        Catch ex As Exception
            Graphic.StichObjectPoints = New List(Of PointF)
        End Try
    End Sub

    Public Function IsAnyGraphicSelected(Graphics As List(Of GraphicOject)) As Boolean
        Return Graphics.Any(Function(Graphic) Graphic.Selected)
    End Function

End Module
