Imports System.ComponentModel
Imports System.Drawing.Design
Imports RalnoFen

''' <summary>
''' The class is in the "Program" collection, so it runs one test at a time against the shared
''' program.
''' </summary>
<Collection("Program")>
Public Class PropertyGridTests

    ''' <summary>
    ''' FindRow climbs from the selected item up to the root, then searches the rows two levels down
    ''' (categories, then their rows) for the first label that matches; First throws when no row
    ''' matches, which fails the test.
    ''' </summary>
    Private Shared Function FindRow(Grid As PropertyGrid, Name As String) As GridItem
        Dim Root As GridItem = Grid.SelectedGridItem
        While Root.Parent IsNot Nothing
            Root = Root.Parent
        End While
        Return Root.GridItems.Cast(Of GridItem).SelectMany(Function(Category) Category.GridItems.Cast(Of GridItem)).First(Function(Row) Row.Label = Name)
    End Function

    ''' <summary>
    ''' The object rows are built by CanvasControl.UpdatePropertyGrid; an edit commits through the
    ''' grid's own entry, as a user's edit does.
    ''' </summary>
    <Fact>
    Public Sub EditingAChoiceRowReportsItsNameAndValue()
        ' Reported is set by a handler on the UI thread and read only after Run has returned.
        Dim Reported As String = ""
        ProgramSession.Run(
            Sub()
                Dim Document = NewDocument()
                Dim Line As GraphicOject = NewLine(New PointF(0, 0), New PointF(50, 0))
                Line.Selected = True
                Document.MyCanvasControl.MyGraphicObjects.Add(Line)
                ' The line is selected and in the canvas list before UpdatePropertyGrid, so the
                ' grid is built with its rows.
                Document.MyCanvasControl.UpdatePropertyGrid()
                Dim Grid As SettingsList.SettingsList = Document.MyPropertyGrid
                AddHandler Grid.PropertyValueChanged, Sub(s, e) Reported = e.ChangedItem.PropertyDescriptor.Name & "=" & CStr(e.ChangedItem.Value)
                Dim ColorRow = FindRow(Grid, "Brother Color")
                Assert.True(ColorRow.PropertyDescriptor.Converter.GetStandardValuesSupported())
                Assert.Equal(UITypeEditorEditStyle.Modal, CType(FindRow(Grid, "EditJumpStitches").PropertyDescriptor.GetEditor(GetType(UITypeEditor)), UITypeEditor).GetEditStyle())
                ' The grid item's SetValue(Object, ByRef String) overload is found by reflection
                ' and given the description of thread color 5, which commits the value as the
                ' grid's own edit does.
                ColorRow.GetType().GetMethod("SetValue", {GetType(Object), GetType(String).MakeByRefType()}).Invoke(ColorRow, {PESThreadColors(5).Description, Nothing})
                ' The grid turns the chosen description back into color number 5 on the line.
                Assert.Equal(5, Line.ColorNumber)
            End Sub)
        Assert.Equal("Brother Color=" & PESThreadColors(5).Description, Reported)
    End Sub

End Class
