''' <summary>
''' Stand-in for FTDI's D2XX driver module (FTD2XX.DLL) and for the ignition unit on the USB link
''' behind it, neither of which can be had here: only the FT_* members the program calls, with
''' FTDI's status codes (0 = FT_OK), and a plain unit answering the commands written down in
''' avr_mod, device code 502. The unit is the folder named by the environment variable
''' DALVELIN_UNIT, plugged in while that folder exists; its files are read when asked:
'''   eeprom.bin                  the EEPROM, 512 bytes, written through (missing: a blank unit, all 0xFF)
'''   rpm.txt, angle.txt          live rpm and ignition angle in tenths of a degree
'''   map.txt, revlimit.txt       live map number and rev-limit flag (0 or 1)
'''   username.txt, password.txt  the unit's username and password
''' </summary>
Module D2XX_mod
    Public Const FT_OK As UInt32 = 0
    Public Const FT_DEVICE_NOT_FOUND As UInt32 = 2
    Public Const FT_IO_ERROR As UInt32 = 4
    Public Const FT_PURGE_RX As UInt32 = 1

    Const EEPROM_SIZE As Integer = 512
    Dim unitFolder As String
    Dim pointer As Integer
    Dim answer As New List(Of Byte)

    Public Function FT_Open(ByVal index As Integer, ByRef handle As Integer) As UInt32
        Dim folder As String = Environment.GetEnvironmentVariable("DALVELIN_UNIT")
        If Not IO.Directory.Exists(folder) Then Return FT_DEVICE_NOT_FOUND
        unitFolder = folder
        handle = 1
        pointer = 0
        answer.Clear()
        Return FT_OK
    End Function

    Public Function FT_Close(ByVal handle As Integer) As UInt32
        unitFolder = Nothing
        Return FT_OK
    End Function

    Public Function FT_GetStatus(ByVal handle As Integer, ByRef rxSize As UInt32, ByRef txSize As UInt32, ByRef events As UInt32) As UInt32
        If Not IO.Directory.Exists(unitFolder) Then Return FT_IO_ERROR
        rxSize = answer.Count
        Return FT_OK
    End Function

    Public Function FT_Purge(ByVal handle As Integer, ByVal mask As UInt32) As UInt32
        If mask And FT_PURGE_RX Then answer.Clear()
        Return FT_OK
    End Function

    Public Function FT_Read(ByVal handle As Integer, ByVal buffer() As Byte, ByVal count As UInt32, ByRef returned As UInt32) As UInt32
        If Not IO.Directory.Exists(unitFolder) Then Return FT_IO_ERROR
        returned = Math.Min(count, answer.Count)
        answer.CopyTo(0, buffer, 0, returned)
        answer.RemoveRange(0, returned)
        Return FT_OK
    End Function

    ''' <summary>
    ''' The unit takes the command and leaves its answer to be read.
    ''' </summary>
    Public Function FT_Write(ByVal handle As Integer, ByVal buffer() As Byte, ByVal count As UInt32, ByRef written As UInt32) As UInt32
        If Not IO.Directory.Exists(unitFolder) Then Return FT_IO_ERROR
        written = count
        Select Case buffer(0)
            Case CMD_TEST
                answer.Add(ACK)
            Case CMD_ADDRESS
                pointer = buffer(1) * 256 + buffer(2)
                If pointer < EEPROM_SIZE Then answer.Add(ACK)
            Case CMD_READ
                Send(Eeprom(), 1)
            Case CMD_READ_BLOCK
                Send(Eeprom(), 10)
            Case CMD_WRITE
                Dim memory() As Byte = Eeprom()
                If pointer >= memory.Length Then Exit Select
                memory(pointer) = buffer(1)
                IO.File.WriteAllBytes(IO.Path.Combine(unitFolder, "eeprom.bin"), memory)
                pointer += 1
                answer.Add(ACK)
            Case CMD_DATA
                Send(LiveData(), 1)
            Case CMD_IDENT
                answer.AddRange({CByte(502 >> 8), CByte(502 And &HFF)})
            Case CMD_USERNAME
                SendText("username.txt")
            Case CMD_PASSWORD
                SendText("password.txt")
        End Select
        Return FT_OK
    End Function

    ' Answers count bytes of memory from the pointer and moves it on; past the end, nothing.
    Private Sub Send(ByVal memory() As Byte, ByVal count As Integer)
        If pointer + count > memory.Length Then Return
        answer.AddRange(memory.Skip(pointer).Take(count))
        pointer += count
    End Sub

    Private Sub SendText(ByVal name As String)
        Dim text() As Byte = System.Text.Encoding.ASCII.GetBytes(UnitFile(name))
        answer.Add(text.Length)
        answer.AddRange(text)
    End Sub

    Private Function Eeprom() As Byte()
        Dim file As String = IO.Path.Combine(unitFolder, "eeprom.bin")
        If IO.File.Exists(file) Then Return IO.File.ReadAllBytes(file)
        Return Enumerable.Repeat(CByte(&HFF), EEPROM_SIZE).ToArray()
    End Function

    ' Live data: rpm at 0 and angle at 2 (low byte first), map number at 6, rev-limit flag at 13.
    Private Function LiveData() As Byte()
        Dim memory(15) As Byte
        Dim rpm As Integer = Val(UnitFile("rpm.txt"))
        Dim angle As Integer = Val(UnitFile("angle.txt"))
        memory(0) = rpm And &HFF
        memory(1) = rpm >> 8
        memory(2) = angle And &HFF
        memory(3) = angle >> 8
        memory(6) = Val(UnitFile("map.txt"))
        memory(13) = Val(UnitFile("revlimit.txt"))
        Return memory
    End Function

    ' A text file of the unit, trimmed; "" when missing.
    Private Function UnitFile(ByVal name As String) As String
        Dim file As String = IO.Path.Combine(unitFolder, name)
        If IO.File.Exists(file) Then Return IO.File.ReadAllText(file).Trim()
        Return ""
    End Function
End Module
