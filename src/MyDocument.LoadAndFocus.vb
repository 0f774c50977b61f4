Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Security.Permissions
Imports Baseline.ImageQuantization
Imports System.Runtime.Serialization.Formatters.Binary
Imports EmbroideryWare
Imports System.IO.Compression
Imports System.Drawing.Design
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Ink
Imports System.Windows.Markup

Partial Public Class MyDocument
    Inherits System.Windows.Forms.Form



    Private Sub MyDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Register before the icon refresh so the top form and canvas act on this document.
        MyCanvasControl.MyLocalCurrentDocument = Me
        UpdateSavedIcons()
    End Sub

    Public Property DocumentStatus As String
        Set(value As String)
            _DocumentStatus = value
            ' Setting the status refreshes the shared save icons right away, not only on the next
            ' focus.
            UpdateSavedIcons()
        End Set
        Get
            Return _DocumentStatus
        End Get
    End Property

    Private Sub Document_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        ' Any exception other than a failed pattern reload ends the handler with no message, so the
        ' steps after the failing one, such as icon sizing and the pattern reload, are skipped for
        ' this focus.
        Try
            ' The save buttons and the canvas belong to the shared top form. Each document
            ' registers itself and reapplies its own saved state when it gains focus, so the icon
            ' follows the active window.
            MyCanvasControl.MyLocalCurrentDocument = Me
            UpdateSavedIcons()
            Me.MyCanvasControl.Focus()
            MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
            StartUp.MyTopForm.SelectingItems()

            ' If ToolIconSize matches none of the three cases, this stays 0 and the tool strip's
            ' image scaling size becomes 0 by 0.
            Dim SizeOfSystemIcons As Integer
            Select Case StartUp.AppSettings.Defaults.ToolIconSize
                Case IconSizes.SmallIcons
                    SizeOfSystemIcons = 16
                Case IconSizes.MediumIcons
                    SizeOfSystemIcons = 24
                Case IconSizes.BigIcons
                    SizeOfSystemIcons = 32
            End Select

            MyPropertyGridToolStrip.ImageScalingSize = New System.Drawing.Size(SizeOfSystemIcons, SizeOfSystemIcons)

            MoveDownInStitchOrderButton.Image = CopyClasses.CopyBySerialization(StartUp.MyTopForm.ToolZoomList.Images(3))

            ' Both flags are cleared after a successful reload, so a later focus does not reload
            ' again. If both were set, only the stitch file is reloaded and the edge flag is still
            ' dropped.
            Try
                If EditingStitchPattern Then
                    ' The file name shown in the selection control decides which pattern file is
                    ' reread.
                    MyStitchPatternSelectionControl.MyStitchPatternControl.UpdateStitchFileThatChanged(MyStitchPatternSelectionControl.FileNameTextBox.Text)
                    EditingStitchPattern = False
                    EditingEdgePattern = False
                ElseIf EditingEdgePattern Then
                    MyEdgePatternSelectionControl.MyStitchPatternControl.UpdateEdgeFileThatChanged(MyEdgePatternSelectionControl.FileNameTextBox.Text)
                    EditingStitchPattern = False
                    EditingEdgePattern = False
                End If
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UpdateSavedIcons()
        ' The status must equal "Saved" exactly. Any other value, including Nothing, shows the
        ' not-saved icon.
        If DocumentStatus = "Saved" Then
            StartUp.MyTopForm.SetButtonImage("SaveButton,SaveMenu", StartUp.MyTopForm.SavedIcon.Image)
        Else
            StartUp.MyTopForm.SetButtonImage("SaveButton,SaveMenu", StartUp.MyTopForm.NotSavedIcon.Image)
        End If
    End Sub

End Class
