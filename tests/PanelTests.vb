''' <summary>The panel's remaining jobs, pressed through its own buttons.</summary>
Public Class PanelTests
    Inherits Panel

    ''' <summary>
    ''' With COUNTMIN 0 and COUNTMAX 2, the presses take DIROPER from 0 to 1, then -1, then back to
    ''' 0, then 1 again.
    ''' </summary>
    <Fact>
    Sub DirectionStepsRoundAndBackToUnknownOnAShortRange()
        Machine.DIROPER = 0
        Machine.COUNTMIN = 0
        Machine.COUNTMAX = 2
        Dim seen As String = ""
        For i As Integer = 1 To 4
            Press(UI.btnDirection)
            seen &= Machine.DIROPER & " "
        Next
        ' With a range of 3, two presses from 1 come back to 1, so this cycle has two steps, not
        ' three.
        Machine.COUNTMAX = 3
        Press(UI.btnDirection)
        Press(UI.btnDirection)
        Assert.Equal("1 -1 0 1 1", seen & Machine.DIROPER)
    End Sub

    <Fact>
    Sub ModeStepsRoundWithErvxOnlyOnMachine6AndSetsItsIncrements()
        Dim seen As String = ""
        ' On machine 2 the first press goes to EMER. On machine 6 the presses go MAN, ERVX, EXER
        ' and back to EMER, and each mode sets its own increment, attempts and reversal turns.
        For Each id As Integer In {2, 6, 6, 6, 6}
            Machine.MACHINEID = id
            Press(UI.btnMode)
            seen &= String.Join(" ", Machine.MODE, Machine.LIMITINCR, Machine.SETPTATTEMPTS, Machine.REVTURNS_SH, Machine.REVTURNS_LG) & "|"
        Next
        ' MAN has no values of its own and keeps EMER's.
        Assert.Equal("EMER 100 1 0.75 1.5|MAN 100 1 0.75 1.5|ERVX 100 2 1 3|EXER 50 2 1 3|EMER 100 1 0.75 1.5|", seen)
        ' On machine 2, two presses from EMER reach EXER through MAN, passing over ERVX.
        Machine.MACHINEID = 2
        Press(UI.btnMode)
        Press(UI.btnMode)
        Assert.Equal("EXER", Machine.MODE)
    End Sub

    <Fact>
    Sub LimitPanelShowsAndHidesAfterTwoSecondsOrASecondTap()
        ' The first press shows the limit panel and sets Timer2 to 2000 ms. A second press hides
        ' the panel.
        Press(UI.btnLimit)
        Assert.True(UI.Panel1.Visible)
        Assert.Equal(2000, UI.Timer2.Interval)
        Press(UI.btnLimit)
        Assert.False(UI.Panel1.Visible)
        Press(UI.btnLimit)
        ' Raising Timer2's tick at once, with no two-second wait, must hide the panel and stop
        ' that timer.
        Raise(UI.Timer2, "OnTick", EventArgs.Empty)
        Assert.False(UI.Panel1.Visible)
        Assert.False(UI.Timer2.Enabled)
    End Sub

    <Fact>
    Sub LimitUpOnlyAfterInsufficientTorqueInExerCappedAndDownFloored()
        Machine.MODE = "EXER"
        Machine.SetMode()
        Machine.LIMIT = 200
        Machine.MAXLIMIT = 750
        Machine.INSUFTRQ = False
        ' In EXER the limit rises only when INSUFTRQ is set. It goes from 200 to 250 by EXER's
        ' step of 50, and the flag is cleared.
        Press(UI.picLimitUp)
        Assert.Equal(200, Machine.LIMIT)
        Machine.INSUFTRQ = True
        Press(UI.picLimitUp)
        Assert.Equal(250, Machine.LIMIT)
        Assert.False(Machine.INSUFTRQ)
        ' 730 + 50 = 780, which is capped at MAXLIMIT, 750.
        Machine.LIMIT = 730
        Machine.INSUFTRQ = True
        Press(UI.picLimitUp)
        Assert.Equal(750, Machine.LIMIT)
        ' EMER steps by 100, so the limit goes from 200 to 300.
        Machine.MODE = "EMER"
        Machine.SetMode()
        Machine.LIMIT = 200
        Press(UI.picLimitUp)
        Assert.Equal(300, Machine.LIMIT)
        ' Two presses down from 150 both end at 100.
        Machine.LIMIT = 150
        Press(UI.picLimitDn)
        Press(UI.picLimitDn)
        Assert.Equal(100, Machine.LIMIT)
    End Sub

    <Fact>
    Sub HighestIsClearedByATap()
        Machine.HIGHEST_CUR = 99
        Press(UI.btnHighest)
        Assert.Equal(0, Machine.HIGHEST_CUR)
    End Sub

    <Fact>
    Sub CountIsZeroedByATap()
        ' The far end keeps sending count 500. After a tap, the read-out shows 0.0 on the next
        ' tick, while Machine.COUNT still holds 500.
        Connect("500,100,100,2,0")
        Press(UI.btnCount)
        Tick()
        Assert.Equal("0.0", UI.btnCount.Value)
        Assert.Equal(500, Machine.COUNT)
    End Sub

    <Fact>
    Sub StatusSwitchesBetweenTextAndRawFrame()
        ' A tap shows the last frame as it came, without its $ ending. A second tap brings the
        ' text back.
        Connect("5,100,100,2,0")
        Press(UI.btnStatus)
        Tick()
        Assert.Equal("5,100,100,2,0", UI.btnStatus.Caption)
        Press(UI.btnStatus)
        Tick()
        Assert.Equal("Connected to ERV-750", UI.btnStatus.Caption)
    End Sub
End Class

''' <summary>The rules of the cycle and the read-out that the jobs rest on, on machine 2.</summary>
Public Class RuleTests
    Inherits Panel

    ''' <summary>
    ''' Starts a run of machine 2 in EXER. Operating and current direction are both 1 (RH), and
    ''' SETPTCOUNT is 0.
    ''' </summary>
    Sub Running(ByVal mode As Integer, ByVal setpt As Integer, ByVal limit As Integer)
        Machine.MODE = "EXER"
        Machine.SetMode()
        Machine.STANDBY = False
        Machine.CONTROLMODE = mode
        Machine.DIROPER = 1
        Machine.DIRCUR = 1
        Machine.SETPT = setpt
        Machine.LIMIT = limit
        Machine.SETPTCOUNT = 0
    End Sub

    <Fact>
    Sub SetPointEasesTowardThePeakAfterAFreeTurn()
        ' A peak of 200 after more than a turn: 400 > 200 + 62.5 eases to 375, and 600 to 550.
        Connect("10,235,100,2,3")
        Running(11, 400, 600)
        Tick()
        Send("50,235,100,2,3")
        Tick()
        Assert.Equal({375, 550}, {Machine.SETPT, Machine.LIMIT})
        ' A peak of 350 keeps the set point; the limit still comes down.
        Send("60,310,100,2,3")
        ' (|310 - 100| - 35) * 2 = 350. Since 375 is not above 350 + 62.5, the set point stays.
        Tick()
        Send("100,310,100,2,3")
        Tick()
        Assert.Equal({375, 500}, {Machine.SETPT, Machine.LIMIT})
    End Sub

    <Fact>
    Sub ReversalIsShortLongAfterAStallAtTheLimitAndSkippedInMan()
        Connect("0,100,100,2,0")
        ' With the set point below the limit, the run takes EXER's short reversal of 1 turn in
        ' control mode 21 and sends stop, then D1.
        Running(20, 100, 200)
        Tick()
        Assert.Equal(1.0, Machine.REVTURNS)
        Assert.Equal(21, Machine.CONTROLMODE)
        Assert.Contains("0$D1$", Received())
        ' A set point equal to the limit counts as a stall at the limit, so the run takes the long
        ' reversal of 3 turns.
        Running(20, 200, 200)
        Tick()
        Assert.Equal(3.0, Machine.REVTURNS)
        Running(20, 200, 200)
        ' In MAN, control mode 20 goes to 10 with no reversal.
        Machine.MODE = "MAN"
        Tick()
        Assert.Equal(10, Machine.CONTROLMODE)
    End Sub

    <Fact>
    Sub TorqueIsHeldToTheLimitAndToTheSetPointUnlessTurningBack()
        ' (|300 - 100| - 35) * 2 = 330.
        Connect("0,300,100,2,0")
        Machine.LIMIT = 200
        Machine.SETPT = 100
        Dim seen As String = ""
        ' Operating RH while turning LH, the torque is held only to the limit, 200. Turning the
        ' operating way, or with the operating direction unknown, it is held to the set point,
        ' 100.
        For Each dirs As Integer() In {New Integer() {1, -1}, New Integer() {1, 1}, New Integer() {0, -1}}
            Machine.DIROPER = dirs(0)
            Machine.DIRCUR = dirs(1)
            Tick()
            seen &= Machine.TRQ & " "
        Next
        Assert.Equal("200 100 100 ", seen)
    End Sub

    <Fact>
    Sub ChartTakesANewPeakWithItsDirectionEveryFiveTicks()
        Connect("432,200,100,2,0")
        Machine.SETPT = 200
        Machine.DIRCUR = 1
        ' Seven ticks so far: the line comes at the tenth, and the same line is not repeated.
        Tick(8)
        Send("216,300,100,2,0")
        Machine.DIRCUR = -1
        ' 216 counts gives 5.0 turns, and 330 is held to the default limit of 200, now LH.
        Tick(5)
        Assert.Equal("10.0" & vbTab & "RH" & vbTab & "130" & vbCrLf & "5.0" & vbTab & "LH" & vbTab & "200" & vbCrLf, Machine.TRQCHART)
    End Sub
End Class
