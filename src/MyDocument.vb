Imports EmbroideryWare.EmbroideryWareClass
Imports SettingsListControl

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MyDocument
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves every Handles
    ''' clause for it onto the new instance. The old instance stops raising into this form.
    ''' </summary>
    Friend WithEvents MyPropertyGrid As SettingsList.SettingsList
    Friend WithEvents MyCanvasControl As CanvasControl
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents MyPropertyGridToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents MoveDownInStitchOrderButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveUpInStitchOrderButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GraphicObjectThumbnailGrid As System.Windows.Forms.DataGridView
    Friend WithEvents OrderGraphicObjectsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MyMoveByDimensionControl As MoveByDimensionControl
    Friend WithEvents MyCircularPatternControl As CircularPatternControl
    Friend WithEvents MyLinearPatternControl As LinearPatternControl
    Friend WithEvents MyOffsetGraphicControl As OffsetGraphicControl
    Friend WithEvents MyTransformControl As TransformControl
    Friend WithEvents MyEditJumpStichesControl As EditJumpStichesControl
    Friend WithEvents MyStitchSimulatorControl As StitchSimulatorControl
    Friend WithEvents MyDynamicSplitControl As DynamicSegmentExtractControl
    Friend WithEvents MoveDownToBottomOfStitchOrderButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveUpToTopOfStitchOrderButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents WalkThroughSelectedItemsMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents MyEmbossControl As EmbossControl
    Friend WithEvents MyFillPatternSelectionControl As FillPatternSelectionControl
    Friend WithEvents MyLetteringColorSelectionControl As LetteringColorSelectionControl
    Friend WithEvents MyThreadColorPickerControl As ThreadColorPickerControl
    Friend WithEvents MyEmbossedControlAbridged As EmbossedControlAbridged
    Friend WithEvents MySectionOrderingControl As SectionOrderingControlNew
    Friend WithEvents OrderWithId As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnhideToIDButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MyPointEquationControl As PointEquationControl
    Friend WithEvents MyLetteringFileSelectionControl As LetteringFileSelectionControl
    Friend WithEvents MyRightClickConfigurationControl As RightClickConfigurationControl
    Friend WithEvents MyMotifControl As MotifControl
    Friend WithEvents MyStitchPatternSelectionControl As StitchPatternSelectionControl
    Friend WithEvents MyEdgePatternSelectionControl As EdgePatternSelectionControl
    Friend WithEvents MyLetteringSpacingControl As LetteringSpacingControl
    Friend WithEvents MyEnvelopeLetteringControl As EnvelopeLetteringSpacingControl
    ''' <summary>
    ''' The column fields must keep matching the columns the designer adds to
    ''' GraphicObjectThumbnailGrid, or code that reads cells through them will not find the column.
    ''' </summary>
    Friend WithEvents SelectedGraphic As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Hidden As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Fix As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents GraphicID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents App As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents GraphicThumbnail As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Comments As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OrderGraphicByPickingButton As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' This starts as an empty string rather than Nothing, so reading or concatenating it before
    ''' any datasource has set a status does not fail.
    ''' </summary>
    Private _DocumentStatus As String = "" 'A message status that each datasource assings to the MyDocument class to indicate for example to the user the status of the Save or Communicate with Machine process
    Public EditingLetter As Boolean
    Public EditingObject As Boolean = False 'this variable is set to True is user double clicks on the object thumbnail.  The final equation will be displayed.
    Public EditLetterCustomer As Boolean 'This variable is set to True if we got to the Lettering editor form from an Order Window (clicking Edit Lettering, in that case it retains the original font, but allows changing properties such as height member stitches, height on screen, and center on screen
    Public EditingLinkedObject As Boolean = False
    Public EditingObjectFromObjectSpacingDialog As Boolean = False
    ''' <summary>
    ''' The array is Nothing until code assigns it, so callers must check it before reading its
    ''' length or elements.
    ''' </summary>
    Public GraphicObjectOrderingList() As Single 'contains the sorted in stitching order list
    Public GraphicOrderFirstObject As Integer = 0
    Public GraphicOrderLastObject As Integer = 0
    Public GraphicOrderObjectIndex As Single = 0.0
    ''' <summary>
    ''' These Guid fields hold Guid.Empty until something assigns them.
    ''' </summary>
    Public DocumentGUID As System.Guid
    Public FromGUIDDocument As System.Guid 'This is supposed to hold a value, that if it is set, means that we are switching to this Document from another document
    Public FromObjectSpacingGUIDDocument As System.Guid 'this is set to the GUIDDocument field of the document being edited
    Public FromObjectSpacingRow As Integer 'this is set to the row in the object spacing for the document being edited that contains this document
    Public FromObjectSpacingCurrentEditingGraphic As Integer
    Public FromDocumentName As String 'this is set to .\objects\object.mly, or .\Order\OrderID\OrderId_OrderLineID.mly when an object from a customer order is being edited
    Public FromLinkedDocumentName As String
    Public EditingGraphicObjectThumbnailGrid As Boolean
    Public CurrentRowObjectThumbnailGrid As Integer
    Public CurrentColumnObjectThumbnailGrid As Integer
    Public WalkThroughSelectedItemsMenuActive As Boolean = False
    Public EditingStitchPattern As Boolean = False
    Public EditingEdgePattern As Boolean = False

    ''' <summary>
    ''' Every designer control field stays Nothing until InitializeComponent runs. Any code that
    ''' touches those controls must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is still disposed, and its window handle released,
        ' even if disposing the component container throws.
        Try
            ' The container is disposed only on an explicit Dispose, never from the finalizer
            ' path. It can be Nothing when the designer added no components that need one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
