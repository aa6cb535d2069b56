''' <summary>
''' Runs a torque controller screen: each Timer1 tick calls Machine.Run, caps the torque reading,
''' refreshes the gauge and readouts, and passes the reading to LogTrqData, which appends
''' peak-torque rows to Machine.TRQCHART. Buttons change shared Machine state between ticks:
''' start/stop, jog, direction, mode, count zero, peak reset and limit up/down. Most actions that
''' change how the machine runs call Machine.ALLSTOP first. A pop-up Panel1 for the limit arrows is
''' shown by btnLimit and hidden by Timer2. The Resize handler lays the controls out in rows sized
''' as fractions of the screen height.
''' </summary>
Public Class ControllerUI

#Region "DECLARATIONS"
    Public Event SettingsClick()
    Public Event BackClick()

    ''' <summary>
    ''' Zero shows Machine.STATUSSTRING and any other value shows MACHINEDATA; btnStatus flips it
    ''' with Not, so it alternates between 0 and -1.
    ''' </summary>
    Dim StatusMode As Integer = 0
    ''' <summary>
    ''' Turn position, torque and direction of the highest torque seen since LogTrqData last
    ''' appended a row; ChartTrq goes back to 0 after each appended row.
    ''' </summary>
    Dim ChartCnt As Double
    Dim ChartTrq, ChartDir As Integer

#End Region

#Region "TIMERS"

    ''' <summary>
    ''' Each tick blinks or colours the start button, runs one machine cycle, caps torque, refreshes
    ''' every readout and then logs. A Gray start button is never recoloured here.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Persists across ticks and gives a 20-tick blink: white at remainder 10 and light green
        ' at remainder 0, so the colour changes every 10 ticks.
        Static xTick As Integer

        xTick += 1
        If Machine.STANDBY Then
            btnSTART.Caption = "START"
            If btnSTART.BackColor <> Color.Gray Then
                If xTick Mod 20 = 10 Then btnSTART.BackColor = Color.White
                If xTick Mod 20 = 0 Then btnSTART.BackColor = Color.LightGreen
            End If
        Else
            btnSTART.Caption = "STOP"
            If btnSTART.BackColor <> Color.Gray Then btnSTART.BackColor = Color.Red
        End If

        ' The caps below run after this call, so they act on whatever TRQ holds once Run returns.
        Machine.Run()

        'Calculate Torque

        'REDUCE TORQUE TO MAX.
        If Machine.TRQ > Machine.LIMIT Then Machine.TRQ = Machine.LIMIT
        ' Torque is first capped at LIMIT, then at SETPT when no operating direction is set or
        ' when the current direction matches it. Example: LIMIT 100, SETPT 60, TRQ 80 and DIROPER
        ' 1 gives 60 with DIRCUR 1 but stays 80 with DIRCUR -1.
        If Machine.DIROPER = 0 And Machine.TRQ > Machine.SETPT Then Machine.TRQ = Machine.SETPT
        If Machine.DIRCUR = Machine.DIROPER And Machine.TRQ > Machine.SETPT Then Machine.TRQ = Machine.SETPT

        ' Both peaks record the capped value. btnHighest clears HIGHEST_CUR, and nothing in this
        ' screen clears HIGHEST_MAX.
        If Machine.TRQ > Machine.HIGHEST_CUR Then Machine.HIGHEST_CUR = Machine.TRQ
        If Machine.TRQ > Machine.HIGHEST_MAX Then Machine.HIGHEST_MAX = Machine.TRQ

        'Screen Update
        btnTorque.Value = CStr(Me.Gauge1.PeakValue)
        btnHighest.Value = CStr(Machine.HIGHEST_CUR)
        btnLimit.Value = CStr(Machine.LIMIT)

        Gauge1.Limit = Machine.LIMIT
        Gauge1.Value = Machine.TRQ
        Gauge1.SetPt = Machine.SETPT

        ' Turns are shown relative to the zero set by btnCount. Example: COUNT 1250, ZEROCOUNT
        ' 250, CPT 400 shows 2.5.
        btnCount.Value = FormatNumber((Machine.COUNT - Machine.ZEROCOUNT) / Machine.CPT, 1)

        ' Any DIROPER value other than 1, -1 or 0 leaves the previous text in place.
        Select Case Machine.DIROPER
            Case 1
                btnDirection.Value = "RH"
            Case -1
                btnDirection.Value = "LH"
            Case 0
                btnDirection.Value = "?"
        End Select

        btnMode.Value = Machine.MODE

        If StatusMode = 0 Then btnStatus.Caption = Machine.STATUSSTRING Else btnStatus.Caption = Machine.MACHINEDATA

        ' Error captions appear only in standby. If both flags are set, INSUFFICIENT TRQ is
        ' written last and stays. A start press, Reset or a jog release clears the caption.
        If Machine.STANDBY Then
            If Machine.ERRCODE Then
                Gauge1.Caption = "TRANSDUCER ERROR"
            End If
            If Machine.INSUFTRQ Then
                Gauge1.Caption = "INSUFFICIENT TRQ"
            End If
        End If

        ' Called on every tick after the caps, so logged torque never exceeds LIMIT.
        LogTrqData()
    End Sub

#End Region

    ''' <summary>
    ''' Rows take 1/6, 1/12, 1/6, 1/3 and 1/6 of the height, and btnStatus gets the remainder. The
    ''' last control in each row takes Me.Width minus its Left to absorb rounding. Each block reads
    ''' positions set by earlier blocks, so their order matters.
    ''' </summary>
    Private Sub ControllerUI_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        With btnTorque
            .Left = 0
            .Top = 0
            .Width = CInt(Me.Width / 3)
            .Height = CInt(Me.Height / 6)
        End With

        With btnHighest
            .Left = btnTorque.Left + btnTorque.Width
            .Top = 0
            .Width = CInt(Me.Width / 3)
            .Height = CInt(Me.Height / 6)
        End With

        With btnLimit
            .Left = btnHighest.Left + btnHighest.Width
            .Top = 0
            .Width = Me.Width - .Left
            .Height = CInt(Me.Height / 6)
        End With

        With Gauge1
            .Left = 0
            .Top = btnTorque.Top + btnTorque.Height
            .Width = Me.Width
            .Height = CInt(Me.Height / 12)
        End With

        With btnCount
            .Left = 0
            .Top = Gauge1.Top + Gauge1.Height
            .Width = CInt(Me.Width / 3)
            .Height = CInt(Me.Height / 6)
        End With

        With btnDirection
            .Left = btnCount.Left + btnCount.Width
            .Top = btnCount.Top
            .Width = CInt(Me.Width / 3)
            .Height = CInt(Me.Height / 6)
        End With

        With btnMode
            .Left = btnDirection.Left + btnDirection.Width
            .Top = btnCount.Top
            .Width = Me.Width - .Left
            .Height = CInt(Me.Height / 6)
        End With

        With btnSTART
            .Left = 0
            .Top = btnCount.Top + btnCount.Height
            .Width = CInt(Me.Width * 0.6)
            .Height = CInt(Me.Height / 3)
        End With

        With btnJogLH
            .Left = btnSTART.Left + btnSTART.Width
            .Top = btnSTART.Top
            .Width = Me.Width - btnSTART.Width
            .Height = CInt(Me.Height / 6)
        End With

        With btnJogRH
            .Left = btnJogLH.Left
            .Top = btnJogLH.Top + btnJogLH.Height
            .Width = btnJogLH.Width
            .Height = btnSTART.Height - btnJogLH.Height
        End With

        With btnBack
            .Left = 0
            .Top = btnSTART.Top + btnSTART.Height
            .Width = CInt(Me.Width / 3)
            .Height = CInt(Me.Height / 6)
        End With

        With btnReset
            .Left = btnBack.Left + btnBack.Width
            .Top = btnBack.Top
            .Width = CInt(Me.Width / 3)
            .Height = CInt(Me.Height / 6)
        End With

        With btnSettings
            .Left = btnReset.Left + btnReset.Width
            .Top = btnBack.Top
            .Width = Me.Width - .Left
            .Height = CInt(Me.Height / 6)
        End With

        With btnStatus
            .Left = 0
            .Top = btnBack.Top + btnBack.Height
            .Width = Me.Width
            .Height = Me.Height - .Top
        End With

        ' Sits directly under btnLimit with the same width and twice its height, over the controls
        ' below it. Setting its size fires Panel1_Resize.
        With Panel1
            .Left = btnLimit.Left
            .Top = btnLimit.Top + btnLimit.Height
            .Width = btnLimit.Width
            .Height = btnLimit.Height * 2
        End With

    End Sub
#Region "MACHINE CONTROL"

    ''' <summary>
    ''' Acts on press rather than click. If an error code is set, this press only clears it and the
    ''' run state does not toggle. MACHINEID 0 always ends in standby. Entering standby stops
    ''' everything and restores CM_FORWARD.
    ''' </summary>
    Private Sub btnSTART_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnSTART.MouseDown
        'reset
        Gauge1.Caption = ""
        btnJogLH.Enabled = True
        btnJogRH.Enabled = True
        Machine.JOGCOUNT = 0
        Machine.INSUFTRQ = False
        If Machine.ERRCODE Then
            Machine.ERRCODE = 0
            Exit Sub
        End If

        'toggle start/stop
        Machine.STANDBY = Not Machine.STANDBY
        If Machine.MACHINEID = 0 Then Machine.STANDBY = True

        If Machine.STANDBY Then
            Machine.ALLSTOP()
            Machine.CONTROLMODE = Machine.CM_FORWARD
        End If
    End Sub

    ''' <summary>
    ''' The machine is stopped and in standby before BackClick handlers run.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Machine.ALLSTOP()
        Machine.STANDBY = True

        RaiseEvent BackClick()

    End Sub

    ''' <summary>
    ''' Only the offset changes; raw COUNT stays as it is, so LogTrqData still logs absolute turns.
    ''' </summary>
    Private Sub btnCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCount.Click
        Machine.ZEROCOUNT = Machine.COUNT
    End Sub

    ''' <summary>
    ''' Stops, then steps 0 to 1 to -1 and back to 1. From -1 it returns to 0 instead when COUNTMAX
    ''' minus COUNTMIN is under 3. SETPTCOUNT records the count at the change.
    ''' </summary>
    Private Sub btnDirection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirection.Click
        Machine.ALLSTOP()

        Select Case Machine.DIROPER
            Case 0
                Machine.DIROPER = 1
            Case 1
                Machine.DIROPER = -1
            Case -1
                'TAKES CARE OF CASES WHERE TRQ ONLY IN ONE DIRECTION
                'ie. RH ONLY OR LH ONLY
                If Machine.COUNTMAX - Machine.COUNTMIN < 3 Then
                    Machine.DIROPER = 0
                Else
                    Machine.DIROPER = 1
                End If
        End Select

        Machine.SETPTCOUNT = Machine.COUNT
        Machine.CONTROLMODE = Machine.CM_FORWARD
    End Sub

    Private Sub btnHighest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHighest.Click
        Machine.HIGHEST_CUR = 0
    End Sub

    ''' <summary>
    ''' Steps EXER, EMER, MAN, ERVX and back to EXER, and any unknown mode becomes EXER. ERVX is
    ''' skipped to EXER unless MACHINEID is 6. SetMode runs only after MODE holds its final value.
    ''' </summary>
    Private Sub btnMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMode.Click
        Machine.ALLSTOP()
        Machine.STANDBY = True

        Select Case Machine.MODE
            Case "EXER"
                Machine.MODE = "EMER"
            Case "EMER"
                Machine.MODE = "MAN"
            Case "MAN"
                Machine.MODE = "ERVX"
            Case Else
                Machine.MODE = "EXER"
        End Select

        If Machine.MODE = "ERVX" And Machine.MACHINEID <> 6 Then Machine.MODE = "EXER"
        Machine.SetMode()
    End Sub

    ''' <summary>
    ''' Also clears the gauge caption and returns the status line to STATUSSTRING.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Machine.Reset()
        Gauge1.Caption = ""
        StatusMode = 0
    End Sub

    Private Sub btnStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStatus.Click
        StatusMode = Not StatusMode
    End Sub

    ''' <summary>
    ''' RaiseEvent runs its handlers before the port is closed and reopened, so a port value they
    ''' store in Settings.ControllerPort is the one opened.
    ''' </summary>
    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        Machine.ALLSTOP()

        RaiseEvent SettingsClick()

        'reset serial port
        Machine.CloseSerialPort()
        Machine.OpenSerialPort(Settings.ControllerPort)
    End Sub

    ''' <summary>
    ''' Splits the panel into two halves with 2-pixel margins. Example: height 100 gives the up
    ''' arrow top 2 and height 46, and the down arrow top 50 and height 48.
    ''' </summary>
    Private Sub Panel1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel1.Resize
        With picLimitUp
            .Left = 2
            .Top = 2
            .Width = Panel1.Width - 4
            .Height = CInt(Panel1.Height / 2 - 4)
        End With

        With picLimitDn
            .Left = 2
            .Top = picLimitUp.Top + picLimitUp.Height + 2
            .Width = Panel1.Width - 4
            .Height = Panel1.Height - .Top - 2
        End With

    End Sub

    ''' <summary>
    ''' A second press while Timer2 runs hides the panel at once through Timer2_Tick. Otherwise the
    ''' panel shows until Timer2 first fires.
    ''' </summary>
    Private Sub btnLimit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimit.Click
        If Timer2.Enabled Then
            Timer2_Tick(Nothing, Nothing)
        Else
            Panel1.Visible = True
            Timer2.Enabled = True
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        Panel1.Visible = False
    End Sub

    Private Sub picLimitDn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLimitDn.Click
        Machine.LimitDown()
    End Sub

    Private Sub picLimitUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLimitUp.Click
        Machine.LimitUp()
    End Sub

    ''' <summary>
    ''' Turning Timer2 off and on restarts its interval, so the panel stays up for a full interval
    ''' after each arrow press. The arrow stays Gray until MouseUp.
    ''' </summary>
    Private Sub picLimit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLimitUp.MouseDown, picLimitDn.MouseDown
        CType(sender, PictureBox).BackColor = Color.Gray
        Timer2.Enabled = False
        Timer2.Enabled = True
    End Sub

    Private Sub picLimit_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLimitUp.MouseUp, picLimitDn.MouseUp
        CType(sender, PictureBox).BackColor = Color.White
    End Sub

#End Region

#Region "JOG"

    ''' <summary>
    ''' Jogs while held: sets the direction, switches to jog mode and leaves standby. It also
    ''' re-enables the opposite jog button.
    ''' </summary>
    Private Sub btnJogLH_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnJogLH.MouseDown
        Machine.DIRCUR = -1
        Machine.CONTROLMODE = Machine.CM_JOG
        Machine.STANDBY = False
        btnJogRH.Enabled = True
    End Sub

    ''' <summary>
    ''' For MACHINEID above 2, JOGCOUNT tracks net jog releases. Starting from 0, the third LH
    ''' release reaches -3 and disables LH until an RH press or a start press re-enables it.
    ''' </summary>
    Private Sub btnJogLH_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnJogLH.MouseUp
        Gauge1.Caption = ""
        Machine.ALLSTOP()
        Machine.CONTROLMODE = Machine.CM_FORWARD
        Machine.STANDBY = True
        If Machine.MACHINEID > 2 Then
            Machine.JOGCOUNT -= 1
            If Machine.JOGCOUNT < -2 Then btnJogLH.Enabled = False
        End If
    End Sub

    Private Sub btnJogRH_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnJogRH.MouseDown
        Machine.DIRCUR = 1
        Machine.CONTROLMODE = Machine.CM_JOG
        Machine.STANDBY = False
        btnJogLH.Enabled = True
    End Sub

    Private Sub btnJogRH_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnJogRH.MouseUp
        Gauge1.Caption = ""
        Machine.ALLSTOP()
        Machine.CONTROLMODE = Machine.CM_FORWARD
        Machine.STANDBY = True

        If Machine.MACHINEID > 2 Then
            Machine.JOGCOUNT += 1
            ' Mirrors the LH rule: from 0, the third RH release reaches 3 and disables RH.
            If Machine.JOGCOUNT > 2 Then btnJogRH.Enabled = False
        End If
    End Sub

#End Region

#Region "DATA LOGGING"
    ''' <summary>
    ''' Keeps its own tick counter, separate from Timer1's. The counter still advances when CPT is
    ''' 0, but nothing else happens then.
    ''' </summary>
    Private Sub LogTrqData()
        'log highest trq for every round
        Static lastStr As String
        Static xTick As Integer
        Dim turns As Double
        Dim dir As Integer
        Dim xstr As String = ""

        xTick += 1

        If Machine.CPT = 0 Then Exit Sub

        turns = Machine.COUNT / Machine.CPT
        dir = Machine.DIRCUR
        Dim trq As Integer = Machine.TRQ

        'save highest trq this round
        If trq >= ChartTrq Then
            ChartCnt = turns
            ChartTrq = trq
            ChartDir = dir
        End If

        ' Every 5th call builds a row of turns, tab, RH or LH, tab, torque and CRLF. Example: peak
        ' 40 at 1.23 turns RH gives 1.2, RH and 40.
        If xTick Mod 5 = 0 Then
            xstr = FormatNumber(ChartCnt, 1) & Chr(9)
            If ChartDir = 1 Then xstr &= "RH"
            If ChartDir = -1 Then xstr &= "LH"
            xstr &= vbTab
            xstr &= CStr(ChartTrq) & vbCrLf
            ' And binds tighter than Or, so a row is appended when it differs from the previous
            ' one with a known direction, or on every 50th call regardless. Without an append,
            ' ChartTrq is not reset and the peak keeps building.
            If xstr <> lastStr And ChartDir <> 0 Or xTick Mod 50 = 0 Then
                Machine.TRQCHART &= xstr : ChartTrq = 0
            End If
            lastStr = xstr
        End If
    End Sub
#End Region
End Class
