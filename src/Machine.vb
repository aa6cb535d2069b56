''' <summary>
''' Drives a serial-connected machine from a repeated tick. Run pulls the newest frame through
''' ReadSerialPort and derives torque from the two ADC readings, using scaling that depends on the
''' machine. It then steps a state machine held in CONTROLMODE that searches for a direction that
''' turns, runs until torque reaches the set point, and reverses some turns before trying again. All
''' state lives in shared module fields that other code reads for status or sets, such as STANDBY,
''' MODE and LIMIT. Commands are short text tokens ended by "$". OpenSerialPort calls Reset, which
''' calls SetMode, so mode parameters are in place once a port opens.
''' </summary>
Module Machine
    Public SerialPort As System.IO.Ports.SerialPort
    Private DELAY As Integer
    Public Const CM_BREAK As Integer = 0
    Public Const CM_FORWARD As Integer = 10
    Public Const CM_REVERSE As Integer = 20
    Public Const CM_JOG As Integer = 30
    Public Const ERR_TRANSDUCER As Integer = 1
    Public Const ST_STOPPED As Integer = 0
    Public Const ST_LIMIT As Integer = 1
    Public Const ST_ERROR As Integer = 2
    Public Const ST_RUNNING As Integer = 3
    Public CONTROLMODE As Integer
    Public MODES() As String
    Public MODE As String = "EXER"
    Public MACHINEID As Integer
    Public MACHINEDATA As String
    Public ResetOnConnect As Boolean
    Public ADC1 As Integer
    Public ADC2 As Integer
    Public ADCLIMIT As Integer
    Public ADCSTOP As Integer
    Public ADCZT As Integer = 35
    Public LIMIT As Integer = 200
    Public SETPT As Integer
    Public TRQ As Integer
    Public HIGHEST_CUR As Integer
    Public HIGHEST_MAX As Integer
    Public MAXLIMIT As Integer = 750
    Public LIMITINCR As Integer = 50
    Public ALLOWLIMITINCR As Boolean = False
    Public CPT As Double
    Public COUNT As Integer
    Public COUNTMIN As Integer
    Public COUNTMAX As Integer
    Public SETPTCOUNT As Integer
    Public ZEROCOUNT As Integer
    Public REVTURNS As Double
    Public REVTURNS_SH As Double
    Public REVTURNS_LG As Double
    Public RH As Integer = 1
    Public LH As Integer = -1
    Public STANDBY As Boolean = True
    Public STATUS As Integer
    Public ERRCODE As Integer
    Public INSUFTRQ As Boolean
    Public SETPTATTEMPTS As Integer
    Public SETPTATTEMPT As Integer
    Public DIROPER As Integer = 0
    Public DIRCUR As Integer = 1
    Public STATUSSTRING As String
    Public COUNTING As Boolean
    Public STOPPED As Boolean
    Public GPM As Integer
    Public STARTTIME As Integer
    Public STOPTIME As Integer
    Public JOGCOUNT As Integer
    Public TIMEOUT As Integer
    ''' <summary>
    ''' Drops the command when the port is closed. For machine 1 on COM1, the command is written one
    ''' character at a time. Any exception, including one from a port object that is already
    ''' Nothing, releases the port, and the next ReadSerialPort then tries to reopen it.
    ''' </summary>
    Private Sub SerialPort_Send(ByVal cmd As String)
        Dim i As Integer
        Try
            If SerialPort.IsOpen = False Then Exit Sub
            If MACHINEID = 1 And ControllerPort = "COM1" Then
                For i = 0 To Len(cmd) - 1
                    SerialPort.Write(cmd(i))
                Next
            Else
                SerialPort.Write(cmd)
            End If
        Catch
            CloseSerialPort()
        End Try
    End Sub
    ''' <summary>
    ''' Makes Run skip its next five control steps through DELAY. Resetting STOPTIME makes the
    ''' standby branch resend this stop every 20 ticks.
    ''' </summary>
    Public Sub ALLSTOP()
        SerialPort_Send("0$")
        DELAY = 5
        COUNTING = False
        STOPPED = True
        STOPTIME = 0
    End Sub
    ''' <summary>
    ''' One control tick. STARTTIME, STOPTIME, TIMEOUT and DELAY are all counted in calls to this
    ''' method, not in time units.
    ''' </summary>
    Public Sub Run()
        ' Kept between calls so COUNTING can report whether the count moved since the previous
        ' tick.
        Static LASTCOUNT As Integer
        Dim i As Integer
        Dim j As Integer
        Dim peak As Integer
        ' Sixteen slots of peak torque, one for each position bucket. The index is Double math
        ' rounded on assignment to Integer, so a value such as 14.6 lands in slot 15.
        Static TRQSUM(15) As Integer
        ReadSerialPort()
        COUNTING = Not (COUNT = LASTCOUNT)
        LASTCOUNT = COUNT
        STARTTIME += 1
        STOPTIME += 1
        TIMEOUT += 1
        ' ReadSerialPort clears TIMEOUT on every complete frame, so eleven ticks without one drop
        ' the machine back to ID 0 and standby.
        If TIMEOUT > 10 Then
            MACHINEID = 0
            STATUS = ST_STOPPED
            COUNT = 0
            MACHINEDATA = ""
            ALLSTOP()
            STANDBY = True
            If SerialPort Is Nothing = False Then STATUSSTRING = "Waiting to connect..."
        End If
        ' Tracks the count range since Reset zeroed both bounds. Reversing stops when it nears the
        ' bound on the side it is heading toward.
        If COUNT < COUNTMIN Then COUNTMIN = COUNT
        If COUNT > COUNTMAX Then COUNTMAX = COUNT
        ' COUNT divided by CPT gives turns, K scales the ADC difference, and MAXLIMIT caps
        ' LimitUp. Machines 1, 2 and 6 take the absolute difference less ADCZT: for machine 1 with
        ' ADC1=200 and ADC2=100, torque is (100-35)*2 = 130. Machines 3 to 5 use the signed
        ' difference and report 0 unless running.
        Select Case MACHINEID
            Case 0
                MAXLIMIT = 200
                CPT = 1
                K = 1
                TRQ = 0
            Case 1
                MAXLIMIT = 750
                CPT = 10.8
                K = 2
                TRQ = (Math.Abs(ADC1 - ADC2) - ADCZT) * K
            Case 2, 6
                MAXLIMIT = 750
                CPT = 43.2
                K = 2
                ' A negative CPT flips the sign of every turn figure derived from COUNT.
                If MODE = "ERVX" Then
                    MAXLIMIT = 2500
                    CPT = -144
                    K = 6.6
                End If
                TRQ = (Math.Abs(ADC1 - ADC2) - ADCZT) * K
            Case 3
                MAXLIMIT = 2500
                CPT = 50
                K = 2.4
                If STATUS = ST_RUNNING Then
                    TRQ = (ADC1 - ADC2) * K
                Else
                    TRQ = 0
                End If
            Case 4
                MAXLIMIT = 1500
                CPT = 50
                K = 1.68
                If STATUS = ST_RUNNING Then
                    TRQ = (ADC1 - ADC2) * K
                Else
                    TRQ = 0
                End If
            Case 5
                MAXLIMIT = 2500
                CPT = 100
                K = 3
                If STATUS = ST_RUNNING Then
                    TRQ = (ADC1 - ADC2) * K
                Else
                    TRQ = 0
                End If
        End Select
        ' Clamped so that later comparisons against SETPT and LIMIT see only zero or more.
        If TRQ < 0 Then TRQ = 0
        ' While DELAY counts down, readings, counters and torque still update, but no commands are
        ' sent and the phase does not change.
        If DELAY > 0 Then
            DELAY -= 1
            Exit Sub
        End If
        ' Rounds the mode down to its phase start, so 11 becomes 10 and 31 becomes 30. Leaving
        ' standby then re-sends that phase's direction and limit commands.
        If STANDBY = True Then
            CONTROLMODE = Int(CONTROLMODE / 10) * 10
            If STOPTIME Mod 20 = 0 Then ALLSTOP()
            STATUSSTRING = "Connected to " & GetMachineName()
        Else
            If DELAY > 0 Then Exit Sub
            ' After five ticks of running, an ADC2 outside 25 to 350 sets a transducer error. The
            ' error holds the machine stopped in standby until ERRCODE is cleared, which Reset
            ' does.
            If MACHINEID >= 3 And MACHINEID < 6 And STATUS = ST_RUNNING And STARTTIME > 5 Then
                If ADC2 < 25 Or ADC2 > 350 Then
                    ERRCODE = ERR_TRANSDUCER
                End If
            End If
            If ERRCODE Then
                ALLSTOP()
                STANDBY = True
                Exit Sub
            End If
            ' A count that is moving while torque reads zero gets a random torque value up to 15.
            If COUNTING And TRQ = 0 Then
                TRQ = CInt(TRQ + Rnd() * 15)
            End If
            INSUFTRQ = False
            ' COUNT/CPT*10 is the position in tenths of a turn, modulo 15. Example with CPT 10.8
            ' and COUNT 54: 54/10.8*10 = 50, and 50 Mod 15 = 5, so slot 5 keeps the highest torque
            ' seen there.
            i = Math.Abs((COUNT / CPT * 10) Mod 15)
            If TRQ > TRQSUM(i) Then
                TRQSUM(i) = TRQ
            End If
            ' Clears the slot offset by DIRCUR from the current one, so a slot holds a peak only
            ' from the current pass.
            i = Math.Abs((COUNT / CPT * 10 + DIRCUR) Mod 15)
            TRQSUM(i) = 0
            ' Each phase's base value sends its commands once, and the value one higher watches
            ' every tick until it hands off to another phase.
            Select Case CONTROLMODE
                Case CM_BREAK
                    ' If an operating direction is already known, the search is skipped. Otherwise
                    ' the search starts from the current count. After SETPTATTEMPTS failures the
                    ' set point rises by half an increment, capped at LIMIT.
                    If DIROPER <> 0 Then
                        CONTROLMODE = CM_FORWARD
                        Exit Sub
                    Else
                        ZEROCOUNT = COUNT
                        If SETPTATTEMPT >= SETPTATTEMPTS Then
                            SETPT += LIMITINCR / 2
                            SETPTATTEMPT = 0
                        End If
                        If SETPT > LIMIT Then SETPT = LIMIT
                        SETADCLIMIT(SETPT)
                        ' The first attempt is right-hand (1), and each later attempt flips the
                        ' direction.
                        If DIRCUR = 0 Then
                            SETDIR(1)
                        Else
                            SETDIR(-DIRCUR)
                        End If
                        CONTROLMODE += 1
                    End If
                Case CM_BREAK + 1
                    If DIRCUR = 1 Then STATUSSTRING = "Trying RH... Set Point=" & SETPT
                    If DIRCUR = -1 Then STATUSSTRING = "Trying LH... Set Point= " & SETPT
                    ' The controller's ST_LIMIT status is treated as torque having reached the set
                    ' point.
                    If STATUS = ST_LIMIT Then
                        TRQ = SETPT
                    End If
                    SETADCLIMIT(SETPT)
                    ' Reaching the set point here counts as a failed attempt in this direction,
                    ' and CM_BREAK then tries the other way. Once SETPT equals LIMIT and the
                    ' attempts are used up, the machine gives up in standby with INSUFTRQ set.
                    If TRQ >= SETPT Then
                        ALLSTOP()
                        TRQ = SETPT
                        SETPTATTEMPT += 1
                        CONTROLMODE = CM_BREAK
                        If SETPT = LIMIT And SETPTATTEMPT >= SETPTATTEMPTS Then
                            STANDBY = True
                            INSUFTRQ = True
                        End If
                    Else
                        ' Three turns of the absolute count without reaching the set point fix the
                        ' current direction as the operating one and go straight to monitoring.
                        If Math.Abs(COUNT / CPT) >= 3 Then
                            DIROPER = DIRCUR
                            CONTROLMODE = CM_FORWARD + 1
                        End If
                    End If
                Case CM_FORWARD
                    If DIROPER = 0 Then
                        CONTROLMODE = CM_BREAK
                        Exit Sub
                    End If
                    ' Escalates the set point the same way as the search. In EXER it rises by 50/2
                    ' = 25 after two stops and never goes past LIMIT. MAN mode always runs at
                    ' LIMIT.
                    If SETPTATTEMPT >= SETPTATTEMPTS Then
                        SETPT += LIMITINCR / 2
                        SETPTATTEMPT = 0
                    End If
                    If SETPT > LIMIT Then SETPT = LIMIT
                    If MODE = "MAN" Then SETPT = LIMIT
                    SETADCLIMIT(SETPT)
                    SETDIR(DIROPER)
                    CONTROLMODE += 1
                Case CM_FORWARD + 1
                    STATUSSTRING = "Running... Set Point=" & SETPT
                    If MODE = "MAN" Then SETPT = LIMIT
                    If STATUS = ST_LIMIT Then TRQ = SETPT
                    SETADCLIMIT(SETPT)
                    ' Stops the machine, shows the set point and the turns counted since
                    ' ZEROCOUNT, and marks SETPTCOUNT as the point that reversing is measured
                    ' from.
                    If TRQ >= SETPT Then
                        ALLSTOP()
                        TRQ = SETPT
                        SETPTATTEMPT += 1
                        STATUSSTRING = SETPT & " @ " & FormatNumber((COUNT - ZEROCOUNT) / CPT, 1)
                        CONTROLMODE = CM_REVERSE
                        SETPTCOUNT = COUNT
                        If SETPT >= LIMIT And SETPTATTEMPT >= SETPTATTEMPTS Then
                            STANDBY = True
                            INSUFTRQ = True
                        End If
                    Else
                        ' Runs after more than REVTURNS_SH turns in the running direction without
                        ' reaching the set point. Outside MAN, the set point and limit are relaxed
                        ' toward the peak in TRQSUM. EXER example: peak 100 and SETPT 200 give 200
                        ' > 162.5, so SETPT becomes 175; LIMIT 300 > 175+100, so LIMIT becomes
                        ' 250.
                        If (((COUNT - SETPTCOUNT) * DIRCUR) / CPT) > REVTURNS_SH Then
                            STATUSSTRING = ""
                            SETPTCOUNT = COUNT
                            SETPTATTEMPT = 0
                            For j = 0 To UBound(TRQSUM)
                                If TRQSUM(j) > peak Then peak = TRQSUM(j)
                            Next
                            If MODE <> "MAN" Then
                                If SETPT > peak + LIMITINCR * 1.25 Then SETPT -= LIMITINCR * 0.5
                                If SETPT < 50 Then SETPT = 50
                                If LIMIT > SETPT + LIMITINCR * 2 Then LIMIT -= LIMITINCR
                            End If
                        End If
                    End If
                Case CM_REVERSE
                    If DIROPER = 0 Then
                        CONTROLMODE = CM_FORWARD
                        Exit Sub
                    End If
                    ' MAN mode never reverses. Other modes reverse against LIMIT, using the long
                    ' turn count when SETPT has reached LIMIT and the short one otherwise.
                    If MODE = "MAN" Then
                        CONTROLMODE = CM_FORWARD
                    Else
                        SETADCLIMIT(LIMIT)
                        SETDIR(-DIROPER)
                        If SETPT = LIMIT Then
                            REVTURNS = REVTURNS_LG
                        Else
                            REVTURNS = REVTURNS_SH
                        End If
                        CONTROLMODE += 1
                    End If
                Case CM_REVERSE + 1
                    If STATUS = ST_LIMIT Then TRQ = LIMIT
                    SETADCLIMIT(LIMIT)
                    ' Reversing ends on the first of these: the chosen turns covered since
                    ' SETPTCOUNT; coming within CPT/25 counts of COUNTMAX when turning right-hand,
                    ' or of COUNTMIN when turning left-hand (2 counts for CPT 50); or torque at
                    ' LIMIT.
                    If Math.Abs((COUNT - SETPTCOUNT) / CPT) >= REVTURNS Or (DIRCUR = 1 And COUNT >= COUNTMAX - (CPT / 25)) Or (DIRCUR = -1 And COUNT <= COUNTMIN + (CPT / 25)) Or TRQ >= LIMIT Then
                        ALLSTOP()
                        CONTROLMODE = CM_FORWARD
                    End If
                    ' Shows the turns still left to reverse.
                    STATUSSTRING = "Reversing " & FormatNumber(REVTURNS - Math.Abs((COUNT - SETPTCOUNT) / CPT), 1)
                ' Machines 1, 2 and 6 keep turning in DIRCUR with SETGPM(90) until the controller
                ' reports ST_LIMIT. Machines 3 to 5 get one direction command followed by a stop,
                ' then enter standby with CONTROLMODE at CM_FORWARD.
                Case CM_JOG
                    Select Case MACHINEID
                        Case 1, 2, 6
                            SETADCLIMIT(LIMIT)
                            SETDIR(DIRCUR)
                            SETGPM(90)
                            CONTROLMODE += 1
                        Case 3, 4, 5
                            STARTTIME = 0
                            If DIRCUR = 1 Then SerialPort_Send("E1$0$")
                            If DIRCUR = -1 Then SerialPort_Send("D1$0$")
                            ALLSTOP()
                            STANDBY = True
                            CONTROLMODE = CM_FORWARD
                    End Select
                Case CM_JOG + 1
                    Select Case MACHINEID
                        Case 1, 2, 6
                            SETADCLIMIT(LIMIT)
                            ' Hitting the limit while jogging ends the jog in standby with
                            ' INSUFTRQ set.
                            If STATUS = ST_LIMIT Then
                                TRQ = LIMIT
                                STANDBY = True
                                INSUFTRQ = True
                            End If
                    End Select
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Waits at least ms milliseconds, measured by TickCount. DoEvents keeps processing UI messages
    ''' meanwhile, so other event handlers can run during the wait.
    ''' </summary>
    Public Sub Pause(ByVal ms As Integer)
        Dim tc As Integer
        tc = Environment.TickCount
        Do Until (Environment.TickCount - tc) >= ms
            Application.DoEvents()
        Loop
    End Sub
    Public K As Double
    Public DPI As Integer
    ''' <summary>
    ''' Caps the percentage at 100 and scales it to 0..65535. For example, 50 gives 32767.5, which
    ''' rounds to 32768 when assigned to the Integer.
    ''' </summary>
    Public Sub SETPSI(ByVal pct As Integer)
        If pct > 100 Then pct = 100
        pct = (pct * 65535) / 100
        SerialPort_Send("B" & pct & "$")
    End Sub
    ''' <summary>
    ''' Uses the same scaling as SETPSI and keeps the unscaled percentage in GPM.
    ''' </summary>
    Public Sub SETGPM(ByVal pct As Integer)
        If pct > 100 Then pct = 100
        GPM = pct
        pct = (pct * 65535) / 100
        SerialPort_Send("A" & pct & "$")
    End Sub
    ''' <summary>
    ''' Sends the commands for direction d, which is 1 or -1, and then records d in DIRCUR and
    ''' clears STOPPED.
    ''' </summary>
    Private Sub SETDIR(ByVal d As Integer)
        Select Case MACHINEID
            Case 1, 2, 6 '750H,750, 750X
                ' ERVX mode swaps the two direction tokens relative to the other modes.
                If MODE = "ERVX" Then
                    If d = -1 Then SerialPort_Send("0$E1$")
                    If d = 1 Then SerialPort_Send("0$D1$")
                Else
                    If d = 1 Then SerialPort_Send("0$E1$")
                    If d = -1 Then SerialPort_Send("0$D1$")
                End If
                SETPSI(100)
                SETGPM(100)
            ' Copies ADC1 into ADCSTOP and restarts STARTTIME, which delays Run's transducer check
            ' by five ticks.
            Case 3, 4, 5 'HD,SD,TM-6
                ADCSTOP = ADC1
                STARTTIME = 0
                Select Case d
                    Case 1
                        ' Starting from no direction, or already heading toward d, sends two
                        ' commands for the other direction and a stop before the final command.
                        ' Coming from the opposite direction sends only the final command.
                        ' Afterwards, whatever is waiting in the receive buffer is discarded.
                        If DIRCUR = 0 Then
                            SerialPort_Send("E1$0$")
                            DIRCUR = 1
                        End If
                        If DIRCUR = 1 Then
                            SerialPort_Send("D1$D1$0$")
                        End If
                        SerialPort_Send("E1$")
                        If Not SerialPort Is Nothing AndAlso SerialPort.BytesToRead > 0 Then SerialPort.ReadExisting()
                    Case -1
                        If DIRCUR = 0 Then
                            SerialPort_Send("D1$0$")
                            DIRCUR = -1
                        End If
                        If DIRCUR = -1 Then
                            SerialPort_Send("E1$E1$0$")
                        End If
                        SerialPort_Send("D1$")
                        If Not SerialPort Is Nothing AndAlso SerialPort.BytesToRead > 0 Then SerialPort.ReadExisting()
                End Select
        End Select
        DIRCUR = d
        STOPPED = False
    End Sub
    ''' <summary>
    ''' TickCount of the last limit command sent, used to throttle SETADCLIMIT.
    ''' </summary>
    Private LASTLIMITSEND As Integer
    ''' <summary>
    ''' Converts a torque set point into the raw ADC threshold. For machine 1 with K 2, a set point
    ''' of 200 gives (200+35+75)/2 = 155. Other machine IDs leave ADCLIMIT unchanged. The command is
    ''' resent only when more than 100 ms have passed since the last one, because the watching
    ''' phases call this every tick.
    ''' </summary>
    Private Sub SETADCLIMIT(ByVal setpt As Integer)
        Select Case MACHINEID
            Case 1, 2, 6 'ERV-750
                ADCLIMIT = CInt((setpt + ADCZT + 75) / K)
            Case 3, 4, 5 'HD,SD,TM-6
                ADCLIMIT = CInt((setpt + 50) / K)
        End Select
        If Math.Abs(Environment.TickCount - LASTLIMITSEND) > 100 Then
            SerialPort_Send("L" & ADCLIMIT & "$")
            LASTLIMITSEND = Environment.TickCount
        End If
    End Sub
    ''' <summary>
    ''' Zeroes the controller's count together with the local reference counts, so turn figures
    ''' measured from SETPTCOUNT and ZEROCOUNT stay consistent.
    ''' </summary>
    Public Sub RESETCOUNT()
        SerialPort_Send("R$")
        COUNT = 0
        SETPTCOUNT = 0
        ZEROCOUNT = 0
    End Sub
    ''' <summary>
    ''' Returns the control state to its start: stopped, limit from the default, EXER mode
    ''' parameters, set point 50, standby, and counts zeroed.
    ''' </summary>
    Public Sub Reset()
        ALLSTOP()
        LIMIT = Settings.DefaultLimit
        ' LIMIT is assigned above this line, so it is always applied. An error after this point
        ' jumps to the end and leaves the remaining fields at their old values.
        On Error GoTo Error_Handler
        ALLOWLIMITINCR = False
        CONTROLMODE = CM_BREAK
        COUNTMAX = 0
        COUNTMIN = 0
        CPT = 1
        DIRCUR = 0
        DIROPER = 0
        ERRCODE = 0
        HIGHEST_CUR = 0
        HIGHEST_MAX = 0
        INSUFTRQ = False
        MODE = "EXER"
        SetMode()
        SETPT = 50
        SETPTCOUNT = 0
        STANDBY = True
        TRQCHART = ""
        ZEROCOUNT = 0
        RESETCOUNT()
        ' After half a second, input still pending is read into BUFFER and then discarded, so
        ' frames sent before the reset are never parsed.
        Pause(500)
        If SerialPort.IsOpen AndAlso SerialPort.BytesToRead > 0 Then BUFFER = SerialPort.ReadExisting
        BUFFER = ""
Error_Handler:
    End Sub
    ''' <summary>
    ''' In EXER mode the limit can rise only after a run that ended with INSUFTRQ set. Other modes
    ''' always allow it.
    ''' </summary>
    Public Sub LimitUp()
        If MODE = "EXER" And INSUFTRQ = False Then Exit Sub
        LIMIT += LIMITINCR
        If LIMIT > MAXLIMIT Then LIMIT = MAXLIMIT
        INSUFTRQ = False
    End Sub
    ''' <summary>
    ''' The floor is one increment, for example 50 in EXER.
    ''' </summary>
    Public Sub LimitDown()
        LIMIT -= LIMITINCR
        If LIMIT < LIMITINCR Then LIMIT = LIMITINCR
    End Sub
    ''' <summary>
    ''' Machine ID 0 and any unlisted ID give N/A.
    ''' </summary>
    Public Function GetMachineName() As String
        Select Case MACHINEID
            Case 1
                Return "ERV-750."
            Case 2
                Return "ERV-750"
            Case 3
                Return "TM-7HD"
            Case 4
                Return "TM-7SD"
            Case 5
                Return "TM-6"
            Case 6
                Return "ERV-750X"
        End Select
        Return "N/A"
    End Function
    ''' <summary>
    ''' Sets the increment, the attempts per set point and the reverse turn counts. Any other mode
    ''' name, such as MAN, keeps the values already set.
    ''' </summary>
    Public Sub SetMode()
        Select Case MODE
            Case "EXER"
                LIMITINCR = 50
                SETPTATTEMPTS = 2
                REVTURNS_SH = 1
                REVTURNS_LG = 3
            Case "EMER"
                LIMITINCR = 100
                SETPTATTEMPTS = 1
                REVTURNS_SH = 0.75
                REVTURNS_LG = 1.5
            Case "ERVX"
                LIMITINCR = 100
                SETPTATTEMPTS = 2
                REVTURNS_SH = 1
                REVTURNS_LG = 3
        End Select
    End Sub
    ''' <summary>
    ''' Splits modes.dat from AppPath on CRLF into MODES. If the file cannot be read, the errors are
    ''' ignored and MODES keeps its previous value.
    ''' </summary>
    Public Sub LoadModes()
        On Error Resume Next
        Dim fso As New System.IO.StreamReader(AppPath & "modes.dat")
        MODES = Split(fso.ReadToEnd(), vbCrLf)
        fso.Close()
    End Sub
    ''' <summary>
    ''' Unparsed received text, holding the unfinished frame between reads.
    ''' </summary>
    Public BUFFER As String
    ''' <summary>
    ''' Only the newest complete frame is used. Splitting "$a$b$c" on "$" gives four parts: b is
    ''' parsed and "$c" is kept for next time. At least two "$" are needed so that a frame is
    ''' bounded on both sides. Four comma fields imply machine 1, and five fields carry the machine
    ''' ID fourth.
    ''' </summary>
    Private Sub ReadSerialPort()
        Dim a() As String
        Try
            If SerialPort Is Nothing Then OpenSerialPort(ControllerPort)
            If SerialPort Is Nothing Then Exit Sub
            If SerialPort.BytesToRead > 0 Then BUFFER &= SerialPort.ReadExisting()
            a = Split(BUFFER, "$")
            If UBound(a) >= 2 Then
                BUFFER = "$" & a(UBound(a))
                MACHINEDATA = a(UBound(a) - 1)
                a = Split(MACHINEDATA, ",")
                If UBound(a) = 3 Then
                    COUNT = a(0)
                    ADC1 = a(1)
                    ADC2 = a(2)
                    STATUS = a(3)
                    MACHINEID = 1
                End If
                If UBound(a) = 4 Then
                    COUNT = a(0)
                    ADC1 = a(1)
                    ADC2 = a(2)
                    MACHINEID = a(3)
                    STATUS = a(4)
                End If
                ' Any complete frame resets the timeout, even one with an unexpected number of
                ' fields.
                TIMEOUT = 0
            End If
        Catch ex As Exception
            ' Non-numeric fields fail conversion here. Fields assigned before the failure keep
            ' their new values.
            STATUSSTRING = ex.Message
        End Try
    End Sub
    Public CONNECTED As Boolean
    ''' <summary>
    ''' Errors are ignored, so this can be called when the port is already closed or Nothing.
    ''' </summary>
    Public Sub CloseSerialPort()
        On Error Resume Next
        SerialPort.Close()
        SerialPort = Nothing
    End Sub
    ''' <summary>
    ''' Opens the port at 57600 baud, waits a second, and then calls Reset. On failure the port
    ''' object is disposed and set to Nothing, so the next ReadSerialPort tries again, and the error
    ''' text goes to STATUSSTRING.
    ''' </summary>
    Public Sub OpenSerialPort(ByVal PortName As String)
        Try
            If SerialPort Is Nothing Then SerialPort = New System.IO.Ports.SerialPort
            If SerialPort.IsOpen Then SerialPort.Close()
            SerialPort.PortName = PortName
            SerialPort.BaudRate = 57600
            SerialPort.Open()
            Pause(1000)
            Reset()
        Catch ex As Exception
            SerialPort.Dispose()
            SerialPort = Nothing
            STATUSSTRING = ex.Message
        End Try
    End Sub
    Public TRQCHART As String
End Module
