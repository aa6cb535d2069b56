''' <summary>
''' Torque bar: Value is drawn from the left edge as a share of Limit, and SetPt as a marker at
''' its own share of Limit. PeakValue holds the highest Value for 13 updates (about 1 s at the
''' 75 ms tick) before it follows Value again.
''' </summary>
Public Class Gauge
    Dim pLimit As Integer
    Dim pSetPt As Integer
    Dim pValue As Integer
    Dim pPeakValue As Integer
    Dim peakcount As Integer
    Dim pCaption As String

    Property Limit() As Integer
        Get
            Return pLimit
        End Get
        Set(ByVal value As Integer)
            pLimit = value
            ResizeControl()
        End Set
    End Property

    Property SetPt() As Integer
        Get
            Return pSetPt
        End Get
        Set(ByVal value As Integer)
            pSetPt = value
            ResizeControl()
        End Set
    End Property

    Property Value() As Integer
        Get
            Return pValue
        End Get
        Set(ByVal value As Integer)
            pValue = value
            peakcount += 1
            If value >= pPeakValue Then peakcount = 0
            If value >= pPeakValue Or peakcount > 13 Then pPeakValue = value
            ResizeControl()
        End Set
    End Property

    ReadOnly Property PeakValue() As Integer
        Get
            Return pPeakValue
        End Get
    End Property

    Property Caption() As String
        Get
            Return pCaption
        End Get
        Set(ByVal value As String)
            If pCaption <> value Then
                lblCaption.Text = value
                lblCaption.Visible = (value <> "")
                pCaption = value
            End If
        End Set
    End Property

    Private Sub ResizeControl() Handles Me.Resize
        If pLimit <= 0 Then Exit Sub
        pnlValue.Height = Me.Height
        pnlValue.Width = Math.Min(Me.Width, CInt(Me.Width * pValue / pLimit))
        pnlSetPt.Height = Me.Height
        pnlSetPt.Left = CInt(Me.Width * pSetPt / pLimit) - (pnlSetPt.Width \ 2)
    End Sub

End Class
