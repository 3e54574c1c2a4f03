<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.GroupBoxMap1 = New System.Windows.Forms.GroupBox()
        Me.GroupBoxMap2 = New System.Windows.Forms.GroupBox()
        Me.GroupBoxCompensation = New System.Windows.Forms.GroupBox()
        Me.GroupBoxSettings = New System.Windows.Forms.GroupBox()
        Me.GroupBoxTools = New System.Windows.Forms.GroupBox()
        Me.GroupBoxUnit = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.StaticAngle = New System.Windows.Forms.NumericUpDown()
        Me.RevLimit1 = New System.Windows.Forms.NumericUpDown()
        Me.RevLimit2 = New System.Windows.Forms.NumericUpDown()
        Me.IgnitionMap = New System.Windows.Forms.NumericUpDown()
        Me.NrIgnPointsMap1 = New System.Windows.Forms.NumericUpDown()
        Me.NrIgnPointsMap2 = New System.Windows.Forms.NumericUpDown()
        Me.Advance = New System.Windows.Forms.NumericUpDown()
        Me.MapSwitch = New System.Windows.Forms.CheckBox()
        Me.ButtonCopyMap = New System.Windows.Forms.Button()
        Me.ButtonMap1Inc = New System.Windows.Forms.Button()
        Me.ButtonMap1Dec = New System.Windows.Forms.Button()
        Me.ButtonMap2Inc = New System.Windows.Forms.Button()
        Me.ButtonMap2Dec = New System.Windows.Forms.Button()
        Me.ButtonRead = New System.Windows.Forms.Button()
        Me.ButtonWrite = New System.Windows.Forms.Button()
        Me.ButtonDescription = New System.Windows.Forms.Button()
        Me.ButtonMonitor = New System.Windows.Forms.Button()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.LabelReadProgress = New System.Windows.Forms.Label()
        Me.LabelConnect = New System.Windows.Forms.Label()
        Me.LabelDevice = New System.Windows.Forms.Label()
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBoxMap1.SuspendLayout()
        Me.GroupBoxMap2.SuspendLayout()
        Me.GroupBoxCompensation.SuspendLayout()
        Me.GroupBoxSettings.SuspendLayout()
        Me.GroupBoxTools.SuspendLayout()
        Me.GroupBoxUnit.SuspendLayout()
        CType(Me.StaticAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RevLimit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RevLimit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IgnitionMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NrIgnPointsMap1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NrIgnPointsMap2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Advance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxMap1
        '
        Me.GroupBoxMap1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxMap1.Name = "GroupBoxMap1"
        Me.GroupBoxMap1.Size = New System.Drawing.Size(1105, 80)
        Me.GroupBoxMap1.TabIndex = 0
        Me.GroupBoxMap1.Text = "Ignition map #1"
        Me.GroupBoxMap1.TabStop = False
        '
        'GroupBoxMap2
        '
        Me.GroupBoxMap2.Location = New System.Drawing.Point(5, 88)
        Me.GroupBoxMap2.Name = "GroupBoxMap2"
        Me.GroupBoxMap2.Size = New System.Drawing.Size(1105, 80)
        Me.GroupBoxMap2.TabIndex = 1
        Me.GroupBoxMap2.Text = "Ignition map #2"
        Me.GroupBoxMap2.TabStop = False
        '
        'GroupBoxCompensation
        '
        Me.GroupBoxCompensation.Location = New System.Drawing.Point(5, 171)
        Me.GroupBoxCompensation.Name = "GroupBoxCompensation"
        Me.GroupBoxCompensation.Size = New System.Drawing.Size(1105, 80)
        Me.GroupBoxCompensation.TabIndex = 2
        Me.GroupBoxCompensation.Text = "Compensation map"
        Me.GroupBoxCompensation.TabStop = False
        '
        'GroupBoxSettings
        '
        Me.GroupBoxSettings.Controls.Add(Me.Label1)
        Me.GroupBoxSettings.Controls.Add(Me.Label2)
        Me.GroupBoxSettings.Controls.Add(Me.Label3)
        Me.GroupBoxSettings.Controls.Add(Me.Label4)
        Me.GroupBoxSettings.Controls.Add(Me.Label5)
        Me.GroupBoxSettings.Controls.Add(Me.Label6)
        Me.GroupBoxSettings.Controls.Add(Me.Label7)
        Me.GroupBoxSettings.Controls.Add(Me.StaticAngle)
        Me.GroupBoxSettings.Controls.Add(Me.RevLimit1)
        Me.GroupBoxSettings.Controls.Add(Me.RevLimit2)
        Me.GroupBoxSettings.Controls.Add(Me.IgnitionMap)
        Me.GroupBoxSettings.Controls.Add(Me.NrIgnPointsMap1)
        Me.GroupBoxSettings.Controls.Add(Me.NrIgnPointsMap2)
        Me.GroupBoxSettings.Controls.Add(Me.Advance)
        Me.GroupBoxSettings.Controls.Add(Me.MapSwitch)
        Me.GroupBoxSettings.Location = New System.Drawing.Point(5, 256)
        Me.GroupBoxSettings.Name = "GroupBoxSettings"
        Me.GroupBoxSettings.Size = New System.Drawing.Size(210, 240)
        Me.GroupBoxSettings.TabIndex = 3
        Me.GroupBoxSettings.Text = "Settings"
        Me.GroupBoxSettings.TabStop = False
        '
        'GroupBoxTools
        '
        Me.GroupBoxTools.Controls.Add(Me.ButtonCopyMap)
        Me.GroupBoxTools.Controls.Add(Me.ButtonMap1Inc)
        Me.GroupBoxTools.Controls.Add(Me.ButtonMap1Dec)
        Me.GroupBoxTools.Controls.Add(Me.ButtonMap2Inc)
        Me.GroupBoxTools.Controls.Add(Me.ButtonMap2Dec)
        Me.GroupBoxTools.Location = New System.Drawing.Point(220, 256)
        Me.GroupBoxTools.Name = "GroupBoxTools"
        Me.GroupBoxTools.Size = New System.Drawing.Size(115, 150)
        Me.GroupBoxTools.TabIndex = 4
        Me.GroupBoxTools.Text = "Map tools"
        Me.GroupBoxTools.TabStop = False
        '
        'GroupBoxUnit
        '
        Me.GroupBoxUnit.Controls.Add(Me.ButtonRead)
        Me.GroupBoxUnit.Controls.Add(Me.ButtonWrite)
        Me.GroupBoxUnit.Controls.Add(Me.ButtonDescription)
        Me.GroupBoxUnit.Controls.Add(Me.ButtonMonitor)
        Me.GroupBoxUnit.Controls.Add(Me.ProgressBar)
        Me.GroupBoxUnit.Controls.Add(Me.LabelReadProgress)
        Me.GroupBoxUnit.Location = New System.Drawing.Point(5, 570)
        Me.GroupBoxUnit.Name = "GroupBoxUnit"
        Me.GroupBoxUnit.Size = New System.Drawing.Size(1105, 58)
        Me.GroupBoxUnit.TabIndex = 5
        Me.GroupBoxUnit.Text = "Unit"
        Me.GroupBoxUnit.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Static angle [deg]:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Rev limit 1 [RPM]:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Rev limit 2 [RPM]:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Ignition map:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Points map #1:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Points map #2:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Advance [deg]:"
        '
        'StaticAngle
        '
        Me.StaticAngle.DecimalPlaces = 1
        Me.StaticAngle.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.StaticAngle.Location = New System.Drawing.Point(120, 20)
        Me.StaticAngle.Name = "StaticAngle"
        Me.StaticAngle.Size = New System.Drawing.Size(80, 20)
        Me.StaticAngle.TabIndex = 13
        Me.StaticAngle.Maximum = New Decimal(New Integer() {85, 0, 0, 0})
        Me.StaticAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RevLimit1
        '
        Me.RevLimit1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RevLimit1.Location = New System.Drawing.Point(120, 46)
        Me.RevLimit1.Name = "RevLimit1"
        Me.RevLimit1.Size = New System.Drawing.Size(80, 20)
        Me.RevLimit1.TabIndex = 14
        Me.RevLimit1.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.RevLimit1.Minimum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.RevLimit1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RevLimit1.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'RevLimit2
        '
        Me.RevLimit2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RevLimit2.Location = New System.Drawing.Point(120, 72)
        Me.RevLimit2.Name = "RevLimit2"
        Me.RevLimit2.Size = New System.Drawing.Size(80, 20)
        Me.RevLimit2.TabIndex = 15
        Me.RevLimit2.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.RevLimit2.Minimum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.RevLimit2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RevLimit2.Value = New Decimal(New Integer() {8000, 0, 0, 0})
        '
        'IgnitionMap
        '
        Me.IgnitionMap.Location = New System.Drawing.Point(120, 98)
        Me.IgnitionMap.Name = "IgnitionMap"
        Me.IgnitionMap.Size = New System.Drawing.Size(80, 20)
        Me.IgnitionMap.TabIndex = 16
        Me.IgnitionMap.Maximum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.IgnitionMap.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.IgnitionMap.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.IgnitionMap.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NrIgnPointsMap1
        '
        Me.NrIgnPointsMap1.Location = New System.Drawing.Point(120, 124)
        Me.NrIgnPointsMap1.Name = "NrIgnPointsMap1"
        Me.NrIgnPointsMap1.Size = New System.Drawing.Size(80, 20)
        Me.NrIgnPointsMap1.TabIndex = 17
        Me.NrIgnPointsMap1.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NrIgnPointsMap1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NrIgnPointsMap1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NrIgnPointsMap1.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'NrIgnPointsMap2
        '
        Me.NrIgnPointsMap2.Location = New System.Drawing.Point(120, 150)
        Me.NrIgnPointsMap2.Name = "NrIgnPointsMap2"
        Me.NrIgnPointsMap2.Size = New System.Drawing.Size(80, 20)
        Me.NrIgnPointsMap2.TabIndex = 18
        Me.NrIgnPointsMap2.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NrIgnPointsMap2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NrIgnPointsMap2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NrIgnPointsMap2.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Advance
        '
        Me.Advance.DecimalPlaces = 1
        Me.Advance.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Advance.Location = New System.Drawing.Point(120, 176)
        Me.Advance.Name = "Advance"
        Me.Advance.Size = New System.Drawing.Size(80, 20)
        Me.Advance.TabIndex = 19
        Me.Advance.Maximum = New Decimal(New Integer() {127, 0, 0, 65536})
        Me.Advance.Minimum = New Decimal(New Integer() {128, 0, 0, -2147418112})
        Me.Advance.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MapSwitch
        '
        Me.MapSwitch.AutoSize = True
        Me.MapSwitch.Location = New System.Drawing.Point(11, 202)
        Me.MapSwitch.Name = "MapSwitch"
        Me.MapSwitch.Size = New System.Drawing.Size(80, 17)
        Me.MapSwitch.TabIndex = 20
        Me.MapSwitch.Text = "Map switch"
        Me.MapSwitch.UseVisualStyleBackColor = True
        '
        'ButtonCopyMap
        '
        Me.ButtonCopyMap.Location = New System.Drawing.Point(10, 20)
        Me.ButtonCopyMap.Name = "ButtonCopyMap"
        Me.ButtonCopyMap.Size = New System.Drawing.Size(95, 23)
        Me.ButtonCopyMap.TabIndex = 21
        Me.ButtonCopyMap.Text = "Map #1 -> #2"
        Me.ButtonCopyMap.UseVisualStyleBackColor = True
        '
        'ButtonMap1Inc
        '
        Me.ButtonMap1Inc.Location = New System.Drawing.Point(10, 45)
        Me.ButtonMap1Inc.Name = "ButtonMap1Inc"
        Me.ButtonMap1Inc.Size = New System.Drawing.Size(95, 23)
        Me.ButtonMap1Inc.TabIndex = 22
        Me.ButtonMap1Inc.Text = "Map #1 +0.1"
        Me.ButtonMap1Inc.UseVisualStyleBackColor = True
        '
        'ButtonMap1Dec
        '
        Me.ButtonMap1Dec.Location = New System.Drawing.Point(10, 70)
        Me.ButtonMap1Dec.Name = "ButtonMap1Dec"
        Me.ButtonMap1Dec.Size = New System.Drawing.Size(95, 23)
        Me.ButtonMap1Dec.TabIndex = 23
        Me.ButtonMap1Dec.Text = "Map #1 -0.1"
        Me.ButtonMap1Dec.UseVisualStyleBackColor = True
        '
        'ButtonMap2Inc
        '
        Me.ButtonMap2Inc.Location = New System.Drawing.Point(10, 95)
        Me.ButtonMap2Inc.Name = "ButtonMap2Inc"
        Me.ButtonMap2Inc.Size = New System.Drawing.Size(95, 23)
        Me.ButtonMap2Inc.TabIndex = 24
        Me.ButtonMap2Inc.Text = "Map #2 +0.1"
        Me.ButtonMap2Inc.UseVisualStyleBackColor = True
        '
        'ButtonMap2Dec
        '
        Me.ButtonMap2Dec.Location = New System.Drawing.Point(10, 120)
        Me.ButtonMap2Dec.Name = "ButtonMap2Dec"
        Me.ButtonMap2Dec.Size = New System.Drawing.Size(95, 23)
        Me.ButtonMap2Dec.TabIndex = 25
        Me.ButtonMap2Dec.Text = "Map #2 -0.1"
        Me.ButtonMap2Dec.UseVisualStyleBackColor = True
        '
        'ButtonRead
        '
        Me.ButtonRead.Location = New System.Drawing.Point(10, 20)
        Me.ButtonRead.Name = "ButtonRead"
        Me.ButtonRead.Size = New System.Drawing.Size(90, 25)
        Me.ButtonRead.TabIndex = 26
        Me.ButtonRead.Text = "Read"
        Me.ButtonRead.UseVisualStyleBackColor = True
        '
        'ButtonWrite
        '
        Me.ButtonWrite.Location = New System.Drawing.Point(105, 20)
        Me.ButtonWrite.Name = "ButtonWrite"
        Me.ButtonWrite.Size = New System.Drawing.Size(90, 25)
        Me.ButtonWrite.TabIndex = 27
        Me.ButtonWrite.Text = "Write"
        Me.ButtonWrite.UseVisualStyleBackColor = True
        '
        'ButtonDescription
        '
        Me.ButtonDescription.Location = New System.Drawing.Point(200, 20)
        Me.ButtonDescription.Name = "ButtonDescription"
        Me.ButtonDescription.Size = New System.Drawing.Size(90, 25)
        Me.ButtonDescription.TabIndex = 28
        Me.ButtonDescription.Text = "Description"
        Me.ButtonDescription.UseVisualStyleBackColor = True
        '
        'ButtonMonitor
        '
        Me.ButtonMonitor.Location = New System.Drawing.Point(295, 20)
        Me.ButtonMonitor.Name = "ButtonMonitor"
        Me.ButtonMonitor.Size = New System.Drawing.Size(90, 25)
        Me.ButtonMonitor.TabIndex = 29
        Me.ButtonMonitor.Text = "Monitor"
        Me.ButtonMonitor.UseVisualStyleBackColor = True
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(400, 22)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(300, 20)
        Me.ProgressBar.TabIndex = 30
        '
        'LabelReadProgress
        '
        Me.LabelReadProgress.AutoSize = True
        Me.LabelReadProgress.Location = New System.Drawing.Point(710, 25)
        Me.LabelReadProgress.Name = "LabelReadProgress"
        Me.LabelReadProgress.Size = New System.Drawing.Size(0, 13)
        Me.LabelReadProgress.TabIndex = 31
        '
        'LabelConnect
        '
        Me.LabelConnect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelConnect.Location = New System.Drawing.Point(10, 640)
        Me.LabelConnect.Name = "LabelConnect"
        Me.LabelConnect.Size = New System.Drawing.Size(180, 20)
        Me.LabelConnect.TabIndex = 32
        Me.LabelConnect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDevice
        '
        Me.LabelDevice.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelDevice.Location = New System.Drawing.Point(195, 640)
        Me.LabelDevice.Name = "LabelDevice"
        Me.LabelDevice.Size = New System.Drawing.Size(120, 20)
        Me.LabelDevice.TabIndex = 33
        Me.LabelDevice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDescription
        '
        Me.LabelDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelDescription.Location = New System.Drawing.Point(320, 640)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(150, 20)
        Me.LabelDescription.TabIndex = 34
        Me.LabelDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Chart1
        '
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.Location = New System.Drawing.Point(340, 262)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(385, 300)
        Me.Chart1.TabIndex = 35
        Series1.Name = "Series1"
        Me.Chart1.Series.Add(Series1)
        '
        'Chart2
        '
        Me.Chart2.ChartAreas.Add(ChartArea2)
        Me.Chart2.Location = New System.Drawing.Point(730, 262)
        Me.Chart2.Name = "Chart2"
        Me.Chart2.Size = New System.Drawing.Size(380, 300)
        Me.Chart2.TabIndex = 36
        Series2.Name = "Series2"
        Me.Chart2.Series.Add(Series2)
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 500
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1115, 670)
        Me.Controls.Add(Me.Chart2)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.LabelDescription)
        Me.Controls.Add(Me.LabelDevice)
        Me.Controls.Add(Me.LabelConnect)
        Me.Controls.Add(Me.GroupBoxUnit)
        Me.Controls.Add(Me.GroupBoxTools)
        Me.Controls.Add(Me.GroupBoxSettings)
        Me.Controls.Add(Me.GroupBoxCompensation)
        Me.Controls.Add(Me.GroupBoxMap2)
        Me.Controls.Add(Me.GroupBoxMap1)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DalveLin - PSR-S02 calibration"
        Me.GroupBoxMap1.ResumeLayout(False)
        Me.GroupBoxMap2.ResumeLayout(False)
        Me.GroupBoxCompensation.ResumeLayout(False)
        Me.GroupBoxSettings.ResumeLayout(False)
        Me.GroupBoxSettings.PerformLayout()
        Me.GroupBoxTools.ResumeLayout(False)
        Me.GroupBoxUnit.ResumeLayout(False)
        Me.GroupBoxUnit.PerformLayout()
        CType(Me.StaticAngle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RevLimit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RevLimit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IgnitionMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NrIgnPointsMap1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NrIgnPointsMap2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Advance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxMap1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxMap2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxCompensation As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxSettings As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxTools As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxUnit As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents StaticAngle As System.Windows.Forms.NumericUpDown
    Friend WithEvents RevLimit1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents RevLimit2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents IgnitionMap As System.Windows.Forms.NumericUpDown
    Friend WithEvents NrIgnPointsMap1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NrIgnPointsMap2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Advance As System.Windows.Forms.NumericUpDown
    Friend WithEvents MapSwitch As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonCopyMap As System.Windows.Forms.Button
    Friend WithEvents ButtonMap1Inc As System.Windows.Forms.Button
    Friend WithEvents ButtonMap1Dec As System.Windows.Forms.Button
    Friend WithEvents ButtonMap2Inc As System.Windows.Forms.Button
    Friend WithEvents ButtonMap2Dec As System.Windows.Forms.Button
    Friend WithEvents ButtonRead As System.Windows.Forms.Button
    Friend WithEvents ButtonWrite As System.Windows.Forms.Button
    Friend WithEvents ButtonDescription As System.Windows.Forms.Button
    Friend WithEvents ButtonMonitor As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelReadProgress As System.Windows.Forms.Label
    Friend WithEvents LabelConnect As System.Windows.Forms.Label
    Friend WithEvents LabelDevice As System.Windows.Forms.Label
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Chart2 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
