' Shows or hides tool strip items and menu entries by matching their names against a list of
' "name;flag" strings, and finds a control by name inside nested containers. HideMenuOptions
' passes one list to ShowHideItems for each of the main form's tool strips and menus. Each
' ShowHideItems overload asks SetVisibility whether an item is listed and, only if it is, applies
' the flag it returns. Items not in the list keep their current visibility. ControlByName walks
' the form's control tree on its own.
Option Explicit On

Imports EmbroideryWare

Module TrainingFunctions
    Public Sub ShowHideItems(ByRef MyToolStrip As ToolStrip, MyList() As String)
        Dim MyBoolean As Boolean
        For T = 0 To MyToolStrip.Items.Count - 1
            If TypeOf MyToolStrip.Items(T) Is ToolStripButton Then
                ' Only ToolStripButton and ToolStripDropDownButton items are handled here; any
                ' other item type on the strip is passed over.
                If SetVisibility(MyToolStrip.Items(T).Name, MyList, MyBoolean) = True Then CType(MyToolStrip.Items(T), ToolStripButton).Visible = MyBoolean
            End If
            If TypeOf MyToolStrip.Items(T) Is ToolStripDropDownButton Then
                Dim S2 As ToolStripDropDownButton = MyToolStrip.Items(T)
                If SetVisibility(MyToolStrip.Items(T).Name, MyList, MyBoolean) = True Then MyToolStrip.Items(T).Visible = MyBoolean
                ' Only the drop-down's direct entries are checked; submenus below them are not
                ' walked.
                For U = 0 To S2.DropDownItems.Count - 1
                    If SetVisibility(S2.DropDownItems(U).Name, MyList, MyBoolean) Then S2.DropDownItems(U).Visible = MyBoolean
                Next
            End If
        Next
    End Sub
    Public Sub ShowHideItems(ByRef MyToolStripMenuItem As ToolStripMenuItem, MyList() As String)
        Dim MyBoolean As Boolean
        For W = 0 To MyToolStripMenuItem.DropDownItems.Count - 1
            If SetVisibility(MyToolStripMenuItem.DropDownItems(W).Name, MyList, MyBoolean) = True Then MyToolStripMenuItem.DropDownItems(W).Visible = MyBoolean
        Next
    End Sub

    Public Sub HideMenuOptions(MyList() As String)
        ShowHideItems(MyTopForm.MainToolStrip, MyList)
        ShowHideItems(MyTopForm.FirstToolStrip, MyList)
        ShowHideItems(MyTopForm.SecondToolStrip, MyList)
        ShowHideItems(MyTopForm.ThirdToolStrip, MyList)
        ShowHideItems(MyTopForm.FourthToolStrip, MyList)
        ShowHideItems(MyTopForm.FileMenu, MyList)
        ShowHideItems(MyTopForm.EditMenu, MyList)
        ShowHideItems(MyTopForm.OptionsMenu, MyList)
        ShowHideItems(MyTopForm.FileMenu, MyList)
    End Sub
    ''' <summary>
    ''' Returns True only for a usable entry, setting Visible through the ByRef argument. For
    ''' example, "SaveButton;1" gives True and Visible True, and "SaveButton;0" gives True and
    ''' Visible False. "SaveButton" with no ";" throws on MyString(1), so it is skipped and later
    ''' entries are still tried.
    ''' </summary>
    Public Function SetVisibility(MyName As String, MyList() As String, ByRef Visible As Boolean) As Boolean
        SetVisibility = False
        For T = 0 To MyList.Count - 1
            Dim MyString() As String = Split(MyList(T), ";")
            If MyString(0) = MyName Then
                Try
                    ' The string field is compared with the number 1, so a field such as "01" also
                    ' counts as visible.
                    If MyString(1) = 1 Then
                        Visible = True
                    Else
                        Visible = False
                    End If
                    SetVisibility = True
                Catch ex As Exception
                    Continue For
                End Try
                ' The first usable matching entry decides, and later duplicates are ignored.
                Exit For
            End If
        Next
    End Function
    Public Sub ControlOnAndOff(NameOfControl As String)

        ControlByName(MyTopForm, NameOfControl)
    End Sub

    Public Function ControlByName(container As Control, NameToFind As String) As Control
        ' Any exception raised during the walk resumes at the next statement instead of leaving
        ' the function.
        On Error Resume Next
        ' Each control is tested before its children, so the first match in depth-first order
        ' wins. Controls nested deeper than ten levels below the container are never examined.
        For Each c As Control In container.Controls
            If c.Name = NameToFind Then Return c
            For Each c2 As Control In c.Controls
                If c2.Name = NameToFind Then Return c2

                For Each c3 As Control In c2.Controls
                    If c3.Name = NameToFind Then Return c3

                    For Each c4 As Control In c3.Controls
                        If c4.Name = NameToFind Then Return c4

                        For Each c5 As Control In c4.Controls
                            If c5.Name = NameToFind Then Return c5

                            For Each c6 As Control In c5.Controls
                                If c6.Name = NameToFind Then Return c6

                                For Each c7 As Control In c6.Controls
                                    If c7.Name = NameToFind Then Return c7
                                    For Each c8 As Control In c7.Controls
                                        If c8.Name = NameToFind Then Return c8
                                        For Each c9 As Control In c8.Controls
                                            If c9.Name = NameToFind Then Return c9
                                            For Each c10 As Control In c9.Controls
                                                If c10.Name = NameToFind Then Return c10
                                            Next
                                        Next
                                    Next
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        Next

        ' Reached when no control within the searched depth has the name.
        Return Nothing
    End Function
End Module
