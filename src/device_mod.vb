''' <summary>
''' Translates between the controller's EEPROM image and the controls on Form1, and exchanges the
''' 16-byte description directly with the device. The image is held as a string of two hex
''' characters per byte. ShowCalibration decodes each field at the byte address given by its
''' constant, at character offset address * 2. CollectCalibration appends the same fields in address
''' order, so its output follows that layout up to LAST_AVR_ADDR. Both rely on the ClassDrawIgnMap
''' instances on Form1 holding at least 20 boxes in their Angle or Rpm collections. The
''' ControlRpmPointsMap functions report whether the active rpm points of each map rise strictly.
''' </summary>
Module device_mod
    Public dataArray(2048) As Byte
    Public avrEepDataString As String
    Public dataArraySize As UInt32
    Public Const DEVICE_NAME As String = "PSR-S02"
    Public Const DEVICE_CODE As UInt16 = 502

    ''' <summary>
    ''' Fields follow one another without gaps: for example, 26 + 40 = 66 starts the second angle
    ''' map, and the compensation rpm table ends at 228 + 40 = 268, the value of LAST_AVR_ADDR.
    ''' </summary>
    Public Const DESCRIPTION_ADDR As UInt16 = 0 '16 byte
    Public Const STATIC_ANGLE_ADDR As UInt16 = 16 '2 byte
    Public Const REV_LIMIT_1_ADDR As UInt16 = 18 '2 byte
    Public Const REV_LIMIT_2_ADDR As UInt16 = 20 '2 byte
    Public Const DELAY_COMP_ADDR As UInt16 = 22 '1 byte
    Public Const SELECTED_IGN_MAP_ADDR As UInt16 = 23 '1 byte
    Public Const NR_IGN_POINTS_1_ADDR As UInt16 = 24 '1 byte
    Public Const NR_IGN_POINTS_2_ADDR As UInt16 = 25 '1 byte
    Public Const IGN_MAP1_ANGLE_ADDR As UInt16 = 26 '40 byte
    Public Const IGN_MAP2_ANGLE_ADDR As UInt16 = 66 '40 byte
    Public Const IGN_MAP1_REV_ADDR As UInt16 = 106 '40 byte
    Public Const IGN_MAP2_REV_ADDR As UInt16 = 146 '40 byte
    Public Const ADVANCE_ADDR As UInt16 = 186 '1 byte signed
    Public Const IGN_MAP_SW_ENABLE_ADDR As UInt16 = 187 '1 byte
    Public Const COMPENSATION_MAP_ANGLE_ADDR As UInt16 = 188 '40 byte
    Public Const COMPENSATION_MAP_REV_ADDR As UInt16 = 228 '40 byte

    '--------------------------------------------
    ' Last address (read & write)
    '--------------------------------------------
    Public Const LAST_AVR_ADDR As UInt16 = 268

    ''' <summary>
    ''' Fills Form1 from a hex image string, which must hold at least 536 characters. Any parse
    ''' failure, or a value outside a control's range, jumps to the Catch and shows one message;
    ''' fields set before the failure keep their new values.
    ''' </summary>
    Public Sub ShowCalibration(ByVal dataString As String)
        Try
            Dim s As String = ""

            Form1.LabelDescription.Text = ""
            For i As Byte = 0 To 15
                ' Each pair of hex characters is parsed as one byte and appended as a character,
                ' so bytes 0 to 15 form the description text.
                Form1.LabelDescription.Text = Form1.LabelDescription.Text + Chr(Convert.ToByte(dataString.Substring(i * 2, 2), 16))
            Next

            '------------------------------------------------
            ' Static advance angle (2 byte)
            '------------------------------------------------
            Form1.StaticAngle.Value = Convert16StrToDec(dataString.Substring(STATIC_ANGLE_ADDR * 2, 4)) / 10

            '------------------------------------------------
            ' Revolution limit (4 byte)
            '------------------------------------------------
            Form1.RevLimit1.Value = Convert16StrToDec(dataString.Substring(REV_LIMIT_1_ADDR * 2, 4))
            ' RevLimit2 is read from characters 40 to 43, right after RevLimit1 at 36 to 39. Both
            ' are whole rpm values with no scaling, unlike the static angle, which is stored in
            ' tenths.
            Form1.RevLimit2.Value = Convert16StrToDec(dataString.Substring(REV_LIMIT_2_ADDR * 2, 4))

            '------------------------------------------------
            ' selected map and number of points
            '------------------------------------------------

            Form1.IgnitionMap.Value = ConvertStrToDec(dataString.Substring(SELECTED_IGN_MAP_ADDR * 2, 2))
            ' Characters 44..45 (DELAY_COMP_ADDR) are not read.
            Form1.NrIgnPointsMap1.Value = ConvertStrToDec(dataString.Substring(NR_IGN_POINTS_1_ADDR * 2, 2))
            ' Single-byte fields take two characters each; map 2's point count comes from
            ' characters 50 and 51.
            Form1.NrIgnPointsMap2.Value = ConvertStrToDec(dataString.Substring(NR_IGN_POINTS_2_ADDR * 2, 2))


            ' Every 20-point, 40-byte table uses the same loop shape. Point i starts at character
            ' (mapAddr + i * 2) * 2, so point 3 of map 1 reads characters 64 to 67.
            Dim mapAddr As UInt16 = IGN_MAP1_ANGLE_ADDR
            Dim mapLine As ClassDrawIgnMap = Form1.Ign1Angle
            ' angles points
            For i As Byte = 0 To 19
                ' Collection items are 1-based, hence i + 1 for point i.
                Dim n As NumericUpDown = mapLine.Angle.Item(i + 1)
                ' Angles are stored in tenths of a degree, so a stored 152 shows as 15.2.
                n.Value = Convert16StrToDec(dataString.Substring((mapAddr + (i * 2)) * 2, 4)) / 10
            Next

            mapAddr = IGN_MAP2_ANGLE_ADDR
            mapLine = Form1.Ign2Angle
            ' angles points
            For i As Byte = 0 To 19
                Dim n As NumericUpDown = mapLine.Angle.Item(i + 1)
                n.Value = Convert16StrToDec(dataString.Substring((mapAddr + (i * 2)) * 2, 4)) / 10
            Next

            mapAddr = IGN_MAP1_REV_ADDR
            mapLine = Form1.Ign1Rpm
            ' revolutions point
            For i As Byte = 0 To 19
                Dim n As NumericUpDown = mapLine.Rpm.Item(i + 1)
                ' Rpm points are stored as whole rpm and are copied without scaling.
                n.Value = Convert16StrToDec(dataString.Substring((mapAddr + (i * 2)) * 2, 4))
            Next

            mapAddr = IGN_MAP2_REV_ADDR
            mapLine = Form1.Ign2Rpm
            ' revolutions point
            For i As Byte = 0 To 19
                Dim n As NumericUpDown = mapLine.Rpm.Item(i + 1)
                n.Value = Convert16StrToDec(dataString.Substring((mapAddr + (i * 2)) * 2, 4))
            Next

            ' Advance is one signed byte in tenths of a degree.
            Form1.Advance.Value = ConvertStrToSignedDec(dataString.Substring(ADVANCE_ADDR * 2, 2)) / 10
            ' Assigning a number to Checked ticks the box for any nonzero byte and clears it for
            ' zero.
            Form1.MapSwitch.Checked = ConvertStrToDec(dataString.Substring(IGN_MAP_SW_ENABLE_ADDR * 2, 2))

            ' compensation map
            mapAddr = COMPENSATION_MAP_ANGLE_ADDR
            mapLine = Form1.CompensationAngle
            ' angles points
            For i As Byte = 0 To 19
                Dim n As NumericUpDown = mapLine.Angle.Item(i + 1)
                ' Compensation angles are decoded as signed 16-bit values in tenths, so they can
                ' be negative.
                n.Value = Convert16StrToSignedDec(dataString.Substring((mapAddr + (i * 2)) * 2, 4)) / 10
            Next

            mapAddr = COMPENSATION_MAP_REV_ADDR
            mapLine = Form1.CompensationRpm
            ' revolutions point
            For i As Byte = 0 To 19
                Dim n As NumericUpDown = mapLine.Rpm.Item(i + 1)
                n.Value = Convert16StrToDec(dataString.Substring((mapAddr + (i * 2)) * 2, 4))
            Next

        Catch
            MsgBox("Some data points exceeds limits.", MsgBoxStyle.OkOnly, "Error!")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the hex image from Form1 in address order, with two characters per byte, so a
    ''' complete result is 536 characters long. On an exception a message is shown and whatever has
    ''' been built so far is returned.
    ''' </summary>
    Public Function CollectCalibration() As String
        Dim dataStr As String = ""

        Try
            Dim c As String, Num As Integer
            c = Form1.LabelDescription.Text
            ' Pads the description to 16 characters with spaces; longer text is cut to its first
            ' 16 characters by the loop below.
            If c.Length < 16 Then
                For i As Byte = c.Length To 15
                    c = c + " "
                Next
            End If

            ' device description
            For i As Byte = 0 To 15
                ' The character code of each description character becomes one byte of the image.
                Num = Asc(c.Substring(i, 1))
                dataStr = dataStr + ConvertDecToStr(Num)
            Next

            ' offsets
            dataStr += Convert16DecToStr(Form1.StaticAngle.Value * 10)
            dataStr += Convert16DecToStr(Form1.RevLimit1.Value)
            dataStr += Convert16DecToStr(Form1.RevLimit2.Value)
            ' Writes zero for the DELAY_COMP byte at address 22, keeping the fields that follow at
            ' their addresses.
            dataStr += ConvertDecToStr(0)

            dataStr += ConvertDecToStr(Form1.IgnitionMap.Value)
            dataStr += ConvertDecToStr(Form1.NrIgnPointsMap1.Value)
            dataStr += ConvertDecToStr(Form1.NrIgnPointsMap2.Value)

            Dim mapLine As ClassDrawIgnMap = Form1.Ign1Angle
            Dim n As NumericUpDown

            ' ignition angles points
            For i As Byte = 0 To 19
                n = mapLine.Angle.Item(i + 1)
                ' Angles are scaled to tenths, matching the division by 10 in ShowCalibration.
                dataStr += Convert16DecToStr(n.Value * 10)
            Next

            mapLine = Form1.Ign2Angle
            ' 2nd map
            For i As Byte = 0 To 19
                n = mapLine.Angle.Item(i + 1)
                dataStr += Convert16DecToStr(n.Value * 10)
            Next

            mapLine = Form1.Ign1Rpm
            ' ignition revolutions points
            For i As Byte = 0 To 19
                n = mapLine.Rpm.Item(i + 1)
                dataStr += Convert16DecToStr(n.Value)
            Next

            ' 2nd map
            mapLine = Form1.Ign2Rpm
            ' ignition revolutions points
            For i As Byte = 0 To 19
                n = mapLine.Rpm.Item(i + 1)
                dataStr += Convert16DecToStr(n.Value)
            Next

            ' Advance is written as one signed byte in tenths.
            dataStr += ConvertSignedDecToStr(Form1.Advance.Value * 10)

            ' map switch
            dataStr += ConvertDecToStr(Form1.MapSwitch.Checked)

            ' compensation angles
            mapLine = Form1.CompensationAngle
            For i As Byte = 0 To 19
                n = mapLine.Angle.Item(i + 1)
                ' Compensation angles are encoded as signed 16-bit tenths, the counterpart of the
                ' signed decode in ShowCalibration.
                dataStr += Convert16SignedDecToStr(n.Value * 10)
            Next

            ' compensation revs
            mapLine = Form1.CompensationRpm
            For i As Byte = 0 To 19
                n = mapLine.Rpm.Item(i + 1)
                dataStr += Convert16DecToStr(n.Value)
            Next

        Catch
            MsgBox("Data collection error!", MsgBoxStyle.OkOnly, "Error!")
        End Try
        ' The result may be shorter than 536 characters if the Catch was taken.
        Return dataStr
    End Function


    ''' <summary>
    ''' Sets the EEPROM address to the description start, then calls AVR_ReadEeprom 16 times and
    ''' appends each byte as a character. If comErr is 1 after setting the address, an empty string
    ''' is returned; if it becomes 1 during reading, the characters read so far are returned.
    ''' </summary>
    Public Function ReadDescriptionFromAvr() As String
        Dim dataStr As String = ""
        Dim b As Byte
        AVR_SetAddress(DESCRIPTION_ADDR)
        If comErr = 1 Then
            Return ""
        End If

        ' device description
        For i As Byte = 0 To 15
            b = AVR_ReadEeprom()
            If comErr = 1 Then
                Exit For
            Else
                dataStr = dataStr + Chr(b)
            End If
        Next

        Return dataStr
    End Function

    ''' <summary>
    ''' Pads the text to 16 characters with spaces, sets the start address, and writes the first 16
    ''' character codes one at a time with AVR_WriteEeprom.
    ''' </summary>
    Public Sub WriteDescriptionToAvr(ByVal str As String)
        Dim b As Byte
        AVR_SetAddress(DESCRIPTION_ADDR)

        ' add blank characters for missing data
        If str.Length < 16 Then
            For i As Byte = str.Length To 15
                str = str + " "
            Next
        End If

        ' write device description
        For i As Byte = 0 To 15
            b = Asc(str.Substring(i, 1))
            AVR_WriteEeprom(b)
        Next
    End Sub

    ''' <summary>
    ''' Device code 502 yields DEVICE_NAME, and any other code yields "****".
    ''' </summary>
    Public Function GetDeviceName(ByVal Device As UInt32) As String
        Select Case Device
            Case DEVICE_CODE
                Return DEVICE_NAME
        End Select

        Return "****"
    End Function

    '-----------------------------------------------------------------------------
    ' check that map 1 revolutions are rising
    '-----------------------------------------------------------------------------
    Public Function ControlRpmPointsMap1()
        ' Returns 0 when the first NrIgnPointsMap1 rpm boxes of Ign1Rpm rise strictly, otherwise
        ' 1.
        Dim mapLine As ClassDrawIgnMap
        Dim n As NumericUpDown
        Dim Val1, Val2 As Integer
        Dim Value As Byte = 0
        mapLine = Form1.Ign1Rpm

        ' ignition revolutions points
        For i As Byte = 1 To Form1.NrIgnPointsMap1.Value - 1
            ' Compares item i with item i + 1. With points 1000, 1500, 1500 and a count of 3, pair
            ' 1-2 passes and pair 2-3 fails because equal values do not count as rising, giving 1.
            ' With a count of 1 the loop does not run and 0 is returned.
            n = mapLine.Rpm.Item(i)
            Val1 = n.Value
            n = mapLine.Rpm.Item(i + 1)
            Val2 = n.Value
            If Not (Val1 < Val2) Then
                Value = 1
                Exit For
            End If
        Next

        Return Value
    End Function
    '-----------------------------------------------------------------------------
    ' check that map 2 revolutions are rising
    '-----------------------------------------------------------------------------
    Public Function ControlRpmPointsMap2()
        ' Performs the same strict rising check as ControlRpmPointsMap1, on Ign2Rpm limited to
        ' NrIgnPointsMap2 points.
        Dim mapLine As ClassDrawIgnMap
        Dim n As NumericUpDown
        Dim Val1, Val2 As Integer
        Dim Value As Byte = 0
        mapLine = Form1.Ign2Rpm

        ' ignition revolutions points
        For i As Byte = 1 To Form1.NrIgnPointsMap2.Value - 1
            n = mapLine.Rpm.Item(i)
            Val1 = n.Value
            n = mapLine.Rpm.Item(i + 1)
            Val2 = n.Value
            ' Stops at the first pair that does not rise, so later pairs are not examined.
            If Not (Val1 < Val2) Then
                Value = 1
                Exit For
            End If
        Next

        Return Value
    End Function

End Module
