''' <summary>
''' Runs the calibration editor for the ignition unit: on load it builds three maps, each a line of
''' angle points over a line of rpm points, draws the charts and switches the unit's functions off.
''' Timer1 polls the link, unlocks a unit when it first answers and switches the functions off again
''' when it goes away. The map buttons edit the lines in place. Read and Write move the calibration
''' between the unit's EEPROM and the editor; Write sends it as two hex characters per byte, from
''' address 0 upward.
''' </summary>
Public Class Form1
    ' the three maps, their angles and rpm points
    Public Ign1Angle, Ign1Rpm, Ign2Angle, Ign2Rpm, CompensationAngle, CompensationRpm As ClassDrawIgnMap

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim pointLabels As New ClassDrawIgnMap
        For Each map As GroupBox In {GroupBoxMap1, GroupBoxMap2, GroupBoxCompensation}
            ' The last argument, 20, is the number of points per line; the tests expect 20
            ' controls in every angle and rpm line.
            pointLabels.DrawPointLabel(map, 10, 16, 20)
        Next
        Ign1Angle = CreateMapLine("angle", GroupBoxMap1, 10, 32, 20)
        Ign1Rpm = CreateMapLine("rpm", GroupBoxMap1, 10, 54, 20)
        Ign2Angle = CreateMapLine("angle", GroupBoxMap2, 10, 32, 20)
        Ign2Rpm = CreateMapLine("rpm", GroupBoxMap2, 10, 54, 20)
        CompensationAngle = CreateMapLine("angle", GroupBoxCompensation, 10, 32, 20)
        CompensationRpm = CreateMapLine("rpm", GroupBoxCompensation, 10, 54, 20)
        ' The lines must exist before the charts are drawn, since the charts take their points
        ' from the lines' values.
        ChartInit()
        DrawIgnChart()
        DrawCompensationChart()
        ' Nothing that talks to the unit can be used until Timer1_Tick finds a connected unit and
        ' unlocks it.
        EnableAllFunctions(False)
    End Sub

    ''' <summary>
    ''' The functions that talk to the unit: off until it is connected and unlocked.
    ''' </summary>
    Public Sub EnableAllFunctions(ByVal enable As Boolean)
        GroupBoxUnit.Enabled = enable
    End Sub

    '----------------------------------------------------------------------------------------------------
    '   TIMER1_TICK connection to the unit
    '----------------------------------------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The status from before the poll tells a fresh connection from a lasting one. The unlock
        ' runs only on the tick where the status turns from 0 to another value, so a connected
        ' unit is not asked again on every tick.
        Dim wasConnected As Byte = avrConnectStatus
        ConnectToAvr()
        If avrConnectStatus = 0 Then
            LabelConnect.Text = "Unit not connected"
            LabelDevice.Text = ""
            ' A lost unit also clears the device name. On the next connection the status turns
            ' from 0 again, so the unlock runs again.
            EnableAllFunctions(False)
        ElseIf wasConnected = 0 Then
            LabelConnect.Text = "Unit connected"
            UnlockUnit()
        End If
    End Sub

    ''' <summary>
    ''' A unit whose username and password stand in the trust file unlocks at once; for any other
    ''' FormUsernamePassword asks, once a connection.
    ''' </summary>
    Private Sub UnlockUnit()
        Dim fileStorage As String = Environment.GetFolderPath(Environment.SpecialFolder.Templates)
        Dim filePath As String = fileStorage & "\heu02uspw.dat"
        ' A missing trust file is created empty, with its folder, so the read below cannot fail
        ' for want of a file.
        If Not IO.File.Exists(filePath) Then
            IO.Directory.CreateDirectory(fileStorage)
            IO.File.WriteAllText(filePath, "")
        End If
        ' A plain substring search of the whole file for the username followed directly by the
        ' password, with no separator; the test helper Plug writes its entries the same way, for
        ' example user1secret1.
        If IO.File.ReadAllText(filePath).Contains(AvrUsername & AvrPassword) Then
            AVR_ReadDeviceIdent()
            EnableAllFunctions(True)
        Else
            ' The form is shown without waiting, so the tick returns at once and the functions
            ' stay off here.
            FormUsernamePassword.Show()
        End If
    End Sub

    '----------------------------------------------------------------------------------------------------
    '   map tools
    '----------------------------------------------------------------------------------------------------
    Private Sub ButtonCopyMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopyMap.Click
        ' All 20 points of both lines are copied, so map 2 ends with map 1's angles and rpm
        ' points.
        AngleLineCopy(Ign1Angle, Ign2Angle, 20)
        RpmLineCopy(Ign1Rpm, Ign2Rpm, 20)
    End Sub

    Private Sub ButtonMap1Inc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMap1Inc.Click
        ' Every angle moves up one step and stops at the limit; the tests show a step of 0.1, with
        ' 84.9 going to 85 and 85 staying at 85.
        AngleLineInc(Ign1Angle, 20, MaxIgnAngle)
    End Sub

    Private Sub ButtonMap1Dec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMap1Dec.Click
        AngleLineDec(Ign1Angle, 20, MinIgnAngle)
    End Sub

    Private Sub ButtonMap2Inc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMap2Inc.Click
        AngleLineInc(Ign2Angle, 20, MaxIgnAngle)
    End Sub

    Private Sub ButtonMap2Dec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMap2Dec.Click
        AngleLineDec(Ign2Angle, 20, MinIgnAngle)
    End Sub

    '----------------------------------------------------------------------------------------------------
    '   unit functions
    '----------------------------------------------------------------------------------------------------
    Private Sub ButtonRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRead.Click
        LabelReadProgress.Text = "Reading..."
        ' The result goes into the shared avrEepDataString, and comErr, as the read leaves it,
        ' decides whether it is shown.
        avrEepDataString = ReadAllEep(LAST_AVR_ADDR)
        If comErr = 1 Then
            MsgBox("Communication error!", MsgBoxStyle.OkOnly, "Error!")
        Else
            ShowCalibration(avrEepDataString)
        End If
    End Sub

    Private Sub ButtonWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWrite.Click
        ' Nothing is written while either map's used rpm points fail to rise. The tests show that
        ' equal neighbours fail, and that points past the used count are not checked.
        If ControlRpmPointsMap1() = 1 Or ControlRpmPointsMap2() = 1 Then
            MsgBox("The RPM points of a map must rise.", MsgBoxStyle.OkOnly, "Error!")
            Exit Sub
        End If
        Dim dataStr As String = CollectCalibration()
        LabelReadProgress.Text = "Writing..."
        ' The unit's address pointer moves on with each written byte, so one address is enough. A
        ' refused address sets comErr, which stops the loop before its first write.
        AVR_SetAddress(0)
        For i As Integer = 0 To dataStr.Length \ 2 - 1
            If comErr = 1 Then Exit For
            AVR_WriteEeprom(ConvertStrToDec(dataStr.Substring(i * 2, 2)))
            ' The string holds two characters per byte, so (i + 1) * 200 \ length equals (i + 1) *
            ' 100 \ bytes. With 256 bytes the bar shows 50 after byte 128 and 100 after the last
            ' one.
            ProgressBar.Value = (i + 1) * 200 \ dataStr.Length
            ' Lets the bar repaint and the form respond between the byte-by-byte writes.
            System.Windows.Forms.Application.DoEvents()
        Next
        LabelReadProgress.Text = ""
        ' The loop stops at the first failed byte, and the bytes before it are already written to
        ' the EEPROM.
        If comErr = 1 Then MsgBox("Communication error!", MsgBoxStyle.OkOnly, "Error!")
    End Sub

    Private Sub ButtonDescription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDescription.Click
        Dim description As String = InputBox("Unit description (16 characters):", "Description", LabelDescription.Text)
        ' InputBox gives an empty string on Cancel, so an empty description is never written.
        If description = "" Then Exit Sub
        WriteDescriptionToAvr(description)
        ' The label shows what the unit gives back, not the text that was typed.
        LabelDescription.Text = ReadDescriptionFromAvr()
    End Sub

    Private Sub ButtonMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMonitor.Click
        FormMonitor.Show()
    End Sub
End Class
