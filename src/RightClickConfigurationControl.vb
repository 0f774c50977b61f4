''' <summary>
''' Lets the user edit three right-click menus whose user-added items are stored in the single
''' settings string UserRightMenuItems. LoadMe narrows the active document's split panes so the
''' control fits, shows this control in the property area and rebuilds the three menus from the
''' string through UpdateDialog. OK writes the menus back through UpdateData and then CloseMe
''' restores the property grid and normal selection. The add and remove buttons switch a mode on the
''' top form and store the sender's name in StartUp.UserToolBarName, which tells the top form which
''' menu to change.
''' </summary>
Public Class RightClickConfigurationControl

    ''' <summary>
    ''' Width and height in pixels that LoadMe keeps free to the right of and below the splitters.
    ''' </summary>
    Public XDimension As Integer = 538
    Public YDimension As Integer = 308

    Public Sub CloseMe()
        Dim MyDocument As MyDocument

        MyDocument = StartUp.MyTopForm.ActiveMdiChild

        If Not IsNothing(MyDocument) Then
            ' Errors during redraw or restore are swallowed so that closing never raises.
            Try
                MyDocument.MyCanvasControl.RedrawObjectsOnTheCanvas(True)

                ''Restore property grid
                SetPropertyControls("MyPropertyGrid")

                StartUp.MyTopForm.SelectingItems()

            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless a document is the active MDI child.
    ''' </summary>
    Public Sub LoadMe()
        Dim MyDocument As MyDocument

        MyDocument = StartUp.MyTopForm.ActiveMdiChild

        If Not IsNothing(MyDocument) Then
            UpdateInstructionStatusBar(My.Resources.EquationEditorEditing)

            Try
                ' The splitter only moves when the right panel is too small: width 1000 and
                ' splitter 700 give 700 > 462, so the splitter is set to 462, leaving 538.
                If MyDocument.SplitContainer1.SplitterDistance > MyDocument.SplitContainer1.Width - XDimension Then
                    MyDocument.SplitContainer1.SplitterDistance = MyDocument.SplitContainer1.Width - XDimension
                End If

                If MyDocument.SplitContainer2.SplitterDistance > MyDocument.SplitContainer2.Height - YDimension Then
                    MyDocument.SplitContainer2.SplitterDistance = MyDocument.SplitContainer2.Height - YDimension
                End If

            Catch ex As Exception

            End Try

            SetPropertyControls("MyRightClickConfigurationControl")

            UpdateDialog()

        End If
    End Sub

    Public Sub UpdateDialog()
        Dim Pieces As String()
        Dim SubPieces As String()

        ' Colon-separated groups map to the creating, creating-column and general menus in that
        ' order, and each group is a semicolon-separated list of item tags; "a;b:c:" gives the
        ' groups "a;b", "c" and "".
        Pieces = Split(StartUp.AppSettings.Defaults.UserRightMenuItems, ":")

        For I = 0 To Pieces.Count - 1
            SubPieces = Split(Pieces(I), ";")

            Select Case I
                Case 0
                    ' Items 0 to 2 are fixed and kept; the loop counts down so each removal leaves
                    ' the unvisited indices unchanged.
                    For J = RightClickMenuCreating.Items.Count - 1 To 3 Step -1
                        RightClickMenuCreating.Items.RemoveAt(J)
                    Next

                    ' AddMenuItemToUsersToolStrip reads this name to pick the target menu, so it
                    ' must be set before the K loop.
                    StartUp.UserToolBarName = "AddItemRightToolbar1Button"
                Case 1
                    For J = RightClickMenuCreatingColumn.Items.Count - 1 To 3 Step -1
                        RightClickMenuCreatingColumn.Items.RemoveAt(J)
                    Next

                    StartUp.UserToolBarName = "AddItemRightToolbar2Button"
                Case 2
                    For J = RightClickMenuGeneral.Items.Count - 1 To 3 Step -1
                        RightClickMenuGeneral.Items.RemoveAt(J)
                    Next

                    StartUp.UserToolBarName = "AddItemRightToolbar3Button"
            End Select

            ' An empty group still splits into one empty string, which is passed on like any tag.
            For K = 0 To SubPieces.Count - 1

                StartUp.MyTopForm.AddMenuItemToUsersToolStrip(SubPieces(K), False)

            Next

        Next I

    End Sub

    Public Sub UpdateData()
        ' Rebuilds the string in the form UpdateDialog parses: tags a, b, then none, then c give
        ' "a;b::c".
        StartUp.AppSettings.Defaults.UserRightMenuItems = ""

        For I = 3 To RightClickMenuCreating.Items.Count - 1
            If I <> 3 Then StartUp.AppSettings.Defaults.UserRightMenuItems &= ";"
            StartUp.AppSettings.Defaults.UserRightMenuItems &= RightClickMenuCreating.Items.Item(I).Tag
        Next I

        StartUp.AppSettings.Defaults.UserRightMenuItems &= ":"

        For I = 3 To RightClickMenuCreatingColumn.Items.Count - 1
            If I <> 3 Then StartUp.AppSettings.Defaults.UserRightMenuItems &= ";"
            StartUp.AppSettings.Defaults.UserRightMenuItems &= RightClickMenuCreatingColumn.Items.Item(I).Tag
        Next I

        StartUp.AppSettings.Defaults.UserRightMenuItems &= ":"

        For I = 3 To RightClickMenuGeneral.Items.Count - 1
            If I <> 3 Then StartUp.AppSettings.Defaults.UserRightMenuItems &= ";"
            StartUp.AppSettings.Defaults.UserRightMenuItems &= RightClickMenuGeneral.Items.Item(I).Tag
        Next I

    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        ' Saves before closing, so the settings hold the edited menus before CloseMe redraws the
        ' canvas.
        UpdateData()
        CloseMe()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click

        StartUp.MyTopForm.HelpVideoSelected = True
        StartUp.MyTopForm.RunHelpVideo("RightClickConfigurationDialog")

    End Sub

    Private Sub AddItemToUserRightClickButton_Click(sender As Object, e As EventArgs) Handles AddItemRightToolbar1Button.Click, AddItemRightToolbar3Button.Click, AddItemRightToolbar2Button.Click
        Dim MyDocument As MyDocument

        ' The click acts only when RunHelpVideo returns False.
        If Not StartUp.MyTopForm.RunHelpVideo("AddRightClickButton") Then

            MyDocument = StartUp.MyTopForm.ActiveMdiChild

            ' A second click while add mode is on cancels it through SelectingItems; otherwise the
            ' button is checked and the sender's name selects the menu that later additions go to.
            If StartUp.MyTopForm.AddCommandSelected = True Then
                ''Toggle this button off if it is checked due to the item added to the user toolbar

                StartUp.MyTopForm.SelectingItems()

            Else
                ''Set button to check
                StartUp.MyTopForm.SetButtonChecked(sender.name, True)
                StartUp.MyTopForm.AddCommandSelected = True

                StartUp.UserToolBarName = sender.name
            End If
        End If

    End Sub

    Private Sub RemoveRightClickCreatingButton_Click(sender As Object, e As EventArgs) Handles RemoveItemRightToolbar1Button.Click, RemoveItemRightToolbar3Button.Click, RemoveItemRightToolbar2Button.Click
        Dim MyDocument As MyDocument

        If Not StartUp.MyTopForm.RunHelpVideo("RemoveRightClickButton") Then

            MyDocument = StartUp.MyTopForm.ActiveMdiChild

            ' Same toggle as the add buttons, but for remove mode.
            If StartUp.MyTopForm.RemoveCommandSelected = True Then
                ''Toggle this button off if it is checked due to the item added to the user toolbar

                StartUp.MyTopForm.SelectingItems()

            Else
                ''Set button to check
                StartUp.MyTopForm.SetButtonChecked(sender.name, True)
                StartUp.MyTopForm.RemoveCommandSelected = True

                StartUp.UserToolBarName = sender.name
            End If
        End If

    End Sub

    Private Sub AddItemRightToolbar1Seperator_Click(sender As Object, e As EventArgs) Handles AddItemRightToolbar1Seperator.Click, AddItemRightToolbar3Seperator.Click, AddItemRightToolbar2Seperator.Click
        Dim Added As Boolean

        ' The returned flag is not used.
        Added = StartUp.MyTopForm.AddUsersToToolbar(sender.name)
    End Sub

    Private Sub ResetToDefaults1Button_Click(sender As Object, e As EventArgs) Handles ResetToDefaults1Button.Click

        ' Replaces the stored items with the defaults and rebuilds the menus at once.
        StartUp.AppSettings.Defaults.UserRightMenuItems = StartUp.RightToolbarConfigDefaults

        UpdateDialog()

    End Sub

End Class
