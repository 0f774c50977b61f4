Imports System.IO
Imports RalnoFen

<Collection("Program")>
Public Class ModelTests

    <Fact>
    Public Sub GraphicsWithChildrenSurviveSaveAndOpen()
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "model-round-trip.stich")
        ' Loaded is declared outside the session so the assertions can run after the program has
        ' finished.
        Dim Loaded As List(Of GraphicOject) = Nothing
        ProgramSession.Run(
            Sub()
                NewDocument()
                Dim Parent As GraphicOject = CreateNewGraphObject()
                ' A fill with three points, each given a matching point type, and one hole child
                ' with one point.
                Parent.TypeOfStichLine = "Fill"
                Parent.PathPoints.AddRange({New PointF(0, 0), New PointF(100, 0), New PointF(100, 50)})
                Parent.PointTypes.AddRange({"EndPoint", "EndPoint", "EndPoint"})
                Dim Hole As GraphicOject = CreateNewGraphObject()
                Hole.IsHole = True
                Hole.PathPoints.Add(New PointF(20, 10))
                Parent.ChildGraphic.Add(Hole)
                Dim Graphics As New List(Of GraphicOject) From {Parent}
                MainForm.Save(FileName, Graphics, False)
                ' The list is saved and then read straight back in the same session.
                MainForm.Open(FileName, Loaded)
            End Sub)
        Assert.Single(Loaded)
        Assert.Equal("Fill", Loaded(0).TypeOfStichLine)
        Assert.Equal(New PointF(100, 50), Loaded(0).PathPoints(2))
        Assert.True(Loaded(0).ChildGraphic(0).IsHole)
        Assert.Equal(New PointF(20, 10), Loaded(0).ChildGraphic(0).PathPoints(0))
        ' The loaded object has a path built by the time Open returns.
        Assert.NotNull(Loaded(0).MainPath)
    End Sub

    <Fact>
    Public Sub LicenceCheckRefusesEmptyAndMadeUpKeys()
        ' An empty name and key and a made-up key are both refused, with different status values;
        ' the enum values are compared through CInt.
        Assert.Equal(CInt(CheckLicenseStatus.PurchasedUnlicensed), Security.CheckLicense("", ""))
        Assert.Equal(CInt(CheckLicenseStatus.InvalidLicense), Security.CheckLicense("someone@example.com", "ABCD-EFGH-1234"))
    End Sub

End Class
