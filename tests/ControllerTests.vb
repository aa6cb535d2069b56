''' <summary>
''' Jobs that talk to the controller, through Machine's own serial port; the test plays the
''' controller on the far end of the pty pair.
''' </summary>
Public Class ControllerTests
    Inherits Panel

    <Fact>
    Sub ConnectResetsTheControllerAndNamesIt()
        Connect("0,100,100,2,0")
        Assert.Contains("0$R$", Received())
        Assert.Equal("Connected to ERV-750", UI.btnStatus.Caption)
        ' A direction write that fails on machine 3 closes the port; later ticks open it again.
        Send("0,100,100,3,0")
        Tick()
        Down(UI.btnSTART)
        Machine.SerialPort.BaseStream.Close()
        Tick(7)
        Assert.True(Machine.SerialPort.IsOpen)
        Assert.Equal("Connected to TM-7HD", UI.btnStatus.Caption)
    End Sub

    <Fact>
    Sub FramesFillTheReadOutAndSilenceTimesOut()
        Connect("432,200,100,2,0")
        Machine.SETPT = 200
        Tick(2)
        ' (|200 - 100| - 35) * 2 = 130 of 200, at 432 / 43.2 = 10 turns.
        Assert.Equal({"130", "130", "200", "10.0", "?", "EXER"}, {UI.btnTorque.Value, UI.btnHighest.Value, UI.btnLimit.Value, UI.btnCount.Value, UI.btnDirection.Value, UI.btnMode.Value})
        Assert.Equal(CInt(UI.Gauge1.Width * 0.65), UI.Gauge1.pnlValue.Width)
        Send("108,300,100,0")
        Tick(6)
        ' Four fields are machine 1: (200 - 35) * 2 = 330 is held to the limit; 108 / 10.8 turns.
        Assert.Equal({"200", "10.0", "Connected to ERV-750."}, {UI.btnTorque.Value, UI.btnCount.Value, UI.btnStatus.Caption})
        Assert.Equal(UI.Gauge1.Width, UI.Gauge1.pnlValue.Width)
        ' The torque read-out, a tick behind the gauge, holds its peak for a second, then follows.
        Send("108,100,100,0")
        Tick(14)
        Assert.Equal("200", UI.btnTorque.Value)
        Tick()
        Assert.Equal("0", UI.btnTorque.Value)
        Send("")
        Received()
        Tick(12)
        Assert.Equal(0, Machine.MACHINEID)
        Assert.Equal("Waiting to connect...", UI.btnStatus.Caption)
        Assert.Contains("0$", Received())
    End Sub

    <Fact>
    Sub StartRunsOnePassOfTheCycleAndStopEndsIt()
        Connect("0,100,100,2,0")
        Machine.SETPTATTEMPT = 0
        ' Standby blinks START every 20 ticks; seven have passed.
        Tick(3)
        Assert.Equal(Drawing.Color.White, UI.btnSTART.BackColor)
        Tick(10)
        Assert.Equal(Drawing.Color.LightGreen, UI.btnSTART.BackColor)
        Down(UI.btnSTART)
        Tick(7)
        Assert.Equal("STOP", UI.btnSTART.Caption)
        Assert.Equal("Trying RH... Set Point=50", UI.btnStatus.Caption)
        Assert.Contains("0$E1$", Received())
        ' Stalls at the set point, so the next try is the other way.
        Send("0,185,100,2,3")
        Tick()
        Send("0,120,100,2,3")
        Tick(7)
        Assert.Equal("Trying LH... Set Point= 50", UI.btnStatus.Caption)
        Assert.Contains("0$D1$", Received())
        ' Three turns free: LH is the operating direction, run on to a stall at the limit switch.
        Send("-130,120,100,2,3")
        Tick()
        Assert.Equal("LH", UI.btnDirection.Value)
        Send("-300,100,100,2,1")
        Tick()
        Assert.Equal("50 @ -6.9", UI.btnStatus.Caption)
        ' Reverses one turn at the full limit, then goes forward again.
        Tick(6)
        Send("-280,120,100,2,3")
        Tick()
        Assert.StartsWith("Reversing", UI.btnStatus.Caption)
        Dim sent As String = Received()
        Assert.Contains("0$E1$", sent)
        Assert.Contains("L155$", sent)
        Send("-250,120,100,2,3")
        Tick(7)
        Assert.Contains("0$D1$", Received())
        Down(UI.btnSTART)
        Tick()
        Assert.Equal("START", UI.btnSTART.Caption)
        Assert.StartsWith("0$", Received())
    End Sub

    <Fact>
    Sub TransducerErrorAndInsufficientTorqueStopTheMachine()
        ' The error comes as a stall's stop ends, and that tick sends no next direction.
        Connect("0,100,100,3,3")
        Down(UI.btnSTART)
        Tick(7)
        Send("0,100,100,3,1")
        Tick()
        Send("0,100,10,3,3")
        Received()
        Tick(6)
        Assert.DoesNotContain("D1$", Received())
        Assert.True(Machine.STANDBY)
        Assert.Equal("TRANSDUCER ERROR", UI.Gauge1.Caption)
        ' A press with the error latched only clears it.
        Down(UI.btnSTART)
        Assert.Equal(0, Machine.ERRCODE)
        Assert.True(Machine.STANDBY)
        Send("0,100,100,2,1")
        Machine.SETPT = Machine.LIMIT
        Machine.SETPTATTEMPT = 1
        Down(UI.btnSTART)
        Tick(8)
        Assert.True(Machine.STANDBY)
        Assert.Equal("INSUFFICIENT TRQ", UI.Gauge1.Caption)
    End Sub

    <Fact>
    Sub ResetStopsTakesTheDefaultLimitAndZeroesTheCount()
        Connect("500,100,100,2,0")
        Settings.DefaultLimit = 150
        Machine.LIMIT = 400
        Machine.MODE = "MAN"
        UI.Gauge1.Caption = "INSUFFICIENT TRQ"
        Received()
        Press(UI.btnReset)
        Assert.Contains("0$R$", Received())
        Assert.Equal({150, 0}, {Machine.LIMIT, Machine.COUNT})
        Assert.Equal("EXER", Machine.MODE)
        Assert.Equal("", UI.Gauge1.Caption)
    End Sub

    <Fact>
    Sub JogRunsWhileHeldAndTheJogCountDisablesADirection()
        Connect("0,100,100,2,0")
        Down(UI.btnJogRH)
        Tick(6)
        Assert.Contains("0$E1$", Received())
        Up(UI.btnJogRH)
        Assert.True(Machine.STANDBY)
        Assert.StartsWith("0$", Received())
        Down(UI.btnJogLH)
        Tick(6)
        Assert.Contains("0$D1$", Received())
        Up(UI.btnJogLH)
        ' Machines above 2 get one pulse a press, and the third net jog one way disables it.
        Send("0,100,100,3,0")
        Tick(6)
        Down(UI.btnJogRH)
        Tick(6)
        Assert.Contains("E1$0$", Received())
        For i As Integer = 1 To 3
            Down(UI.btnJogRH)
            Up(UI.btnJogRH)
        Next
        Assert.False(UI.btnJogRH.Enabled)
        Down(UI.btnJogLH)
        Assert.True(UI.btnJogRH.Enabled)
    End Sub
End Class
