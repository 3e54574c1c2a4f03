''' <summary>
''' Works on rows of NumericUpDown controls held by ClassDrawIgnMap, indexed from 1. It copies
''' Angle, Rpm or Oil values from one row to another, moves every angle by 0.1 within a limit, and
''' builds a row through the drawing method chosen by a type string. The same file sets the
''' application startup, with Form1 as the main form and the program ending when Form1 closes.
''' </summary>
Module MapControlMod

    Public Const MaxIgnAngle As Int32 = 85 'angle degree
    Public Const MinIgnAngle As Int32 = 0 'angle degree

    ''' <summary>
    ''' Copies values index by index from 1 to nrControls, so both rows need at least that many
    ''' controls; setting Value fires the target's ValueChanged and throws if it lies outside the
    ''' target's Minimum and Maximum.
    ''' </summary>
    Public Sub AngleLineCopy(ByVal lineFrom As ClassDrawIgnMap, ByVal lineTo As ClassDrawIgnMap, ByVal nrControls As Byte)
        Dim fromControlAngle As NumericUpDown
        Dim toControlAngle As NumericUpDown
        For i As Byte = 1 To nrControls
            fromControlAngle = CType(lineFrom.Angle(i), NumericUpDown)
            toControlAngle = CType(lineTo.Angle(i), NumericUpDown)
            toControlAngle.Value = fromControlAngle.Value
        Next
    End Sub

    Public Sub RpmLineCopy(ByVal lineFrom As ClassDrawIgnMap, ByVal lineTo As ClassDrawIgnMap, ByVal nrControls As Byte)
        Dim fromControlRpm As NumericUpDown
        Dim toControlRpm As NumericUpDown
        For i As Byte = 1 To nrControls
            fromControlRpm = CType(lineFrom.Rpm(i), NumericUpDown)
            toControlRpm = CType(lineTo.Rpm(i), NumericUpDown)
            toControlRpm.Value = fromControlRpm.Value
        Next
    End Sub

    Public Sub OilLineCopy(ByVal lineFrom As ClassDrawIgnMap, ByVal lineTo As ClassDrawIgnMap, ByVal nrControls As Byte)
        Dim fromControlOil As NumericUpDown
        Dim toControlOil As NumericUpDown
        For i As Byte = 1 To nrControls
            fromControlOil = CType(lineFrom.Oil(i), NumericUpDown)
            toControlOil = CType(lineTo.Oil(i), NumericUpDown)
            toControlOil.Value = fromControlOil.Value
        Next
    End Sub

    ''' <summary>
    ''' Adds 0.1 only to controls below max, e.g. with max 85 a value of 84.9 becomes 85.0 and 85.0
    ''' stays.
    ''' </summary>
    Public Sub AngleLineInc(ByVal line As ClassDrawIgnMap, ByVal nrControls As Byte, ByVal max As UInt32)
        Dim controlAngle As NumericUpDown
        For i As Byte = 1 To nrControls
            controlAngle = CType(line.Angle(i), NumericUpDown)
            If (controlAngle.Value < max) Then
                controlAngle.Value += 0.1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Subtracts 0.1 only where the value exceeds min, e.g. with min 0 a value of 0.1 drops to 0
    ''' and 0 stays.
    ''' </summary>
    Public Sub AngleLineDec(ByVal line As ClassDrawIgnMap, ByVal nrControls As Byte, ByVal min As Int32)
        Dim controlAngle As NumericUpDown
        For i As Byte = 1 To nrControls
            controlAngle = CType(line.Angle(i), NumericUpDown)
            If (controlAngle.Value > min) Then
                controlAngle.Value -= 0.1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Creates the row and lets the drawing method matching type place NrOfControls controls in
    ''' forma at left and top; a type matching no case returns a row with nothing drawn.
    ''' </summary>
    Public Function CreateMapLine(ByVal type As String, ByVal forma As GroupBox, ByVal left As Int32, ByVal top As Int32, ByVal NrOfControls As Int32) As ClassDrawIgnMap
        Dim mapLine As New ClassDrawIgnMap
        Select Case type
            Case "rpm"
                mapLine.DrawIgnRpm(forma, left, top, NrOfControls)
            Case "angle"
                mapLine.DrawIgnAngle(forma, left, top, NrOfControls)
            Case "tps"
                mapLine.DrawIgnTps(forma, left, top, NrOfControls)
            Case "oil"
                mapLine.DrawOil(forma, left, top, NrOfControls)
            Case "temp"
                mapLine.DrawTemp(forma, left, top, NrOfControls)
            Case "tps box"
                mapLine.DrawTpsBox(forma, left, top, NrOfControls)
            Case "tps horizontal"
                mapLine.DrawHorizontalTps(forma, left, top, NrOfControls)
        End Select

        Return mapLine
    End Function


End Module

Namespace My
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            ' The program ends when Form1 closes, even while other forms are still open.
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            ' The default Form1 instance becomes the main form, so it is the object other modules
            ' reach through the Form1 name.
            Me.MainForm = Global.DalveLin.Form1
        End Sub

    End Class
End Namespace
