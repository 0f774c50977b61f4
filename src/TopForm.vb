' Declares, as one part of the designer-generated partial TopForm class, the main window's toolbar
' buttons, menu items, separators and tool strips, along with public fields that hold shared
' editor state. Every control field is Friend WithEvents, so any Handles clause in TopForm
' attaches to whatever object the field currently holds, and reassigning the field moves those
' handlers to the new object. The state fields are plain Public instance fields with no accessors,
' so any code holding the form can read or overwrite them at any time. Each one starts at its
' type's default (False, 0 or Nothing) until something assigns it, so the Thread and form
' references must be tested before they are dereferenced.
Imports System.Drawing.Drawing2D
Imports System.Xaml
Imports RalnoFen.FileIO
Imports EmbroideryWare.MasterDrawing
Imports EmbroideryWare.Output
Imports EmbroideryWare.Input
Imports EmbroideryWare
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Separators are declared WithEvents like the other items, although a separator only divides
    ''' items visually and is rarely given a handler.
    ''' </summary>
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AlignPointXYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnGroupButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A ToolStripDropDownButton shows its own DropDownItems collection when clicked, so menu items
    ''' only appear under it if they are added to that collection.
    ''' </summary>
    Friend WithEvents HoopDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SetHoopMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SnapToHoopMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignCurveToGridXYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StitchPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteAtSameLocationMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteAtMouseClickMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddHoleMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SpaceCurvesEquallyMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceCurveEquallyVerticalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceCurveEquallyHorizontalMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpaceCurveEquallyBothMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateLinearPatternFromSelectedObjectMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateCircularPatternFromSelectedObjectMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanToCenterButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AddStartPathMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveStartPathMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StitchStartStopMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveByDimensionButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Friend access makes these controls reachable from any code in the same assembly, not only
    ''' from TopForm, so outside code can also change their Enabled or Visible state.
    ''' </summary>
    Friend WithEvents PasteStichesToNewPathAtSameLocationMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteStitchesToNewPathAtMouseClickMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnselectButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents HandleIDsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JumpStichesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddUnionMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveGraphicMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmbroideryWareWebsiteMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovieButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PasteStitchesToStitchPatternFileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StitchDistanceGuideMarkerMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EngineeringModeDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MirrorCurveAboutTwoPointsMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Type names from here on are written without the System.Windows.Forms prefix, and they
    ''' resolve only because that namespace is imported project-wide, since this file's Imports list
    ''' does not include it.
    ''' </summary>
    Friend WithEvents AddItemToUserToolbar2Button As ToolStripButton
    Friend WithEvents RemoveItemFromUserToolbar2Button As ToolStripButton
    Friend WithEvents UserToolbar2Seperator As ToolStripSeparator
    ''' <summary>
    ''' A ToolStrip is a container whose Items collection holds buttons and separators, so declaring
    ''' the add, remove and separator fields beside it does not by itself place them on this strip.
    ''' </summary>
    Friend WithEvents UsersToolStrip3 As ToolStrip
    Friend WithEvents AddItemToUserToolbar3Button As ToolStripButton
    Friend WithEvents RemoveItemFromUserToolbar3Button As ToolStripButton
    Friend WithEvents UserToolbar3Seperator As ToolStripSeparator
    Friend WithEvents UsersToolStrip4 As ToolStrip
    Friend WithEvents AddItemToUserToolbar4Button As ToolStripButton
    Friend WithEvents RemoveItemFromUserToolbar4Button As ToolStripButton
    Friend WithEvents UserToolbar4Seperator As ToolStripSeparator
    Friend WithEvents ToolStripSeparator54 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator55 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator53 As ToolStripSeparator
    ''' <summary>
    ''' Setting a field to Nothing through WithEvents detaches its Handles-bound handlers, so events
    ''' are no longer routed for that control even if the old object is still on screen.
    ''' </summary>
    Friend WithEvents ToolStripLayoutMenuItem As ToolStripMenuItem
    Friend WithEvents Set720WindowSizeMenu As ToolStripMenuItem
    Friend WithEvents Set1080WindowSizeMenu As ToolStripMenuItem
    Friend WithEvents PasteGraphicsToStitchPatternFileMenu As ToolStripMenuItem
    Friend WithEvents RightClickLayoutMenuItem As ToolStripMenuItem
    Friend WithEvents OKContinueDoubleStitchButton As ToolStripButton
    Friend WithEvents OKThenEditPointsButton As ToolStripButton
    Friend WithEvents SwapEndpointSameOppositeButton As ToolStripButton
    Friend WithEvents ToolStripSeparator56 As ToolStripSeparator
    Friend WithEvents SwapEndpointSameOppositeMenu As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator57 As ToolStripSeparator
    Friend WithEvents AddEquationButton As ToolStripButton
    Friend WithEvents RemoveEquationButton As ToolStripButton
    Friend WithEvents UpdateAllObjects As ToolStripButton
    Friend WithEvents EquationEditorButton As ToolStripButton
    ''' <summary>
    ''' These four ToolStripButtons are independent controls, and nothing in their declarations
    ''' makes checking one uncheck the others.
    ''' </summary>
    Friend WithEvents InButton As ToolStripButton
    Friend WithEvents OutButton As ToolStripButton
    Friend WithEvents BothButton As ToolStripButton
    Friend WithEvents NoneButton As ToolStripButton
    Friend WithEvents SingleUnderlayButton As ToolStripButton
    Friend WithEvents SetLockButton As ToolStripButton
    Friend WithEvents CreateLetterButton As ToolStripButton
    Friend WithEvents SetSingleLengthButton As ToolStripButton
    Friend WithEvents ConstructionLineButton As ToolStripButton
    Friend WithEvents SatinFillButton As ToolStripButton
    Friend WithEvents FixEValuesButton As ToolStripButton
    Friend WithEvents ToolStripSeparator58 As ToolStripSeparator
    ''' <summary>
    ''' Each EndDrawing item is a separate ToolStripMenuItem, so each needs its own Click handler or
    ''' a shared handler that lists every item in its Handles clause.
    ''' </summary>
    Friend WithEvents EndDrawingSingleMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingSingleCreateAnotherMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingDoubleCreateAnotherMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingSingleAndEditPointsMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingAutoSatinMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingLineSatinsMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingLetteringMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingEnvelopeLetteringMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingStitchPatternMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingMotifFillMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingFillUnderlayMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingFillTopStitchesMenu As ToolStripMenuItem
    Friend WithEvents EndDrawingFillTopStitchesAndUnderlayMenu As ToolStripMenuItem
    ''' <summary>
    ''' Declared as a ToolStripMenuItem rather than a ToolStripButton, so it belongs in a menu's
    ''' item collection and exposes menu-item members such as DropDownItems and ShortcutKeys.
    ''' </summary>
    Friend WithEvents RepeatObjectButton As ToolStripMenuItem
    Friend WithEvents WpfFormToolStripMenuItem As ToolStripMenuItem

    '*******************************************************************
    'Below are global variables that are used almost everywhere.  Do not remove any
    'of these variables or there will be errors.  If you add a new global variable,
    'keep the naming convention in the next lines so this is a little more organized.
    '******************************************************************
    Public IsOverHighlightedActive As Boolean   'This tells if we are over (highlighted) the edge of something in the MasterGraphicList
    ''' <summary>
    ''' Integer fields start at 0, so code that reads this before any control has set it sees 0, not
    ''' a sentinel meaning "nothing selected".
    ''' </summary>
    Public LastControlChange As Integer         'This tells which control was last selected so I can change the focus correctly
    ''' <summary>
    ''' Starts at 0, the same default an unset Integer has, so 0 cannot by itself show that no ID is
    ''' being modified.
    ''' </summary>
    Public CurrentIDBeingModified As Integer
    ''' <summary>
    ''' These key flags hold only the last value assigned to them, not the live keyboard state, so
    ''' whatever sets one True on key down must set it False on key up or it stays stuck.
    ''' </summary>
    Public IsControlKeyPressed As Boolean
    Public Is1KeyPressed As Boolean
    Public Is2KeyPressed As Boolean
    Public Is3KeyPressed As Boolean
    Public Is4KeyPressed As Boolean

    '*******************************************************************************************************************************************
    'Below are global variables that are used in saving dialog boxes so that we can cancel closing if we need to hit cancel.  Do not remove any
    'of these variables or there will be errors.  If you add a new global variable, keep the naming convention in the next lines so this is a
    'little more organized.
    '*******************************************************************************************************************************************
    Private m_ChildFormNumber As Integer
    ''' <summary>
    ''' A Thread object can be started only once, so each run needs a new Thread assigned here, and
    ''' code on that thread must use Invoke or BeginInvoke to touch this form's controls.
    ''' </summary>
    Public Play3DViewMovieThread As Thread
    ''' <summary>
    ''' Stays Nothing until a TraceImageForm is created, and after that form is closed and disposed
    ''' the reference remains non-Nothing, so IsDisposed should be checked before reusing it.
    ''' </summary>
    Public MyTraceImageForm As TraceImageForm
    ''' <summary>
    ''' Follows the same lifetime rule as the trace form reference: it is Nothing before creation
    ''' and still holds a disposed form after it is closed.
    ''' </summary>
    Public MyRenderImageForm As PhotoRenderForm
End Class
