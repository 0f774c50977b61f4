Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports EmbroideryWare

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CanvasControl
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' GetTickCount returns milliseconds since system start as a signed 32-bit value. It turns
    ''' negative after about 24.9 days, so compare differences rather than absolute values.
    ''' </summary>
    Public Declare Function GetTickCount Lib "kernel32" () As Integer

    Public MyGraphicObjects As New List(Of EmbroideryWare.GraphicOject) ' graphics in canvas
    Public MyUndoBuffer As New List(Of String) ' saving undo actions
    Public MyCurrentGraphObject As EmbroideryWare.GraphicOject ' points to the last graphic added to  canvas
    ''' <summary>
    ''' The starting zoom is 1 / 2.44, about 0.41.
    ''' </summary>
    Public CurrentZoomValue As Single = 1 / 2.44 ' zoom value

    ' store last biezer curve point
    Public CurrentBiezerPoint0 As Integer = 0 ' when you change curves in the form, set this to form current curve point
    ''' <summary>
    ''' Same rule as CurrentBiezerPoint0: set this to the form's current curve point when the curve
    ''' changes.
    ''' </summary>
    Public CurrentBiezerPoint1 As Integer = 0 ' when you change curves in the form, set this to form current curve point
    Public CurrentColumnPoint As Integer = 0 ' which column curve you're on

    Public CurrentMode As String
    Public LastMode As String ' the last mode before you switched to special mode
    Public LastModeBeforePanning As String

    Public JumpPen As New System.Drawing.Pen(Brushes.Black, 1)
    Public ModifyHandlePen As New System.Drawing.Pen(Brushes.SlateGray, 1)
    Public HandlePen As New System.Drawing.Pen(Brushes.Black, 1)
    Public PathPen As New System.Drawing.Pen(Brushes.Black, 1)
    Public MyPathPen As New System.Drawing.Pen(Brushes.Black, 1)
    Public PathSelectionPen As New System.Drawing.Pen(Brushes.Black, 5)
    Public OutlinePen As New System.Drawing.Pen(Brushes.Yellow, 1)
    Public StichLinePen As New System.Drawing.Pen(Brushes.Black, 1)
    Public EdittingJumpPen As New System.Drawing.Pen(Brushes.Aqua, 1)
    Public CreationPen As New System.Drawing.Pen(Brushes.Red, 1)
    Public IsOverHandlePen As New System.Drawing.Pen(Brushes.Red, 1)
    Public IsOverGraphicPen As New System.Drawing.Pen(Brushes.Red, 1)
    Public DynamicPathPen As New System.Drawing.Pen(Brushes.Red, 1)
    Public StartEndpointPen As New System.Drawing.Pen(Brushes.Green, 2)
    Public StopEndpointPen As New System.Drawing.Pen(Brushes.Red, 2)
    Public SelectedPen As New System.Drawing.Pen(Brushes.Cyan, 2)

    Public GridPatternLine As New System.Drawing.Drawing2D.GraphicsPath
    Public GridMinorLine As New System.Drawing.Drawing2D.GraphicsPath
    Public GridMajorLine As New System.Drawing.Drawing2D.GraphicsPath
    Public GridCenterLine As New System.Drawing.Drawing2D.GraphicsPath
    Public MultiHoopGridLine As New System.Collections.Generic.List(Of System.Drawing.Drawing2D.GraphicsPath) ' Each with own path and center path
    Public GuideLines As New System.Collections.Generic.List(Of System.Drawing.Drawing2D.GraphicsPath)

    Public DragUpPoint As New PointF
    Public DragDownPoint As New PointF
    Public CurrentMousePoint As New PointF
    Public LastMousePoint As New PointF
    Public LastClickMousePoint As New PointF
    Public CurrentTransformedMousePoint As New PointF
    Public CurrentStitchMarkerTransformedMousePoint As New PointF
    Public CurrentSnapToGridTransformedMousePoint As New PointF

    Public LastTransformedMousePointPathPoint As New PointF
    Public LastTransformedMousePoint As New PointF ' this is used when you move the entire curve
    ''' <summary>
    ''' The first point is registered without drawing, so nothing is drawn until the mouse moves
    ''' away from it.
    ''' </summary>
    Public JustLayedDownFirstFreehandPoint As Boolean ' used in free hand curve drawing so first free hand point register and doesn't draw on first mouse move location.Forces user to move mouse before drawing
    Public FreeHandAngle As Single ' used to calculate distance between last point and current mouse point so so that we aren't too close
    Public FreeHandLength As Single ' used to calculate distance between last point and current mouse point so so that we aren't too close
    Public MultiStepHandle0 As Integer
    Public MultiStepHandle2 As Integer
    Public MultiStepHandle3 As Integer
    Public MultiStepParentCurve0 As Integer
    Public MultiStepParentCurve1 As Integer
    Public MultiStepParentCurve2 As Integer
    Public MultiStepParentCurve3 As Integer
    Public MultiStepParentCurveGuid0 As Guid
    Public MultiStepParentCurveGuid1 As Guid
    Public MultiStepParentCurveGuid2 As Guid
    Public MultiStepParentCurveGuid3 As Guid
    Public MultiStepChildCurve0 As Integer
    Public MultiStepChildCurve1 As Integer
    Public MultiStepChildCurve2 As Integer
    Public MultiStepChildCurve3 As Integer
    Public MultiStepIsChild0 As Boolean
    Public MultiStepIsChild1 As Boolean
    Public MultiStepIsChild2 As Boolean
    Public MultiStepIsChild3 As Boolean
    Public MultiStepIndex As Integer
    Public MoveActivated As Boolean
    Public PanActivated As Boolean
    Public RotationPoint As System.Drawing.PointF
    Public JustAddedCurveLine As Boolean ' used when you load a line or curve or double click a line or curve to make it ad edit point is on it and it then becomes a curve or line.  used for faster loading
    Public EditingJumpStitches As Boolean ' true when you are moving jumps around in edit points
    Public EditingEmbosses As Boolean ' to paint red only when you are editting embossing
    Public CanvasStartX As Single = 0
    Public CanvasStartY As Single = 0

    Public UndoRedoIndex As Integer
    ''' <summary>
    ''' Starts True so the grid paths are built on first use.
    ''' </summary>
    Public UpdateGrid As Boolean = True
    Public MultiStepGroupGUID As Guid

    Public ManualSatinPointSelected As Boolean = False
    Public CurrentOverTypeHandle As Integer = 0
    Public DXOut As Single
    Public DXIn As Single
    Public DYOut As Single
    Public DYIn As Single
    ''' <summary>
    ''' Holds 11 points, indexes 0 through 10.
    ''' </summary>
    Public DXY(0 To 10) As PointF
    Public Mytimestamp As Integer
    Public CurrentEditingGraphic As Integer
    Public MultiPointIndexes As New List(Of MultiPointsClass)
    Public RightMousePanJustOccured As Boolean
    Public FromGraphicId As Integer
    Public ToGraphicID As Integer

    Public PlayingMovieNow As Boolean
    Public MovieState As String
    Public ColumnPoints0 As New List(Of PointF) ' Left
    Public ColumnPoints1 As New List(Of PointF) ' Right

    Public IsAboutCenter As Boolean

    Public LastHandlePoint As New PointF
    Public InsideOffsetX As Single
    Public InsideOffsetY As Single
    Public OutsideOffsetX As Single
    Public OutsideOffsetY As Single
    Public IsBKeyPressed As Boolean
    Public IsShiftKeyPressed As Boolean
    Public IsEndKeyPressed As Boolean
    Public IsInsertKeyPressed As Boolean
    Public IsInCanvasControl As Boolean
    Public MultiPointSelectPointStep As Integer
    Public AngleFromFillPatternDialog As String
    Public ValuesSetInFillPatternDialog As Boolean ' used by origin and pattern click on form.  if true, show that type
    Public FillOffsetXFromPatternDialog As String
    Public FillOffsetYFromFillPatternDialog As String
    Public FillPatternIncXFromFillPatternDialog As String
    Public SolvedPath As New List(Of System.Drawing.PointF)
    Public FreeHandCounter As Integer = 0
    Public LastItemClicked As Integer = 0
    Public LastIdAdded As Integer = 0
    Public ClickAndThenReset As Boolean ' used for rotating and scaling
    Public ObjectBeingModified As Integer ' This variable is used to modify object
    Public ActivatedQuickModify As Boolean
    Public MultipleSelection As Boolean ' are multiple objects selected

    Public QuickModifyType As String 'what are we quick modifying
    Public QuickModifyCurveNumber As Integer ' which curve are we quick modifying
    Public QuickModifyCenterPoint As New PointF

    Public OffScreenGraphics As Graphics
    Public OffScreenGraphics2 As Graphics
    Public OffScreenBitmapAlreadyDrawn As Bitmap
    Public OffScreenBitmap As Bitmap ' draw here then draw in canvas
    Public MeasurePoint1 As PointF ' used to measure distance when you are in measuring tool
    Public MeasurePoint2 As PointF
    Public CurrentEmbossedBeingEdited As Integer
    Public CurrentDragMode As String ' used to drag lines and curves
    Public CurrentDragObject As Integer
    ''' <summary>
    ''' Each canvas instance gets its own new GUID when it is created.
    ''' </summary>
    Public MyIdNumber As Guid = Guid.NewGuid
    Public CornerActivated As Boolean ' used to back up corners in fill pattern
    Public CurrentIDBeingModified As Integer

    Public CapType As String ' round, flat, square
    Public HasSelectedStateChanged As Boolean = False

    Public MySavingBufferClass As New SaveThisFile
    Public DoubleUpdate As Boolean ' to solve a bug where it draws 2 points over lines when you are making points

    ' used to zoom to the rectangular area this rectangle is zoomed in to fill the canvas.  Sometimes it can be stretched 
    Public ZoomToWindowFirstPoint As PointF
    Public MyZoomToAreaRectangle As RectangleF
    Public MyLocalCurrentDocument As MyDocument ' This is an instance of the documenttype class and has save, save as, load, and all the associated functions with it
    Public AutoObjectSet As Boolean = False
    Public SelectedBoundingBoxHandlePath As New List(Of GraphicsPath) ' stores all the grab handles to mouse can click on it
    Public SelectedBoundingBoxRectangle As RectangleF ' used to draw grab rectangle around handle to allow you to move it
    ''' <summary>
    ''' Defaults to False, so stitches are generated unless this is set.
    ''' </summary>
    Public SupressStitchGeneration As Boolean = False
    Public PatternGraphicsPath As GraphicsPath = New GraphicsPath
    Public TotalStiches As Integer
    Public MyDynamicPath As EmbroideryWare.GraphicOject = New EmbroideryWare.GraphicOject
    Public FindPaths As Boolean = False
    Public AutoEqOption As New List(Of String)
    ''' <summary>
    ''' Set True to make the next Escape skip SpillOut; KeyDown clears it.
    ''' </summary>
    Public CameFromTopForm As Boolean = False
    Public SnapToPointX As PointF = New PointF(0, 0)
    Public SnapToPointY As PointF = New PointF(0, 0)
    Public FoundX As Boolean
    Public FoundY As Boolean

    Public Sub New()
        InitializeComponent()
        ' Without this handler WinForms treats the arrow keys as focus-navigation keys, so KeyDown
        ' never sees them and the nudge cases at the bottom of CanvasControl_KeyDown would not
        ' fire.
        AddHandler Me.PreviewKeyDown, AddressOf MyPreviewKeyDown
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base class is disposed even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'CanvasControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Name = "CanvasControl"
        Me.Size = New System.Drawing.Size(998, 513)
        Me.ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Marks only the four arrow keys as input keys so they reach KeyDown. Every other key keeps
    ''' its default dialog handling.
    ''' </summary>
    Private Sub MyPreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)

        Select Case e.KeyCode
            Case Keys.Left, Keys.Up, Keys.Right, Keys.Down
                e.IsInputKey = True

        End Select

    End Sub
    ''' <summary>
    ''' Keeps the top form's Ctrl flag and the check mark on its menu item in step; Return reads
    ''' that flag.
    ''' </summary>
    Public Sub SetControlKey(IsOn As Boolean)
        StartUp.MyTopForm.IsControlKeyPressed = IsOn
        StartUp.MyTopForm.CtrlMenu.Checked = IsOn
    End Sub
    ''' <summary>
    ''' Same pairing of flag and menu check for the 1 key.
    ''' </summary>
    Public Sub Set1Key(IsOn As Boolean)
        StartUp.MyTopForm.Is1KeyPressed = IsOn
        StartUp.MyTopForm.Key1Menu.Checked = IsOn
    End Sub
    ''' <summary>
    ''' Same pairing for the 2 key.
    ''' </summary>
    Public Sub Set2Key(IsOn As Boolean)
        StartUp.MyTopForm.Is2KeyPressed = IsOn
        StartUp.MyTopForm.Key2Menu.Checked = IsOn
    End Sub

    ''' <summary>
    ''' Maps single keys to main-window commands. Shift, Insert and End are read from the
    ''' IsShiftKeyPressed, IsInsertKeyPressed and IsEndKeyPressed flags, not from e.Modifiers. This
    ''' handler only ever sets those flags to True, so a modifier counts as held for as long as its
    ''' flag stays set.
    ''' </summary>
    Public Sub CanvasControl_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Add
                StartUp.MyTopForm.ZoomIn()
            Case Keys.ControlKey

                SetControlKey(True)
            Case Keys.Subtract
                StartUp.MyTopForm.ZoomOut()
            Case Keys.F1
                Dim HelpPageToLoad As String = ""
                ' In the creating modes CurrentMode is a generic state, and the tool-specific name
                ' such as "CreatingLine" is kept in LastMode. F1 therefore opens help for the tool
                ' being used, not for the generic state.
                If CurrentMode = "Creating" Or CurrentMode = "CreatingColumn" Or CurrentMode = "Freehand" Then
                    HelpPageToLoad = LastMode
                Else
                    HelpPageToLoad = CurrentMode
                End If
                StartUp.MyTopForm.HelpVideoSelected = True
                StartUp.MyTopForm.RunHelpVideo(HelpPageToLoad)

            Case Keys.D1
                Set1Key(True)

            Case Keys.D2
                Set2Key(True)

            Case Keys.D3
                StartUp.MyTopForm.ThreeDButton.PerformClick()
            Case Keys.D0
                ' Records where the mouse is now as the last click point, without needing a click.
                LastClickMousePoint = CopyClasses.CopyClass(CurrentMousePoint)
            Case Keys.A
                ' Shift+A unselects items; A alone selects.
                If IsShiftKeyPressed Then
                    StartUp.MyTopForm.UnSelectingItems()
                Else
                    StartUp.MyTopForm.SelectingItems()
                End If
            Case Keys.B
                IsBKeyPressed = True
            Case Keys.C
                ' Insert is tested before End, so if both flags are set the curve goes before the
                ' current one. Shift is only looked at when neither flag is set.
                If IsInsertKeyPressed Then
                    StartUp.MyTopForm.AddCurveBeforeMenu.PerformClick()
                ElseIf IsEndKeyPressed Then
                    StartUp.MyTopForm.AddCurveAfterMenu.PerformClick()
                Else
                    If IsShiftKeyPressed Then
                        StartUp.MyTopForm.CurveColumnButton.PerformClick()
                    Else
                        StartUp.MyTopForm.CurveButton.PerformClick()
                    End If
                End If
            Case Keys.D
                ' While a graphic is being built, D removes its last point instead of running the
                ' menu command. MyCurrentGraphObject must not be Nothing in these modes, because
                ' it is dereferenced right after the delete.
                If CurrentMode = "Creating" Or CurrentMode = "CreatingColumn" Or CurrentMode = "Freehand" Then
                    If CurrentMode = "Creating" Or CurrentMode = "Freehand" Then
                        DeleteLastPointLineOrCurve()
                    Else
                        ' Column creation has its own delete routine; "Creating" and "Freehand"
                        ' share the plain one.
                        DeleteLastPointLineOrCurveColumn()
                    End If

                    ' The graphic is flagged for a path update before it is redrawn, so the
                    ' drawing reflects the removed point.
                    MyCurrentGraphObject.PathNeedsUpdate = True
                    DrawGraphicBeingCreated(MyCurrentGraphObject)
                Else
                    StartUp.MyTopForm.DeleteEndPointMenu.PerformClick()
                End If
            Case Keys.Delete
                StartUp.MyTopForm.DeleteGraphObjects(True)
            Case Keys.E
                StartUp.MyTopForm.EditPointsMenu.PerformClick()
            Case Keys.End
                IsEndKeyPressed = True
            Case Keys.Return

                ' Shift is checked before Ctrl, so Shift+Ctrl+Return finishes the graphic without
                ' setting the double stitch type.
                If IsShiftKeyPressed Then
                    StartUp.MyTopForm.DoneAddgraphicToListAndStartANewGraphic()
                ElseIf StartUp.MyTopForm.IsControlKeyPressed = True Then
                    ' The stitch type is set before the graphic is finished, so it is stored with
                    ' that graphic.
                    MyCurrentGraphObject.TypeOfStichLine = "Double"
                    StartUp.MyTopForm.DoneAddgraphicToListAndStartANewGraphic()
                Else
                    StartUp.MyTopForm.DoneDrawingAddGraphicToList(Me)
                End If
            Case Keys.Escape
                ' CameFromTopForm skips SpillOut for exactly one Escape press, because the flag is
                ' cleared whatever its value.
                If CameFromTopForm = False Then
                    SpillOut()
                End If
                CameFromTopForm = False
            Case Keys.G
                StartUp.MyTopForm.AlignCurveToGridXYMenu.PerformClick()
            Case Keys.H
                StartUp.MyTopForm.MakePointsHorizontalMenu.PerformClick()
            Case Keys.Insert
                IsInsertKeyPressed = True
            Case Keys.J
                If IsShiftKeyPressed Then
                    ' Shift+J splits curves; J alone joins them.
                    StartUp.MyTopForm.SplitCurves(False)
                Else
                    StartUp.MyTopForm.JoinCurves(False)
                End If
            Case Keys.K
                StartUp.MyTopForm.CurveThroughPointsButton.PerformClick()
            Case Keys.L
                ' Same priority as the C key: Insert, then End, then Shift.
                If IsInsertKeyPressed Then
                    StartUp.MyTopForm.AddLineBeforeMenu.PerformClick()
                ElseIf IsEndKeyPressed Then
                    StartUp.MyTopForm.AddLineAfterMenu.PerformClick()
                Else
                    If IsShiftKeyPressed Then
                        StartUp.MyTopForm.LineColumnButton.PerformClick()
                    Else
                        StartUp.MyTopForm.LineButton.PerformClick()
                    End If
                End If
            Case Keys.M
                StartUp.MyTopForm.MoveGraphic()
            Case Keys.O
                StartUp.MyTopForm.ReversePointOrderMenu.PerformClick()
            Case Keys.P
                StartUp.MyTopForm.PanCanvas()
            Case Keys.R
                StartUp.MyTopForm.RotateUsingTwoPointsMenu.PerformClick()
            Case Keys.S
                ' Shift+S toggles snapping; S alone starts scaling by two points.
                If IsShiftKeyPressed Then
                    StartUp.MyTopForm.ToggleSnap()
                Else
                    StartUp.MyTopForm.ScaleUsingTwoPointsMenu.PerformClick()
                End If
            Case Keys.ShiftKey
                IsShiftKeyPressed = True
            Case Keys.Space
                ' In the creating modes Space swaps between the line and curve tools based on
                ' LastMode. Any other LastMode value does nothing.
                Select Case CurrentMode

                    Case "Creating"
                        Select Case LastMode
                            Case "CreatingLine"
                                StartUp.MyTopForm.CurveButton.PerformClick()
                            Case "CreatingCurve"
                                StartUp.MyTopForm.LineButton.PerformClick()
                        End Select
                    Case "CreatingColumn"
                        Select Case LastMode
                            Case "CreatingColumnLine"
                                StartUp.MyTopForm.CurveColumnButton.PerformClick()

                            Case "CreatingColumnCurve"
                                StartUp.MyTopForm.LineColumnButton.PerformClick()
                        End Select
                End Select
            Case Keys.U
                If IsShiftKeyPressed Then
                    StartUp.MyTopForm.AlignCurvesXYMenu.PerformClick()
                Else
                    StartUp.MyTopForm.AlignPointXYMenu.PerformClick()
                End If

            Case Keys.V
                StartUp.MyTopForm.MakePointsVerticalMenu.PerformClick()
            Case Keys.W
                ' Shift+W mirrors in Y; W alone mirrors in X.
                If IsShiftKeyPressed Then
                    StartUp.MyTopForm.MirrorPointInYMenu.PerformClick()
                Else
                    StartUp.MyTopForm.MirrorPointInXMenu.PerformClick()
                End If
            Case Keys.X
                ' Shift applies the alignment to whole curves; without it, to points.
                If IsShiftKeyPressed Then
                    StartUp.MyTopForm.AlignCurvesXMenu.PerformClick()
                Else
                    StartUp.MyTopForm.AlignPointXMenu.PerformClick()
                End If
            Case Keys.Y
                If IsShiftKeyPressed Then
                    StartUp.MyTopForm.AlignCurvesYMenu.PerformClick()
                Else
                    StartUp.MyTopForm.AlignPointYMenu.PerformClick()
                End If
            Case Keys.Down

                ' Screen Y grows downward, so Down adds NudgeY and Up subtracts it.
                NudgeObjects(0, StartUp.AppSettings.MoveByDimension.NudgeY)
            Case Keys.Up

                NudgeObjects(0, -StartUp.AppSettings.MoveByDimension.NudgeY)

            Case Keys.Right

                NudgeObjects(StartUp.AppSettings.MoveByDimension.NudgeX, 0)
            ' Left and Right move by NudgeX, with Left negated.
            Case Keys.Left

                NudgeObjects(-StartUp.AppSettings.MoveByDimension.NudgeX, 0)

        End Select
    End Sub

End Class
