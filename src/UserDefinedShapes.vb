' Rebuilds the user-defined shapes submenu from MyShapesGraphicList by turning each stored graphic
' into a text shape description, which goes with the graphic's Comments to the form's menu helper.
Imports EmbroideryWare

Module UserDefinedShapes
    Public MyShapesGraphicList As Collections.Generic.List(Of GraphicOject) = New Collections.Generic.List(Of GraphicOject)

    Public MyShapes As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)

    Public Sub AddCustomerShapesToMenu()
        Dim index As Integer

        MyShapes.Clear()
        ' Counts down to index 3 so RemoveAt never shifts an item still to be removed; the first
        ' three items stay.
        For index = StartUp.MyTopForm.UserDefinedShapesMenu.DropDownItems.Count - 1 To 3 Step -1
            StartUp.MyTopForm.UserDefinedShapesMenu.DropDownItems.RemoveAt(index)
        Next

        For index = 0 To MyShapesGraphicList.Count - 1
            Dim tempShape As String = ExtractShapeFromGraphic(MyShapesGraphicList(index))
            StartUp.MyTopForm.AddItemsToUserDefinedShapesMenu(MyShapesGraphicList(index).Comments, tempShape)
        Next
    End Sub

    ''' <summary>
    ''' Returns points;point types;snap types, each list colon-separated, so points (1,2) and (3,4)
    ''' give 1:2:3:4 first. Y is negated twice, so it is written unchanged, and CStr formats
    ''' decimals by the current culture.
    ''' </summary>
    Public Function ExtractShapeFromGraphic(ByVal Graphic As GraphicOject) As String
        Dim x As Single
        Dim y As Single
        Dim tempStr As String = ""
        Dim ptTypes As String = ""
        Dim nodesnaps As String = ""

        For i = 0 To Graphic.PathPoints.Count - 1
            x = Graphic.PathPoints(i).X
            y = -Graphic.PathPoints(i).Y

            tempStr &= CStr(x) & ":" & CStr(-y)
            If i <> Graphic.PathPoints.Count - 1 Then tempStr &= ":"
        Next

        For i = 0 To Graphic.PointTypes.Count - 1
            ptTypes &= Graphic.PointTypes(i)
            If i <> Graphic.PointTypes.Count - 1 Then ptTypes &= ":"
        Next

        For i = 0 To Graphic.NodeSnaps.Count - 1
            nodesnaps &= Graphic.NodeSnaps(i).Type
            If i <> Graphic.NodeSnaps.Count - 1 Then nodesnaps &= ":"
        Next

        Return tempStr & ";" & ptTypes & ";" & nodesnaps
    End Function

End Module
