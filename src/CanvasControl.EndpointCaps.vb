' Attaches a cap shape to one end of a three-layer stroke: Graphic's own path plus the two outline
' paths in ChildGraphic(0) and ChildGraphic(1), whose points are read at the same index.
' AddCapAtEndpoint picks a fixed template by CapType. The template has three parallel point arrays
' and a point-type list. It is scaled by the ratio of the stroke's width at the chosen endpoint to
' the template's base width, then rotated by the angle of the line from the centre endpoint to the
' first outline's matching point, then moved onto the endpoint. The two edge arrays are swapped if
' needed so each lands beside its nearer outline. Every point after index 0 is then added to all
' three paths together, in front of the first point or after the last one.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles
Imports EmbroideryWare
Imports System.Windows

Partial Public Class CanvasControl
    Inherits UserControl

#Region "Encapsulations"


    ''' <summary>
    ''' Changes Graphic in place. Its PathPoints, PointTypes and NodeSnaps lists, and those of
    ''' ChildGraphic(0) and ChildGraphic(1), each grow by the template's point count minus one.
    ''' ControlPointHandle must be a valid index in all three paths. The method also reads the
    ''' neighbour at ControlPointHandle + 1 or − 1, so the path needs at least two points. CapType
    ''' must match one of the Case labels. Any other value leaves the template arrays empty, and the
    ''' StageOriginal(0) lookup further down then throws.
    ''' </summary>
    Public Sub AddCapAtEndpoint(ByRef Graphic As GraphicOject, ControlPointHandle As Integer, CapType As String)

        ' Template edge that becomes ChildGraphic(0)'s part of the cap, unless the distance test
        ' after translation swaps it with StageFinal. Each Case lays it out in a local frame where
        ' index 0 sits on or very near the x axis, to one side of the origin.
        Dim StageOriginal As PointF() = {}
        ' Template centre line, added to Graphic's own path. Its index-0 point is at or very near
        ' the origin, the point that the translation later moves onto the endpoint. The insertion
        ' loops skip index 0 in every array.
        Dim StageMiddle As PointF() = {}
        ' Edge template for ChildGraphic(1), always the same length as StageOriginal. In symmetric
        ' cases such as Point and Diamond it is StageOriginal reflected across x = 0.
        Dim StageFinal As PointF() = {}
        ' One type per template point, copied unchanged into all three graphics so the layers
        ' share the same segment structure. Most templates group points as EndPoint, ControlPoint,
        ' ControlPoint, EndPoint. Arrow, Diamond, Serif and Feather use EndPoint throughout.
        Dim CapPointTypes() As String = {}
        Dim CapAddedEnd As Boolean = False
        ' True whenever ControlPointHandle is not the last index, which includes handle 0. True
        ' means the cap is inserted in front of index 0 rather than appended. With a two-point
        ' path, handle 0 gives True and handle 1 gives False.
        If ControlPointHandle <> Graphic.PathPoints.Count - 1 Then
            CapAddedEnd = True
        End If


        ' Every branch fills four arrays of equal length. Later steps use only StageOriginal(0)
        ' and StageFinal(0) to size the template and to decide the flip. A new cap therefore needs
        ' its two index-0 edge points placed either side of the origin at the intended base width.
        Select Case CapType

            ' Base width is the span between StageOriginal(0) at x = 13 and StageFinal(0) at x =
            ' −13, so 26 units. A stroke 13 units wide at the endpoint gives a ratio of 0.5. Here
            ' StageOriginal is on the +x side. The edges rise only about 8 units, ending near
            ' (±7.2, 8.0) without meeting the centre line.
            Case "Radius"
                StageOriginal = {New PointF(13, -0.000001704744), New PointF(13, 2.764662), New PointF(12.21786, 6.676847), New PointF(7.206968, 8.01802)}
                StageMiddle = {New PointF(-0.000001907349, 0.0000000000001705303), New PointF(0, 2.736298), New PointF(0.0000009536743, 6.676849), New PointF(0.0000004768372, 8.018021)}
                StageFinal = {New PointF(-13, 0.000001704745), New PointF(-13, 2.707933), New PointF(-12.21785, 6.676852), New PointF(-7.206967, 8.018023)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}


            ' Base width is 20 (x = −10 to 10). All three arrays end on (0, 40), so both outline
            ' layers and the centre line meet in a single shared point. A stroke 5 units wide
            ' gives a ratio of 0.25.
            Case "Point"
                StageOriginal = {New PointF(-10, 0), New PointF(-10, 15), New PointF(-5, 30), New PointF(0, 40)}
                StageMiddle = {New PointF(0, 0), New PointF(0, 15), New PointF(0, 30), New PointF(0, 40)}
                StageFinal = {New PointF(10, 0), New PointF(10, 15), New PointF(5, 30), New PointF(0, 40)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}


            ' Base width is 30. Each array has seven points, two segments of the four-point
            ' pattern. The edges bulge to about ±30 near y = 27 and stop near (±8.6, 54.3) without
            ' closing onto the centre line. Every centre-line point keeps x = 0.
            Case "Ball"
                StageOriginal = {New PointF(-15, 0), New PointF(-29.77833, 7.595407), New PointF(-29.8818, 22.39135), New PointF(-30.29567, 26.73701), New PointF(-29.8818, 38.73931), New PointF(-19.02334, 52.82568), New PointF(-8.608339, 54.25953)}
                StageMiddle = {New PointF(0, 0), New PointF(0, 7.595407), New PointF(0, 22.39135), New PointF(0, 26.73701), New PointF(0, 38.73931), New PointF(0, 52.82568), New PointF(0, 54.25953)}
                StageFinal = {New PointF(15, 0), New PointF(29.77833, 7.595407), New PointF(29.8818, 22.39135), New PointF(30.29567, 26.73701), New PointF(29.8818, 38.73931), New PointF(19.02334, 52.82568), New PointF(8.608339, 54.25953)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
            ' Three points, all EndPoint. The edges go from (±10, 0) out to (±20, 5) and meet the
            ' centre line at (0, 45). Base width is 20, with StageOriginal on the +x side.
            Case "Arrow"
                StageOriginal = {New PointF(10, -0.0000009536743), New PointF(20, 5), New PointF(0, 45)}
                StageMiddle = {New PointF(0.0000004768372, 0), New PointF(0, 5), New PointF(0, 45)}
                StageFinal = {New PointF(-9.999999, 0.0000009536743), New PointF(-20, 5), New PointF(0, 45)}
                CapPointTypes = {"EndPoint", "EndPoint", "EndPoint"}
            ' Same three-point layout as Arrow but wider and longer. The edges run from (∓10, 0)
            ' through (∓25, 20) and join at (0, 55), with StageOriginal on the −x side.
            Case "Diamond"
                StageOriginal = {New PointF(-10, 0), New PointF(-25, 20), New PointF(0, 55)}
                StageMiddle = {New PointF(0, 0), New PointF(0, 20), New PointF(0, 55)}
                StageFinal = {New PointF(10, 0), New PointF(25, 20), New PointF(0, 55)}
                CapPointTypes = {"EndPoint", "EndPoint", "EndPoint"}
            ' Twenty-five points, eight chained four-point segments. Base width is 9.99 − (−10.01)
            ' = 20.0, and the centre line starts at x = −0.01 rather than 0. The edges reach about
            ' x = 132 and y = −46, so the cap can extend far beyond the stroke's width on one
            ' side.
            Case "SpiralLeft"
                StageOriginal = {New PointF(9.989999, -0.0000007542239), New PointF(9.998924, 31.88729), New PointF(33.14542, 57.66543), New PointF(65.20232, 57.17542), New PointF(91.66924, 56.78684), New PointF(112.5221, 37.79797), New PointF(111.5776, 11.29701), New PointF(110.8118, -9.761469), New PointF(96.01054, -25.74317), New PointF(75.10361, -24.32931), New PointF(59.41029, -23.28231), New PointF(48.27768, -12.68085), New PointF(50.08019, 2.534715), New PointF(50.68435, 7.551521), New PointF(52.47036, 10.87825), New PointF(56.2821, 14.17564), New PointF(60.0219, 17.42986), New PointF(62.38772, 18.25274), New PointF(66.95408, 17.25008), New PointF(69.31758, 16.72198), New PointF(70.39133, 16.02304), New PointF(71.90297, 13.90937), New PointF(73.14396, 12.18234), New PointF(75.38863, 10.08955), New PointF(79.12086, 11.501)}
                StageMiddle = {New PointF(-0.01000071, 0.0000000007549943), New PointF(-0.000002384186, 35.71923), New PointF(28.74631, 67.73385), New PointF(65.35233, 67.1743), New PointF(95.60232, 66.73018), New PointF(122.6808, 42.0722), New PointF(121.5711, 10.93756), New PointF(120.6703, -13.83358), New PointF(100.1016, -36.04268), New PointF(74.43275, -34.30679), New PointF(55.13434, -33.01926), New PointF(37.75858, -16.47251), New PointF(40.15017, 3.715636), New PointF(40.98161, 10.6198), New PointF(44.53256, 17.23399), New PointF(49.72902, 21.72926), New PointF(54.91368, 26.24074), New PointF(61.77193, 28.62618), New PointF(69.11205, 27.01447), New PointF(73.26001, 26.08765), New PointF(77.42779, 23.37471), New PointF(80.02383, 19.74473), New PointF(81.25209, 18.03542), New PointF(83.0209, 15.57383), New PointF(83.62292, 14.73602)}
                StageFinal = {New PointF(-10.01, 0.0000007557339), New PointF(-9.998929, 39.55116), New PointF(24.34719, 77.80226), New PointF(65.50234, 77.17317), New PointF(99.5354, 76.67351), New PointF(132.8394, 46.34643), New PointF(131.5647, 10.57811), New PointF(130.5288, -17.90569), New PointF(104.1927, -46.34219), New PointF(73.76191, -44.28426), New PointF(50.8584, -42.75622), New PointF(27.23947, -20.26417), New PointF(30.22014, 4.896557), New PointF(31.27886, 13.68807), New PointF(36.59476, 23.58974), New PointF(43.17594, 29.28287), New PointF(49.80546, 35.05161), New PointF(61.15614, 38.99961), New PointF(71.27001, 36.77885), New PointF(77.20244, 35.45331), New PointF(84.46424, 30.72638), New PointF(88.14471, 25.5801), New PointF(89.36023, 23.88851), New PointF(90.65318, 21.05811), New PointF(88.12498, 17.97104)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
            ' The SpiralLeft values with each x negated, apart from small rounding differences in
            ' the last digits, so the shape curls to the other side. Base width is again 20.0.
            Case "SpiralRight"
                StageOriginal = {New PointF(-9.989999, -0.0000007542239), New PointF(-9.998924, 31.88729), New PointF(-33.14542, 57.66543), New PointF(-65.20232, 57.17542), New PointF(-91.66924, 56.78684), New PointF(-112.5221, 37.79797), New PointF(-111.5776, 11.29701), New PointF(-110.8118, -9.761469), New PointF(-96.01054, -25.74317), New PointF(-75.10361, -24.32931), New PointF(-59.41029, -23.28231), New PointF(-48.27768, -12.68085), New PointF(-50.08019, 2.534715), New PointF(-50.68435, 7.551521), New PointF(-52.47037, 10.87825), New PointF(-56.2821, 14.17564), New PointF(-60.0219, 17.42986), New PointF(-62.38773, 18.25274), New PointF(-66.95408, 17.25008), New PointF(-69.31758, 16.72198), New PointF(-70.39133, 16.02304), New PointF(-71.90297, 13.90937), New PointF(-73.14396, 12.18234), New PointF(-75.38863, 10.08955), New PointF(-79.12086, 11.501)}
                StageMiddle = {New PointF(0.01000166, 0.0000000007549943), New PointF(0.000002861023, 35.71923), New PointF(-28.74631, 67.73385), New PointF(-65.35233, 67.1743), New PointF(-95.60232, 66.73018), New PointF(-122.6808, 42.0722), New PointF(-121.5711, 10.93756), New PointF(-120.6703, -13.83358), New PointF(-100.1016, -36.04268), New PointF(-74.43275, -34.30679), New PointF(-55.13434, -33.01926), New PointF(-37.75858, -16.47251), New PointF(-40.15017, 3.715636), New PointF(-40.98161, 10.6198), New PointF(-44.53256, 17.23399), New PointF(-49.72902, 21.72926), New PointF(-54.91368, 26.24074), New PointF(-61.77193, 28.62618), New PointF(-69.11205, 27.01447), New PointF(-73.26001, 26.08765), New PointF(-77.42779, 23.37471), New PointF(-80.02383, 19.74473), New PointF(-81.25209, 18.03542), New PointF(-83.0209, 15.57383), New PointF(-83.62292, 14.73602)}
                StageFinal = {New PointF(10.01, 0.0000007557339), New PointF(9.99893, 39.55116), New PointF(-24.34719, 77.80226), New PointF(-65.50234, 77.17317), New PointF(-99.5354, 76.67351), New PointF(-132.8394, 46.34643), New PointF(-131.5647, 10.57811), New PointF(-130.5288, -17.90569), New PointF(-104.1927, -46.34219), New PointF(-73.76191, -44.28426), New PointF(-50.8584, -42.75622), New PointF(-27.23947, -20.26417), New PointF(-30.22014, 4.896557), New PointF(-31.27886, 13.68807), New PointF(-36.59476, 23.58974), New PointF(-43.17594, 29.28287), New PointF(-49.80546, 35.05161), New PointF(-61.15614, 38.99961), New PointF(-71.27001, 36.77885), New PointF(-77.20244, 35.45331), New PointF(-84.46424, 30.72638), New PointF(-88.14471, 25.5801), New PointF(-89.36023, 23.88851), New PointF(-90.65318, 21.05811), New PointF(-88.12498, 17.97104)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
            ' The edges step out from ±10 to ±22.5, span y = 0 to 15, and return to ±10. The
            ' centre line repeats (0, 0) and (0, 15) as its two control points, so its points stay
            ' on the axis while the outlines widen.
            Case "NailHead"
                StageOriginal = {New PointF(-10, 0), New PointF(-22.5, 0), New PointF(-22.5, 15), New PointF(-10, 15)}
                StageMiddle = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 15), New PointF(0, 15)}
                StageFinal = {New PointF(10, 0), New PointF(22.5, 0), New PointF(22.5, 15), New PointF(10, 15)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
            ' Base width is 15 (±7.5), narrower than the 20-unit templates, so the same stroke
            ' gives a larger ratio. A 6-unit stroke gives 0.4 here against 0.3 for Point. The
            ' edges reach out to ±22.5 at y = 0 and meet at (0, 40).
            Case "ArrowCurved"
                StageOriginal = {New PointF(-7.5, 0), New PointF(-22.5, 0), New PointF(-15, 30), New PointF(0, 40)}
                StageMiddle = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 30), New PointF(0, 40)}
                StageFinal = {New PointF(7.5, 0), New PointF(22.5, 0), New PointF(15, 30), New PointF(0, 40)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
            ' Three EndPoints per array. The edges step from (±10, 0) to (±20, 5) and (±20, 15)
            ' and never meet. The centre line stops at (0, 15).
            Case "Serif"
                StageOriginal = {New PointF(-10, 0), New PointF(-20, 5), New PointF(-20, 15)}
                StageMiddle = {New PointF(0, 0), New PointF(0, 5), New PointF(0, 15)}
                StageFinal = {New PointF(10, 0), New PointF(20, 5), New PointF(20, 15)}
                CapPointTypes = {"EndPoint", "EndPoint", "EndPoint"}
            ' Seven points, two four-point segments per array. Base width is 9.99 + 10.01 = 20.0.
            ' Unlike most templates the centre line leaves the axis, reaching x ≈ 25 and x = −15.
            ' The three arrays end at different points near y ≈ 80.
            Case "SquiggleLeft"
                StageOriginal = {New PointF(-9.99, 0.000000436676847), New PointF(-10.02895, 15.75841), New PointF(14.39059, 21.63574), New PointF(-3.331995, 34.85735), New PointF(-21.69314, 47.63939), New PointF(-13.57262, 62.94223), New PointF(10.26269, 81.61953)}
                StageMiddle = {New PointF(0.01000023, -0.000000000437140058), New PointF(-0.02894831, 15.75841), New PointF(24.93975, 20.5105), New PointF(1.239307, 38.23309), New PointF(-15, 50), New PointF(-9.090508, 63.63178), New PointF(11.33945, 80.34699)}
                StageFinal = {New PointF(10.01, -0.000000437551098), New PointF(9.971053, 15.75841), New PointF(35.48891, 19.38526), New PointF(5.810609, 41.60881), New PointF(-8.306858, 52.36061), New PointF(-4.608394, 64.32133), New PointF(12.41622, 79.07446)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}

            ' SquiggleLeft with every x negated, so the centre line swings the opposite way. Base
            ' width is again 20.0.
            Case "SquiggleRight"
                StageOriginal = {New PointF(9.99, 0.000000436676847), New PointF(10.02895, 15.75841), New PointF(-14.39059, 21.63574), New PointF(3.331995, 34.85735), New PointF(21.69314, 47.63939), New PointF(13.57262, 62.94223), New PointF(-10.26269, 81.61953)}
                StageMiddle = {New PointF(-0.01000023, -0.000000000437140058), New PointF(0.02894831, 15.75841), New PointF(-24.93975, 20.5105), New PointF(-1.239307, 38.23309), New PointF(15, 50), New PointF(9.090508, 63.63178), New PointF(-11.33945, 80.34699)}
                StageFinal = {New PointF(-10.01, -0.000000437551098), New PointF(-9.971053, 15.75841), New PointF(-35.48891, 19.38526), New PointF(-5.810609, 41.60881), New PointF(8.306858, 52.36061), New PointF(4.608394, 64.32133), New PointF(-12.41622, 79.07446)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}

            ' Base width is about 66.0 (33.00369 + 33.00372), more than three times the 20-unit
            ' templates. A 6-unit stroke gives a ratio of about 0.091 here instead of 0.3. The
            ' shape reaches y ≈ 145, and StageOriginal is on the +x side.
            Case "FinialNailHeadVase"
                StageOriginal = {New PointF(33.00369, 0.03791665), New PointF(64.17393, 0.03785425), New PointF(64.17393, 45.87645), New PointF(33.00369, 45.87645), New PointF(79.99997, 99.99998), New PointF(91.77249, 143.5086), New PointF(30.00994, 144.8304)}
                StageMiddle = {New PointF(-0.00001525879, 0.03791665), New PointF(-0.00006866455, 0.03785706), New PointF(-0.00006866455, 45.87645), New PointF(-0.00001525879, 45.87645), New PointF(-0.00003051758, 99.99998), New PointF(0.009952545, 143.5086), New PointF(0.009950638, 144.8304)}
                StageFinal = {New PointF(-33.00372, 0.03791665), New PointF(-64.17407, 0.03785986), New PointF(-64.17407, 45.87645), New PointF(-33.00372, 45.87645), New PointF(-80.00003, 99.99998), New PointF(-91.75259, 143.5086), New PointF(-29.99003, 144.8304)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}


            ' The first four points match FinialNailHeadVase, so the base width is again about
            ' 66.0. The arrays then continue through two more four-point segments to y ≈ 165, ten
            ' points in all.
            Case "FinialNailHeadBall"
                StageOriginal = {New PointF(33.00369, 0.03791665), New PointF(64.17393, 0.03785425), New PointF(64.17393, 45.87645), New PointF(33.00369, 45.87645), New PointF(65.51967, 62.58822), New PointF(65.74733, 95.14295), New PointF(66.65794, 104.7045), New PointF(65.74733, 131.1125), New PointF(41.85604, 162.106), New PointF(18.94046, 165.2608)}
                StageMiddle = {New PointF(-0.00001525879, 0.03791665), New PointF(-0.00006866455, 0.03785706), New PointF(-0.00006866455, 45.87645), New PointF(-0.00001525879, 45.87645), New PointF(-0.00001907349, 62.58822), New PointF(-0.00001907349, 95.14295), New PointF(-0.00001907349, 104.7045), New PointF(-0.00001907349, 131.1125), New PointF(-0.00001716614, 162.106), New PointF(-0.00001621246, 165.2608)}
                StageFinal = {New PointF(-33.00372, 0.03791665), New PointF(-64.17407, 0.03785986), New PointF(-64.17407, 45.87645), New PointF(-33.00372, 45.87645), New PointF(-65.51971, 62.58822), New PointF(-65.74737, 95.14295), New PointF(-66.65798, 104.7045), New PointF(-65.74737, 131.1125), New PointF(-41.85607, 162.106), New PointF(-18.94049, 165.2608)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}

            ' One of four templates with a separate point sequence for each end. The prepend loop
            ' inserts every point at index 0, which reverses their order in the path. Feather uses
            ' EndPoint throughout: 36 points for the prepended form and 38 for the appended one.
            Case "Feather"
                If CapAddedEnd = True Then
                    StageOriginal = {New PointF(-10, 0), New PointF(-10, 80), New PointF(-2.938635, 89.92757), New PointF(0, 90), New PointF(0, 10), New PointF(8.773855, 8.900177), New PointF(7.621807, 17.73255), New PointF(30, 40), New PointF(40, 40), New PointF(8.965863, 8.900177), New PointF(-8.890883, 8.900177), New PointF(-10, 0), New PointF(-50, 40), New PointF(-40, 40), New PointF(-5.242731, 5.060016), New PointF(0.1334939, 4.099976), New PointF(-0.05851417, 29.63704), New PointF(9.157871, 49.22186), New PointF(8.581847, 58.43825), New PointF(30, 80), New PointF(40, 80), New PointF(8.389839, 48.83784), New PointF(-8.890883, 49.02985), New PointF(-10, 40), New PointF(-50, 80), New PointF(-40, 80), New PointF(-0.05851417, 40.00548), New PointF(0.1334939, 70.15073), New PointF(-4.474699, 84.35933), New PointF(-10, 80), New PointF(-50, 120), New PointF(-40, 120), New PointF(-4.090683, 83.97532), New PointF(3.973655, 83.97532), New PointF(-1.786586, 88.00748), New PointF(30, 120)}
                    StageMiddle = {New PointF(0, 0), New PointF(0, 80), New PointF(0.03748977, 89.92757), New PointF(0, 90), New PointF(0, 10), New PointF(8.773855, 8.900177), New PointF(8.810904, 8.866273), New PointF(40, 40), New PointF(40, 40), New PointF(8.965863, 8.900177), New PointF(-8.890883, 8.900177), New PointF(-8.965422, 8.962277), New PointF(-40, 40), New PointF(-40, 40), New PointF(-5.242731, 5.060016), New PointF(0.1334939, 4.099976), New PointF(-0.05851417, 29.63704), New PointF(9.157871, 49.22186), New PointF(9.290924, 49.21912), New PointF(40, 80), New PointF(40, 80), New PointF(8.389839, 48.83784), New PointF(-8.890883, 49.02985), New PointF(-8.965422, 49.02711), New PointF(-40, 80), New PointF(-40, 80), New PointF(-0.05851417, 40.00548), New PointF(0.1334939, 70.15073), New PointF(-4.474699, 84.35933), New PointF(-4.261225, 84.29176), New PointF(-40, 120), New PointF(-40, 120), New PointF(-4.090683, 83.97532), New PointF(3.973655, 83.97532), New PointF(4.106707, 84.00374), New PointF(40, 120)}
                    StageFinal = {New PointF(10, 0), New PointF(10, 80), New PointF(3.013614, 89.92757), New PointF(0, 90), New PointF(0, 10), New PointF(8.773855, 8.900177), New PointF(10, 0), New PointF(50, 40), New PointF(40, 40), New PointF(8.965863, 8.900177), New PointF(-8.890883, 8.900177), New PointF(-7.930843, 17.92455), New PointF(-30, 40), New PointF(-40, 40), New PointF(-5.242731, 5.060016), New PointF(0.1334939, 4.099976), New PointF(-0.05851417, 29.63704), New PointF(9.157871, 49.22186), New PointF(10, 40), New PointF(50, 80), New PointF(40, 80), New PointF(8.389839, 48.83784), New PointF(-8.890883, 49.02985), New PointF(-7.930843, 58.05423), New PointF(-30, 80), New PointF(-40, 80), New PointF(-0.05851417, 40.00548), New PointF(0.1334939, 70.15073), New PointF(-4.474699, 84.35933), New PointF(1.47755, 88.58351), New PointF(-30, 120), New PointF(-40, 120), New PointF(-4.090683, 83.97532), New PointF(3.973655, 83.97532), New PointF(10, 80), New PointF(50, 120)}
                    CapPointTypes = {"EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint"}
                Else
                    ' Appended form. In all three arrays index 1 is (0, 0). Once the loop skips
                    ' index 0, each layer's first added point is therefore the template origin.
                    StageOriginal = {New PointF(-10, 0), New PointF(0, 0), New PointF(-40, 40), New PointF(-50, 40), New PointF(-10, 0), New PointF(-9.082891, 9.284193), New PointF(8.965863, 8.900177), New PointF(40, 40), New PointF(30, 40), New PointF(8.389839, 18.30857), New PointF(9.157871, 9.284193), New PointF(-0.05851417, 19.84464), New PointF(-0.05851417, 40.19749), New PointF(-40, 80), New PointF(-50, 80), New PointF(-10, 40), New PointF(-8.506867, 48.64584), New PointF(8.197831, 48.26182), New PointF(40, 80), New PointF(30, 80), New PointF(7.237791, 57.2862), New PointF(8.581847, 48.45383), New PointF(-0.2505222, 57.67022), New PointF(0, 80), New PointF(-40, 120), New PointF(-50, 120), New PointF(-10, 80), New PointF(-4.282691, 84.16732), New PointF(4.549678, 84.16732), New PointF(40, 120), New PointF(30, 120), New PointF(-1.786586, 88.19949), New PointF(4.35767, 84.16732), New PointF(0.1334939, 80.13515), New PointF(0, 0), New PointF(-10, 0), New PointF(-10, 80), New PointF(-1.978594, 90.31158)}
                    StageMiddle = {New PointF(0, 0), New PointF(0, 0), New PointF(-40, 40), New PointF(-40, 40), New PointF(-9.061426, 9.058281), New PointF(-9.082891, 9.284193), New PointF(8.965863, 8.900177), New PointF(40, 40), New PointF(40, 40), New PointF(9.19492, 9.154285), New PointF(9.157871, 9.284193), New PointF(-0.05851417, 19.84464), New PointF(-0.05851417, 40.19749), New PointF(-40, 80), New PointF(-40, 80), New PointF(-8.581406, 48.5471), New PointF(-8.506867, 48.64584), New PointF(8.197831, 48.26182), New PointF(40, 80), New PointF(40, 80), New PointF(8.618896, 48.6431), New PointF(8.581847, 48.45383), New PointF(-0.2505222, 57.67022), New PointF(0, 80), New PointF(-40, 120), New PointF(-40, 120), New PointF(-4.261225, 84.19576), New PointF(-4.282691, 84.16732), New PointF(4.549678, 84.16732), New PointF(40, 120), New PointF(40, 120), New PointF(4.106707, 84.09975), New PointF(4.35767, 84.16732), New PointF(0.1334939, 80.13515), New PointF(0, 0), New PointF(0, 0), New PointF(0, 80), New PointF(0.1334938, 90.31158)}
                    StageFinal = {New PointF(10, 0), New PointF(0, 0), New PointF(-40, 40), New PointF(-30, 40), New PointF(-8.122851, 18.11656), New PointF(-9.082891, 9.284193), New PointF(8.965863, 8.900177), New PointF(40, 40), New PointF(50, 40), New PointF(10, 0), New PointF(9.157871, 9.284193), New PointF(-0.05851417, 19.84464), New PointF(-0.05851417, 40.19749), New PointF(-40, 80), New PointF(-30, 80), New PointF(-7.162811, 57.09419), New PointF(-8.506867, 48.64584), New PointF(8.197831, 48.26182), New PointF(40, 80), New PointF(50, 80), New PointF(10, 40), New PointF(8.581847, 48.45383), New PointF(-0.2505222, 57.67022), New PointF(0, 80), New PointF(-40, 120), New PointF(-30, 120), New PointF(1.47755, 88.3915), New PointF(-4.282691, 84.16732), New PointF(4.549678, 84.16732), New PointF(40, 120), New PointF(50, 120), New PointF(10, 80), New PointF(4.35767, 84.16732), New PointF(0.1334939, 80.13515), New PointF(0, 0), New PointF(10, 0), New PointF(10, 80), New PointF(2.245582, 90.31158)}
                    CapPointTypes = {"EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint",
                                     "EndPoint", "EndPoint"}
                End If


            ' Prepended form, 12 points with mixed types. Indices 3 through 7 and index 11 hold
            ' the same coordinates in all three arrays. The layers therefore meet at the two outer
            ' points (−28.7, 33.4) and (28.7, 33.4) and differ only in the runs between them.
            Case "Fishtail"
                If CapAddedEnd = True Then
                    StageOriginal = {New PointF(-10, 0), New PointF(-10.06463, 5.45462), New PointF(-11.23966, 25.52049), New PointF(-28.6729, 33.37819), New PointF(-14.76474, 30.44657), New PointF(-4.777001, 21.81464), New PointF(-2.020203, 8.708549), New PointF(4.622609, 10.09384), New PointF(10, 0), New PointF(10.00124, 10.69706), New PointF(14.79174, 27.59939), New PointF(28.71201, 33.37819)}
                    StageMiddle = {New PointF(0, 0), New PointF(-2.336557, 13.49905), New PointF(-10.01944, 28.95519), New PointF(-28.6729, 33.37819), New PointF(-14.76474, 30.44657), New PointF(-4.777001, 21.81464), New PointF(-2.020203, 8.708549), New PointF(4.622609, 10.09384), New PointF(4.622606, 10.09384), New PointF(7.560797, 18.83187), New PointF(14.65616, 30.22061), New PointF(28.71201, 33.37819)}
                    StageFinal = {New PointF(10, 0), New PointF(5.391514, 21.54347), New PointF(-8.799213, 32.38989), New PointF(-28.6729, 33.37819), New PointF(-14.76474, 30.44657), New PointF(-4.777001, 21.81464), New PointF(-2.020203, 8.708549), New PointF(4.622609, 10.09384), New PointF(-0.7547883, 20.18768), New PointF(5.120354, 26.96668), New PointF(14.52058, 32.84183), New PointF(28.71201, 33.37819)}
                    CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Else
                    ' Appended form, 14 points. Index 1 is (0, 0) in all three arrays. The outer
                    ' points (28.7, 33.4) at index 4 and (−28.7, 33.4) at index 13 are also shared
                    ' by every layer.
                    StageOriginal = {New PointF(-10, 0), New PointF(0, 0), New PointF(3.222231, 16.66259), New PointF(9.187759, 29.40712), New PointF(28.71201, 33.37819), New PointF(12.89362, 26.51475), New PointF(10.9503, 9.341255), New PointF(10, 0), New PointF(4.487646, 9.973961), New PointF(0, 0), New PointF(-10, 0), New PointF(-11.23966, 13.77021), New PointF(-15.48784, 27.78017), New PointF(-28.6729, 33.37819)}
                    StageMiddle = {New PointF(0, 0), New PointF(0, 0), New PointF(3.222231, 16.66259), New PointF(9.187759, 29.40712), New PointF(28.71201, 33.37819), New PointF(13.84268, 29.63309), New PointF(8.012732, 18.28955), New PointF(4.441832, 9.86787), New PointF(4.487646, 9.973961), New PointF(0, 0), New PointF(0, 0), New PointF(-2.472138, 15.75872), New PointF(-10.15502, 29.99464), New PointF(-28.6729, 33.37819)}
                    StageFinal = {New PointF(10, 0), New PointF(0, 0), New PointF(3.222231, 16.66259), New PointF(9.187759, 29.40712), New PointF(28.71201, 33.37819), New PointF(14.79174, 32.75143), New PointF(5.075161, 27.23784), New PointF(-1.116336, 19.73574), New PointF(4.487646, 9.973961), New PointF(0, 0), New PointF(10, 0), New PointF(6.295382, 17.74723), New PointF(-4.822194, 32.20911), New PointF(-28.6729, 33.37819)}
                    CapPointTypes = {"EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                End If

            ' Prepended form, 16 points. All three arrays share (0, 80) at index 3, (−55.8, 48.4)
            ' at index 9 and (58.6, 47.2) at index 15. The layers therefore converge at three
            ' outer points.
            Case "Birdfoot"
                If CapAddedEnd = True Then
                    StageOriginal = {New PointF(-10, 0), New PointF(-11.24157, 24.53838), New PointF(-7.692048, 61.73734), New PointF(0, 80), New PointF(0, 9.997498), New PointF(-8.633052, 9.997498), New PointF(-10, 0), New PointF(-28.42124, 11.47615), New PointF(-46.02685, 23.82847), New PointF(-55.81427, 48.38792), New PointF(-11.38355, 9.784526), New PointF(8.607964, 9.784526), New PointF(10, 0), New PointF(31.35266, 12.612), New PointF(46.11866, 25.53224), New PointF(58.60032, 47.1961)}
                    StageMiddle = {New PointF(0, 0), New PointF(-0.1670685, 24.46739), New PointF(0.1168933, 61.38239), New PointF(0, 80), New PointF(0, 9.997498), New PointF(-8.633052, 9.997498), New PointF(-8.633053, 9.997498), New PointF(-21.89012, 19.2141), New PointF(-39.35375, 31.56643), New PointF(-55.81427, 48.38792), New PointF(-11.38355, 9.784526), New PointF(8.607964, 9.784526), New PointF(8.607965, 9.784526), New PointF(23.82768, 20.27896), New PointF(41.3623, 33.41217), New PointF(58.60032, 47.1961)}
                    StageFinal = {New PointF(10, 0), New PointF(10.90743, 24.3964), New PointF(7.925834, 61.02743), New PointF(0, 80), New PointF(0, 9.997498), New PointF(-8.633052, 9.997498), New PointF(-7.266106, 19.995), New PointF(-15.35901, 26.95205), New PointF(-32.68066, 39.30437), New PointF(-55.81427, 48.38792), New PointF(-11.38355, 9.784526), New PointF(8.607964, 9.784526), New PointF(7.21593, 19.56905), New PointF(16.3027, 27.94592), New PointF(36.60595, 41.29211), New PointF(58.60032, 47.1961)}
                    CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                Else
                    ' Appended form, 18 points. Index 1 is (0, 0) in every array, and the outer
                    ' points at indices 2, 8 and 17 are shared. These are (58.4, 47.1), (−55.8,
                    ' 48.4) and (0, 80).
                    StageOriginal = {New PointF(-10, 0), New PointF(0, 0), New PointF(58.36108, 47.06676), New PointF(46.27443, 23.24051), New PointF(20.78165, 6.130497), New PointF(10, 0), New PointF(8.632345, 9.843211), New PointF(-8.521197, 9.843211), New PointF(-55.81427, 48.38792), New PointF(-49.3809, 29.90079), New PointF(-31.35222, 11.75728), New PointF(-10, 0), New PointF(-9.413164, 10.60159), New PointF(0, 0), New PointF(10, 0), New PointF(11.13574, 31.85294), New PointF(6.542443, 64.00599), New PointF(0, 80)}
                    StageMiddle = {New PointF(0, 0), New PointF(0, 0), New PointF(58.36108, 47.06676), New PointF(40.64764, 31.85294), New PointF(18.08309, 16.63765), New PointF(8.632345, 9.843212), New PointF(8.632345, 9.843211), New PointF(-8.521197, 9.843211), New PointF(-55.81427, 48.38792), New PointF(-46.73976, 37.13522), New PointF(-25.43836, 21.4032), New PointF(-9.413165, 10.60159), New PointF(-9.413164, 10.60159), New PointF(0, 0), New PointF(0, 0), New PointF(0.2266645, 31.85294), New PointF(-0.2326643, 64.12082), New PointF(0, 80)}
                    StageFinal = {New PointF(10, 0), New PointF(0, 0), New PointF(58.36108, 47.06676), New PointF(35.02086, 40.46536), New PointF(15.38453, 27.14481), New PointF(7.26469, 19.68642), New PointF(8.632345, 9.843211), New PointF(-8.521197, 9.843211), New PointF(-55.81427, 48.38792), New PointF(-44.09861, 44.36966), New PointF(-19.5245, 31.04911), New PointF(-8.82633, 21.20317), New PointF(-9.413164, 10.60159), New PointF(0, 0), New PointF(-10, 0), New PointF(-10.68241, 31.85294), New PointF(-7.007771, 64.23566), New PointF(0, 80)}
                    CapPointTypes = {"EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                End If


            ' Thirty-one points, ten four-point segments. StageOriginal runs from (−10, 0) round
            ' to (10, 0) and StageFinal does the reverse, so each outline layer ends where the
            ' other began. The centre line starts and ends at (0, 0). The three loops are nested,
            ' with their top cusps near y = 95, 84 and 73.
            Case "RingHeart"
                StageOriginal = {New PointF(-10, 0), New PointF(-13.00585, 12.02532), New PointF(-17.46814, 12.41334), New PointF(-34.52785, 24.5421), New PointF(-46.40041, 34.47924), New PointF(-53.20004, 51.32284), New PointF(-54.61023, 61.99427), New PointF(-57.93114, 78.51317), New PointF(-50.45539, 95.98018), New PointF(-40.70527, 102.465), New PointF(-33.62338, 107.6773), New PointF(-26.44588, 108.2654), New PointF(-19.39314, 106.5148), New PointF(-11.74059, 104.6876), New PointF(-4.954834, 100.7182), New PointF(0, 95.48937), New PointF(4.954834, 100.7182), New PointF(11.74059, 104.6876), New PointF(19.39314, 106.5148), New PointF(26.44588, 108.2654), New PointF(33.62338, 107.6773), New PointF(40.70527, 102.465), New PointF(50.45539, 95.98018), New PointF(57.93114, 78.51317), New PointF(54.61023, 61.99427), New PointF(53.20004, 51.32284), New PointF(46.40041, 34.47924), New PointF(34.52785, 24.5421), New PointF(17.46814, 12.41334), New PointF(13.00585, 12.02532), New PointF(10, 0)}
                StageMiddle = {New PointF(0, 0), New PointF(-3.400117, 15.60555), New PointF(-9.920652, 18.20634), New PointF(-27.87356, 31.88587), New PointF(-38.4215, 40.54518), New PointF(-43.65985, 54.7081), New PointF(-44.62991, 61.88657), New PointF(-47.94068, 77.13626), New PointF(-42.31606, 89.02669), New PointF(-35.31936, 94.27422), New PointF(-30.09144, 98.31285), New PointF(-24.84784, 98.95294), New PointF(-18.80382, 96.8188), New PointF(-12.37596, 94.47855), New PointF(-4.491713, 88.77898), New PointF(0.03542064, 84.17604), New PointF(4.491713, 88.77898), New PointF(12.37596, 94.47855), New PointF(18.80382, 96.8188), New PointF(24.84784, 98.95294), New PointF(30.09144, 98.31285), New PointF(35.31936, 94.27422), New PointF(42.31606, 89.02669), New PointF(47.94068, 77.13626), New PointF(44.62991, 61.88657), New PointF(43.65985, 54.7081), New PointF(38.4215, 40.54518), New PointF(27.87356, 31.88587), New PointF(9.920651, 18.20634), New PointF(3.400117, 15.60555), New PointF(0, 0)}
                StageFinal = {New PointF(10, 0), New PointF(6.205612, 19.18578), New PointF(-2.373166, 23.99933), New PointF(-21.21926, 39.22964), New PointF(-30.4426, 46.61111), New PointF(-34.11965, 58.09336), New PointF(-34.6496, 61.77887), New PointF(-37.95023, 75.75935), New PointF(-34.17673, 82.07319), New PointF(-29.93346, 86.08342), New PointF(-26.5595, 88.94843), New PointF(-23.2498, 89.6405), New PointF(-18.21449, 87.12285), New PointF(-13.01133, 84.2695), New PointF(-4.028591, 76.83976), New PointF(0.07084128, 72.8627), New PointF(4.028591, 76.83976), New PointF(13.01133, 84.2695), New PointF(18.21449, 87.12285), New PointF(23.2498, 89.6405), New PointF(26.5595, 88.94843), New PointF(29.93346, 86.08342), New PointF(34.17673, 82.07319), New PointF(37.95023, 75.75935), New PointF(34.6496, 61.77887), New PointF(34.11965, 58.09336), New PointF(30.4426, 46.61111), New PointF(21.21926, 39.22964), New PointF(2.373165, 23.99933), New PointF(-6.205612, 19.18578), New PointF(-10, 0)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}

            ' Same closing pattern as RingHeart with 19 points. Each edge ends on the other edge's
            ' starting x and the centre line returns to the origin. The three loops peak near y =
            ' 101.5, 91.4 and 81.2.
            Case "RingRound"
                StageOriginal = {New PointF(-10, 0), New PointF(-11.81342, 17.31651), New PointF(-15.89402, 24.17061), New PointF(-26.45031, 32.27194), New PointF(-34.06065, 39.26855), New PointF(-39.9561, 50.19308), New PointF(-39.58786, 61.73134), New PointF(-39.59936, 80.77597), New PointF(-21.54041, 101.256), New PointF(0.1859043, 101.5015), New PointF(21.78947, 101.3788), New PointF(39.51215, 80.19609), New PointF(39.58786, 61.73134), New PointF(39.9561, 50.19308), New PointF(34.55521, 39.1458), New PointF(26.4503, 32.27194), New PointF(15.89402, 24.17061), New PointF(11.81342, 17.31651), New PointF(9.999998, 0)}
                StageMiddle = {New PointF(0, 0), New PointF(-2.803904, 18.25114), New PointF(-7.977514, 30.13023), New PointF(-19.79601, 39.61572), New PointF(-26.08175, 45.33449), New PointF(-29.82601, 52.39712), New PointF(-29.60754, 61.62365), New PointF(-29.65793, 76.58853), New PointF(-17.35686, 91.24521), New PointF(0.09553258, 91.37427), New PointF(17.52644, 91.30659), New PointF(29.45998, 76.07297), New PointF(29.60754, 61.62365), New PointF(29.82601, 52.39712), New PointF(26.34245, 45.30135), New PointF(19.79601, 39.61572), New PointF(7.916504, 30.10115), New PointF(2.803902, 18.25114), New PointF(-0.000001907349, 0)}
                StageFinal = {New PointF(10, 0), New PointF(6.205612, 19.18578), New PointF(-0.06100875, 36.08986), New PointF(-13.14172, 46.95949), New PointF(-18.10284, 51.40042), New PointF(-19.69592, 54.60117), New PointF(-19.62722, 61.51595), New PointF(-19.71651, 72.40109), New PointF(-13.1733, 81.23438), New PointF(0.005160823, 81.247), New PointF(13.26342, 81.23439), New PointF(19.40782, 71.94984), New PointF(19.62722, 61.51595), New PointF(19.69592, 54.60117), New PointF(18.1297, 51.45691), New PointF(13.14172, 46.95949), New PointF(-0.06100875, 36.03169), New PointF(-6.205614, 19.18578), New PointF(-10, 0)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}

            ' Has separate forms for the two ends, like Feather: 31 points when prepended and 32
            ' when appended.
            Case "Fleur-de-lis"

                If CapAddedEnd = True Then
                    ' Indices 7 through 13 and the final (0, 110) are identical in all three
                    ' arrays. Only the outer sweeps differ between the layers.
                    StageOriginal = {New PointF(-10, 0), New PointF(0, 0), New PointF(9.791459, 24.59518), New PointF(24.96498, 48.99259), New PointF(47.00489, 46.51139), New PointF(86.57173, 41.65746), New PointF(71.5687, -5.116726), New PointF(50.66197, -5.705081), New PointF(63.25819, -0.4098892), New PointF(70.32262, 28.46742), New PointF(45.60754, 31.94962), New PointF(25.99298, 34.70031), New PointF(14.49829, 17.60847), New PointF(5, 0), New PointF(0, 0), New PointF(-9.791459, 24.59518), New PointF(-25.12567, 48.97213), New PointF(-47.00489, 46.51139), New PointF(-86.57173, 41.65746), New PointF(-71.5687, -5.116726), New PointF(-51.56464, -4.822547), New PointF(-63.25819, -0.4098892), New PointF(-70.32262, 28.46742), New PointF(-45.60754, 31.94962), New PointF(-25.99298, 34.70031), New PointF(-14.49829, 17.60847), New PointF(-5, 0), New PointF(-5, 0), New PointF(-24.94159, 56.21924), New PointF(-30.97223, 58.86684), New PointF(0, 110)}
                    StageMiddle = {New PointF(0, 0), New PointF(5, 0), New PointF(14.49829, 17.60847), New PointF(25.99298, 34.70031), New PointF(45.60754, 31.94962), New PointF(70.32262, 28.46742), New PointF(63.25819, -0.4098892), New PointF(50.66197, -5.705081), New PointF(63.25819, -0.4098892), New PointF(70.32262, 28.46742), New PointF(45.60754, 31.94962), New PointF(25.99298, 34.70031), New PointF(14.49829, 17.60847), New PointF(5, 0), New PointF(-5, 0), New PointF(-14.49829, 17.60847), New PointF(-26.07333, 34.69007), New PointF(-45.60754, 31.94962), New PointF(-70.32262, 28.46742), New PointF(-63.25819, -0.4098892), New PointF(-51.56464, -4.822547), New PointF(-63.25819, -0.4098892), New PointF(-70.32262, 28.46742), New PointF(-45.60754, 31.94962), New PointF(-25.99298, 34.70031), New PointF(-14.49829, 17.60847), New PointF(-5, 0), New PointF(0, 0), New PointF(0, 56.21924), New PointF(0, 58.86684), New PointF(0, 110)}
                    StageFinal = {New PointF(10, 0), New PointF(10, 0), New PointF(19.20513, 10.62176), New PointF(27.02098, 20.40803), New PointF(44.2102, 17.38784), New PointF(54.07351, 15.27737), New PointF(54.94767, 4.296947), New PointF(50.66197, -5.705081), New PointF(63.25819, -0.4098892), New PointF(70.32262, 28.46742), New PointF(45.60754, 31.94962), New PointF(25.99298, 34.70031), New PointF(14.49829, 17.60847), New PointF(5, 0), New PointF(-10, 0), New PointF(-19.20513, 10.62176), New PointF(-27.02098, 20.40803), New PointF(-44.2102, 17.38784), New PointF(-54.07351, 15.27737), New PointF(-54.94767, 4.296947), New PointF(-51.56464, -4.822547), New PointF(-63.25819, -0.4098892), New PointF(-70.32262, 28.46742), New PointF(-45.60754, 31.94962), New PointF(-25.99298, 34.70031), New PointF(-14.49829, 17.60847), New PointF(-5, 0), New PointF(5, 0), New PointF(24.94159, 56.21924), New PointF(30.97223, 58.86684), New PointF(0, 110)}
                    CapPointTypes = {"EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}

                Else
                    ' Appended form. Index 1 is (0, 0) and index 2 is (0, 110) in all three
                    ' arrays, so every layer first runs from the template origin to the shared top
                    ' point. The curls follow.
                    StageOriginal = {New PointF(-10, 0), New PointF(0, 0), New PointF(0, 110), New PointF(-30.97223, 58.86684), New PointF(-24.94159, 56.21924), New PointF(-5, 0), New PointF(-5, 0), New PointF(-14.49829, 17.60847), New PointF(-25.99298, 34.70031), New PointF(-45.60921, 31.91107), New PointF(-70.32262, 28.46742), New PointF(-63.25819, -0.4098892), New PointF(-51.56464, -4.822546), New PointF(-71.5687, -5.116726), New PointF(-86.57173, 41.65746), New PointF(-47.00489, 46.51139), New PointF(-24.96498, 48.99259), New PointF(-9.791459, 24.59518), New PointF(0, 0), New PointF(5, 0), New PointF(14.49829, 17.60847), New PointF(25.99298, 34.70031), New PointF(45.60754, 31.94962), New PointF(70.32262, 28.46742), New PointF(63.25819, -0.4098892), New PointF(50.66198, -5.705079), New PointF(71.5687, -5.116726), New PointF(86.57173, 41.65746), New PointF(47.00489, 46.51139), New PointF(24.96498, 48.99259), New PointF(9.791459, 24.59518), New PointF(0, 0)}
                    StageMiddle = {New PointF(0, 0), New PointF(0, 0), New PointF(0, 110), New PointF(0, 58.86684), New PointF(0, 56.21924), New PointF(0, 0), New PointF(-5, 0), New PointF(-14.49829, 17.60847), New PointF(-25.99298, 34.70031), New PointF(-45.60921, 31.91107), New PointF(-70.32262, 28.46742), New PointF(-63.25819, -0.4098892), New PointF(-51.56464, -4.822546), New PointF(-63.25819, -0.4098892), New PointF(-70.32262, 28.46742), New PointF(-45.60754, 31.94962), New PointF(-25.99298, 34.70031), New PointF(-14.49829, 17.60847), New PointF(-5, 0), New PointF(5, 0), New PointF(14.49829, 17.60847), New PointF(25.99298, 34.70031), New PointF(45.60754, 31.94962), New PointF(70.32262, 28.46742), New PointF(63.25819, -0.4098892), New PointF(50.66198, -5.705079), New PointF(63.25819, -0.4098892), New PointF(70.32262, 28.46742), New PointF(45.60754, 31.94962), New PointF(25.99298, 34.70031), New PointF(14.49829, 17.60847), New PointF(5, 0)}
                    StageFinal = {New PointF(10, 0), New PointF(0, 0), New PointF(0, 110), New PointF(30.97223, 58.86684), New PointF(24.94159, 56.21924), New PointF(5, 0), New PointF(-5, 0), New PointF(-14.49829, 17.60847), New PointF(-25.99298, 34.70031), New PointF(-45.60921, 31.91107), New PointF(-70.32262, 28.46742), New PointF(-63.25819, -0.4098892), New PointF(-51.56464, -4.822546), New PointF(-54.94767, 4.296947), New PointF(-54.07351, 15.27737), New PointF(-44.2102, 17.38784), New PointF(-27.02098, 20.40803), New PointF(-19.20513, 10.62176), New PointF(-10, 0), New PointF(5, 0), New PointF(14.49829, 17.60847), New PointF(25.99298, 34.70031), New PointF(45.60754, 31.94962), New PointF(70.32262, 28.46742), New PointF(63.25819, -0.4098892), New PointF(50.66198, -5.705079), New PointF(54.94767, 4.296947), New PointF(54.07351, 15.27737), New PointF(44.2102, 17.38784), New PointF(27.02098, 20.40803), New PointF(19.20513, 10.62176), New PointF(10, 0)}
                    CapPointTypes = {"EndPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
                End If

            ' Ten points, three four-point segments. The edges are not mirror images: all three
            ' arrays lean toward negative x. They end near (−38.8, 52.3), (−35.8, 55.8) and
            ' (−32.8, 59.4) in the template frame.
            Case "TaperBallLeft"
                StageOriginal = {New PointF(-10, 0), New PointF(-9.754551, 7.613785), New PointF(-9.291647, 25.74814), New PointF(-11.98796, 36.08977), New PointF(-19.77911, 26.8668), New PointF(-29.56741, 28.5448), New PointF(-34.50818, 32.55353), New PointF(-39.77521, 38.05343), New PointF(-41.17354, 46.0239), New PointF(-38.78888, 52.28199)}
                StageMiddle = {New PointF(0, 0), New PointF(0.2652006, 6.54308), New PointF(-0.1325951, 25.95789), New PointF(-6.934234, 40.77717), New PointF(-12.15822, 38.61276), New PointF(-18.8702, 41.82892), New PointF(-24.55674, 45.72103), New PointF(-28.58858, 49.30997), New PointF(-33.83231, 54.76346), New PointF(-35.811, 55.81822)}
                StageFinal = {New PointF(10, 0), New PointF(10.28495, 5.472375), New PointF(9.026457, 26.16764), New PointF(-1.880506, 45.46457), New PointF(-4.53733, 50.35872), New PointF(-8.172984, 55.11304), New PointF(-14.6053, 58.88852), New PointF(-17.40195, 60.56652), New PointF(-26.49109, 63.50301), New PointF(-32.83312, 59.35446)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
            ' TaperBallLeft with every x negated, so the shape leans toward positive x.
            Case "TaperBallRight"
                StageOriginal = {New PointF(10, 0), New PointF(9.754551, 7.613785), New PointF(9.291647, 25.74814), New PointF(11.98796, 36.08977), New PointF(19.77911, 26.8668), New PointF(29.56741, 28.5448), New PointF(34.50818, 32.55353), New PointF(39.77521, 38.05343), New PointF(41.17354, 46.0239), New PointF(38.78888, 52.28199)}
                StageMiddle = {New PointF(0, 0), New PointF(-0.2652006, 6.54308), New PointF(0.1325951, 25.95789), New PointF(6.934234, 40.77717), New PointF(12.15822, 38.61276), New PointF(18.8702, 41.82892), New PointF(24.55674, 45.72103), New PointF(28.58858, 49.30997), New PointF(33.83231, 54.76346), New PointF(35.811, 55.81822)}
                StageFinal = {New PointF(-10, 0), New PointF(-10.28495, 5.472375), New PointF(-9.026457, 26.16764), New PointF(1.880506, 45.46457), New PointF(4.53733, 50.35872), New PointF(8.172984, 55.11304), New PointF(14.6053, 58.88852), New PointF(17.40195, 60.56652), New PointF(26.49109, 63.50301), New PointF(32.83312, 59.35446)}
                CapPointTypes = {"EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint", "ControlPoint", "ControlPoint", "EndPoint"}
        End Select
        ' From here the chosen template is placed in drawing coordinates. Pivot1 is the
        ' centre-path endpoint, and the template origin is translated onto it.
        Dim point As PointF = Graphic.PathPoints(ControlPointHandle)
        Dim Pivot1X As Single = point.X
        point = Graphic.PathPoints(ControlPointHandle)
        Dim Pivot1Y As Single = point.Y
        ' Pivot2 is ChildGraphic(0)'s point at the same index. The line from Pivot1 to Pivot2
        ' therefore crosses the stroke toward the first outline.
        point = Graphic.ChildGraphic(0).PathPoints(ControlPointHandle)
        Dim Pivot2X As Single = point.X
        point = Graphic.ChildGraphic(0).PathPoints(ControlPointHandle)
        Dim Pivot2Y As Single = point.Y
        point = New PointF(Pivot1X, Pivot1Y)
        Dim vPoint2 As New PointF(Pivot2X, Pivot2Y)
        ' The base rotation is the angle of that cross-stroke line from GetAngleOfLine. The
        ' branches below may add 180 depending on which way the path continues from the endpoint.
        Dim Angle As Single = GetAngleOfLine(point, vPoint2)
        If CapAddedEnd = True Then
            ' Prepend case: the neighbour is the next point, at ControlPointHandle + 1.
            vPoint2 = Graphic.PathPoints(ControlPointHandle + 1)
            Dim X As Single = vPoint2.X
            point = Graphic.PathPoints(ControlPointHandle)
            ' Only a neighbour with a different X can change the angle. When the first segment has
            ' both points at the same X, Angle keeps the GetAngleOfLine result.
            If X <> point.X Then
                vPoint2 = Graphic.PathPoints(ControlPointHandle + 1)
                Dim srcX As Single = vPoint2.X
                point = Graphic.PathPoints(ControlPointHandle)
                ' Example: endpoint at x = 40 and next point at x = 25. Since 25 < 40, Angle grows
                ' by 180. A next point at x = 55 leaves Angle unchanged.
                If srcX < point.X Then
                    'GET X BACKWARDS
                    Angle += 180
                End If
            End If
        Else
            ' Append case: the neighbour is the previous point, so ControlPointHandle must be at
            ' least 1.
            point = Graphic.PathPoints(ControlPointHandle)
            Dim srcX As Single = point.X
            point = Graphic.PathPoints(ControlPointHandle - 1)
            ' Adds 180 when the endpoint's X is greater than or equal to the previous X, so an
            ' equal X adds 180 here, unlike the prepend branch. Example: previous x = 10 and
            ' endpoint x = 50 gives 50 ≥ 10, so Angle + 180. Previous x = 60 leaves Angle
            ' unchanged.
            If srcX >= point.X Then
                'GET X BACKWARDS
                Angle += 180
            End If
        End If
        ' Template base width: the gap between the two edge arrays' index-0 points. For Point that
        ' is (−10, 0) to (10, 0), so 20.
        Dim BallDistance1 As Single = DistanceTwoPoints(StageOriginal(0), StageFinal(0))
        ' Actual stroke width at the endpoint: the gap between the two outline layers' points at
        ' ControlPointHandle. If the outlines coincide there, this is 0 and the ratio passed to
        ' ScalePoints is 0.
        Dim BallDistance2 As Single = DistanceTwoPoints(Graphic.ChildGraphic(0).PathPoints(ControlPointHandle), Graphic.ChildGraphic(1).PathPoints(ControlPointHandle))

        ' All three arrays get the same ratio, so they keep their positions relative to each
        ' other. Scaling comes before rotation and translation because the templates are laid out
        ' around the origin. Example: outlines 8 units apart with the Ball template (base 30) give
        ' 8 / 30 ≈ 0.267.
        StageOriginal = ScalePoints(StageOriginal, BallDistance2 / BallDistance1).ToArray
        StageMiddle = ScalePoints(StageMiddle, BallDistance2 / BallDistance1).ToArray
        StageFinal = ScalePoints(StageFinal, BallDistance2 / BallDistance1).ToArray
        'END SCALE


        'ROTATE
        StageOriginal = RotatePoints(StageOriginal.ToList, New PointF(0, 0), Angle).ToArray
        ' Each array is rotated by the same Angle about (0, 0). StageMiddle(0) sits at or next to
        ' that centre, so the centre line's first point barely moves while the edges swing round
        ' it.
        StageMiddle = RotatePoints(StageMiddle.ToList, New PointF(0, 0), Angle).ToArray
        StageFinal = RotatePoints(StageFinal.ToList, New PointF(0, 0), Angle).ToArray
        'END ROTATE

        'TRANSLATE
        StageOriginal = TranslatePoints(StageOriginal, Pivot1X, Pivot1Y).ToArray
        ' Translation by Pivot1 moves the template origin onto the centre-path endpoint. It comes
        ' after scaling and rotation so those act about the template origin rather than the
        ' drawing's origin.
        StageMiddle = TranslatePoints(StageMiddle, Pivot1X, Pivot1Y).ToArray
        StageFinal = TranslatePoints(StageFinal, Pivot1X, Pivot1Y).ToArray
        'END TRANSLATE

        'FLIP POINTS

        BallDistance1 = DistanceTwoPoints(StageOriginal(0), Graphic.ChildGraphic(0).PathPoints(ControlPointHandle))
        ' Now that the template is in drawing coordinates, StageOriginal(0)'s distances to the two
        ' outline endpoints show which outline it landed beside. Templates differ on which side
        ' StageOriginal starts (x = 13 in Radius, x = −10 in Point), and the rotation may have
        ' added 180. This test, not the template, decides which edge goes to which outline.
        BallDistance2 = DistanceTwoPoints(StageOriginal(0), Graphic.ChildGraphic(1).PathPoints(ControlPointHandle))

        ' If StageOriginal(0) is strictly nearer ChildGraphic(1), the two edge arrays are
        ' exchanged; on a tie they stay as they are. StageMiddle is never swapped.
        If BallDistance1 > BallDistance2 Then
            ' The exchange goes through copies made by CopyClass, held in myArr1 and myArr2, so
            ' each array is assigned from a value captured before either side changed.
            Dim myArr1() As PointF = CopyClass(StageOriginal)
            Dim myArr2() As PointF = CopyClass(StageFinal)
            StageOriginal = CopyClass(myArr2)
            StageFinal = CopyClass(myArr1)
        End If
        'END FLIP POINTS

        If CapAddedEnd = True Then

            ' Prepend: index 0 of each array is skipped and every later point is inserted at
            ' position 0. The path therefore starts with the template's last point and runs back
            ' to index 1, then the old first point. For Point (4 points) the types read EndPoint,
            ' ControlPoint, ControlPoint, then the old first EndPoint. Every existing index,
            ' including ControlPointHandle's point, moves up by 3.
            For i As Integer = 1 To StageOriginal.Count - 1
                ' One iteration gives all three layers the point at the same template index with
                ' the same type. PathPoints, PointTypes and NodeSnaps thus stay index-aligned
                ' within each graphic and across the three graphics.
                Graphic.PathPoints.Insert(0, New PointF(StageMiddle(i).X, StageMiddle(i).Y))
                Graphic.PointTypes.Insert(0, CapPointTypes(i))
                ' Each new point gets its own new NodeSnapsClass so NodeSnaps stays the same
                ' length as PathPoints.
                Graphic.NodeSnaps.Insert(0, New NodeSnapsClass)
                ' ChildGraphic(0) takes StageOriginal, which after the flip step is the edge
                ' beside it.
                Graphic.ChildGraphic(0).PathPoints.Insert(0, New PointF(StageOriginal(i).X, StageOriginal(i).Y))
                Graphic.ChildGraphic(0).PointTypes.Insert(0, CapPointTypes(i))
                Graphic.ChildGraphic(0).NodeSnaps.Insert(0, New NodeSnapsClass)
                ' ChildGraphic(1) takes StageFinal, the edge nearer it after the flip step.
                Graphic.ChildGraphic(1).PathPoints.Insert(0, New PointF(StageFinal(i).X, StageFinal(i).Y))
                Graphic.ChildGraphic(1).PointTypes.Insert(0, CapPointTypes(i))
                Graphic.ChildGraphic(1).NodeSnaps.Insert(0, New NodeSnapsClass)
            Next
        Else
            ' Append: the same points in template order after the existing last point, again
            ' skipping index 0. For Point the path continues from its old last EndPoint through
            ' ControlPoint, ControlPoint to the shared EndPoint. Existing indices are unchanged.
            For i As Integer = 1 To StageOriginal.Count - 1
                ' Graphic's own path receives the centre line from StageMiddle, with the type
                ' entry at the same template index.
                Graphic.PathPoints.Add(New PointF(StageMiddle(i).X, StageMiddle(i).Y))
                Graphic.PointTypes.Add(CapPointTypes(i))
                ' Adds a fresh NodeSnapsClass per point, keeping NodeSnaps aligned with PathPoints
                ' as in the prepend loop.
                Graphic.NodeSnaps.Add(New NodeSnapsClass)
                ' ChildGraphic(0) gets StageOriginal and ChildGraphic(1) gets StageFinal, as
                ' paired by the flip step.
                Graphic.ChildGraphic(0).PathPoints.Add(New PointF(StageOriginal(i).X, StageOriginal(i).Y))
                Graphic.ChildGraphic(0).PointTypes.Add(CapPointTypes(i))
                Graphic.ChildGraphic(0).NodeSnaps.Add(New NodeSnapsClass)
                Graphic.ChildGraphic(1).PathPoints.Add(New PointF(StageFinal(i).X, StageFinal(i).Y))
                Graphic.ChildGraphic(1).PointTypes.Add(CapPointTypes(i))
                Graphic.ChildGraphic(1).NodeSnaps.Add(New NodeSnapsClass)
            Next

        End If

    End Sub


#End Region

End Class
