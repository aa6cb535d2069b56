''' <summary>
''' Stand-in for the valve machine's controller, which is a device and is not here. It plays one
''' machine of the given id (first argument, default 2) on the far end of a serial line (second
''' argument, default SIM). Every 50 ms it sends "COUNT,ADC1,ADC2,ID,STATUS$" ("COUNT,ADC1,ADC2,
''' STATUS$" for id 1) and obeys the commands Machine.vb sends: 0 stop, E1 and D1 turn, L the ADC
''' limit, A the flow, B the pressure, R zero the count. Each command it gets is printed.
''' </summary>
Module ControllerSim
    ' Valve travel in counts, and a stuck spot round the start that frees once turned through.
    Const TRAVELMIN As Integer = -600
    Const TRAVELMAX As Integer = 900
    Const STUCKMIN As Integer = -30
    Const STUCKMAX As Integer = 30
    ' Torque of a free turn and torque that breaks the stuck spot.
    Const FREETRQ As Integer = 40
    Const BREAKTRQ As Integer = 110
    Dim ID As Integer = 2
    Dim POS As Integer
    Dim ZERO As Integer
    Dim DIR As Integer
    Dim STATUS As Integer
    Dim LOAD As Integer
    Dim ADCLIMIT As Integer = 1023
    Dim FLOW As Integer = 65535
    Dim PRESSURE As Integer = 65535
    Dim FREED As Boolean

    Sub Main(ByVal args() As String)
        Dim port As New System.IO.Ports.SerialPort(If(args.Length > 1, args(1), "SIM"), 57600)
        Dim buffer As String = ""
        Dim a() As String
        If args.Length > 0 Then ID = CInt(args(0))
        Randomize()
        port.Open()
        Do
            If port.BytesToRead > 0 Then buffer &= port.ReadExisting()
            a = Split(buffer, "$")
            For i As Integer = 0 To UBound(a) - 1
                If a(i) <> "" Then Command(a(i))
            Next
            buffer = a(UBound(a))
            Turn()
            port.Write(Frame())
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Sub Command(ByVal cmd As String)
        Console.WriteLine(cmd)
        Select Case Left(cmd, 1)
            Case "0" : DIR = 0 : STATUS = 0 : LOAD = 0
            Case "E" : DIR = 1 : STATUS = 3
            Case "D" : DIR = -1 : STATUS = 3
            Case "L" : ADCLIMIT = Val(Mid(cmd, 2))
            Case "A" : FLOW = Val(Mid(cmd, 2))
            Case "B" : PRESSURE = Val(Mid(cmd, 2))
            Case "R" : ZERO = POS
        End Select
    End Sub

    ''' <summary>
    ''' One 50 ms step. Blocked at an end or in the stuck spot, the load climbs; a free valve turns
    ''' at a speed set by the flow. Reaching the L limit stalls it with status 1.
    ''' </summary>
    Sub Turn()
        Dim need As Integer = Adc(FREETRQ)
        If STATUS <> 3 Then Exit Sub
        If POS > STUCKMIN And POS < STUCKMAX And Not FREED Then need = Adc(BREAKTRQ)
        If (DIR = 1 And POS >= TRAVELMAX) Or (DIR = -1 And POS <= TRAVELMIN) Then need = Integer.MaxValue
        If LOAD < need Then
            LOAD = Math.Min(need, LOAD + 5 + CInt(PRESSURE / 13107))
        Else
            LOAD = Adc(FREETRQ) + CInt(Rnd() * 6) - 3
            POS += DIR * (1 + CInt(FLOW / 8192))
            If POS <= STUCKMIN Or POS >= STUCKMAX Then FREED = True
        End If
        If LOAD >= ADCLIMIT Then
            LOAD = ADCLIMIT
            STATUS = 1
        End If
    End Sub

    ''' <summary>ADC1 - ADC2 for a torque, in the scale that Machine.Run reads for this id.</summary>
    Function Adc(ByVal trq As Integer) As Integer
        Select Case ID
            Case 3 : Return CInt(trq / 2.4)
            Case 4 : Return CInt(trq / 1.68)
            Case 5 : Return CInt(trq / 3)
        End Select
        Return trq \ 2 + 35
    End Function

    Function Frame() As String
        Dim adc2 As Integer = 100 + CInt(Rnd() * 4) - 2
        Dim f As String = (POS - ZERO) & "," & (adc2 + LOAD) & "," & adc2 & ","
        If ID <> 1 Then f &= ID & ","
        Return f & STATUS & "$"
    End Function
End Module
