''' <summary>
''' The link to the unit over FTDI's D2XX driver. Each exchange writes one command and reads an
''' answer of known length: a failed write or a short answer sets comErr to 1, a whole one to 0.
''' The unit keeps one address pointer, for its EEPROM and its live data alike, and each read or
''' write moves it on. The bytes on the wire (numbers high byte first):
'''   "T"          answer "K"             link test
'''   "A" hi lo    answer "K"             set the address pointer
'''   "R"          answer 1 byte          read the EEPROM
'''   "B"          answer 10 bytes        read 10 bytes of the EEPROM
'''   "W" byte     answer "K"             write the EEPROM
'''   "D"          answer 1 byte          read the live data
'''   "I"          answer hi lo           device code
'''   "U", "P"     answer length, text    username, password
''' The unit does not answer an address past its memory.
''' </summary>
Module avr_mod
    Public ftHandle As Integer
    Public comErr As Byte
    Public ftConnectStatus As Byte
    Public avrConnectStatus As Byte
    Public AvrUsername As String = ""
    Public AvrPassword As String = ""

    Public Const ACK As Byte = AscW("K"c)
    Public Const CMD_TEST As Byte = AscW("T"c)
    Public Const CMD_ADDRESS As Byte = AscW("A"c)
    Public Const CMD_READ As Byte = AscW("R"c)
    Public Const CMD_READ_BLOCK As Byte = AscW("B"c)
    Public Const CMD_WRITE As Byte = AscW("W"c)
    Public Const CMD_DATA As Byte = AscW("D"c)
    Public Const CMD_IDENT As Byte = AscW("I"c)
    Public Const CMD_USERNAME As Byte = AscW("U"c)
    Public Const CMD_PASSWORD As Byte = AscW("P"c)

    ''' <summary>
    ''' Opens the first FTDI device anew and reads the unit's username and password.
    ''' </summary>
    Public Sub AVR_FT_Connect()
        FT_Close(ftHandle)
        comErr = 1
        If FT_Open(0, ftHandle) <> FT_OK Then Exit Sub
        AvrUsername = ReadText(CMD_USERNAME)
        If comErr = 0 Then AvrPassword = ReadText(CMD_PASSWORD)
    End Sub

    Public Sub AVR_TestCom()
        Acknowledged(CMD_TEST)
    End Sub

    Public Sub AVR_SetAddress(ByVal address As UInt16)
        Acknowledged(CMD_ADDRESS, address >> 8, address And &HFF)
    End Sub

    Public Function AVR_ReadEeprom() As Byte
        Return Exchange({CMD_READ}, 1)(0)
    End Function

    Public Function AVR_ReadEepromBlock() As String
        Dim block As String = ""
        For Each b As Byte In Exchange({CMD_READ_BLOCK}, 10)
            block &= ConvertDecToStr(b)
        Next
        Return block
    End Function

    Public Sub AVR_WriteEeprom(ByVal b As Byte)
        Acknowledged(CMD_WRITE, b)
    End Sub

    Public Function Avr_ReadData() As String
        Return ConvertDecToStr(Exchange({CMD_DATA}, 1)(0))
    End Function

    ''' <summary>
    ''' Shows the name of the unit's device code on Form1.
    ''' </summary>
    Public Sub AVR_ReadDeviceIdent()
        Dim code() As Byte = Exchange({CMD_IDENT}, 2)
        If comErr = 0 Then Form1.LabelDevice.Text = GetDeviceName(code(0) * 256 + code(1))
    End Sub

    Private Sub Acknowledged(ByVal ParamArray command() As Byte)
        If Exchange(command, 1)(0) <> ACK Then comErr = 1
    End Sub

    Private Function ReadText(ByVal command As Byte) As String
        Dim length As Byte = Exchange({command}, 1)(0)
        If comErr = 1 Then Return ""
        Return System.Text.Encoding.ASCII.GetString(Receive(length))
    End Function

    Private Function Exchange(ByVal command() As Byte, ByVal length As Integer) As Byte()
        Dim written As UInt32
        If FT_Write(ftHandle, command, command.Length, written) <> FT_OK Or written <> command.Length Then
            comErr = 1
            Return New Byte(length - 1) {}
        End If
        Return Receive(length)
    End Function

    Private Function Receive(ByVal length As Integer) As Byte()
        Dim answer(length - 1) As Byte
        Dim received As UInt32
        If FT_Read(ftHandle, answer, length, received) = FT_OK And received = length Then comErr = 0 Else comErr = 1
        Return answer
    End Function
End Module
