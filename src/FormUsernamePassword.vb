Public Class FormUsernamePassword

    Public UsernamePasswordOK As Byte  'u pocentku je vynulovane, ked je ramec spracovany ako kontrolny a existuje uplna zhoda tak je =1

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click

        Dim AvrUsernameInput As String = Me.TextBoxUsername.Text
        Dim AvrPasswordInput As String = Me.TextBoxPassword.Text

        UsernamePasswordOK = 0
        If AvrUsername = AvrUsernameInput And AvrPassword = AvrPasswordInput Then
            AVR_ReadDeviceIdent()
            Form1.EnableAllFunctions(True)
            avrConnectStatus = 1
            'uzivatel je dovereny uz v buducnosti, aby sa nedostal k ostatnym tak ho zaznamename
            Dim oldStr As String
            Dim fileStorage As String = Environment.GetFolderPath(Environment.SpecialFolder.Templates)
            Dim filePath As String = fileStorage & "\heu02uspw.dat"
            Dim fileReader As System.IO.StreamReader
            fileReader = New System.IO.StreamReader(filePath)
            oldStr = fileReader.ReadToEnd
            fileReader.Close()
            fileReader = Nothing
            Dim fileWriter As New System.IO.StreamWriter(filePath, False)
            If oldStr.Length = 0 Then   '-appden ak netreba
                oldStr = AvrUsername & AvrPassword
            Else
                oldStr += AvrUsername & AvrPassword
            End If
            fileWriter.Write(oldStr)
            fileWriter.Close()
            fileWriter = Nothing
        End If
        Form1.Enabled = True
        Me.Close()
    End Sub

    Private Sub FormUsernamePassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Form1.Enabled = False
    End Sub

End Class
