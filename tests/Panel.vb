<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a new main window, made and shown as the program does, with no saved settings.
''' Its timers are stopped: the test ticks the panel itself. Settings are removed afterwards.
''' </summary>
Public MustInherit Class Panel
    Implements IDisposable
    Protected Main As Form1
    Protected UI As ControllerUI
    Protected Const App As String = "Controller"

    Sub New()
        Environment.CurrentDirectory = If(Environment.GetEnvironmentVariable("LINE_DIR"), Environment.CurrentDirectory)
        ClearSettings()
        Machine.CloseSerialPort()
        Main = New Form1()
        UI = Main.ControllerUI
        UI.Timer1.Enabled = False
        Main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Machine.CloseSerialPort()
        Main.Dispose()
        ' Takes up the quit message that Save's Application.Exit leaves for this thread.
        Application.DoEvents()
        ClearSettings()
    End Sub

    Shared Sub ClearSettings()
        Try
            DeleteSetting(App)
        Catch
        End Try
    End Sub

    Shared Sub Raise(ByVal target As Object, ByVal name As String, ByVal e As EventArgs)
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {e.GetType()}, Nothing).Invoke(target, New Object() {e})
    End Sub

    Shared Sub Press(ByVal c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    Shared Sub Down(ByVal c As Control)
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Shared Sub Up(ByVal c As Control)
        Raise(c, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Sub Tick(Optional ByVal times As Integer = 1)
        For i As Integer = 1 To times
            Raise(UI.Timer1, "OnTick", EventArgs.Empty)
        Next
    End Sub
End Class
