' Holds the form-wide state of TopForm as public fields: lists for copied and pasted items,
' default dialog positions, option flags and three right-click menus. The constructor builds the
' designer controls, and Dispose releases the designer's component container before the base form
' cleans up.
Imports EmbroideryWare

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public MyCutCopyPasteGraphic As New List(Of GraphicOject)
    Public MyCopyGraphicForObjects As New List(Of GraphicOject)
    Public MyCurrentStichObject As New List(Of System.Drawing.PointF)
    Public PasteOffset As Integer = 0
    ''' <summary>
    ''' Every dialog Top/Left pair below starts at 100.
    ''' </summary>
    Public SortingDialogTop As Integer = 100
    Public SortingDialogLeft As Integer = 100
    Public JumpStitchDialogTop As Integer = 100
    Public JumpStitchDialogLeft As Integer = 100
    Public CircularPatternDialogTop As Integer = 100
    Public CircularPatternDialogLeft As Integer = 100
    Public EditPatternPointsDialogTop As Integer = 100
    Public EditPatternPointsDialogLeft As Integer = 100
    Public MoveByDimensionDialogTop As Integer = 100
    Public MoveByDimensionDialogLeft As Integer = 100
    Public PatternDialogTop As Integer = 100
    Public PatternDialogLeft As Integer = 100

    Public CurrentColorNumber As Integer = 1

    Public Spirograph As New List(Of System.Drawing.PointF)

    Public MyMirrorCopiedGraphicGuid As New List(Of Guid)
    Public MyMirrorPastedGraphicGuid As New List(Of Guid)


    Public CancelClosing As Boolean = False

    Public HelpVideoSelected As Boolean = False

    Public AddCommandSelected As Boolean = False
    Public RemoveCommandSelected As Boolean = False

    Public SnapToHoop As Boolean = False
    Public StitchLines As Boolean = False
    Public SnapToStitchMarker As Boolean = False

    Public RightClickMenuCreating As New ContextMenuStrip
    Public RightClickMenuCreatingColumn As New ContextMenuStrip
    Public RightClickMenuGeneral As New ContextMenuStrip
    Private LastItem As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run first, before any code touches designer-created controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Dispose runs even if components.Dispose throws.
        Try
            ' components can be Nothing, and when disposing is False managed objects are left
            ' alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
