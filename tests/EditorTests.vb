''' <summary>
''' The calibration editor, its charts and map tools, and the rules they rest on.
''' </summary>
Public Class EditorTests
    ''' <summary>
    ''' The tests check the points the charts were bound to, not what the charts paint.
    ''' </summary>
    Private Shared Function Bound(ByVal chart As DataVisualization.Charting.Chart, ByVal series As String) As DataVisualization.Charting.DataPointCollection
        Return chart.Series(series).Points
    End Function

    <Fact>
    Public Sub StartMakesTheThreeMapsAndDrawsBothCharts()
        ' Run executes the steps on Form1's own thread. The form is started once and shared by all
        ' tests, so a test that changes the used point counts sets them back to 20 at its end.
        Run(Sub()
                For Each line As ClassDrawIgnMap In {Form.Ign1Angle, Form.Ign2Angle, Form.CompensationAngle}
                    Assert.Equal(20, line.Angle.Count)
                Next
                For Each line As ClassDrawIgnMap In {Form.Ign1Rpm, Form.Ign2Rpm, Form.CompensationRpm}
                    Assert.Equal(20, line.Rpm.Count)
                Next
                ' There are 22 bound points for 20 map points. Points 1 to 20 sit at the same
                ' indexes, with one extra point before them and one after, as the next test shows.
                Assert.Equal(22, Bound(Form.Chart1, "Map #1").Count)
                Assert.Equal(22, Bound(Form.Chart1, "Map #2").Count)
                Assert.Equal(22, Bound(Form.Chart2, "Compensation Map").Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub ChangingAPointRedrawsTheCharts()
        Run(Sub()
                Form.NrIgnPointsMap1.Value = 20
                Form.NrIgnPointsMap2.Value = 20
                ' Map 2's rpm points are copied from map 1 first, so the outcome does not depend
                ' on what earlier tests left in map 2.
                RpmLineCopy(Form.Ign1Rpm, Form.Ign2Rpm, 20)
                ' Setting a control's Value is enough: no redraw is called, yet the bound points
                ' below already show the new value.
                Point(Form.Ign1Rpm.Rpm, 20).Value = 12000
                Point(Form.Ign1Angle.Angle, 3).Value = 22.5D
                Dim map1 = Bound(Form.Chart1, "Map #1")
                ' The closing point sits 500 rpm past point 20 (12000 + 500 = 12500), and the x
                ' axis ends there.
                Assert.Equal(12000, map1(20).XValue)
                Assert.Equal(12500, map1(21).XValue)
                Assert.Equal(22.5, map1(3).YValues(0))
                Assert.Equal(12500, Form.Chart1.ChartAreas(0).AxisX.Maximum)

                ' Point 1 of the compensation map is bound at index 0 as well as at index 1, so
                ' the curve starts flat.
                Point(Form.CompensationAngle.Angle, 1).Value = 7.5D
                Dim compensation = Bound(Form.Chart2, "Compensation Map")
                Assert.Equal(7.5, compensation(0).YValues(0))
                Assert.Equal(7.5, compensation(1).YValues(0))
            End Sub)
    End Sub

    <Fact>
    Public Sub AMapOfFewerPointsIsPaddedFlatToTheEndPoint()
        Run(Sub()
                Form.NrIgnPointsMap2.Value = 20
                RpmLineCopy(Form.Ign1Rpm, Form.Ign2Rpm, 20)
                Point(Form.Ign2Rpm.Rpm, 20).Value = 9000
                ' With map 1 cut to 15 points, indexes 16 to 20 repeat its point-15 angle (30) but
                ' take map 2's last rpm (9000). The closing point then lands at 9000 + 500 = 9500.
                Form.NrIgnPointsMap1.Value = 15
                Point(Form.Ign1Rpm.Rpm, 15).Value = 7000
                Point(Form.Ign1Angle.Angle, 15).Value = 30
                Dim map1 = Bound(Form.Chart1, "Map #1")
                For i As Integer = 16 To 20
                    Assert.Equal(9000, map1(i).XValue)
                    Assert.Equal(30, map1(i).YValues(0))
                Next
                Assert.Equal(9500, map1(21).XValue)
                Assert.Equal(30, map1(21).YValues(0))
                ' Set back to 20 because the form is shared with the other tests.
                Form.NrIgnPointsMap1.Value = 20
            End Sub)
    End Sub

    <Fact>
    Public Sub CopyingMap1SetsMap2ToTheSamePoints()
        Run(Sub()
                For k As Integer = 1 To 20
                    ' Each point gets its own values, k + 0.5 degrees and 600 + 400k rpm (1000 to
                    ' 8600), so a shifted or skipped index shows up.
                    Point(Form.Ign1Angle.Angle, k).Value = k + 0.5D
                    Point(Form.Ign1Rpm.Rpm, k).Value = 600 + k * 400
                Next
                Form.ButtonCopyMap.PerformClick()
                For k As Integer = 1 To 20
                    Assert.Equal(k + 0.5D, Point(Form.Ign2Angle.Angle, k).Value)
                    Assert.Equal(600 + k * 400, Point(Form.Ign2Rpm.Rpm, k).Value)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub ShiftingAMapStopsAtTheAngleLimits()
        Run(Sub()
                ' The step is 0.1, held at the limit: 85 stays, 84.9 rises only to 85, and 10 goes
                ' to 10.1. The decrease below holds 0 at 0 and takes 5 to 4.9.
                Point(Form.Ign2Angle.Angle, 1).Value = 85
                Point(Form.Ign2Angle.Angle, 2).Value = 84.9D
                Point(Form.Ign2Angle.Angle, 3).Value = 10
                Form.ButtonMap2Inc.PerformClick()
                Assert.Equal(85D, Point(Form.Ign2Angle.Angle, 1).Value)
                Assert.Equal(85D, Point(Form.Ign2Angle.Angle, 2).Value)
                Assert.Equal(10.1D, Point(Form.Ign2Angle.Angle, 3).Value)

                Point(Form.Ign1Angle.Angle, 1).Value = 0
                Point(Form.Ign1Angle.Angle, 2).Value = 5
                Form.ButtonMap1Dec.PerformClick()
                Assert.Equal(0D, Point(Form.Ign1Angle.Angle, 1).Value)
                Assert.Equal(4.9D, Point(Form.Ign1Angle.Angle, 2).Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub ConversionsKeepTheUnitsByteOrderAndSign()
        ' A 16-bit value is four hex characters, low byte first, so &H1234 gives 3412. Signed
        ' values use two's complement: -5 is &HFFFB, written FBFF, and -13 in one byte is 256 - 13
        ' = 243, written F3.
        Assert.Equal("3412", Convert16DecToStr(&H1234))
        Assert.Equal(&H1234UI, Convert16StrToDec("3412"))
        Assert.Equal(&H8000UI, Convert16StrToDec("0080"))
        Assert.Equal("FBFF", Convert16SignedDecToStr(-5))
        Assert.Equal(-5S, Convert16StrToSignedDec("FBFF"))
        Assert.Equal("F3", ConvertSignedDecToStr(-13))
        Assert.Equal(-13, ConvertStrToSignedDec("F3"))
        Assert.Equal(200, ConvertStrToDec("C8"))
    End Sub

    <Fact>
    Public Sub RpmPointsMustRiseWithinTheUsedPoints()
        Run(Sub()
                For k As Integer = 1 To 20
                    ' The rpm points run 1000, 1500 and so on up to 10500. With 10 points used,
                    ' point 12 at 600 is outside the check. Setting point 10 equal to point 9
                    ' (5000) fails it, so the points must rise strictly.
                    Point(Form.Ign1Rpm.Rpm, k).Value = 500 + k * 500
                    Point(Form.Ign2Rpm.Rpm, k).Value = 500 + k * 500
                Next
                Form.NrIgnPointsMap1.Value = 10
                Form.NrIgnPointsMap2.Value = 10
                Assert.Equal(0, CInt(ControlRpmPointsMap1()))
                Point(Form.Ign1Rpm.Rpm, 12).Value = 600
                Assert.Equal(0, CInt(ControlRpmPointsMap1()))
                Point(Form.Ign1Rpm.Rpm, 10).Value = Point(Form.Ign1Rpm.Rpm, 9).Value
                Assert.Equal(1, CInt(ControlRpmPointsMap1()))
                Assert.Equal(0, CInt(ControlRpmPointsMap2()))
                ' 900 lies below point 1's 1000, so map 2 now fails the check.
                Point(Form.Ign2Rpm.Rpm, 2).Value = 900
                Assert.Equal(1, CInt(ControlRpmPointsMap2()))
                Form.NrIgnPointsMap1.Value = 20
                Form.NrIgnPointsMap2.Value = 20
            End Sub)
    End Sub
End Class
