Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The user-toolbar copy whose click is being forwarded to its original. The remove mode takes
    ''' this exact copy off its strip; it is Nothing outside a forwarded click.
    ''' </summary>
    Private ClickedUserCopy As ToolStripItem = Nothing

#Region "User toolbars"
    ''' <summary>
    ''' First call of the mode command handlers. Returns True when the click was used to customise a
    ''' user toolbar or right-click strip, and the command must not run. Otherwise the other tools
    ''' are released and the clicked item, with its user-toolbar copies, is checked, and False is
    ''' returned.
    ''' </summary>
    Public Function AddUsersToToolbar(ByVal ItemName As String) As Boolean
        If CustomiseUserToolbar(ItemName) Then Return True
        ' A mode button is left as the only checked tool. Items FindMenuItem cannot reach, such
        ' as the View and Help menus, keep their state: their handlers read it.
        DeselectToolBoxes()
        If Not IsNothing(FindMenuItem(ItemName)) Then SetButtonChecked(ItemName, True)
        Return False
    End Function

    ''' <summary>
    ''' Same customisation as AddUsersToToolbar, but the check state of the clicked item and of the
    ''' other tools is left alone. Used by one-shot commands and by toggles that read their own
    ''' check state.
    ''' </summary>
    Public Function AddUsersToToolbarNoCheckChange(ByVal ItemName As String) As Boolean
        Return CustomiseUserToolbar(ItemName)
    End Function

    ''' <summary>
    ''' Same customisation as AddUsersToToolbar. When the click is not used up, the user-toolbar
    ''' copies of the item flip their check state. The item itself keeps its state: every caller
    ''' reads it as the state before the click and sets the new one itself (PanCanvas, MoveGraphic,
    ''' the 3D button and the display toggles that flip it with SetButtonChecked).
    ''' </summary>
    Public Function AddUsersToToolbarToggleCheck(ByVal ItemName As String) As Boolean
        If CustomiseUserToolbar(ItemName) Then Return True
        For Each MyCopy As ToolStripItem In UserToolbarCopies(ItemName)
            If TypeOf MyCopy Is ToolStripButton Then
                CType(MyCopy, ToolStripButton).Checked = Not CType(MyCopy, ToolStripButton).Checked
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Handles a click while a user strip is being customised. While AddCommandSelected, ItemName
    ''' is copied to the strip named by UserToolBarName; while RemoveCommandSelected, its copy is
    ''' taken off that strip. Either way the mode ends. Outside those modes, the name of a strip's
    ''' own separator ("UserToolbarNSeperator", "AddItemRightToolbarNSeperator") adds a separator to
    ''' that strip. Returns True when the click was used here.
    ''' </summary>
    Private Function CustomiseUserToolbar(ByVal ItemName As String) As Boolean
        If AddCommandSelected = True Then
            AddMenuItemToUsersToolStrip(ItemName, False)
            EndUserToolbarMode()
            Return True
        End If
        If RemoveCommandSelected = True Then
            Dim Suffix As String = ""
            Dim MyStrip As ToolStrip = UserToolStripFromName(UserToolBarName, Suffix)
            If Not IsNothing(MyStrip) Then
                Dim MyCopy As ToolStripItem = Nothing
                ' The copy that was clicked is removed. A click on the original removes the last
                ' copy of that command on the strip.
                If Not IsNothing(ClickedUserCopy) AndAlso MyStrip.Items.Contains(ClickedUserCopy) AndAlso ClickedUserCopy.Tag = ItemName Then
                    MyCopy = ClickedUserCopy
                Else
                    ' Items 0 to 2 are the strip's add button, remove button and separator.
                    For i As Integer = MyStrip.Items.Count - 1 To 3 Step -1
                        If MyStrip.Items(i).Tag = ItemName Then
                            MyCopy = MyStrip.Items(i)
                            Exit For
                        End If
                    Next
                End If
                If Not IsNothing(MyCopy) Then MyStrip.Items.Remove(MyCopy)
            End If
            EndUserToolbarMode()
            Return True
        End If
        ' A strip's own separator adds a separator to that same strip.
        If TypeOf FindMenuItem(ItemName) Is ToolStripSeparator Then
            Dim Suffix As String = ""
            Dim MyStrip As ToolStrip = UserToolStripFromName(ItemName, Suffix)
            If Not IsNothing(MyStrip) Then
                MyStrip.Items.Add(CreateUserCopy(FindMenuItem(ItemName), ItemName, Suffix, False))
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Leaves the add or remove mode: the flags are cleared, the add or remove button is
    ''' unchecked and the canvas goes back to selecting.
    ''' </summary>
    Private Sub EndUserToolbarMode()
        AddCommandSelected = False
        RemoveCommandSelected = False
        SetButtonChecked(UserToolBarName, False)
        SelectingItems()
    End Sub

    ''' <summary>
    ''' Adds a copy of the command named ItemName (found with FindItemOfThisForm) to the strip
    ''' named by StartUp.UserToolBarName. With ToRuntimeContextMenu False that is UsersToolStrip1..4
    ''' ("AddItemToUserToolbarNButton") or the active document's right-click configuration strips
    ''' ("AddItemRightToolbarNButton"). With True it is the context menu RightClickMenuCreating,
    ''' RightClickMenuCreatingColumn or RightClickMenuGeneral that the caller has just created.
    ''' The copy keeps the command's text, image and tool tip, holds ItemName in its Tag (the value
    ''' the settings store) and forwards its click to the command. Empty and unknown names are
    ''' ignored.
    ''' </summary>
    Public Sub AddMenuItemToUsersToolStrip(ByVal ItemName As String, ByVal ToRuntimeContextMenu As Boolean)
        If ItemName = "" Then Exit Sub
        Dim MyOriginal As Object = FindItemOfThisForm(ItemName)
        If IsNothing(MyOriginal) Then Exit Sub

        Dim Suffix As String = ""
        Dim MyStrip As ToolStrip = Nothing
        If ToRuntimeContextMenu Then
            Select Case UserToolBarName
                Case "AddItemRightToolbar1Button"
                    MyStrip = RightClickMenuCreating
                Case "AddItemRightToolbar2Button"
                    MyStrip = RightClickMenuCreatingColumn
                Case "AddItemRightToolbar3Button"
                    MyStrip = RightClickMenuGeneral
            End Select
            Suffix = "-RightMenuItem"
        Else
            MyStrip = UserToolStripFromName(UserToolBarName, Suffix)
        End If
        If IsNothing(MyStrip) Then Exit Sub

        MyStrip.Items.Add(CreateUserCopy(MyOriginal, ItemName, Suffix, ToRuntimeContextMenu))
    End Sub

    ''' <summary>
    ''' Maps the name of a strip's add, remove or separator item to the strip. Names holding
    ''' "UserToolbarN" give UsersToolStripN and the copy suffix "-UserNButton"; names holding
    ''' "RightToolbarN" give the active document's right-click configuration strip N and the suffix
    ''' "-RightNButton". Returns Nothing for any other name.
    ''' </summary>
    Private Function UserToolStripFromName(ByVal StripItemName As String, ByRef Suffix As String) As ToolStrip
        If IsNothing(StripItemName) Then Return Nothing
        For N As Integer = 1 To 4
            If InStr(StripItemName, "UserToolbar" & N) > 0 Then
                Suffix = "-User" & N & "Button"
                Select Case N
                    Case 1 : Return UsersToolStrip1
                    Case 2 : Return UsersToolStrip2
                    Case 3 : Return UsersToolStrip3
                    Case 4 : Return UsersToolStrip4
                End Select
            End If
        Next
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) Then Return Nothing
        For N As Integer = 1 To 3
            If InStr(StripItemName, "RightToolbar" & N) > 0 Then
                Suffix = "-Right" & N & "Button"
                Select Case N
                    Case 1 : Return MyDoc.MyRightClickConfigurationControl.RightClickMenuCreating
                    Case 2 : Return MyDoc.MyRightClickConfigurationControl.RightClickMenuCreatingColumn
                    Case 3 : Return MyDoc.MyRightClickConfigurationControl.RightClickMenuGeneral
                End Select
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds the copy of an item: a separator for a separator, a text box for a text box, a menu
    ''' item for a context menu and a button otherwise.
    ''' </summary>
    Private Function CreateUserCopy(ByVal MyOriginal As ToolStripItem, ByVal ItemName As String, ByVal Suffix As String, ByVal AsMenuItem As Boolean) As ToolStripItem
        Dim MyCopy As ToolStripItem
        If TypeOf MyOriginal Is ToolStripSeparator Then
            MyCopy = New ToolStripSeparator
        ElseIf TypeOf MyOriginal Is ToolStripTextBox Then
            Dim MyTextBox As New ToolStripTextBox
            MyTextBox.Size = MyOriginal.Size
            MyTextBox.Text = MyOriginal.Text
            MyTextBox.ToolTipText = MyOriginal.ToolTipText
            ' The commands read the original text box, so typing in the copy is passed on.
            AddHandler MyTextBox.TextChanged, AddressOf UserCopyTextChanged
            MyCopy = MyTextBox
        ElseIf AsMenuItem Then
            Dim MyMenuItem As New ToolStripMenuItem(MyOriginal.Text, MyOriginal.Image)
            MyMenuItem.ToolTipText = MyOriginal.ToolTipText
            MyCopy = MyMenuItem
        Else
            Dim MyButton As New ToolStripButton
            MyButton.Text = MyOriginal.Text
            MyButton.Image = MyOriginal.Image
            MyButton.ImageTransparentColor = MyOriginal.ImageTransparentColor
            ' A menu item without an icon shows its text on the toolbar.
            If IsNothing(MyOriginal.Image) Then
                MyButton.DisplayStyle = ToolStripItemDisplayStyle.Text
            Else
                MyButton.DisplayStyle = ToolStripItemDisplayStyle.Image
            End If
            If MyOriginal.ToolTipText <> "" Then MyButton.ToolTipText = MyOriginal.ToolTipText Else MyButton.ToolTipText = MyOriginal.Text
            If TypeOf MyOriginal Is ToolStripButton Then MyButton.Checked = CType(MyOriginal, ToolStripButton).Checked
            If TypeOf MyOriginal Is ToolStripMenuItem Then MyButton.Checked = CType(MyOriginal, ToolStripMenuItem).Checked
            MyCopy = MyButton
        End If
        MyCopy.Name = ItemName & Suffix
        MyCopy.Tag = ItemName
        AddHandler MyCopy.Click, AddressOf UserCopyClicked
        Return MyCopy
    End Function

    ''' <summary>
    ''' Click of a copy: the original command runs through PerformClick, so its own handler, with
    ''' its AddUsersToToolbar call, decides what happens. A separator copy only reacts in remove
    ''' mode.
    ''' </summary>
    Private Sub UserCopyClicked(sender As Object, e As EventArgs)
        If TypeOf sender Is ToolStripSeparator AndAlso RemoveCommandSelected = False Then Exit Sub
        Dim MyOriginal As Object = FindItemOfThisForm(sender.Tag)
        If IsNothing(MyOriginal) Then Exit Sub
        ClickedUserCopy = sender
        Try
            CType(MyOriginal, ToolStripItem).PerformClick()
        Finally
            ClickedUserCopy = Nothing
        End Try
    End Sub

    Private Sub UserCopyTextChanged(sender As Object, e As EventArgs)
        Dim MyOriginal As Object = FindItemOfThisForm(sender.Tag)
        If TypeOf MyOriginal Is ToolStripTextBox AndAlso MyOriginal.Text <> sender.Text Then MyOriginal.Text = sender.Text
    End Sub

    ''' <summary>
    ''' FindMenuItem, and for the items it does not search (such as the Options menu's
    ''' MeasureMenu) the form's own item of that name. Returns Nothing when neither exists.
    ''' </summary>
    Private Function FindItemOfThisForm(ByVal ItemName As String) As Object
        Dim MyItem As Object = FindMenuItem(ItemName)
        If IsNothing(MyItem) AndAlso Not IsNothing(ItemName) Then
            Dim MyProperty As Reflection.PropertyInfo = GetType(TopForm).GetProperty(ItemName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
            If Not IsNothing(MyProperty) AndAlso GetType(ToolStripItem).IsAssignableFrom(MyProperty.PropertyType) Then MyItem = MyProperty.GetValue(Me, Nothing)
        End If
        Return MyItem
    End Function

    ''' <summary>
    ''' The copies of ItemName on UsersToolStrip1..4, found by their Tag.
    ''' </summary>
    Private Function UserToolbarCopies(ByVal ItemName As String) As List(Of ToolStripItem)
        Dim MyCopies As New List(Of ToolStripItem)
        For Each MyStrip As ToolStrip In New ToolStrip() {UsersToolStrip1, UsersToolStrip2, UsersToolStrip3, UsersToolStrip4}
            For i As Integer = 3 To MyStrip.Items.Count - 1
                If MyStrip.Items(i).Tag = ItemName Then MyCopies.Add(MyStrip.Items(i))
            Next
        Next
        Return MyCopies
    End Function

    ''' <summary>
    ''' Sets Checked on every item in the comma-separated list (found with FindItemOfThisForm) and
    ''' on their user-toolbar copies. Names that are not found, and items without a check state, are
    ''' skipped.
    ''' </summary>
    Public Sub SetButtonChecked(ByVal ItemNames As String, ByVal Checked As Boolean)
        For Each ItemName As String In Split(ItemNames, ",")
            Dim MyItems As List(Of ToolStripItem) = UserToolbarCopies(ItemName)
            MyItems.Insert(0, FindItemOfThisForm(ItemName))
            For Each MyItem As ToolStripItem In MyItems
                If TypeOf MyItem Is ToolStripButton Then
                    CType(MyItem, ToolStripButton).Checked = Checked
                ElseIf TypeOf MyItem Is ToolStripMenuItem Then
                    CType(MyItem, ToolStripMenuItem).Checked = Checked
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets the image of every item in the comma-separated list and of their user-toolbar copies.
    ''' </summary>
    Public Sub SetButtonImage(ByVal ItemNames As String, ByVal MyImage As Image)
        For Each ItemName As String In Split(ItemNames, ",")
            Dim MyItems As List(Of ToolStripItem) = UserToolbarCopies(ItemName)
            MyItems.Insert(0, FindItemOfThisForm(ItemName))
            For Each MyItem As ToolStripItem In MyItems
                If Not IsNothing(MyItem) Then MyItem.Image = MyImage
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets the text of the text box ItemName and of its user-toolbar copies. Value may be a
    ''' string or a number.
    ''' </summary>
    Public Sub SetTextBoxText(ByVal ItemName As String, ByVal Value As Object)
        Dim MyItems As List(Of ToolStripItem) = UserToolbarCopies(ItemName)
        MyItems.Insert(0, FindItemOfThisForm(ItemName))
        For Each MyItem As ToolStripItem In MyItems
            If TypeOf MyItem Is ToolStripTextBox Then MyItem.Text = CStr(Value)
        Next
    End Sub

    ''' <summary>
    ''' Shows, hides and docks the tool strips as AppSettings.Defaults.ToolbarConfig says (entries
    ''' "Name:Visible:Dock" separated by commas), keeps the View menu checks in step, and sizes the
    ''' toolbar icons as AppSettings.Defaults.ToolIconSize says.
    ''' </summary>
    Public Sub UpdateToolbars()
        For Each MyEntry As String In Split(AppSettings.Defaults.ToolbarConfig, ",")
            Dim MyParts() As String = Split(MyEntry, ":")
            If MyParts.Length < 3 Then Continue For
            Dim MyControl As Control = Nothing
            Dim MyMenu As ToolStripMenuItem = Nothing
            Select Case MyParts(0)
                Case "Main"
                    MyControl = MainToolStrip
                    MyMenu = ToolBarMenu
                Case "Status"
                    MyControl = StatusStrip
                    MyMenu = StatusBarMenu
                Case "Colors"
                    MyControl = ColorsTableLayoutPanel
                Case "First"
                    MyControl = FirstToolStrip
                    MyMenu = FirstToolbarMenu
                Case "Second"
                    MyControl = SecondToolStrip
                    MyMenu = SecondToolbarMenu
                Case "Third"
                    MyControl = ThirdToolStrip
                    MyMenu = ThirdToolbarMenu
                Case "Fourth"
                    MyControl = FourthToolStrip
                    MyMenu = FourthToolbarToolStripMenuItem
                Case "User1"
                    MyControl = UsersToolStrip1
                    MyMenu = UsersToolbarToolStripMenuItem
                Case "User2"
                    MyControl = UsersToolStrip2
                Case "User3"
                    MyControl = UsersToolStrip3
                Case "User4"
                    MyControl = UsersToolStrip4
            End Select
            If IsNothing(MyControl) Then Continue For
            MyControl.Visible = CBool(MyParts(1))
            MyControl.Dock = [Enum].Parse(GetType(DockStyle), MyParts(2), True)
            If Not IsNothing(MyMenu) Then MyMenu.Checked = MyControl.Visible
        Next

        Dim SizeOfIcons As Integer
        Select Case AppSettings.Defaults.ToolIconSize
            Case IconSizes.SmallIcons
                SizeOfIcons = 16
            Case IconSizes.MediumIcons
                SizeOfIcons = 24
            Case IconSizes.BigIcons
                SizeOfIcons = 32
        End Select
        For Each MyStrip As ToolStrip In New ToolStrip() {MainToolStrip, FirstToolStrip, SecondToolStrip, ThirdToolStrip, FourthToolStrip, FifthToolStrip, UsersToolStrip1, UsersToolStrip2, UsersToolStrip3, UsersToolStrip4}
            MyStrip.ImageScalingSize = New Size(SizeOfIcons, SizeOfIcons)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Clears the border of every colour swatch in the palette, before the chosen one is marked.
    ''' </summary>
    Public Sub ResetControls()
        For Each MyThreadColorControl As ThreadColorControl In ColorsTableLayoutPanel.Controls
            MyThreadColorControl.PictureBox1.BorderStyle = BorderStyle.None
        Next
    End Sub

    ''' <summary>
    ''' Activates the document window whose DocumentGUID matches.
    ''' </summary>
    Public Sub ActiveThisChild(ByVal DocumentGUID As Guid)
        For Each ChildForm As Form In Me.MdiChildren
            If TypeOf ChildForm Is MyDocument AndAlso CType(ChildForm, MyDocument).DocumentGUID = DocumentGUID Then
                ChildForm.Activate()
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' True when there is no active document or none of its graphics is selected. With a document
    ''' open the user is told to select something first.
    ''' </summary>
    Public Function NothingSelected() As Boolean
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Return True
        For Each MyGraphic As GraphicOject In MyDoc.MyCanvasControl.MyGraphicObjects
            If MyGraphic.Selected Then Return False
        Next
        MsgBox("No graphics selected, select the graphics you want to change first.", MsgBoxStyle.OkOnly)
        Return True
    End Function

    ''' <summary>
    ''' Flags every graphic of the active document for a path and stitch rebuild, then redraws, so
    ''' the rebuild happens now.
    ''' </summary>
    Public Sub ForceUpdate()
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        For i As Integer = 0 To MyDoc.MyCanvasControl.MyGraphicObjects.Count - 1
            MyDoc.MyCanvasControl.SetGraphicUpdateFlags(i)
        Next
        MyDoc.MyCanvasControl.RedrawObjectsOnTheCanvas(True)
    End Sub

    ''' <summary>
    ''' Turns the quick edit box on or off (QuickEditBoxMenu with QuickEditBoxButton) and redraws.
    ''' </summary>
    Public Sub TurnQuickEditOnAndOff()
        If RunHelpVideo("QuickEditBoxMenu") Then Exit Sub
        If QuickEditBoxMenu.Checked Then
            SetButtonChecked("QuickEditBoxMenu,QuickEditBoxButton", False)
        Else
            SetButtonChecked("QuickEditBoxMenu,QuickEditBoxButton", True)
        End If
        RedrawAfterQuickEditChange()
    End Sub

    ''' <summary>
    ''' Turns the quick edit box around all selected graphics on or off (QuickEditBoxAllSelectedMenu
    ''' with QuickEditBoxAllSelectedButton) and redraws.
    ''' </summary>
    Public Sub TurnQuickEditAllSelectedOnAndOff()
        If RunHelpVideo("QuickEditBoxAllSelectedMenu") Then Exit Sub
        If QuickEditBoxAllSelectedMenu.Checked Then
            SetButtonChecked("QuickEditBoxAllSelectedMenu,QuickEditBoxAllSelectedButton", False)
        Else
            SetButtonChecked("QuickEditBoxAllSelectedMenu,QuickEditBoxAllSelectedButton", True)
        End If
        RedrawAfterQuickEditChange()
    End Sub

    Private Sub RedrawAfterQuickEditChange()
        Dim MyDoc As MyDocument = ActiveMdiChild
        If IsNothing(MyDoc) OrElse IsNothing(MyDoc.MyCanvasControl) Then Exit Sub
        Unset3DView()
        MyDoc.MyCanvasControl.UpdatePathsOnlyAndRedrawObjectsOnTheCanvas()
    End Sub

End Class
