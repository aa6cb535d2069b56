''' <summary>
''' A horizontal gauge that places a position marker and left and right extreme markers around a
''' midpoint, offset by value times a tick length in pixels. ResizeControl sets the heights, the
''' midpoint and the DPI scaling. Value positions against that layout, so it should run after
''' ResizeControl. Each Value assignment updates the extremes, the peak and the side labels, and
''' Reset clears the extremes.
''' </summary>
Public Class TurnGauge
    Dim _lhMax As Decimal = 0
    Dim _rhMax As Decimal = 0
    Dim _midPoint As Integer
    Dim _tickMarkLength As Integer = 1
    Dim _startCount As Decimal = 0
    Dim _firstRun As Boolean = True
    Dim pPeakValue As Integer
    Dim peakcount As Integer
    Dim pCaption As String

    Property StartCount() As Decimal
        Get
            Return _startCount
        End Get
        Set(ByVal value As Decimal)
            _startCount = value

            _midPoint = Me.Width / 2
        End Set
    End Property

    ReadOnly Property TotalTurns() As Decimal
        Get
            If Machine.CPT = 0 Then
                Return 0
            Else
                ' The difference between COUNTMAX and COUNTMIN, divided by CPT and rounded to one
                ' decimal; a zero CPT returns 0 instead of dividing.
                Return FormatNumber((Machine.COUNTMAX - Machine.COUNTMIN) / Machine.CPT, 1)
            End If
        End Get
    End Property

    Property Value() As Decimal
        Get

        End Get
        Set(ByVal value As Decimal)
            value = Math.Round(value, 1)

            ' Both extremes start at 0, so _lhMax stays at or below 0 and _rhMax at or above 0.
            If value < _lhMax Then _lhMax = value
            If value > _rhMax Then _rhMax = value

            peakcount += 1

            ' Example: midpoint 100, tick length 3, value -2.5 gives a marker centre of 92.5, so
            ' Left is 92.5 minus half the panel width.
            pnlPos.Left = _midPoint + (value * _tickMarkLength) - (pnlPos.Width / 2)
            pnlRHMax.Left = _midPoint + (_rhMax * _tickMarkLength) - (pnlRHMax.Width / 2)
            pnlLHMax.Left = _midPoint + (_lhMax * _tickMarkLength) - (pnlLHMax.Width / 2)

            ' The peak keeps the signed extreme with the larger magnitude; on a tie it keeps its
            ' previous value.
            If Math.Abs(_lhMax) > Math.Abs(_rhMax) Then
                pPeakValue = _lhMax
            ElseIf Math.Abs(_lhMax) < Math.Abs(_rhMax) Then
                pPeakValue = _rhMax
            End If

            lblLH.Text = _lhMax
            lblRH.Text = _rhMax
        End Set
    End Property

    Property Caption() As String
        Get
            Return pCaption
        End Get
        Set(ByVal value As String)
            ' An empty caption hides the label and turns the background white.
            If pCaption <> value Then
                lblZero.Text = value
                If value = "" Then
                    lblZero.Visible = False
                    Me.BackColor = Color.White
                Else
                    lblZero.Visible = True
                    Me.BackColor = Color.Black
                End If
                pCaption = value
            End If
        End Set
    End Property

    ReadOnly Property PeakValue() As Integer
        Get
            Return pPeakValue
        End Get
    End Property

    Public Sub Reset()
        _lhMax = 0
        _rhMax = 0

        ' Moves all markers back to the midpoint; with both extremes at 0 the peak keeps its
        ' previous value.
        Value = 0
    End Sub

    Public Sub ResizeControl()
        pnlLHMax.Height = Me.Height
        pnlRHMax.Height = Me.Height
        pnlPos.Height = Me.Height

        lblZero.Height = Me.Height - 6
        lblZero.Left = (Me.Width / 2) - (lblZero.Width / 2)

        lblLH.Height = Me.Height - 6
        lblLH.Left = 2

        lblRH.Height = Me.Height - 6
        lblRH.Left = Me.Width - lblRH.Width + 3

        _midPoint = (Me.Width / 2) - 2

        pnlLHMax.Left = _midPoint - (pnlLHMax.Width / 2)
        pnlRHMax.Left = _midPoint - (pnlRHMax.Width / 2)
        pnlPos.Left = _midPoint - (pnlPos.Width / 2)

        Using g As Graphics = Me.CreateGraphics()
            Machine.DPI = g.DpiX
        End Using

        ' At 192 DPI or higher the fonts grow and each unit spans 3 pixels instead of 1.
        If Machine.DPI >= 192 Then
            Dim newFont As New Font("Tahoma", 12, FontStyle.Regular)

            lblZero.Font = newFont
            lblLH.Font = newFont
            lblRH.Font = newFont

            _tickMarkLength = 3
        End If
    End Sub

End Class
