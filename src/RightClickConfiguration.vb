Imports System.Windows.Forms

Public Class RightClickConfiguration

    Private Sub RightClickConfiguration_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        UpdateDialog()
    End Sub

    Public Sub UpdateDialog()
        Dim FullSetOfItems() As String
        Dim SingleItem() As String
        Dim TItems As Integer
        FullSetOfItems = Split(AppSettings.Defaults.UserRightMenuItems, ":")
        For SetOfItems As Integer = 0 To FullSetOfItems.Count - 1
            'seperate each item in the set
            SingleItem = Split(FullSetOfItems(SetOfItems), ";")
            'Set the tool bar type to the field where the items are displayed since they are in a predefined order
            Select Case SetOfItems
                ' Set position decides the target strip, matching the order UpdateData writes
                ' them.
                Case 0
                    UserToolBarName = "AddItemRightToolbar1Button"
                Case 1
                    UserToolBarName = "AddItemRightToolbar2Button"
                Case 2
                    UserToolBarName = "AddItemRightToolbar3Button"
            End Select
            'Add the items
            For TItems = 0 To SingleItem.Count - 1
                MyTopForm.AddMenuItemToUsersToolStrip(SingleItem(TItems), False)
            Next
        Next
    End Sub


    Public Sub UpdateData()
        'Reset the field
        AppSettings.Defaults.UserRightMenuItems = ""
        'Fill in the submenu of right click menu when creating a line
        For Items As Integer = 3 To RightClickMenuCreating.Items.Count - 1
            ' The ";" goes only between commands, never before the first, so each set splits back
            ' into its commands alone.
            If Not Items = 3 Then AppSettings.Defaults.UserRightMenuItems &= ";"
            AppSettings.Defaults.UserRightMenuItems &= RightClickMenuCreating.Items(Items).Tag
        Next
        ' Both ":" marks are written even when a menu is empty, so the setting always holds three
        ' sets in a fixed order, e.g. "A;B::C".
        AppSettings.Defaults.UserRightMenuItems &= ":"
        'Fill in the submenu of right click menu when creating a column
        For Items As Integer = 3 To RightClickMenuCreatingColumn.Items.Count - 1
            If Not Items = 3 Then AppSettings.Defaults.UserRightMenuItems &= ";"
            AppSettings.Defaults.UserRightMenuItems &= RightClickMenuCreatingColumn.Items(Items).Tag
        Next
        AppSettings.Defaults.UserRightMenuItems &= ":"
        'Fill in the submenu of right click menu
        For Items As Integer = 3 To RightClickMenuGeneral.Items.Count - 1
            If Not Items = 3 Then AppSettings.Defaults.UserRightMenuItems &= ";"
            AppSettings.Defaults.UserRightMenuItems &= RightClickMenuGeneral.Items(Items).Tag
        Next
    End Sub


    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        ' Saves before closing; closing by other means keeps the previous setting.
        UpdateData()
        Close()
    End Sub

    Private Sub HelpVideoButton_Click(sender As Object, e As EventArgs) Handles HelpVideoButton.Click
        MyTopForm.HelpVideoSelected = True
        MyTopForm.RunHelpVideo("RightClickConfigurationDialog")
    End Sub

    Private Sub AddItemToUserRightClickButton_Click(sender As Object, e As EventArgs) Handles AddItemRightToolbar3Button.Click, AddItemRightToolbar2Button.Click, AddItemRightToolbar1Button.Click
        Dim MyCurrentForm As MyDocument
        ' When RunHelpVideo returns True the click is consumed and the add mode is left unchanged.
        If MyTopForm.RunHelpVideo("AddRightClickButton") Then Exit Sub
        MyCurrentForm = ActiveMdiChild
        If MyTopForm.AddCommandSelected = True Then
            'Pressing it again cancels it
            MyTopForm.SelectingItems()
        Else
            'Set the right toolbar so that we know what the next selected command should be added to
            MyTopForm.SetButtonChecked(sender.Name, True)
            MyTopForm.AddCommandSelected = True
            ' Stores the add button's name, the same names UpdateDialog uses to pick a strip.
            UserToolBarName = sender.Name
        End If
    End Sub

    Private Sub RemoveRightClickCreatingButton_Click(sender As Object, e As EventArgs) Handles RemoveItemRightToolbar3Button.Click, RemoveItemRightToolbar2Button.Click, RemoveItemRightToolbar1Button.Click
        Dim MyCurrentForm As MyDocument
        If MyTopForm.RunHelpVideo("RemoveRightClickButton") Then Exit Sub
        MyCurrentForm = ActiveMdiChild
        If MyTopForm.RemoveCommandSelected = True Then
            MyTopForm.SelectingItems()
        Else
            MyTopForm.SetButtonChecked(sender.Name, True) 'Turn the menu item to a checked item 
            'Keep track of which button was selected so that if another button becomes selected
            'before, the removecommand is executed then it can set the old button checked state to false 
            MyTopForm.RemoveCommandSelected = True
            UserToolBarName = sender.Name
        End If
    End Sub

    Private Sub AddItemRightToolbar1Seperator_Click(sender As Object, e As EventArgs) Handles AddItemRightToolbar3Seperator.Click, AddItemRightToolbar2Seperator.Click, AddItemRightToolbar1Seperator.Click
        MyTopForm.AddUsersToToolbar(sender.Name)
    End Sub

    Private Sub ResetToDefaults1Button_Click(sender As Object, e As EventArgs) Handles ResetToDefaults1Button.Click
        ' Closes without UpdateData, so the current strips do not overwrite the restored defaults.
        AppSettings.Defaults.UserRightMenuItems = RightToolbarConfigDefaults
        Close()
    End Sub
End Class
