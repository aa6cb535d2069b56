''' <summary>
''' Shows a caption with an optional value underneath, and turns gray while pressed with the left
''' button. Presses and clicks on either label are re-raised as the control's own events, so the
''' press color and outside Click handlers work anywhere on it. Setting Value re-runs the layout.
''' </summary>
Public Class TapButton
    ''' <summary>
    ''' Holds the color that MouseUp restores after the gray press color replaces BackColor.
    ''' </summary>
    Private pColor As Color
    Property [Color]() As Color
        Get
            Return pColor
        End Get
        Set(ByVal value As Color)
            pColor = value
            Me.BackColor = value
        End Set
    End Property
    Property Caption() As String
        Get
            Return Label1.Text
        End Get
        Set(ByVal value As String)
            Label1.Text = value
        End Set
    End Property
    Property Value() As String
        Get
            Return Label2.Text
        End Get
        Set(ByVal value As String)
            Label2.Text = value
            ' Lays out again at once, since whether the value is empty decides the caption
            ' position and whether the value label shows.
            TapButton_Resize(Me, EventArgs.Empty)
        End Set
    End Property

    Private Sub TapButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub
    Private Sub TapButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Only the left button grays the control, but MouseUp restores the color for any button.
        If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
        Me.BackColor = Color.Gray

    End Sub
    Private Sub TapButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Me.BackColor = pColor
    End Sub
    Private Sub TapButton_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        Label1.Font = Me.Font
        ' Heights follow the font size in points. With an 8-point font the caption label is 16
        ' high, and the value font is 12, so its label is 24 high.
        Label1.Height = Label1.Font.Size * 2
        Label2.Font = New Font(Me.Font.Name, Me.Font.Size * 1.5F, Me.Font.Style)
        Label2.Height = Label2.Font.Size * 2
    End Sub
    Private Sub TapButton_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Label1.Top = 3
        Label1.Width = Me.Width
        Label2.Top = Me.Height - Label2.Height - 3
        Label2.Width = Me.Width
        If Value = "" Then
            ' With no value the caption is centered. For example, a height of 60 and a caption 20
            ' high give a Top of 20.
            Label1.Top = (Me.Height - Label1.Height) / 2
        Else
            Label1.Top = 3
        End If
        If Value = "" Then
            Label2.Visible = False
        Else
            Label2.Visible = True
        End If
    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        ' Re-raising the event on the control runs TapButton_MouseDown, so a press on the label
        ' still grays the control.
        MyBase.OnMouseDown(e)
    End Sub
    Private Sub Label2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseDown
        MyBase.OnMouseDown(e)
    End Sub
    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        MyBase.OnMouseUp(e)
    End Sub
    Private Sub Label2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseUp
        MyBase.OnMouseUp(e)
    End Sub
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.Click
        MyBase.OnClick(e)
    End Sub
    Private Sub Label2_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label2.Click
        MyBase.OnClick(e)
    End Sub

End Class
