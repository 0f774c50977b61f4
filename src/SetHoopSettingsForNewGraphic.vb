''' <summary>
''' Run once at start-up, right after the settings file is read and before the default graphic
''' is loaded: it makes the hoop and grid settings that new graphics and new documents start from
''' usable, putting the defaults in place of sizes and steps that are missing or not positive
''' (a 120 by 120 hoop, major division 10, minor division 1, snap distance 1, millimetres). All
''' the work is done by the constructor.
''' </summary>
Public Class SetHoopSettingsForNewGraphic

    Sub New(ByVal Settings As ApplicationSettings)
        If Settings.Grid.Width <= 0 Then Settings.Grid.Width = 120
        If Settings.Grid.Height <= 0 Then Settings.Grid.Height = 120
        If Settings.Grid.MajorDivision <= 0 Then Settings.Grid.MajorDivision = 10
        If Settings.Grid.MinorDivision <= 0 Then Settings.Grid.MinorDivision = 1
        If Settings.Grid.SnapDistance <= 0 Then Settings.Grid.SnapDistance = 1
        If Settings.Grid.Units < 0 Then Settings.Grid.Units = Grid.GridUnits.Millimeters
    End Sub

End Class
