''' <summary>
''' The unit on the link, through Form1 as the program joins it, and the rules they rest on.
''' </summary>
Public Class UnitTests
    ''' <summary>
    ''' Waits until a username and password prompt is open, then fetches that same prompt again so
    ''' the test can fill it in.
    ''' </summary>
    Private Shared Function UnlockAsked() As FormUsernamePassword
        WaitFor(Function() OpenForm(Of FormUsernamePassword)() IsNot Nothing)
        Return OpenForm(Of FormUsernamePassword)()
    End Function

    ''' <summary>
    ''' An untrusted unit stays locked until the right username and password are given, and that
    ''' answer is then kept so the unit is not asked about again.
    ''' </summary>
    <Fact>
    Public Sub TheRightAnswerUnlocksTheUnitAndIsTrustedFromThenOn()
        Run(Sub()
                ' Removing the whole folder that holds the trust file makes the test start with no
                ' answer stored.
                If IO.File.Exists(TrustFile) Then IO.Directory.Delete(IO.Path.GetDirectoryName(TrustFile), True)
                Plug(trusted:=False)
                Dim ask As FormUsernamePassword = UnlockAsked()
                ' Before anything is answered, the trust file exists but is empty, and the unit's
                ' controls are off.
                Assert.Equal("", IO.File.ReadAllText(TrustFile))
                Assert.False(Form.GroupBoxUnit.Enabled)
                ask.TextBoxUsername.Text = AvrUsername
                ask.TextBoxPassword.Text = AvrPassword
                ask.ButtonOk.PerformClick()
                Assert.True(Form.GroupBoxUnit.Enabled)
                Assert.Equal("PSR-S02", Form.LabelDevice.Text)
                ' The stored answer is the username followed directly by the password, with no
                ' separator.
                Assert.Equal(AvrUsername & AvrPassword, IO.File.ReadAllText(TrustFile))

                Dim unit As String = Environment.GetEnvironmentVariable("DALVELIN_UNIT")
                ' Moving the unit's folder away and back stands for unplugging and plugging it in.
                ' Once the answer is trusted, the controls come back and no prompt opens.
                IO.Directory.Move(unit, unit & "again")
                WaitFor(Function() Not Form.GroupBoxUnit.Enabled)
                IO.Directory.Move(unit & "again", unit)
                WaitFor(Function() Form.GroupBoxUnit.Enabled)
                Assert.Null(OpenForm(Of FormUsernamePassword)())
            End Sub)
    End Sub

    ''' <summary>
    ''' A wrong answer closes the prompt and stores nothing. The prompt only comes back after the
    ''' unit is disconnected and connected again.
    ''' </summary>
    <Fact>
    Public Sub AWrongAnswerKeepsTheFunctionsOffUntilTheUnitIsConnectedAgain()
        Run(Sub()
                Plug(trusted:=False)
                Dim ask As FormUsernamePassword = UnlockAsked()
                ask.TextBoxUsername.Text = AvrUsername
                ask.TextBoxPassword.Text = "wrong"
                ask.ButtonOk.PerformClick()
                ' The 1.5 seconds of pumping give the form time to act on the wrong answer before
                ' the checks below run.
                Pump(1.5)
                Assert.False(Form.GroupBoxUnit.Enabled)
                Assert.Null(OpenForm(Of FormUsernamePassword)())
                Assert.DoesNotContain(AvrUsername, IO.File.ReadAllText(TrustFile))

                Dim unit As String = Environment.GetEnvironmentVariable("DALVELIN_UNIT")
                IO.Directory.Move(unit, unit & "again")
                WaitFor(Function() Form.LabelConnect.Text = "Unit not connected")
                IO.Directory.Move(unit & "again", unit)
                ' This only passes if a new prompt opens after reconnecting. OK is then pressed
                ' with the fields left as they are.
                UnlockAsked().ButtonOk.PerformClick()
            End Sub)
    End Sub

    ''' <summary>
    ''' Deleting the unit's folder turns the controls off, and both connection labels show the
    ''' unplugged state.
    ''' </summary>
    <Fact>
    Public Sub UnpluggingTurnsTheFunctionsOff()
        Run(Sub()
                Plug()
                Assert.Equal("Unit connected", Form.LabelConnect.Text)
                IO.Directory.Delete(Environment.GetEnvironmentVariable("DALVELIN_UNIT"), True)
                WaitFor(Function() Not Form.GroupBoxUnit.Enabled)
                Assert.Equal("Unit not connected", Form.LabelConnect.Text)
                Assert.Equal("", Form.LabelDevice.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Values written to the unit come back unchanged on Read, and Read followed by Write sends
    ''' back what Read showed.
    ''' </summary>
    <Fact>
    Public Sub ACalibrationWrittenIsReadBackTheSame()
        Run(Sub()
                Dim unit As String = Plug()
                Form.LabelDescription.Text = "Track day"
                Form.StaticAngle.Value = 12.5D
                Form.RevLimit1.Value = 11250
                Form.Advance.Value = -3.2D
                Form.MapSwitch.Checked = True
                For k As Integer = 1 To 20
                    ' These are worked values checked later: point 7 of Ign1Rpm is 800 + 7*450 =
                    ' 3950, point 20 of Ign1Angle is 20*2.1 = 42, and point 4 of CompensationAngle
                    ' is 20 - 4*0.5 = 18.
                    Point(Form.Ign1Rpm.Rpm, k).Value = 800 + k * 450
                    Point(Form.Ign2Rpm.Rpm, k).Value = 1000 + k * 500
                    Point(Form.Ign1Angle.Angle, k).Value = k * 2.1D
                    Point(Form.CompensationAngle.Angle, k).Value = 20 - k * 0.5D
                Next
                Form.ButtonWrite.PerformClick()
                Dim eeprom() As Byte = IO.File.ReadAllBytes(IO.Path.Combine(unit, "eeprom.bin"))
                ' The rev limit is stored low byte first, so 11250 becomes the bytes 242 and 43.
                Assert.Equal({CByte(11250 And &HFF), CByte(11250 >> 8)}, eeprom.Skip(REV_LIMIT_1_ADDR).Take(2))

                ' The controls are changed away from the written values, so the asserts after Read
                ' prove the values came from the unit.
                Form.StaticAngle.Value = 1
                Form.RevLimit1.Value = 9000
                Form.Advance.Value = 2
                Form.MapSwitch.Checked = False
                Point(Form.Ign1Rpm.Rpm, 7).Value = 777
                Point(Form.Ign1Angle.Angle, 20).Value = 1
                Point(Form.CompensationAngle.Angle, 4).Value = 0
                Form.ButtonRead.PerformClick()

                ' The description comes back padded with spaces to 16 characters: "Track day" is 9
                ' characters plus 7 spaces.
                Assert.Equal("Track day       ", Form.LabelDescription.Text)
                Assert.Equal(12.5D, Form.StaticAngle.Value)
                Assert.Equal(11250D, Form.RevLimit1.Value)
                Assert.Equal(-3.2D, Form.Advance.Value)
                Assert.True(Form.MapSwitch.Checked)
                Assert.Equal(800 + 7 * 450, Point(Form.Ign1Rpm.Rpm, 7).Value)
                Assert.Equal(42D, Point(Form.Ign1Angle.Angle, 20).Value)
                Assert.Equal(18D, Point(Form.CompensationAngle.Angle, 4).Value)

                ' A second Read of a changed unit shows its settings, and Write sends what is shown.
                eeprom = IO.File.ReadAllBytes(IO.Path.Combine(unit, "eeprom.bin"))
                ' The image is edited directly: 10250 is stored as the bytes 10 and 40. The stored
                ' advance of 15 is expected to show as 1.5, so the advance field counts in tenths.
                eeprom(REV_LIMIT_1_ADDR) = 10250 And &HFF
                eeprom(REV_LIMIT_1_ADDR + 1) = 10250 >> 8
                eeprom(NR_IGN_POINTS_1_ADDR) = 8
                eeprom(ADVANCE_ADDR) = 15
                IO.File.WriteAllBytes(IO.Path.Combine(unit, "eeprom.bin"), eeprom)
                Form.ButtonRead.PerformClick()
                Assert.Equal(10250D, Form.RevLimit1.Value)
                Assert.Equal(8D, Form.NrIgnPointsMap1.Value)
                Assert.Equal(1.5D, Form.Advance.Value)
                ' The file is deleted so that the Write must rebuild it completely. Its first
                ' LAST_AVR_ADDR bytes must then match the edited image exactly.
                IO.File.Delete(IO.Path.Combine(unit, "eeprom.bin"))
                Form.ButtonWrite.PerformClick()
                Assert.Equal(eeprom.Take(LAST_AVR_ADDR), IO.File.ReadAllBytes(IO.Path.Combine(unit, "eeprom.bin")).Take(LAST_AVR_ADDR))
            End Sub)
    End Sub

    ''' <summary>
    ''' Point 5 of map 2 is set to 1000, which is below point 4 (1000 + 4*100 = 1400). Write must
    ''' refuse with the message returned by Dialog and must not create eeprom.bin.
    ''' </summary>
    <Fact>
    Public Sub ANonRisingRpmRowIsNotWritten()
        Run(Sub()
                Dim unit As String = Plug()
                For k As Integer = 1 To 20
                    Point(Form.Ign1Rpm.Rpm, k).Value = 1000 + k * 100
                    Point(Form.Ign2Rpm.Rpm, k).Value = 1000 + k * 100
                Next
                Point(Form.Ign2Rpm.Rpm, 5).Value = 1000
                Assert.Equal("The RPM points of a map must rise.", Dialog(Sub() Form.ButtonWrite.PerformClick()))
                Assert.False(IO.File.Exists(IO.Path.Combine(unit, "eeprom.bin")))
            End Sub)
    End Sub

    ''' <summary>
    ''' The description dialog is answered with the given text, which is padded or cut to 16
    ''' characters. The 21-character answer keeps only "Endurance 24h Le".
    ''' </summary>
    <Fact>
    Public Sub TheDescriptionIsPaddedOrCutTo16Characters()
        Run(Sub()
                Dim unit As String = Plug()
                Dialog(Sub() Form.ButtonDescription.PerformClick(), "Race")
                Assert.Equal("Race            ", Form.LabelDescription.Text)
                Dialog(Sub() Form.ButtonDescription.PerformClick(), "Endurance 24h Le Mans")
                Assert.Equal("Endurance 24h Le", Form.LabelDescription.Text)
                ' Setting the description alone stores it as ASCII in the first 16 bytes of
                ' eeprom.bin, without pressing Write.
                Assert.Equal("Endurance 24h Le", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(IO.Path.Combine(unit, "eeprom.bin")), 0, 16))
            End Sub)
    End Sub

    ''' <summary>
    ''' The monitor shows the values from the live files, and the main form and its timer stay off
    ''' while the monitor is open.
    ''' </summary>
    <Fact>
    Public Sub TheMonitorShowsTheLiveValuesAndClosesOnExitOrWhenTheUnitStopsAnswering()
        Run(Sub()
                Dim unit As String = Plug()
                ' Each live value is a text file in the unit's folder, named after the quantity it
                ' holds.
                Dim live = Sub(name As String, value As String) IO.File.WriteAllText(IO.Path.Combine(unit, name), value)
                live("rpm.txt", "4321")
                live("angle.txt", "125")
                live("map.txt", "2")
                live("revlimit.txt", "1")
                Form.ButtonMonitor.PerformClick()
                Dim monitor As FormMonitor = OpenForm(Of FormMonitor)()
                WaitFor(Function() monitor.LabelRpm.Text = "4321")
                ' The angle file's 125 is shown as 12.5. The expected text is formatted with the
                ' current culture, so the decimal separator follows the machine.
                Assert.Equal(12.5.ToString("0.0"), monitor.LabelIgnAngle.Text)
                Assert.Equal("#2", monitor.LabelIgnMap.Text)
                Assert.Equal("REV LIMIT", monitor.LabelRevLimit.Text)
                Assert.False(Form.Enabled)
                Assert.False(Form.Timer1.Enabled)

                live("rpm.txt", "9876")
                live("revlimit.txt", "0")
                ' Once revlimit.txt reads 0, the REV LIMIT label clears.
                WaitFor(Function() monitor.LabelRpm.Text = "9876" And monitor.LabelRevLimit.Text = "")
                monitor.Button_Exit.PerformClick()
                Assert.True(monitor.IsDisposed)
                Assert.True(Form.Enabled)

                Form.ButtonMonitor.PerformClick()
                monitor = OpenForm(Of FormMonitor)()
                Pump(0.5)
                Assert.False(Form.Enabled)
                ' When the unit disappears while the monitor is open, the monitor closes itself
                ' and the main form and its timer start again.
                IO.Directory.Delete(unit, True)
                WaitFor(Function() monitor.IsDisposed)
                Assert.True(Form.Enabled)
                Assert.True(Form.Timer1.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ReadingPastTheUnitsMemoryFailsAfterItsRetries()
        Run(Sub()
                Plug()
                Assert.Equal(536, ReadAllEep(LAST_AVR_ADDR).Length)
                Assert.Equal(0, CInt(comErr))
                Assert.Equal("", ReadAllEep(600))
                Assert.Equal(1, CInt(comErr))
            End Sub)
    End Sub

    ''' <summary>
    ''' A freshly plugged unit's stored values fall outside the allowed ranges, so Read reports the
    ''' limits message.
    ''' </summary>
    <Fact>
    Public Sub ABlankUnitsCalibrationExceedsTheLimits()
        Run(Sub()
                Plug()
                Assert.Equal("Some data points exceeds limits.", Dialog(Sub() Form.ButtonRead.PerformClick()))
            End Sub)
    End Sub
End Class
