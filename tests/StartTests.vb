''' <summary>
''' Checks, on a fresh window with no saved settings, the first-run defaults and layout, the
''' settings dialog, and saving on Back. Also checks the poll interval following window focus, and
''' the TurnGauge and settings-file routines. The dialog tests arm a timer before pressing, because
''' the press returns only once the dialog has closed.
''' </summary>
Public Class StartTests
    Inherits Panel

    <Fact>
    Sub FirstRunTakesDefaultsAndLaysOutThePanel()
        ' With no saved settings, the port is COM1 and the default limit is 200.
        Assert.Equal("COM1", Settings.ControllerPort)
        Assert.Equal(200, Settings.DefaultLimit)
        Assert.Equal("Save", UI.btnBack.Caption)
        Assert.True(UI.Gauge1.Visible)
        Assert.Equal(UI.Width, UI.Gauge1.Width)
        Assert.Equal(UI.btnTorque.Bottom, UI.Gauge1.Top)
        Assert.Equal(UI.btnCount.Top, UI.Gauge1.Bottom)
        ' A value given to a button laid out without one shows under its caption.
        Dim b As New TapButton With {.Value = ""}
        UI.Controls.Add(b)
        b.Height = 60
        b.Value = "5"
        Assert.True(b.Label2.Visible)
        Assert.Equal(3, b.Label1.Top)
        ' No controller has answered: START does not leave standby.
        Machine.MACHINEID = 0
        Down(UI.btnSTART)
        Assert.True(Machine.STANDBY)
    End Sub
End Class

Public Class SettingsTests
    Inherits Panel

    ''' <summary>Acts on the settings dialog once the panel has opened it.</summary>
    Shared Sub InDialog(ByVal act As Action(Of fSettings))
        ' Press(UI.btnSettings) does not return while the dialog is open, so this timer polls
        ' every 100 ms for a visible fSettings.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim d As fSettings = Application.OpenForms.OfType(Of fSettings)().FirstOrDefault(Function(f) f.Visible)
                               If d Is Nothing Then Exit Sub
                               ' Disposed before act, so the act runs on the dialog once.
                               t.Dispose()
                               act(d)
                           End Sub
        t.Start()
    End Sub

    <Fact>
    Sub OkSavesAndAppliesCancelChangesNothing()
        Dim shown As String = ""
        InDialog(Sub(d)
                     shown = d.ComboBox1.Items.Count & " " & d.ComboBox1.Text & " " & d.ComboBox2.Text & " " & d.lblVersion.Text
                     d.ComboBox1.Text = "COM7" : d.ComboBox2.Text = "150" : d.Button1.PerformClick()
                 End Sub)
        ' Emptied so that the status set by reopening the port shows below.
        Machine.STATUSSTRING = ""
        Press(UI.btnSettings)
        Assert.Equal("99 COM1 200 Version " & Settings.GetVersion(), shown)
        Assert.Equal("COM7", Settings.ControllerPort)
        Assert.Equal(150, Settings.DefaultLimit)
        Assert.Equal("COM7", GetSetting(App, "Settings", "COM Port"))
        Assert.Equal("150", GetSetting(App, "Settings", "Default Torque Limit"))
        ' The port is opened again under the new name, which does not exist here.
        Assert.Null(Machine.SerialPort)
        Assert.NotEqual("", Machine.STATUSSTRING)

        InDialog(Sub(d)
                     shown = d.ComboBox1.Items.Count & " " & d.ComboBox1.Text & " " & d.ComboBox2.Text
                     ' Button2 closes the dialog with the changes thrown away. The saved port and
                     ' limit must still be COM7 and 150.
                     d.ComboBox1.Text = "COM9" : d.ComboBox2.Text = "50" : d.Button2.PerformClick()
                 End Sub)
        Press(UI.btnSettings)
        Assert.Equal("99 COM7 150", shown)
        Assert.Equal("COM7", Settings.ControllerPort)
        Assert.Equal(150, Settings.DefaultLimit)
        Assert.Equal("COM7", GetSetting(App, "Settings", "COM Port"))
    End Sub
End Class

Public Class SaveTests
    Inherits Panel

    <Fact>
    Sub SaveWritesTheChartExitsAndTheBoundsComeBack()
        Machine.TRQCHART = "1.0" & vbTab & "RH" & vbTab & "80" & vbCrLf
        ' Removed first, so that the read below can only find what Save writes now.
        File.Delete(Path.Combine(Environ("TEMP"), "trqchart.txt"))
        ' These bounds must come back in the next Form1.
        Main.SetBounds(10, 20, 300, 350)
        Press(UI.btnBack)
        Assert.Equal(Machine.TRQCHART, File.ReadAllText(Path.Combine(Environ("TEMP"), "trqchart.txt")))
        File.Delete(Path.Combine(Environ("TEMP"), "trqchart.txt"))
        Assert.False(Main.Visible)
        ' A new window reads the saved bounds when shown, and Using disposes it.
        Using again As New Form1()
            again.Show()
            Assert.Equal(New Drawing.Rectangle(10, 20, 300, 350), again.Bounds)
        End Using
    End Sub

    <Fact>
    Sub FocusSetsThePollInterval()
        ' Losing focus slows the poll to 1000 ms, and regaining it restores 75 ms.
        Raise(Main, "OnDeactivate", EventArgs.Empty)
        Assert.Equal(1000, UI.Timer1.Interval)
        Raise(Main, "OnActivated", EventArgs.Empty)
        Assert.Equal(75, UI.Timer1.Interval)
    End Sub
End Class

''' <summary>Parts from other versions that this panel does not use.</summary>
Public Class KeptTests
    Inherits Panel

    <Fact>
    Sub TurnGaugeTakesTheDisplaysDpi()
        Dim g As New TurnGauge()
        UI.Controls.Add(g)
        ' After ResizeControl, DPI is 96 and lblZero uses the panel's font size.
        g.ResizeControl()
        Assert.Equal(96, Machine.DPI)
        Assert.Equal(UI.Font.Size, g.lblZero.Font.Size)
    End Sub

    <Fact>
    Sub SettingsFileKeepsLockValves()
        Settings.GetAppPath()
        ' LockValves written under [Settings] must survive GetSettings then SaveSettings. The file
        ' is deleted before the assert, so a failure leaves no file.
        File.WriteAllLines(Settings.AppPath & "settings.txt", {"[Settings]", "LockValves=True"})
        Settings.GetSettings()
        Settings.SaveSettings()
        Dim lines As String() = File.ReadAllLines(Settings.AppPath & "settings.txt")
        File.Delete(Settings.AppPath & "settings.txt")
        Assert.Contains("LockValves=True", lines)
    End Sub
End Class
