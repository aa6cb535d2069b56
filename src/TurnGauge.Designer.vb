<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TurnGauge
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pnlPos = New System.Windows.Forms.Panel()
        Me.lblZero = New System.Windows.Forms.Label()
        Me.pnlLHMax = New System.Windows.Forms.Panel()
        Me.lblLH = New System.Windows.Forms.Label()
        Me.lblRH = New System.Windows.Forms.Label()
        Me.pnlRHMax = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'pnlPos
        '
        Me.pnlPos.BackColor = System.Drawing.Color.Red
        Me.pnlPos.Location = New System.Drawing.Point(166, 0)
        Me.pnlPos.Name = "pnlPos"
        Me.pnlPos.Size = New System.Drawing.Size(5, 25)
        Me.pnlPos.TabIndex = 2
        '
        'lblZero
        '
        Me.lblZero.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblZero.BackColor = System.Drawing.Color.Transparent
        Me.lblZero.ForeColor = System.Drawing.Color.Black
        Me.lblZero.Location = New System.Drawing.Point(116, 2)
        Me.lblZero.Name = "lblZero"
        Me.lblZero.Size = New System.Drawing.Size(25, 23)
        Me.lblZero.TabIndex = 3
        Me.lblZero.Text = "0"
        Me.lblZero.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pnlLHMax
        '
        Me.pnlLHMax.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlLHMax.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlLHMax.Location = New System.Drawing.Point(12, 3)
        Me.pnlLHMax.Name = "pnlLHMax"
        Me.pnlLHMax.Size = New System.Drawing.Size(3, 19)
        Me.pnlLHMax.TabIndex = 1
        '
        'lblLH
        '
        Me.lblLH.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblLH.BackColor = System.Drawing.Color.Transparent
        Me.lblLH.ForeColor = System.Drawing.Color.Black
        Me.lblLH.Location = New System.Drawing.Point(3, 2)
        Me.lblLH.Name = "lblLH"
        Me.lblLH.Size = New System.Drawing.Size(64, 23)
        Me.lblLH.TabIndex = 5
        Me.lblLH.Text = "0"
        '
        'lblRH
        '
        Me.lblRH.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblRH.BackColor = System.Drawing.Color.Transparent
        Me.lblRH.ForeColor = System.Drawing.Color.Black
        Me.lblRH.Location = New System.Drawing.Point(177, 2)
        Me.lblRH.Name = "lblRH"
        Me.lblRH.Size = New System.Drawing.Size(77, 23)
        Me.lblRH.TabIndex = 4
        Me.lblRH.Text = "0"
        Me.lblRH.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'pnlRHMax
        '
        Me.pnlRHMax.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pnlRHMax.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.pnlRHMax.Location = New System.Drawing.Point(127, 3)
        Me.pnlRHMax.Name = "pnlRHMax"
        Me.pnlRHMax.Size = New System.Drawing.Size(3, 19)
        Me.pnlRHMax.TabIndex = 0
        '
        'TurnGauge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.pnlRHMax)
        Me.Controls.Add(Me.pnlLHMax)
        Me.Controls.Add(Me.pnlPos)
        Me.Controls.Add(Me.lblZero)
        Me.Controls.Add(Me.lblRH)
        Me.Controls.Add(Me.lblLH)
        Me.ForeColor = System.Drawing.SystemColors.Window
        Me.Name = "TurnGauge"
        Me.Size = New System.Drawing.Size(257, 28)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlPos As System.Windows.Forms.Panel
    Friend WithEvents lblZero As System.Windows.Forms.Label
    Friend WithEvents pnlLHMax As System.Windows.Forms.Panel
    Friend WithEvents lblLH As System.Windows.Forms.Label
    Friend WithEvents lblRH As System.Windows.Forms.Label
    Friend WithEvents pnlRHMax As System.Windows.Forms.Panel

End Class
