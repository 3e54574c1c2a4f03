Imports DalveLin.D2XX_mod

Module Func_mod
    ''' <summary>
    ''' Output arguments for FT_GetStatus in ConnectToAvr; their values are not read afterwards.
    ''' </summary>
    Dim rxSize As UInt32
    Dim txSize As UInt32
    Dim bW As UInt32

    Public eepDataString As String
    Public avrFlashDataString As String
    Public flashDataString As String

    Public zpgChipIdent As UInt32
    Public zpgChipIdentTxt As String

    Public pageSize As UInt32   ' page size of AVR microcontroller - this is the minimum unit for programming
    Public nrPages As UInt32
    Public dataError As Byte    'AVR error


    Public Function ConvertDecToStr(ByVal data As Byte) As String  '1 byte - 2 znaky
        Return data.ToString("X2")
    End Function

    ''' <summary>
    ''' Formats the value as four hex digits and swaps the two byte pairs so the low byte comes
    ''' first, e.g. -2 (FFFE) becomes FEFF.
    ''' </summary>
    Public Function Convert16SignedDecToStr(ByVal data As Int16) As String  '2 byte - 4 znaky
        Dim Str As String = data.ToString("X4")
        Return Str.Substring(2, 2) & Str.Substring(0, 2)
    End Function

    Public Function ConvertSignedDecToStr(ByVal data As SByte) As String  '1 byte - 2 znaky
        Return data.ToString("X2")
    End Function


    ''' <summary>
    ''' Same low-byte-first order as the signed version, so 4660 (1234) becomes 3412;
    ''' Convert16StrToDec reverses it.
    ''' </summary>
    Public Function Convert16DecToStr(ByVal data As UInt16) As String  '2 byte - 4 znaky
        Dim Str As String = data.ToString("X4")
        Return Str.Substring(2, 2) & Str.Substring(0, 2)
    End Function

    ''' <summary>
    ''' Parses two hex digits, so FF gives 255; text that is not hex makes Convert throw.
    ''' </summary>
    Public Function ConvertStrToDec(ByVal Str As String) As Byte  '2 znaky 1 byte
        Return Convert.ToByte(Str, 16)
    End Function

    Public Function ConvertStrToSignedDec(ByVal Str As String) As SByte  '2 znaky 1 byte
        Return Convert.ToSByte(Str, 16)
    End Function

    ''' <summary>
    ''' Needs at least four characters in low-byte-first order: 3412 is reordered to 1234 and parsed
    ''' as 4660, and shorter text throws.
    ''' </summary>
    Public Function Convert16StrToDec(ByVal Str As String) As UInt32  '4 znaky 2 byte
        Dim newStr As String = Str.Substring(2, 2) & Str.Substring(0, 2)
        Return Convert.ToUInt16(newStr, 16)
    End Function

    ''' <summary>
    ''' Signed counterpart: FEFF is reordered to FFFE and parsed as -2.
    ''' </summary>
    Public Function Convert16StrToSignedDec(ByVal str As String) As Int16 ' 2 byte
        Dim newStr As String = str.Substring(2, 2) & str.Substring(0, 2)
        Return Convert.ToInt16(newStr, 16)
    End Function

    ''' <summary>
    ''' Pads values under 10 to two digits, so 7 gives 07 and 0 gives 00 through the second test;
    ''' 123 stays 123.
    ''' </summary>
    Public Function ConvertDecToDecStr(ByVal data As Byte) As String
        Dim newStr As String = ""
        If data = 0 Then newStr = "00"
        If data < 10 Then newStr = "0" & data
        If Not (data < 10) Then newStr = data
        Return newStr
    End Function


    ''' <summary>
    ''' Reads the EEPROM from address 0 into hex text, two characters per byte: first whole 10-byte
    ''' blocks, then the remainder one byte at a time. A block error restarts the read from address
    ''' 0. After five failed attempts, or a failed address set, comErr stays 1 and an empty string
    ''' is returned.
    ''' </summary>
    Public Function ReadAllEep(ByVal EepSize As UInt32) As String
        Dim oneChar As Byte
        Dim EepValue As String
        ' Number of whole 10-byte blocks, e.g. EepSize 512 gives 51 blocks plus 2 single reads.
        Dim loops As UInt32 = Math.Floor(EepSize / 10)
        Dim x As Byte = 0

        Do
            EepValue = ""

            If x >= 5 Then  '5 krat skus nacitanie ak zlyhe tak je chyba - asi nepripojene na USB
                comErr = 1
                Exit Do
            End If

            AVR_SetAddress(&H0)   'nastav na 0
            If comErr = 1 Then Exit Do

            Dim i As UInt32
            For i = 1 To loops
                ' Percent of blocks done; with 51 blocks, block 17 shows 33. With fewer than 10
                ' bytes the loop never runs, so there is no division by zero.
                Form1.ProgressBar.Value = (i / loops * 100)
                EepValue = EepValue & AVR_ReadEepromBlock()
                If comErr = 1 Then
                    comErr = 0
                    x = x + 1
                    ' Jumps back to the top of the Do loop, which clears EepValue and re-reads
                    ' everything from address 0 with the retry count raised.
                    Continue Do
                End If
                System.Windows.Forms.Application.DoEvents()
            Next

            If EepSize = (loops * 10) Then Exit Do '= 10 long - to to povodne bolo
            ' Reads the leftover bytes; an error here exits with comErr still 1 and returns only
            ' the text read so far.
            For i = 0 To ((EepSize - (loops * 10) - 1))
                oneChar = AVR_ReadEeprom()
                If comErr = 1 Then Exit Do
                EepValue = EepValue & ConvertDecToStr(oneChar)
                Form1.ProgressBar.Value = 100
                System.Windows.Forms.Application.DoEvents()
            Next
            Exit Do
        Loop
        Form1.LabelReadProgress.Text = ""
        Return EepValue
    End Function


    ''' <summary>
    ''' Opens the USB link on first use. Later calls only check the handle with FT_GetStatus, and a
    ''' non-zero status clears both connection flags without testing the device. Once the link is
    ''' up, AVR_TestCom sets avrConnectStatus through comErr.
    ''' </summary>
    Public Sub ConnectToAvr()

        If ftConnectStatus = 0 Then
            AVR_FT_Connect()
            ' A failed open leaves ftConnectStatus at 0, so the next call tries the open again.
            If comErr = 1 Then Exit Sub
            ftConnectStatus = 1

        Else
            ' "other load - check all usb devices, if any disconnected, will be state FT_DEVICE_NOT_OPENED"
            Dim ftStatus As UInt32
            ftStatus = FT_GetStatus(ftHandle, rxSize, txSize, bW)
            If ftStatus <> 0 Then 'not ok - USB Disconnected
                ftConnectStatus = 0
                avrConnectStatus = 0
                Exit Sub
            End If

        End If

        AVR_TestCom()
        If comErr = 1 Then
            avrConnectStatus = 0
        Else
            avrConnectStatus = 1
        End If
    End Sub

    ''' <summary>
    ''' Finds the first 3-character tag equal to line, then walks position+1 space gaps and returns
    ''' the index of the word reached. For A01 12 34 with position 1, it passes two gaps and returns
    ''' 7, the start of 34. If the character four places after the tag is a space, it returns the
    ''' tag start plus 4 without walking.
    ''' </summary>
    Public Function GetDataPosition(ByVal data As String, ByVal line As String, ByVal position As Byte) As UInt32
        On Error GoTo getdata_Err
        dataError = 0
        Dim u As UInt32 = 0  ' initialize index into addresses
        ' Scans one character at a time; if the tag is absent, Substring runs past the end and
        ' control goes to getdata_Err.
        Do While data.Substring(u, 3) <> line    'najdenie adresy na ktorej sa nachadza vyhladavany text
            u = u + 1
        Loop

        If (data.Substring(u + 4, 1) = " ") Or (data.Substring(u + 4, 1) = "") Then
            u = u + 4
            Return u
        End If

        ' The extra pass makes position 0 step over the gap after the tag, so it lands on the
        ' first value.
        position += 1
        Do While position > 0 'prejdenie medzier
            Do While data.Substring(u, 1) <> " "     'najdenie medzery
                u = u + 1
            Loop
            Do While data.Substring(u, 1) = " "    'najdenie prveho znaku za medzerou
                u = u + 1
            Loop
            position -= 1
        Loop
        Return u
' Any out-of-range Substring ends here, setting dataError to 1 and returning the index reached so
' far.
getdata_Err:
        dataError = 1
        Return u
    End Function

    ''' <summary>
    ''' Counts characters from start up to the next space, so FF 01 from 0 gives 2. Without a later
    ''' space, Substring throws, dataError is set, and the count so far is returned.
    ''' </summary>
    Public Function GetDataLength(ByVal data As String, ByVal start As UInt32) As Byte
        On Error GoTo gL_Err
        Dim x As UInt32 = 0
        Do While data.Substring(start + x, 1) <> " "     'najdenie medzery
            x += 1
        Loop
        GoTo deg_True

gL_Err:
        dataError = 1
deg_True:
        Return x
    End Function

End Module
