''' <summary>
''' Draws ignition and compensation maps on two WinForms charts by copying RPM and angle values out
''' of NumericUpDown controls on Form1. ChartInit must run first, because it sets the axis steps and
''' grids and gives the series the names "Map #1", "Map #2" and "Compensation Map" that the draw
''' routines look up. DrawIgnChart plots two maps with variable point counts on Chart1 against a
''' shared X range. DrawCompensationChart plots a fixed 20-point map on Chart2. Each curve is padded
''' with a point at RPM 0 and one at the top RPM plus 500, both holding the nearest real angle, so
''' the line spans the whole axis.
''' </summary>
Module ChartMode



    ' -----------------------------------------------------------------------------------
    Public Sub ChartInit()

        'Chart1 - init pt. Ign/RpmMap1 & Ign/AngleMap1
        '-----------------------------------------------------------------------------------
        Form1.Chart1.ChartAreas(0).AxisX.Interval = 500 ' set the steps
        ' Grid lines fall every 500 RPM but labels appear only every 1000, so every second grid
        ' line is labelled.
        Form1.Chart1.ChartAreas(0).AxisX.LabelStyle.Interval = 1000
        Form1.Chart1.ChartAreas(0).AxisX.LineWidth = 2 ' width of the axe 
        Form1.Chart1.ChartAreas(0).AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver ' background lines are grey
        Form1.Chart1.ChartAreas(0).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' The Y axis carries the angle values, with a grid line every 2.5 and a label every 5.
        Form1.Chart1.ChartAreas(0).AxisY.Interval = 2.5
        Form1.Chart1.ChartAreas(0).AxisY.LabelStyle.Interval = 5
        Form1.Chart1.ChartAreas(0).AxisY.LineWidth = 2 ' width of the axe
        Form1.Chart1.ChartAreas(0).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Form1.Chart1.ChartAreas(0).AxisY.MajorGrid.LineColor = System.Drawing.Color.Silver ' background lines are grey

        Form1.Chart1.ChartAreas(0).Area3DStyle.IsRightAngleAxes = True

        ' The draw routines find series by these exact names, so any rename here must also be made
        ' there.
        Form1.Chart1.Series(0).Name = "Map #1"
        Form1.Chart1.Series("Map #1").ChartType = DataVisualization.Charting.SeriesChartType.FastLine
        Form1.Chart1.Series("Map #1").BorderWidth = 2
        Form1.Chart1.Series("Map #1").Color = Color.FromArgb(180, Color.Red)

        ' Chart1 comes with a single series, and the second map needs its own, which is added
        ' here.
        Form1.Chart1.Series.Add("Map #2")
        Form1.Chart1.Series("Map #2").ChartType = DataVisualization.Charting.SeriesChartType.FastLine
        Form1.Chart1.Series("Map #2").BorderWidth = 1
        Form1.Chart1.Series("Map #2").Color = Color.FromArgb(180, Color.LimeGreen)


        'Chart2 - init pt. Compensation
        '-----------------------------------------------------------------------------------
        Form1.Chart2.ChartAreas(0).AxisX.Interval = 500 ' set the steps
        Form1.Chart2.ChartAreas(0).AxisX.LabelStyle.Interval = 1000
        Form1.Chart2.ChartAreas(0).AxisX.LineWidth = 2 ' width of the axe
        Form1.Chart2.ChartAreas(0).AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver ' background lines are grey
        Form1.Chart2.ChartAreas(0).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        Form1.Chart2.ChartAreas(0).AxisY.Interval = 2.5
        Form1.Chart2.ChartAreas(0).AxisY.LabelStyle.Interval = 5
        Form1.Chart2.ChartAreas(0).AxisY.LineWidth = 2 ' width of the axe
        Form1.Chart2.ChartAreas(0).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Form1.Chart2.ChartAreas(0).AxisY.MajorGrid.LineColor = System.Drawing.Color.Silver ' background lines are grey

        Form1.Chart2.ChartAreas(0).Area3DStyle.IsRightAngleAxes = True

        Form1.Chart2.Series(0).Name = "Compensation Map"
        Form1.Chart2.Series("Compensation Map").ChartType = DataVisualization.Charting.SeriesChartType.FastLine
        Form1.Chart2.Series("Compensation Map").BorderWidth = 2
        Form1.Chart2.Series("Compensation Map").Color = Color.FromArgb(180, Color.Blue)

    End Sub

    ''' <summary>
    ''' Builds 22-slot X/Y arrays (index 0 to 21) and binds them to the two Chart1 series. The same
    ''' arrays are reused for map 2, and every slot is rewritten when its point count is at most 20,
    ''' so no map 1 values remain.
    ''' </summary>
    Public Sub DrawIgnChart()
        Dim Angle() As Decimal = New Decimal(21) {}
        Dim Rpm() As UShort = New UShort(21) {}  '21 is the maximum value
        Dim MaxRpm As UShort = 0
        Dim MaxRpm1 As UShort = 0
        Dim MaxRpm2 As UShort = 0

        Dim ClassDrawIgnMapEntry As DalveLin.ClassDrawIgnMap
        Dim PointEntry As NumericUpDown

        Try 'Protect against Control disposing
            'Determine MaxRpm of Map1
            ClassDrawIgnMapEntry = Form1.Ign1Rpm
            ' The top RPM of a map is read from its last used point, so it is the maximum only
            ' when the points rise in order. If the read fails, that map's top stays 0.
            PointEntry = ClassDrawIgnMapEntry.Rpm(Form1.NrIgnPointsMap1.Value)
            If PointEntry.Value > MaxRpm Then
                MaxRpm1 = Convert.ToUInt16(PointEntry.Value)
            End If
        Catch
        End Try
        Try 'Protect against Control disposing
            'Determine MaxRpm of Map2
            ClassDrawIgnMapEntry = Form1.Ign2Rpm
            PointEntry = ClassDrawIgnMapEntry.Rpm(Form1.NrIgnPointsMap2.Value)
            If PointEntry.Value > MaxRpm2 Then
                MaxRpm2 = Convert.ToUInt16(PointEntry.Value)
            End If
        Catch
        End Try

        'Determine MaxRpm of both maps
        If MaxRpm1 > MaxRpm2 Then
            MaxRpm = MaxRpm1
        Else
            MaxRpm = MaxRpm2
        End If

        'Map1 RPM data
        ClassDrawIgnMapEntry = Form1.Ign1Rpm
        For i As Byte = 1 To Form1.NrIgnPointsMap1.Value
            PointEntry = ClassDrawIgnMapEntry.Rpm(i)
            Rpm(i) = Convert.ToUInt16(PointEntry.Value)
        Next

        Rpm(0) = 0
        ' The trailing point sits 500 RPM past the top, so the last angle is drawn as a flat line
        ' out to the axis edge.
        Rpm(Form1.NrIgnPointsMap1.Value + 1) = MaxRpm + 500
        ' fill empty data fields
        If Form1.NrIgnPointsMap1.Value < 20 Then
            For i As Byte = Form1.NrIgnPointsMap1.Value + 1 To 21
                Rpm(i) = MaxRpm
            Next
            Rpm(21) = MaxRpm + 500
        End If

        ' set the length of X axe
        Form1.Chart1.ChartAreas(0).AxisX.Minimum = 0
        ' The axis maximum equals the X of the padding point, so the flat tail ends exactly at the
        ' right edge.
        Form1.Chart1.ChartAreas(0).AxisX.Maximum = (MaxRpm + 500)


        'Map1 Angle data
        ClassDrawIgnMapEntry = Form1.Ign1Angle
        For i As Byte = 1 To Form1.NrIgnPointsMap1.Value
            PointEntry = ClassDrawIgnMapEntry.Angle(i)
            Angle(i) = PointEntry.Value
        Next

        ' Copying the first and last angles onto the padding slots draws a flat line from RPM 0 up
        ' to the first point and from the last point onward.
        Angle(0) = Angle(1)
        Angle(Form1.NrIgnPointsMap1.Value + 1) = Angle(Form1.NrIgnPointsMap1.Value)
        ' fill empty data fields
        If Form1.NrIgnPointsMap1.Value < 20 Then
            ' Starting at the last real index leaves that value unchanged and gives every trailing
            ' slot the same angle, so the stacked points show only as one flat segment.
            For i As Byte = Form1.NrIgnPointsMap1.Value To 21
                Angle(i) = Angle(Form1.NrIgnPointsMap1.Value)
            Next

        End If

        ' data binding
        Form1.Chart1.Series("Map #1").Points.DataBindXY(Rpm, Angle)


        'Map2 RPM data
        ClassDrawIgnMapEntry = Form1.Ign2Rpm
        ' Rpm and Angle still hold map 1 values here. Slots 1 to the point count are replaced now,
        ' and the rest are replaced by the fill below.
        For i As Byte = 1 To Form1.NrIgnPointsMap2.Value
            PointEntry = ClassDrawIgnMapEntry.Rpm(i)
            Rpm(i) = Convert.ToUInt16(PointEntry.Value)
        Next

        Rpm(0) = 0
        Rpm(Form1.NrIgnPointsMap2.Value + 1) = MaxRpm + 500
        ' fill empty data fields
        If Form1.NrIgnPointsMap2.Value < 20 Then
            For i As Byte = Form1.NrIgnPointsMap2.Value + 1 To 21
                Rpm(i) = MaxRpm
            Next
            Rpm(21) = MaxRpm + 500
        End If

        ' set the length of X axe
        Form1.Chart1.ChartAreas(0).AxisX.Minimum = 0
        Form1.Chart1.ChartAreas(0).AxisX.Maximum = (MaxRpm + 500)

        'Map2 ANGLE data
        ClassDrawIgnMapEntry = Form1.Ign2Angle
        For i As Byte = 1 To Form1.NrIgnPointsMap2.Value
            PointEntry = ClassDrawIgnMapEntry.Angle(i)
            Angle(i) = PointEntry.Value
        Next

        Angle(0) = Angle(1)
        Angle(Form1.NrIgnPointsMap2.Value + 1) = Angle(Form1.NrIgnPointsMap2.Value)
        ' fill empty data fields
        If Form1.NrIgnPointsMap2.Value < 20 Then
            For i As Byte = Form1.NrIgnPointsMap2.Value To 21
                Angle(i) = Angle(Form1.NrIgnPointsMap2.Value)
            Next
        End If

        ' data binding
        Form1.Chart1.Series("Map #2").Points.DataBindXY(Rpm, Angle)

    End Sub


    ''' <summary>
    ''' The compensation map always has 20 points, so slots 1 to 20 hold real data and only slots 0
    ''' and 21 are padding.
    ''' </summary>
    Public Sub DrawCompensationChart()
        Dim Angle() As Decimal = New Decimal(21) {}
        Dim Rpm() As UShort = New UShort(21) {}  '21 is the maximum value
        Dim MaxRpm As UShort = 0

        Dim ClassDrawIgnMapEntry As DalveLin.ClassDrawIgnMap
        Dim PointEntry As NumericUpDown

        ' Only point 20 is read for the top RPM. If that read fails, MaxRpm stays 0 and the axis
        ' ends at 500.
        Try 'Protect against Control disposing
            ClassDrawIgnMapEntry = Form1.CompensationRpm
            PointEntry = ClassDrawIgnMapEntry.Rpm(20)
            If PointEntry.Value > MaxRpm Then
                MaxRpm = Convert.ToUInt16(PointEntry.Value)
            End If
        Catch
        End Try

        ClassDrawIgnMapEntry = Form1.CompensationRpm
        For i As Byte = 1 To 20
            PointEntry = ClassDrawIgnMapEntry.Rpm(i)
            Rpm(i) = Convert.ToUInt16(PointEntry.Value)
        Next

        Rpm(0) = 0
        ' The padding works as in DrawIgnChart: RPM 0 at the start and the top RPM plus 500 at the
        ' end.
        Rpm(21) = MaxRpm + 500

        ' set the length of X axe
        Form1.Chart2.ChartAreas(0).AxisX.Minimum = 0
        Form1.Chart2.ChartAreas(0).AxisX.Maximum = (MaxRpm + 500)

        ClassDrawIgnMapEntry = Form1.CompensationAngle
        For i As Byte = 1 To 20
            PointEntry = ClassDrawIgnMapEntry.Angle(i)
            Angle(i) = PointEntry.Value
        Next

        Angle(0) = Angle(1)
        Angle(21) = Angle(20)

        ' data binding
        Form1.Chart2.Series("Compensation Map").Points.DataBindXY(Rpm, Angle)

    End Sub


End Module
