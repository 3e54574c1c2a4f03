''' <summary>
''' Builds rows and columns of NumericUpDown boxes with unit labels inside a GroupBox, for editing
''' ignition angle, rpm, throttle percentage, temperature and time points. Each kind of box goes
''' into its own public Collection, so other code can read and write the boxes by 1-based position.
''' A Draw method must run before its collection is used. The calibration code in device_mod indexes
''' Angle and Rpm items 1 to 20, so those rows need at least 20 boxes. Angle and rpm boxes are wired
''' to handlers that redraw the ignition and compensation charts when a value changes. Horizontal
''' rows share a 52-pixel pitch, so rows drawn from the same left edge line up column by column.
''' </summary>
Public Class ClassDrawIgnMap
    ''' <summary>
    ''' This is the horizontal pitch of one box in every row and the default box width. For example,
    ''' with left at 10 the fourth box (x = 3) starts at 10 + 3 * 52 = 166.
    ''' </summary>
    Const componentWidth As Integer = 52
    Const componentHeight As Integer = 20
    Const componentSpacer As Integer = 0
    ''' <summary>
    ''' Each Collection is 1-based and is filled in creation order by the matching Draw method, so
    ''' item 1 is the leftmost box, or the bottom box in a vertical TPS column. Calling a Draw
    ''' method twice on one instance appends more boxes to the same collection.
    ''' </summary>
    Public Rpm As New Collection, Angle As New Collection
    Public Oil As New Collection, Tps As New Collection
    ''' <summary>
    ''' txt collects only the unit labels from DrawIgnAngle and DrawIgnTps; the other Draw methods
    ''' add their labels to the GroupBox alone.
    ''' </summary>
    Public Temp As New Collection, txt As New Collection

    ''' <summary>
    ''' Lays out NrOfControls angle boxes left to right, with 0.1-degree steps and one decimal
    ''' place, bounded by MinIgnAngle and MaxIgnAngle, then puts a "deg" label just past the last
    ''' box. With NrOfControls at 0 only the label is drawn, at left.
    ''' </summary>
    Public Sub DrawIgnAngle(ByVal forma As GroupBox, ByVal left As Integer, ByVal top As Integer, ByVal NrOfControls As Integer)
        For x As Integer = 0 To NrOfControls - 1
            Dim NewNumericUpDown As New NumericUpDown
            NewNumericUpDown.TextAlign = HorizontalAlignment.Center
            NewNumericUpDown.Font = New Drawing.Font(0, 8)
            NewNumericUpDown.Increment = 0.1
            NewNumericUpDown.Maximum = MaxIgnAngle
            NewNumericUpDown.Minimum = MinIgnAngle
            NewNumericUpDown.DecimalPlaces = 1
            NewNumericUpDown.Width = componentWidth
            NewNumericUpDown.Height = componentHeight
            NewNumericUpDown.Left = left + (x * componentWidth)
            NewNumericUpDown.Top = top
            NewNumericUpDown.BorderStyle = BorderStyle.None
            ' NumericUpDown throws when Value is set outside Minimum..Maximum, so the starting
            ' value of 15 must lie inside the angle bounds set just above.
            NewNumericUpDown.Value = 15
            Angle.Add(NewNumericUpDown)
            forma.Controls.Add(NewNumericUpDown)
            ' The handler is attached after the starting value is set, so creating the box does
            ' not trigger a chart redraw.
            AddHandler NewNumericUpDown.ValueChanged, AddressOf Me.angleChange
        Next x

        Dim label As New Label
        label.Top = top
        ' The label sits one pitch past the last box; with 20 boxes drawn from left 0 it lands at
        ' 20 * 52 = 1040.
        label.Left = left + (NrOfControls * componentWidth)
        label.Font = New Drawing.Font(0, 8)
        label.Width = 30
        label.Height = 13
        label.Text = "deg"
        txt.Add(label)
        forma.Controls.Add(label)
    End Sub

    '------------------------------------------------------------------------
    ' draw ignition rpms control
    '------------------------------------------------------------------------
    Public Sub DrawIgnRpm(ByVal forma As GroupBox, ByVal left As Integer, ByVal top As Integer, ByVal NrOfControls As Integer)
        ' Lays out rpm boxes in 10-rpm steps between 500 and 20000, then adds an "RPM" label after
        ' them.
        For x As Integer = 0 To NrOfControls - 1
            Dim NewNumericUpDown As New NumericUpDown
            NewNumericUpDown.TextAlign = HorizontalAlignment.Center
            NewNumericUpDown.Font = New Drawing.Font(0, 8)
            NewNumericUpDown.Increment = 10
            NewNumericUpDown.Maximum = 20000
            NewNumericUpDown.Minimum = 500
            NewNumericUpDown.Width = componentWidth
            NewNumericUpDown.Height = componentHeight
            NewNumericUpDown.Left = left + (x * componentWidth)
            NewNumericUpDown.Top = top
            NewNumericUpDown.BorderStyle = BorderStyle.None
            ' Defaults rise by 500 from 1000 (x = 3 gives 2500), so a freshly drawn row passes the
            ' rising-order checks in device_mod. Past x = 38 the default would exceed the 20000
            ' maximum and this assignment would throw.
            NewNumericUpDown.Value = 1000 + (x * 500)
            Rpm.Add(NewNumericUpDown)
            forma.Controls.Add(NewNumericUpDown)
            ' As with the angle row, the handler is attached only after the default is in place,
            ' so building the row does not redraw the charts.
            AddHandler NewNumericUpDown.ValueChanged, AddressOf Me.RpmChange
        Next x

        Dim label As New Label

        label.Top = top
        label.Left = left + (NrOfControls * componentWidth)
        label.Font = New Drawing.Font(0, 8)
        label.Width = 35
        label.Height = 13
        label.Text = "RPM"
        forma.Controls.Add(label)

    End Sub

    ''' <summary>
    ''' Stacks TPS percentage boxes in a vertical column of narrower 44-pixel boxes, with no change
    ''' handler, and places the "TPS[%]" label 15 pixels above top.
    ''' </summary>
    Public Sub DrawIgnTps(ByVal forma As GroupBox, ByVal left As Integer, ByVal top As Integer, ByVal NrOfControls As Integer)
        For x As Integer = 0 To NrOfControls - 1
            Dim NewNumericUpDown As New NumericUpDown
            NewNumericUpDown.TextAlign = HorizontalAlignment.Center
            NewNumericUpDown.Font = New Drawing.Font(0, 8)
            NewNumericUpDown.Increment = 1
            NewNumericUpDown.Maximum = 100
            NewNumericUpDown.Minimum = 0
            NewNumericUpDown.Width = componentWidth - 8
            NewNumericUpDown.Height = componentHeight
            NewNumericUpDown.Left = left
            ' Rows are 18 pixels apart and the first box goes at the bottom. With NrOfControls at
            ' 5 and top at 30, x = 0 lands at 102 and x = 4 at 30, so the column reads 0 to 100
            ' from the bottom up.
            NewNumericUpDown.Top = top + ((NrOfControls - 1) * 18) - (x * 18)
            NewNumericUpDown.BorderStyle = BorderStyle.None
            ' Only the first five boxes get the preset breakpoints 0, 5, 15, 50 and 100; any
            ' further boxes get no explicit value.
            If x = 0 Then NewNumericUpDown.Value = 0
            If x = 1 Then NewNumericUpDown.Value = 5
            If x = 2 Then NewNumericUpDown.Value = 15
            If x = 3 Then NewNumericUpDown.Value = 50
            If x = 4 Then NewNumericUpDown.Value = 100

            Tps.Add(NewNumericUpDown)
            forma.Controls.Add(NewNumericUpDown)
        Next x
        Dim label As New Label
        label.Top = top - componentHeight + 5
        label.Left = left - 2
        label.Font = New Drawing.Font(0, 8)
        label.Width = 50
        label.Height = 13
        label.Text = "TPS[%]"
        txt.Add(label)
        forma.Controls.Add(label)
    End Sub

    '-----------------------------------------------------------------------------
    ' TPS list horizontal
    '-----------------------------------------------------------------------------
    Public Sub DrawHorizontalTps(ByVal forma As GroupBox, ByVal left As Integer, ByVal top As Integer, ByVal NrOfControls As Integer)
        ' Uses the same TPS breakpoints as DrawIgnTps but lays the boxes out left to right at the
        ' common 52-pixel pitch. The label goes to the right of the row and is not added to txt.
        For x As Integer = 0 To NrOfControls - 1
            Dim NewNumericUpDown As New NumericUpDown
            NewNumericUpDown.TextAlign = HorizontalAlignment.Center

            NewNumericUpDown.Font = New Drawing.Font(0, 8)
            NewNumericUpDown.Increment = 1
            NewNumericUpDown.Maximum = 100
            NewNumericUpDown.Minimum = 0
            NewNumericUpDown.Width = componentWidth
            NewNumericUpDown.Height = componentHeight
            NewNumericUpDown.Left = left + (x * componentWidth)
            NewNumericUpDown.Top = top
            NewNumericUpDown.BorderStyle = BorderStyle.None

            If x = 0 Then NewNumericUpDown.Value = 0
            If x = 1 Then NewNumericUpDown.Value = 5
            If x = 2 Then NewNumericUpDown.Value = 15
            If x = 3 Then NewNumericUpDown.Value = 50
            If x = 4 Then NewNumericUpDown.Value = 100


            Tps.Add(NewNumericUpDown)
            forma.Controls.Add(NewNumericUpDown)
        Next x

        Dim label As New Label

        label.Top = top
        label.Left = left + (NrOfControls * componentWidth)
        label.Font = New Drawing.Font(0, 8)
        label.Width = 50
        label.Height = 13
        label.Text = "TPS[%]"
        forma.Controls.Add(label)
    End Sub

    ''' <summary>
    ''' Builds a read-only vertical TPS column with the same positions and presets as DrawIgnTps,
    ''' but places its label below the column.
    ''' </summary>
    Public Sub DrawTpsBox(ByVal forma As GroupBox, ByVal left As Integer, ByVal top As Integer, ByVal NrOfControls As Integer)
        For x As Integer = 0 To NrOfControls - 1
            Dim NewNumericUpDown As New NumericUpDown
            NewNumericUpDown.TextAlign = HorizontalAlignment.Center

            NewNumericUpDown.Font = New Drawing.Font(0, 8)
            NewNumericUpDown.Increment = 1
            NewNumericUpDown.Maximum = 100
            NewNumericUpDown.Minimum = 0
            NewNumericUpDown.Width = componentWidth - 8
            NewNumericUpDown.Height = componentHeight
            NewNumericUpDown.Left = left
            NewNumericUpDown.Top = top + ((NrOfControls - 1) * 18) - (x * 18)
            NewNumericUpDown.BorderStyle = BorderStyle.None

            If x = 0 Then NewNumericUpDown.Value = 0
            If x = 1 Then NewNumericUpDown.Value = 5
            If x = 2 Then NewNumericUpDown.Value = 15
            If x = 3 Then NewNumericUpDown.Value = 50
            If x = 4 Then NewNumericUpDown.Value = 100

            ' Disabling blocks editing, and hiding the first child control of the NumericUpDown
            ' (its spin buttons in Windows Forms) leaves only the number showing.
            NewNumericUpDown.Enabled = False
            NewNumericUpDown.Controls.Item(0).Hide()

            Tps.Add(NewNumericUpDown)
            forma.Controls.Add(NewNumericUpDown)
        Next x
        Dim label As New Label
        ' With NrOfControls at 5 and top at 30 the label sits at 30 + 5 * 22 = 140, below the
        ' lowest box at 102.
        label.Top = top + (NrOfControls * 22)
        label.Left = left - 2
        label.Font = New Drawing.Font(0, 8)
        label.Width = 50
        label.Height = 13
        label.Text = "TPS[%]"
        forma.Controls.Add(label)
    End Sub
    '-----------------------------------------------------------------------------
    ' draw temperature
    '-----------------------------------------------------------------------------
    Public Sub DrawTemp(ByVal forma As GroupBox, ByVal left As Integer, ByVal top As Integer, ByVal NrOfControls As Integer)
        ' Temperature boxes span 20 to 100 in whole degrees, with eight presets from 20 up to 100;
        ' boxes beyond the eighth get no explicit value.
        For x As Integer = 0 To NrOfControls - 1
            Dim NewNumericUpDown As New NumericUpDown
            NewNumericUpDown.TextAlign = HorizontalAlignment.Center
            NewNumericUpDown.Font = New Drawing.Font(0, 8)
            NewNumericUpDown.Increment = 1
            NewNumericUpDown.Maximum = 100
            NewNumericUpDown.Minimum = 20
            NewNumericUpDown.Width = componentWidth
            NewNumericUpDown.Height = componentHeight
            NewNumericUpDown.Left = left + (x * componentWidth)
            NewNumericUpDown.Top = top
            NewNumericUpDown.BorderStyle = BorderStyle.None

            If x = 0 Then NewNumericUpDown.Value = 20
            If x = 1 Then NewNumericUpDown.Value = 30
            If x = 2 Then NewNumericUpDown.Value = 40
            If x = 3 Then NewNumericUpDown.Value = 50
            If x = 4 Then NewNumericUpDown.Value = 60
            If x = 5 Then NewNumericUpDown.Value = 65
            If x = 6 Then NewNumericUpDown.Value = 70
            If x = 7 Then NewNumericUpDown.Value = 100

            Temp.Add(NewNumericUpDown)
            forma.Controls.Add(NewNumericUpDown)
        Next x

        Dim label As New Label

        label.Top = top
        label.Left = left + (NrOfControls * componentWidth)
        label.Font = New Drawing.Font(0, 8)
        label.Width = 35
        label.Height = 13
        label.Text = "°C"
        forma.Controls.Add(label)
    End Sub

    ''' <summary>
    ''' Each box in this row spans 80 to 10000 in steps of 1 and starts at 2000, and the row is
    ''' labelled "ms".
    ''' </summary>
    Public Sub DrawOil(ByVal forma As GroupBox, ByVal left As Integer, ByVal top As Integer, ByVal NrOfControls As Integer)
        For x As Integer = 0 To NrOfControls - 1
            Dim NewNumericUpDown As New NumericUpDown
            NewNumericUpDown.TextAlign = HorizontalAlignment.Center
            NewNumericUpDown.Font = New Drawing.Font(0, 8)
            NewNumericUpDown.Increment = 1
            NewNumericUpDown.Maximum = 10000
            NewNumericUpDown.Minimum = 80
            NewNumericUpDown.Width = componentWidth
            NewNumericUpDown.Height = componentHeight
            NewNumericUpDown.Left = left + (x * componentWidth)
            NewNumericUpDown.Top = top
            NewNumericUpDown.BorderStyle = BorderStyle.None

            NewNumericUpDown.Value = 2000
            Oil.Add(NewNumericUpDown)
            forma.Controls.Add(NewNumericUpDown)
        Next x

        Dim label As New Label

        label.Top = top
        label.Left = left + (NrOfControls * componentWidth)
        label.Font = New Drawing.Font(0, 8)
        label.Width = 35
        label.Height = 13
        label.Text = "ms"
        forma.Controls.Add(label)
    End Sub

    '-----------------------------------------------------------------------------------------------------------
    ' Draw label
    '-----------------------------------------------------------------------------------------------------------
    Public Sub DrawPointLabel(ByVal forma As GroupBox, ByVal left As Integer, ByVal top As Integer, ByVal NrOfControls As Integer)
        ' Numbers the columns 1 to NrOfControls using the same 52-pixel pitch and width as the
        ' horizontal rows. Labels drawn from the same left edge therefore sit centred on the
        ' matching boxes.
        For x As Integer = 0 To NrOfControls - 1

            Dim NewLabel As New Label
            NewLabel.Font = New Drawing.Font(0, 8)
            NewLabel.Width = componentWidth
            NewLabel.Height = 13
            NewLabel.Left = left + (x * componentWidth)
            NewLabel.Top = top
            NewLabel.TextAlign = ContentAlignment.MiddleCenter
            NewLabel.Text = x + 1
            forma.Controls.Add(NewLabel)
        Next
    End Sub

    '---------------------------------------------------------------------------------------------
    ' change parameters
    '---------------------------------------------------------------------------------------------
    Private Sub RpmChange(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Redraws both charts after an rpm box changes. Any exception from the drawing is
        ' swallowed, so a failed redraw does not interrupt editing or the loading of a
        ' calibration, where each changed value raises this event again.
        Try
            DrawIgnChart()
            DrawCompensationChart()
        Catch
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------
    ' change parameters
    '---------------------------------------------------------------------------------------------
    Private Sub angleChange(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Performs the same redraw as RpmChange, triggered by the angle boxes, and likewise
        ' swallows any exception.
        Try
            DrawIgnChart()
            DrawCompensationChart()
        Catch
        End Try
    End Sub
End Class
