<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the test steps on one thread with a message loop, where Form1 lives as the program starts
''' it, with a stand-in unit in a temporary folder.
''' </summary>
Module Ui
    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Public ReadOnly TrustFile As String = IO.Path.Combine(Folder, "Templates", "heu02uspw.dat")
    Private main As Form1
    Private units As Integer

    Public ReadOnly Property Form As Form1
        Get
            Return main
        End Get
    End Property

    Public Sub Run(ByVal steps As Action)
        If main Is Nothing Then Start()
        Dim failure As Exception = Nothing
        Dim done As New Threading.ManualResetEvent(False)
        main.BeginInvoke(Sub()
                             Try
                                 steps()
                             Catch ex As Exception
                                 failure = ex
                             End Try
                             done.Set()
                         End Sub)
        If Not done.WaitOne(60000) Then
            ' a dialog that the steps did not expect: close it, so that the other tests can run
            main.Invoke(Sub() Application.OpenForms.Cast(Of Form)().First(Function(f) f.Modal).Close())
            done.WaitOne()
            failure = New TimeoutException("A dialog was left open.")
        End If
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Private Sub Start()
        Environment.SetEnvironmentVariable("XDG_TEMPLATES_DIR", IO.Path.GetDirectoryName(TrustFile))
        Environment.SetEnvironmentVariable("DALVELIN_UNIT", IO.Path.Combine(Folder, "none"))
        Dim shown As New Threading.ManualResetEvent(False)
        Dim thread As New Threading.Thread(Sub()
                                               main = Global.DalveLin.My.MyProject.Forms.Form1
                                               AddHandler main.Shown, Sub() shown.Set()
                                               Application.Run(main)
                                           End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        shown.WaitOne()
    End Sub

    ''' <summary>
    ''' Lets the program run until the condition holds, failing after the timeout.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10)
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition()
            If Now > until Then Throw New TimeoutException("The program did not get there.")
            Pump(0.02)
        End While
    End Sub

    Public Sub Pump(ByVal seconds As Double)
        Dim until As Date = Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < until
    End Sub

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' Runs the action, answering the dialog that it opens (a message box or an input box) with the
    ''' text given; returns the dialog's message.
    ''' </summary>
    Public Function Dialog(ByVal action As Action, Optional ByVal answer As String = Nothing) As String
        Dim message As String = Nothing
        Dim look As New Timer With {.Interval = 50}
        AddHandler look.Tick, Sub()
                                  Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                  If box Is Nothing Then Return
                                  look.Stop()
                                  Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                  message = If(text Is Nothing, box.Controls.OfType(Of Label)().First().Text, text.GetValue(box))
                                  If answer IsNot Nothing Then box.Controls.OfType(Of TextBox)().First().Text = answer
                                  CType(box.AcceptButton, Button).PerformClick()
                              End Sub
        look.Start()
        action()
        look.Stop()
        Return message
    End Function

    ''' <summary>
    ''' Plugs in a new unit once Form1 has seen the last one go. A trusted unit's username and
    ''' password stand in the trust file already; Form1 has unlocked it on return.
    ''' </summary>
    Public Function Plug(Optional ByVal trusted As Boolean = True) As String
        Unplug()
        units += 1
        Dim unit As String = IO.Path.Combine(Folder, "unit" & units)
        IO.Directory.CreateDirectory(unit)
        IO.File.WriteAllText(IO.Path.Combine(unit, "username.txt"), "user" & units & vbLf)
        IO.File.WriteAllText(IO.Path.Combine(unit, "password.txt"), "secret" & units)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(TrustFile))
        If trusted Then IO.File.AppendAllText(TrustFile, "user" & units & "secret" & units)
        Environment.SetEnvironmentVariable("DALVELIN_UNIT", unit)
        If trusted Then WaitFor(Function() main.GroupBoxUnit.Enabled)
        Return unit
    End Function

    Public Sub Unplug()
        Dim unit As String = Environment.GetEnvironmentVariable("DALVELIN_UNIT")
        If IO.Directory.Exists(unit) Then IO.Directory.Delete(unit, True)
        WaitFor(Function() main.LabelConnect.Text = "Unit not connected")
    End Sub

    Public Function Point(ByVal line As Collection, ByVal k As Integer) As NumericUpDown
        Return line(k)
    End Function
End Module
