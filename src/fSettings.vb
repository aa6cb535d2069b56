Public Class fSettings

    Private Sub fSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lists COM1 to COM99 whether or not the port exists. Load runs at every ShowDialog.
        ComboBox1.Items.Clear()
        For i = 1 To 99
            ComboBox1.Items.Add("COM" & i)
        Next
        ' Setting Text also shows a saved value that is not in the list.
        ComboBox1.Text = ControllerPort
        ComboBox2.Text = DefaultLimit
        lblVersion.Text = "Version " & GetVersion()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Save changes and return to main window
        SaveSetting(My.Application.Info.AssemblyName, "Settings", "COM Port", ComboBox1.Text)
        SaveSetting(My.Application.Info.AssemblyName, "Settings", "Default Torque Limit", ComboBox2.Text)
        ControllerPort = ComboBox1.Text
        DefaultLimit = ComboBox2.Text

        Me.Close()
    End Sub

    ''' <summary>
    ''' Registry and module values are left unchanged.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'No save changes and close
        Me.Close()
    End Sub
End Class
