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
        FarFrame = ""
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
            Threading.Thread.Sleep(40)
            Raise(UI.Timer1, "OnTick", EventArgs.Empty)
        Next
    End Sub

    ' The controller's end of the line (SIM): a thread sends FarFrame every 20 ms, as a controller
    ' does, and keeps what the program sends.
    Shared FarPort As IO.Ports.SerialPort
    Shared FarFrame As String = ""
    Shared ReadOnly FarGot As New Text.StringBuilder

    Shared Sub Stream()
        Do
            SyncLock FarGot
                If FarPort.BytesToRead > 0 Then FarGot.Append(FarPort.ReadExisting())
            End SyncLock
            If FarFrame <> "" Then FarPort.Write(FarFrame & "$")
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Sends a frame from now on (none if empty) and lets the old ones pass.</summary>
    Shared Sub Send(ByVal frame As String)
        If FarPort Is Nothing Then
            FarPort = New IO.Ports.SerialPort("SIM", 57600)
            FarPort.Open()
            Dim t As New Threading.Thread(AddressOf Stream) With {.IsBackground = True}
            t.Start()
        End If
        FarFrame = frame
        Threading.Thread.Sleep(100)
    End Sub

    ''' <summary>What the program has sent since the last call.</summary>
    Shared Function Received() As String
        Threading.Thread.Sleep(60)
        SyncLock FarGot
            Received = FarGot.ToString()
            FarGot.Length = 0
        End SyncLock
    End Function

    ''' <summary>The first tick opens COM1 and resets; after seven the stop's delay is over.</summary>
    Sub Connect(ByVal frame As String)
        Send(frame)
        Received()
        Tick(7)
    End Sub
End Class
