' Polls a device on a timer and shows its RPM, ignition angle, ignition map number and rev-limit
' state in labels, using AVR_SetAddress to pick a register and Avr_ReadData to fetch one byte at a
' time. While the window is open, Form1 is disabled and its timer is paused during ticks. Repeated
' read failures, the exit button or closing the window hands control back to Form1.
Imports System.Array
Imports System.IO.File


Public Class FormMonitor
    'window public variables
    Public ExitButton As Byte
    '----------------------------------------------------------------------------------------------------
    '   TIMER1_TICK monitor
    '----------------------------------------------------------------------------------------------------
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Dim SerReadByte As String
        Dim AngleNumeric As Decimal
        Dim Dato As String
        Dim j As Byte
        j = 0
        ' Both timers stay off for the whole read sequence, so no other tick can start while it is
        ' still reading.
        Timer1.Enabled = False
        Form1.Timer1.Enabled = False

1:
        ' Any read that sets comErr jumps to label 2, which counts the attempt in j and restarts
        ' here. The tenth failure closes the window.
        Try
            'RPM
            AVR_SetAddress(0)
            If comErr = 1 Then GoTo 2
            SerReadByte = Avr_ReadData()
            If comErr = 1 Then GoTo 2
            ' Two bytes are concatenated as a string and converted by Convert16StrToDec into one
            ' 16-bit value.
            SerReadByte = SerReadByte + Avr_ReadData()
            If comErr = 1 Then GoTo 2
            LabelRpm.Text = Convert16StrToDec(SerReadByte)
            'Ignition Angle
            SerReadByte = Avr_ReadData()
            If comErr = 1 Then GoTo 2
            SerReadByte = SerReadByte + Avr_ReadData()
            If comErr = 1 Then GoTo 2
            ' The angle is held in tenths of a degree, so a raw value of 125 displays as 12.5.
            AngleNumeric = Convert16StrToDec(SerReadByte) / 10
            LabelIgnAngle.Text = Format(AngleNumeric, "0.0")
            'ignition map number
            AVR_SetAddress(6)
            SerReadByte = Avr_ReadData()
            If comErr = 1 Then GoTo 2
            Dato = ConvertStrToDec(SerReadByte)
            LabelIgnMap.Text = "#" & Dato

            'REVOLUTION LIMIT
            AVR_SetAddress(13)
            SerReadByte = Avr_ReadData()
            If comErr = 1 Then GoTo 2
            Dato = ConvertStrToDec(SerReadByte)
            ' Values other than 0 or 1 leave the label as it was.
            If Dato = 0 Then
                LabelRevLimit.Text = ""
            End If
            If Dato = 1 Then
                LabelRevLimit.Text = "REV LIMIT"
            End If

        Catch
        End Try

        ' If exit was not requested, the timer is re-armed and the tick ends. A set ExitButton
        ' falls through into the code at label 2.
        If ExitButton = 1 Then

        Else
            Timer1.Enabled = True
            Exit Sub
        End If

2:      'COM read error 
        j = j + 1
        If j < 10 Then GoTo 1

        ' Retries are used up, so polling stops and Form1 gets its input and timer back.
        Timer1.Enabled = False
        Form1.Enabled = True
        Form1.Timer1.Enabled = True
        Me.Close()
    End Sub

    Private Sub Button_Exit_Click(sender As System.Object, e As System.EventArgs) Handles Button_Exit.Click
        ExitButton = 1
        ' If the timer is off, the click only records the request in ExitButton.
        If Timer1.Enabled = False Then Exit Sub
        ' Discards any received bytes that have not been read before Form1's timer resumes.
        Call FT_Purge(ftHandle, &H1)       '(FT handle, clear Rx buf)
        Timer1.Enabled = False
        Form1.Enabled = True
        Form1.Timer1.Enabled = True
        Me.Close()
    End Sub

    Private Sub FormMonitor_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ExitButton = 0
        Form1.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs on every close path, including the window's own close box, so Form1 is never left
    ''' disabled.
    ''' </summary>
    Private Sub FormMonitor_Close(sender As System.Object, e As System.EventArgs) Handles MyBase.Closed
        Form1.Enabled = True
        Form1.Timer1.Enabled = True
    End Sub
End Class
