Public Class Form1

    '*******************************************************
    ' Main form
    '*******************************************************

    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' bring timer back to tick every 0.075s when this window has focus
        ControllerUI.Timer1.Interval = 75
    End Sub

    Private Sub Form1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' reduce timer to tick every 1s when focus lost
        ControllerUI.Timer1.Interval = 1000
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only normal bounds are stored, since a minimized or maximized window would save a
        ' position and size that make no sense on the next start.
        If Me.WindowState = FormWindowState.Normal Then
            SaveSetting(My.Application.Info.AssemblyName, "Settings", "WindowLeft", Me.Left)
            SaveSetting(My.Application.Info.AssemblyName, "Settings", "WindowTop", Me.Top)
            SaveSetting(My.Application.Info.AssemblyName, "Settings", "WindowWidth", Me.Width)
            SaveSetting(My.Application.Info.AssemblyName, "Settings", "WindowHeight", Me.Height)
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' load user settings

        ControllerPort = GetSetting(My.Application.Info.AssemblyName, "Settings", "COM Port", "COM1")
        DefaultLimit = CInt(GetSetting(My.Application.Info.AssemblyName, "Settings", "Default Torque Limit", "200"))

        ' The current bounds are the defaults, so the first run keeps the designer size.
        ' Mono centres the window after Load unless the start position is manual.
        Me.StartPosition = FormStartPosition.Manual
        Me.Left = CInt(GetSetting(My.Application.Info.AssemblyName, "Settings", "WindowLeft", Me.Left))
        Me.Top = CInt(GetSetting(My.Application.Info.AssemblyName, "Settings", "WindowTop", Me.Top))
        Me.Width = CInt(GetSetting(My.Application.Info.AssemblyName, "Settings", "WindowWidth", Me.Width))
        Me.Height = CInt(GetSetting(My.Application.Info.AssemblyName, "Settings", "WindowHeight", Me.Height))

        ' Pull a negative saved position back on screen, so a saved Left of -1200 becomes 0.
        If Me.Left < 0 Then Me.Left = 0
        If Me.Top < 0 Then Me.Top = 0

        ' The panel's back button doubles as Save and is handled in ControllerUI_BackClick.
        ControllerUI.btnBack.Caption = "Save"
    End Sub

    Private Sub ControllerUI_BackClick() Handles ControllerUI.BackClick
        Dim temp As String = System.Environment.GetEnvironmentVariable("TEMP")
        temp &= "\trqchart.txt"

        'Write the torque chart to a file in users TEMP folder
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(temp)
        sw.Write(TRQCHART)
        sw.Close()

        ' Exit raises FormClosing, so the window bounds are saved on this path too.
        Application.Exit()
    End Sub
    Private Sub ControllerUI_SettingsClick() Handles ControllerUI.SettingsClick
        fSettings.ShowDialog()
    End Sub
End Class
